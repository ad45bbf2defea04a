<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ncore
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.menu_tray = New System.Windows.Forms.ContextMenu()
        Me.menu_tray_center = New System.Windows.Forms.MenuItem()
        Me.menu_tray_license = New System.Windows.Forms.MenuItem()
        Me.menu_tray_exit = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'tray
        '
        Me.tray.ContextMenu = Me.menu_tray
        Me.tray.Icon = Global.zenderio.My.Resources.Resources.tray
        Me.tray.Text = "zenderio"
        '
        'menu_tray
        '
        Me.menu_tray.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menu_tray_center, Me.menu_tray_license, Me.menu_tray_exit})
        '
        'menu_tray_center
        '
        Me.menu_tray_center.Index = 0
        Me.menu_tray_center.Text = "Center"
        '
        'menu_tray_license
        '
        Me.menu_tray_license.Index = 1
        Me.menu_tray_license.Text = "License"
        '
        'menu_tray_exit
        '
        Me.menu_tray_exit.Index = 2
        Me.menu_tray_exit.Text = "Exit"
        '
        'ncore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(120, 40)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ncore"
        Me.ShowInTaskbar = False
        Me.Text = "zenderio"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tray As System.Windows.Forms.NotifyIcon
    Friend WithEvents menu_tray As System.Windows.Forms.ContextMenu
    Friend WithEvents menu_tray_center As System.Windows.Forms.MenuItem
    Friend WithEvents menu_tray_license As System.Windows.Forms.MenuItem
    Friend WithEvents menu_tray_exit As System.Windows.Forms.MenuItem
End Class
