<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class nsync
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
        Me.pic_syncing = New System.Windows.Forms.PictureBox
        Me.lb_syncing = New System.Windows.Forms.Label
        CType(Me.pic_syncing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_syncing
        '
        Me.pic_syncing.Image = My.Resources.Resources.nsyncing
        Me.pic_syncing.Location = New System.Drawing.Point(12, 12)
        Me.pic_syncing.Name = "pic_syncing"
        Me.pic_syncing.Size = New System.Drawing.Size(48, 48)
        Me.pic_syncing.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_syncing.TabIndex = 0
        Me.pic_syncing.TabStop = False
        '
        'lb_syncing
        '
        Me.lb_syncing.AutoEllipsis = True
        Me.lb_syncing.Font = New System.Drawing.Font(nlib.usedFont, 9.0!)
        Me.lb_syncing.Location = New System.Drawing.Point(70, 12)
        Me.lb_syncing.Name = "lb_syncing"
        Me.lb_syncing.Size = New System.Drawing.Size(220, 48)
        Me.lb_syncing.TabIndex = 1
        Me.lb_syncing.Text = nlib.get_translation("Synchronizing your settings...")
        Me.lb_syncing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nsync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 72)
        Me.Controls.Add(Me.lb_syncing)
        Me.Controls.Add(Me.pic_syncing)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Resources.nsync
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "nsync"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = nlib.get_translation("Sync content")
        CType(Me.pic_syncing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pic_syncing As System.Windows.Forms.PictureBox
    Friend WithEvents lb_syncing As System.Windows.Forms.Label
End Class
