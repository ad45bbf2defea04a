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
        Me.tb_email = New System.Windows.Forms.TextBox
        Me.tb_password = New System.Windows.Forms.TextBox
        Me.b_generate_key = New System.Windows.Forms.Button
        Me.b_cancel = New System.Windows.Forms.Button
        Me.lb_email = New System.Windows.Forms.Label
        Me.lb_password = New System.Windows.Forms.Label
        Me.lb_register = New System.Windows.Forms.Label
        Me.bgn = New System.Windows.Forms.Panel
        Me.npnl_top = New zenderio.Controls.nlinedpanel
        Me.lb_title = New System.Windows.Forms.Label
        Me.npnl_buttons = New zenderio.Controls.nlinedpanel
        Me.bgn.SuspendLayout()
        Me.SuspendLayout()
        '
        'tb_email
        '
        Me.tb_email.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tb_email.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.tb_email.Location = New System.Drawing.Point(75, 18)
        Me.tb_email.MaxLength = 255
        Me.tb_email.Name = "tb_email"
        Me.tb_email.Size = New System.Drawing.Size(240, 20)
        Me.tb_email.TabIndex = 5
        Me.tb_email.Text = nlib.get_translation("E-mail address")
        '
        'tb_password
        '
        Me.tb_password.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tb_password.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.tb_password.Location = New System.Drawing.Point(75, 49)
        Me.tb_password.MaxLength = 255
        Me.tb_password.Name = "tb_password"
        Me.tb_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(8226)
        Me.tb_password.Size = New System.Drawing.Size(240, 20)
        Me.tb_password.TabIndex = 6
        Me.tb_password.Text = nlib.get_translation("Password")
        '
        'b_generate_key
        '
        Me.b_generate_key.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.b_generate_key.AutoSize = True
        Me.b_generate_key.Location = New System.Drawing.Point(267, 93)
        Me.b_generate_key.Name = "b_generate_key"
        Me.b_generate_key.Size = New System.Drawing.Size(116, 23)
        Me.b_generate_key.TabIndex = 8
        Me.b_generate_key.Text = nlib.get_translation("Generate key")
        Me.b_generate_key.UseVisualStyleBackColor = True
        '
        'b_cancel
        '
        Me.b_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.b_cancel.AutoSize = True
        Me.b_cancel.Location = New System.Drawing.Point(7, 93)
        Me.b_cancel.Name = "b_cancel"
        Me.b_cancel.Size = New System.Drawing.Size(60, 23)
        Me.b_cancel.TabIndex = 9
        Me.b_cancel.Text = nlib.get_translation("Cancel")
        Me.b_cancel.UseVisualStyleBackColor = True
        '
        'lb_email
        '
        Me.lb_email.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb_email.AutoEllipsis = True
        Me.lb_email.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lb_email.Font = New System.Drawing.Font(nlib.usedFont, 9.0!)
        Me.lb_email.Location = New System.Drawing.Point(6, 15)
        Me.lb_email.Name = "lb_email"
        Me.lb_email.Size = New System.Drawing.Size(71, 25)
        Me.lb_email.TabIndex = 11
        Me.lb_email.Text = nlib.get_translation("E-mail") & ":"
        Me.lb_email.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_password
        '
        Me.lb_password.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb_password.AutoEllipsis = True
        Me.lb_password.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lb_password.Font = New System.Drawing.Font(nlib.usedFont, 9.0!)
        Me.lb_password.Location = New System.Drawing.Point(6, 46)
        Me.lb_password.Name = "lb_password"
        Me.lb_password.Size = New System.Drawing.Size(71, 25)
        Me.lb_password.TabIndex = 12
        Me.lb_password.Text = nlib.get_translation("Password") & ":"
        Me.lb_password.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_register
        '
        Me.lb_register.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb_register.AutoEllipsis = True
        Me.lb_register.BackColor = System.Drawing.SystemColors.Control
        Me.lb_register.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lb_register.Font = New System.Drawing.Font(nlib.usedFont, 9.0!)
        Me.lb_register.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lb_register.Location = New System.Drawing.Point(73, 93)
        Me.lb_register.Name = "lb_register"
        Me.lb_register.Size = New System.Drawing.Size(175, 23)
        Me.lb_register.TabIndex = 15
        Me.lb_register.Text = nlib.get_translation("or register new account")
        Me.lb_register.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bgn
        '
        Me.bgn.BackColor = System.Drawing.SystemColors.Control
        Me.bgn.Controls.Add(Me.npnl_buttons)
        Me.bgn.Controls.Add(Me.tb_password)
        Me.bgn.Controls.Add(Me.tb_email)
        Me.bgn.Controls.Add(Me.npnl_top)
        Me.bgn.Controls.Add(Me.lb_register)
        Me.bgn.Controls.Add(Me.b_generate_key)
        Me.bgn.Controls.Add(Me.b_cancel)
        Me.bgn.Controls.Add(Me.lb_password)
        Me.bgn.Controls.Add(Me.lb_email)
        Me.bgn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bgn.Location = New System.Drawing.Point(0, 52)
        Me.bgn.Name = "bgn"
        Me.bgn.Size = New System.Drawing.Size(391, 123)
        Me.bgn.TabIndex = 34
        '
        'npnl_top
        '
        Me.npnl_top.color_dark = System.Drawing.SystemColors.ControlDark
        Me.npnl_top.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.npnl_top.Dock = System.Windows.Forms.DockStyle.Top
        Me.npnl_top.Location = New System.Drawing.Point(0, 0)
        Me.npnl_top.Name = "npnl_top"
        Me.npnl_top.Size = New System.Drawing.Size(391, 2)
        Me.npnl_top.TabIndex = 16
        '
        'lb_title
        '
        Me.lb_title.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_title.AutoEllipsis = True
        Me.lb_title.Font = New System.Drawing.Font(nlib.usedFont, 15.0!)
        Me.lb_title.ForeColor = System.Drawing.Color.White
        Me.lb_title.Location = New System.Drawing.Point(0, 13)
        Me.lb_title.Name = "lb_title"
        Me.lb_title.Size = New System.Drawing.Size(391, 36)
        Me.lb_title.TabIndex = 36
        Me.lb_title.Text = nlib.get_translation("Ixratec Accounts")
        '
        'npnl_buttons
        '
        Me.npnl_buttons.color_dark = System.Drawing.SystemColors.ControlDark
        Me.npnl_buttons.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.npnl_buttons.Location = New System.Drawing.Point(0, 84)
        Me.npnl_buttons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                                 Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.npnl_buttons.Name = "npnl_buttons"
        Me.npnl_buttons.Size = New System.Drawing.Size(391, 2)
        Me.npnl_buttons.TabIndex = 18
        '
        'IxratecHelloLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(391, 175)
        Me.Controls.Add(Me.lb_title)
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
    Friend WithEvents tb_email As System.Windows.Forms.TextBox
    Friend WithEvents tb_password As System.Windows.Forms.TextBox
    Friend WithEvents b_generate_key As System.Windows.Forms.Button
    Friend WithEvents b_cancel As System.Windows.Forms.Button
    Friend WithEvents lb_email As System.Windows.Forms.Label
    Friend WithEvents lb_password As System.Windows.Forms.Label
    Friend WithEvents lb_register As System.Windows.Forms.Label
    Friend WithEvents bgn As System.Windows.Forms.Panel
    Friend WithEvents lb_title As System.Windows.Forms.Label
    Friend WithEvents npnl_top As Controls.nlinedpanel
    Friend npnl_buttons As Controls.nlinedpanel
End Class
