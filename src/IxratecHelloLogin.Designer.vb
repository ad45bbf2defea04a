<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IxratecHelloLogin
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
        Me.u1 = New System.Windows.Forms.TextBox
        Me.u2 = New System.Windows.Forms.TextBox
        Me.b1 = New System.Windows.Forms.Button
        Me.bt2 = New System.Windows.Forms.Button
        Me.lb3 = New System.Windows.Forms.Label
        Me.lb4 = New System.Windows.Forms.Label
        Me.lb9 = New System.Windows.Forms.Label
        Me.bgn = New System.Windows.Forms.Panel
        Me.npnl1 = New zenderio.Controls.nlinedpanel
        Me.l1 = New System.Windows.Forms.Label
        Me.nlni2 = New zenderio.Controls.nlinedpanel
        Me.bgn.SuspendLayout()
        Me.SuspendLayout()
        '
        'u1
        '
        Me.u1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.u1.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.u1.Location = New System.Drawing.Point(75, 18)
        Me.u1.MaxLength = 255
        Me.u1.Name = "u1"
        Me.u1.Size = New System.Drawing.Size(240, 20)
        Me.u1.TabIndex = 5
        Me.u1.Text = nlib.get_translation("E-mail address")
        '
        'u2
        '
        Me.u2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.u2.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.u2.Location = New System.Drawing.Point(75, 49)
        Me.u2.MaxLength = 255
        Me.u2.Name = "u2"
        Me.u2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(8226)
        Me.u2.Size = New System.Drawing.Size(240, 20)
        Me.u2.TabIndex = 6
        Me.u2.Text = nlib.get_translation("Password")
        '
        'b1
        '
        Me.b1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.b1.AutoSize = True
        Me.b1.Location = New System.Drawing.Point(267, 93)
        Me.b1.Name = "b1"
        Me.b1.Size = New System.Drawing.Size(116, 23)
        Me.b1.TabIndex = 8
        Me.b1.Text = nlib.get_translation("Generate key")
        Me.b1.UseVisualStyleBackColor = True
        '
        'bt2
        '
        Me.bt2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bt2.AutoSize = True
        Me.bt2.Location = New System.Drawing.Point(7, 93)
        Me.bt2.Name = "bt2"
        Me.bt2.Size = New System.Drawing.Size(60, 23)
        Me.bt2.TabIndex = 9
        Me.bt2.Text = nlib.get_translation("Cancel")
        Me.bt2.UseVisualStyleBackColor = True
        '
        'lb3
        '
        Me.lb3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb3.AutoEllipsis = True
        Me.lb3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lb3.Font = New System.Drawing.Font(nlib.usedFont, 9.0!)
        Me.lb3.Location = New System.Drawing.Point(6, 15)
        Me.lb3.Name = "lb3"
        Me.lb3.Size = New System.Drawing.Size(71, 25)
        Me.lb3.TabIndex = 11
        Me.lb3.Text = nlib.get_translation("E-mail") & ":"
        Me.lb3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb4
        '
        Me.lb4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb4.AutoEllipsis = True
        Me.lb4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lb4.Font = New System.Drawing.Font(nlib.usedFont, 9.0!)
        Me.lb4.Location = New System.Drawing.Point(6, 46)
        Me.lb4.Name = "lb4"
        Me.lb4.Size = New System.Drawing.Size(71, 25)
        Me.lb4.TabIndex = 12
        Me.lb4.Text = nlib.get_translation("Password") & ":"
        Me.lb4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb9
        '
        Me.lb9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb9.AutoEllipsis = True
        Me.lb9.BackColor = System.Drawing.SystemColors.Control
        Me.lb9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lb9.Font = New System.Drawing.Font(nlib.usedFont, 9.0!)
        Me.lb9.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lb9.Location = New System.Drawing.Point(73, 93)
        Me.lb9.Name = "lb9"
        Me.lb9.Size = New System.Drawing.Size(175, 23)
        Me.lb9.TabIndex = 15
        Me.lb9.Text = nlib.get_translation("or register new account")
        Me.lb9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bgn
        '
        Me.bgn.BackColor = System.Drawing.SystemColors.Control
        Me.bgn.Controls.Add(Me.nlni2)
        Me.bgn.Controls.Add(Me.u2)
        Me.bgn.Controls.Add(Me.u1)
        Me.bgn.Controls.Add(Me.npnl1)
        Me.bgn.Controls.Add(Me.lb9)
        Me.bgn.Controls.Add(Me.b1)
        Me.bgn.Controls.Add(Me.bt2)
        Me.bgn.Controls.Add(Me.lb4)
        Me.bgn.Controls.Add(Me.lb3)
        Me.bgn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bgn.Location = New System.Drawing.Point(0, 52)
        Me.bgn.Name = "bgn"
        Me.bgn.Size = New System.Drawing.Size(391, 123)
        Me.bgn.TabIndex = 34
        '
        'npnl1
        '
        Me.npnl1.color_dark = System.Drawing.SystemColors.ControlDark
        Me.npnl1.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.npnl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.npnl1.Location = New System.Drawing.Point(0, 0)
        Me.npnl1.Name = "npnl1"
        Me.npnl1.Size = New System.Drawing.Size(391, 2)
        Me.npnl1.TabIndex = 16
        '
        'l1
        '
        Me.l1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l1.AutoEllipsis = True
        Me.l1.Font = New System.Drawing.Font(nlib.usedFont, 15.0!)
        Me.l1.ForeColor = System.Drawing.Color.White
        Me.l1.Location = New System.Drawing.Point(0, 13)
        Me.l1.Name = "l1"
        Me.l1.Size = New System.Drawing.Size(391, 36)
        Me.l1.TabIndex = 36
        Me.l1.Text = nlib.get_translation("Ixratec Accounts")
        '
        'nlni2
        '
        Me.nlni2.color_dark = System.Drawing.SystemColors.ControlDark
        Me.nlni2.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.nlni2.Location = New System.Drawing.Point(0, 84)
        Me.nlni2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                                 Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nlni2.Name = "nlni2"
        Me.nlni2.Size = New System.Drawing.Size(391, 2)
        Me.nlni2.TabIndex = 18
        '
        'IxratecHelloLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(391, 175)
        Me.Controls.Add(Me.l1)
        Me.Controls.Add(Me.bgn)
        Me.Icon = My.Resources.Resources.icon
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IxratecHelloLogin"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = nlib.get_translation("Generate key for Ixratec Accounts")
        Me.bgn.ResumeLayout(False)
        Me.bgn.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents u1 As System.Windows.Forms.TextBox
    Friend WithEvents u2 As System.Windows.Forms.TextBox
    Friend WithEvents b1 As System.Windows.Forms.Button
    Friend WithEvents bt2 As System.Windows.Forms.Button
    Friend WithEvents lb3 As System.Windows.Forms.Label
    Friend WithEvents lb4 As System.Windows.Forms.Label
    Friend WithEvents lb9 As System.Windows.Forms.Label
    Friend WithEvents bgn As System.Windows.Forms.Panel
    Friend WithEvents l1 As System.Windows.Forms.Label
    Friend WithEvents npnl1 As Controls.nlinedpanel
    Friend nlni2 As Controls.nlinedpanel
End Class
