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
        Me.p1 = New System.Windows.Forms.PictureBox
        Me.l1 = New System.Windows.Forms.Label
        CType(Me.p1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'p1
        '
        Me.p1.Image = My.Resources.Resources.nsyncing
        Me.p1.Location = New System.Drawing.Point(12, 12)
        Me.p1.Name = "p1"
        Me.p1.Size = New System.Drawing.Size(48, 48)
        Me.p1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.p1.TabIndex = 0
        Me.p1.TabStop = False
        '
        'l1
        '
        Me.l1.AutoEllipsis = True
        Me.l1.Font = New System.Drawing.Font(nlib.usedFont, 9.0!)
        Me.l1.Location = New System.Drawing.Point(70, 12)
        Me.l1.Name = "l1"
        Me.l1.Size = New System.Drawing.Size(220, 48)
        Me.l1.TabIndex = 1
        Me.l1.Text = nlib.get_translation("Synchronizing your settings...")
        Me.l1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nsync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 72)
        Me.Controls.Add(Me.l1)
        Me.Controls.Add(Me.p1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Resources.nsync
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "nsync"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = nlib.get_translation("Sync content")
        CType(Me.p1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents p1 As System.Windows.Forms.PictureBox
    Friend WithEvents l1 As System.Windows.Forms.Label
End Class
