<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ncenter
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
        Me.lpnl = New System.Windows.Forms.Panel()
        Me.m_right = New System.Windows.Forms.FlowLayoutPanel()
        Me.pb1 = New zenderio.Controls.ProgressBar()
        Me.b_more = New zenderio.Controls.actionbutton()
        Me.b_engine = New zenderio.Controls.actionbutton()
        Me.b_sync = New zenderio.Controls.actionbutton()
        Me.npnl = New zenderio.Controls.nlinedpanel()
        Me.rb1 = New System.Windows.Forms.RadioButton()
        Me.rb5 = New System.Windows.Forms.RadioButton()
        Me.cb1 = New System.Windows.Forms.CheckBox()
        Me.cb2 = New System.Windows.Forms.CheckBox()
        Me.cb3 = New System.Windows.Forms.CheckBox()
        Me.rb2 = New System.Windows.Forms.RadioButton()
        Me.rb3 = New System.Windows.Forms.RadioButton()
        Me.cb4 = New System.Windows.Forms.CheckBox()
        Me.cb5 = New System.Windows.Forms.CheckBox()
        Me.cb6 = New System.Windows.Forms.RadioButton()
        Me.rb4 = New System.Windows.Forms.RadioButton()
        Me.rb6 = New System.Windows.Forms.RadioButton()
        Me.rb7 = New System.Windows.Forms.RadioButton()
        Me.rb8 = New System.Windows.Forms.RadioButton()
        Me.rb9 = New System.Windows.Forms.RadioButton()
        Me.fp1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.fp2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.fp3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pn1 = New System.Windows.Forms.Panel()
        Me.lp1 = New zenderio.Controls.nlinedpanel()
        Me.lp2 = New zenderio.Controls.nlinedpanel()
        Me.tt1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.menu_other = New System.Windows.Forms.ContextMenu()
        Me.menustrip_other_change = New System.Windows.Forms.MenuItem()
        Me.menustrip_other_change_account = New System.Windows.Forms.MenuItem()
        Me.menustrip_other_change_color = New System.Windows.Forms.MenuItem()
        Me.menustrip_other_event_detection = New System.Windows.Forms.MenuItem()
        Me.menustrip_other_development_force_emergency_mode = New System.Windows.Forms.MenuItem()
        Me.lpnl.SuspendLayout()
        Me.m_right.SuspendLayout()
        Me.fp1.SuspendLayout()
        Me.fp2.SuspendLayout()
        Me.fp3.SuspendLayout()
        Me.pn1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lpnl
        '
        Me.lpnl.Controls.Add(Me.m_right)
        Me.lpnl.Controls.Add(Me.b_engine)
        Me.lpnl.Controls.Add(Me.b_sync)
        Me.lpnl.Controls.Add(Me.npnl)
        Me.lpnl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lpnl.Location = New System.Drawing.Point(0, 263)
        Me.lpnl.Name = "lpnl"
        Me.lpnl.Size = New System.Drawing.Size(688, 32)
        Me.lpnl.TabIndex = 2
        '
        'm_right
        '
        Me.m_right.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.m_right.Controls.Add(Me.pb1)
        Me.m_right.Controls.Add(Me.b_more)
        Me.m_right.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.m_right.Location = New System.Drawing.Point(542, 2)
        Me.m_right.Margin = New System.Windows.Forms.Padding(0)
        Me.m_right.Name = "m_right"
        Me.m_right.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.m_right.Size = New System.Drawing.Size(146, 30)
        Me.m_right.TabIndex = 101
        '
        'pb1
        '
        Me.pb1.Location = New System.Drawing.Point(47, 3)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(94, 23)
        Me.pb1.TabIndex = 100
        Me.pb1.Visible = False
        '
        'b_more
        '
        Me.b_more.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.b_more.color_hover = System.Drawing.SystemColors.Highlight
        Me.b_more.color_normal = System.Drawing.SystemColors.ControlText
        Me.b_more.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_more.Location = New System.Drawing.Point(15, 3)
        Me.b_more.mask = 1
        Me.b_more.MinimumSize = New System.Drawing.Size(26, 20)
        Me.b_more.Name = "b_more"
        Me.b_more.note = Nothing
        Me.b_more.Size = New System.Drawing.Size(26, 23)
        Me.b_more.style = zenderio.Controls.actionbutton.note_mode_type.normal
        Me.b_more.TabIndex = 18
        '
        'b_engine
        '
        Me.b_engine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.b_engine.color_hover = System.Drawing.SystemColors.Highlight
        Me.b_engine.color_normal = System.Drawing.SystemColors.ControlText
        Me.b_engine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_engine.Location = New System.Drawing.Point(4, 4)
        Me.b_engine.mask = 2
        Me.b_engine.Name = "b_engine"
        Me.b_engine.note = Nothing
        Me.b_engine.Size = New System.Drawing.Size(91, 28)
        Me.b_engine.style = zenderio.Controls.actionbutton.note_mode_type.warning
        Me.b_engine.TabIndex = 16
        Me.b_engine.Visible = False
        '
        'b_sync
        '
        Me.b_sync.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.b_sync.color_hover = System.Drawing.SystemColors.Highlight
        Me.b_sync.color_normal = System.Drawing.SystemColors.ControlText
        Me.b_sync.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_sync.Location = New System.Drawing.Point(331, 6)
        Me.b_sync.mask = 0
        Me.b_sync.MinimumSize = New System.Drawing.Size(26, 20)
        Me.b_sync.Name = "b_sync"
        Me.b_sync.note = Nothing
        Me.b_sync.Size = New System.Drawing.Size(26, 20)
        Me.b_sync.style = zenderio.Controls.actionbutton.note_mode_type.normal
        Me.b_sync.TabIndex = 15
        '
        'npnl
        '
        Me.npnl.color_dark = System.Drawing.SystemColors.ControlDark
        Me.npnl.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.npnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.npnl.Location = New System.Drawing.Point(0, 0)
        Me.npnl.Name = "npnl"
        Me.npnl.Size = New System.Drawing.Size(688, 2)
        Me.npnl.TabIndex = 0
        Me.npnl.TabStop = False
        '
        'rb1
        '
        Me.rb1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb1.Image = Global.zenderio.My.Resources.Resources.effect_fade
        Me.rb1.Location = New System.Drawing.Point(101, 3)
        Me.rb1.Name = "rb1"
        Me.rb1.Size = New System.Drawing.Size(92, 80)
        Me.rb1.TabIndex = 7
        Me.rb1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb1.UseVisualStyleBackColor = True
        '
        'rb5
        '
        Me.rb5.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb5.Image = Global.zenderio.My.Resources.Resources.effect_jelly
        Me.rb5.Location = New System.Drawing.Point(395, 3)
        Me.rb5.Name = "rb5"
        Me.rb5.Size = New System.Drawing.Size(92, 80)
        Me.rb5.TabIndex = 10
        Me.rb5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb5.UseVisualStyleBackColor = True
        '
        'cb1
        '
        Me.cb1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb1.Image = Global.zenderio.My.Resources.Resources.effect_pixi
        Me.cb1.Location = New System.Drawing.Point(493, 3)
        Me.cb1.Name = "cb1"
        Me.cb1.Size = New System.Drawing.Size(92, 80)
        Me.cb1.TabIndex = 11
        Me.cb1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb1.UseVisualStyleBackColor = True
        '
        'cb2
        '
        Me.cb2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb2.Image = Global.zenderio.My.Resources.Resources.effect_kinetic
        Me.cb2.Location = New System.Drawing.Point(297, 3)
        Me.cb2.Name = "cb2"
        Me.cb2.Size = New System.Drawing.Size(92, 80)
        Me.cb2.TabIndex = 9
        Me.cb2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb2.UseVisualStyleBackColor = True
        '
        'cb3
        '
        Me.cb3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb3.Image = Global.zenderio.My.Resources.Resources.effect_kinesis
        Me.cb3.Location = New System.Drawing.Point(199, 3)
        Me.cb3.Name = "cb3"
        Me.cb3.Size = New System.Drawing.Size(92, 80)
        Me.cb3.TabIndex = 8
        Me.cb3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb3.UseVisualStyleBackColor = True
        '
        'rb2
        '
        Me.rb2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb2.Image = Global.zenderio.My.Resources.Resources.effect_fade_inactive
        Me.rb2.Location = New System.Drawing.Point(101, 3)
        Me.rb2.Name = "rb2"
        Me.rb2.Size = New System.Drawing.Size(92, 80)
        Me.rb2.TabIndex = 2
        Me.rb2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb2.UseVisualStyleBackColor = True
        '
        'rb3
        '
        Me.rb3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb3.Image = Global.zenderio.My.Resources.Resources.effect_contrast_screen
        Me.rb3.Location = New System.Drawing.Point(199, 3)
        Me.rb3.Name = "rb3"
        Me.rb3.Size = New System.Drawing.Size(92, 80)
        Me.rb3.TabIndex = 3
        Me.rb3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb3.UseVisualStyleBackColor = True
        '
        'cb4
        '
        Me.cb4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb4.Image = Global.zenderio.My.Resources.Resources.effect_shift
        Me.cb4.Location = New System.Drawing.Point(395, 3)
        Me.cb4.Name = "cb4"
        Me.cb4.Size = New System.Drawing.Size(92, 80)
        Me.cb4.TabIndex = 5
        Me.cb4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb4.UseVisualStyleBackColor = True
        '
        'cb5
        '
        Me.cb5.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb5.Image = Global.zenderio.My.Resources.Resources.effect_bounce
        Me.cb5.Location = New System.Drawing.Point(297, 3)
        Me.cb5.Name = "cb5"
        Me.cb5.Size = New System.Drawing.Size(92, 80)
        Me.cb5.TabIndex = 4
        Me.cb5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb5.UseVisualStyleBackColor = True
        '
        'cb6
        '
        Me.cb6.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb6.Image = Global.zenderio.My.Resources.Resources.effect_warp
        Me.cb6.Location = New System.Drawing.Point(591, 3)
        Me.cb6.Name = "cb6"
        Me.cb6.Size = New System.Drawing.Size(92, 80)
        Me.cb6.TabIndex = 12
        Me.cb6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb6.UseVisualStyleBackColor = True
        Me.cb6.Visible = False
        '
        'rb4
        '
        Me.rb4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb4.Image = Global.zenderio.My.Resources.Resources.effect_creation_fade
        Me.rb4.Location = New System.Drawing.Point(199, 3)
        Me.rb4.Name = "rb4"
        Me.rb4.Size = New System.Drawing.Size(92, 80)
        Me.rb4.TabIndex = 14
        Me.rb4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb4.UseVisualStyleBackColor = True
        '
        'rb6
        '
        Me.rb6.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb6.Image = Global.zenderio.My.Resources.Resources.effect_aurora
        Me.rb6.Location = New System.Drawing.Point(101, 3)
        Me.rb6.Name = "rb6"
        Me.rb6.Size = New System.Drawing.Size(92, 80)
        Me.rb6.TabIndex = 13
        Me.rb6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb6.UseVisualStyleBackColor = True
        '
        'rb7
        '
        Me.rb7.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb7.Checked = True
        Me.rb7.Image = Global.zenderio.My.Resources.Resources.effect_none
        Me.rb7.Location = New System.Drawing.Point(3, 3)
        Me.rb7.Name = "rb7"
        Me.rb7.Size = New System.Drawing.Size(92, 80)
        Me.rb7.TabIndex = 12
        Me.rb7.TabStop = True
        Me.rb7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb7.UseVisualStyleBackColor = True
        '
        'rb8
        '
        Me.rb8.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb8.Checked = True
        Me.rb8.Image = Global.zenderio.My.Resources.Resources.effect_none
        Me.rb8.Location = New System.Drawing.Point(3, 3)
        Me.rb8.Name = "rb8"
        Me.rb8.Size = New System.Drawing.Size(92, 80)
        Me.rb8.TabIndex = 1
        Me.rb8.TabStop = True
        Me.rb8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb8.UseVisualStyleBackColor = True
        '
        'rb9
        '
        Me.rb9.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb9.Checked = True
        Me.rb9.Image = Global.zenderio.My.Resources.Resources.effect_none
        Me.rb9.Location = New System.Drawing.Point(3, 3)
        Me.rb9.Name = "rb9"
        Me.rb9.Size = New System.Drawing.Size(92, 80)
        Me.rb9.TabIndex = 6
        Me.rb9.TabStop = True
        Me.rb9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb9.UseVisualStyleBackColor = True
        '
        'fp1
        '
        Me.fp1.AutoSize = True
        Me.fp1.Controls.Add(Me.rb8)
        Me.fp1.Controls.Add(Me.rb2)
        Me.fp1.Controls.Add(Me.rb3)
        Me.fp1.Controls.Add(Me.cb5)
        Me.fp1.Controls.Add(Me.cb4)
        Me.fp1.Dock = System.Windows.Forms.DockStyle.Top
        Me.fp1.Location = New System.Drawing.Point(0, 0)
        Me.fp1.Margin = New System.Windows.Forms.Padding(0)
        Me.fp1.Name = "fp1"
        Me.fp1.Size = New System.Drawing.Size(688, 86)
        Me.fp1.TabIndex = 20
        '
        'fp2
        '
        Me.fp2.AutoSize = True
        Me.fp2.Controls.Add(Me.rb9)
        Me.fp2.Controls.Add(Me.rb1)
        Me.fp2.Controls.Add(Me.cb3)
        Me.fp2.Controls.Add(Me.cb2)
        Me.fp2.Controls.Add(Me.rb5)
        Me.fp2.Controls.Add(Me.cb1)
        Me.fp2.Controls.Add(Me.cb6)
        Me.fp2.Dock = System.Windows.Forms.DockStyle.Top
        Me.fp2.Location = New System.Drawing.Point(0, 88)
        Me.fp2.Margin = New System.Windows.Forms.Padding(0)
        Me.fp2.Name = "fp2"
        Me.fp2.Size = New System.Drawing.Size(688, 86)
        Me.fp2.TabIndex = 21
        '
        'fp3
        '
        Me.fp3.AutoSize = True
        Me.fp3.Controls.Add(Me.rb7)
        Me.fp3.Controls.Add(Me.rb6)
        Me.fp3.Controls.Add(Me.rb4)
        Me.fp3.Dock = System.Windows.Forms.DockStyle.Top
        Me.fp3.Location = New System.Drawing.Point(0, 176)
        Me.fp3.Name = "fp3"
        Me.fp3.Size = New System.Drawing.Size(688, 86)
        Me.fp3.TabIndex = 23
        '
        'pn1
        '
        Me.pn1.AutoScroll = True
        Me.pn1.Controls.Add(Me.fp3)
        Me.pn1.Controls.Add(Me.lp1)
        Me.pn1.Controls.Add(Me.fp2)
        Me.pn1.Controls.Add(Me.lp2)
        Me.pn1.Controls.Add(Me.fp1)
        Me.pn1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pn1.Location = New System.Drawing.Point(0, 0)
        Me.pn1.Name = "pn1"
        Me.pn1.Size = New System.Drawing.Size(688, 263)
        Me.pn1.TabIndex = 25
        '
        'lp1
        '
        Me.lp1.color_dark = System.Drawing.SystemColors.ControlDark
        Me.lp1.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.lp1.Dock = System.Windows.Forms.DockStyle.Top
        Me.lp1.Location = New System.Drawing.Point(0, 174)
        Me.lp1.Margin = New System.Windows.Forms.Padding(0)
        Me.lp1.Name = "lp1"
        Me.lp1.Size = New System.Drawing.Size(688, 2)
        Me.lp1.TabIndex = 24
        Me.lp1.TabStop = False
        '
        'lp2
        '
        Me.lp2.color_dark = System.Drawing.SystemColors.ControlDark
        Me.lp2.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.lp2.Dock = System.Windows.Forms.DockStyle.Top
        Me.lp2.Location = New System.Drawing.Point(0, 86)
        Me.lp2.Margin = New System.Windows.Forms.Padding(0)
        Me.lp2.Name = "lp2"
        Me.lp2.Size = New System.Drawing.Size(688, 2)
        Me.lp2.TabIndex = 22
        Me.lp2.TabStop = False
        '
        'menu_other
        '
        Me.menu_other.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menustrip_other_change, Me.menustrip_other_event_detection})
        '
        'menustrip_other_change
        '
        Me.menustrip_other_change.Index = 0
        Me.menustrip_other_change.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menustrip_other_change_account, Me.menustrip_other_change_color})
        '
        'menustrip_other_change_account
        '
        Me.menustrip_other_change_account.Index = 0
        '
        'menustrip_other_change_color
        '
        Me.menustrip_other_change_color.Index = 1
        '
        'menustrip_other_event_detection
        '
        Me.menustrip_other_event_detection.Index = 1
        Me.menustrip_other_event_detection.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menustrip_other_development_force_emergency_mode})
        '
        'menustrip_other_development_force_emergency_mode
        '
        Me.menustrip_other_development_force_emergency_mode.Index = 0
        '
        'ncenter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 295)
        Me.Controls.Add(Me.pn1)
        Me.Controls.Add(Me.lpnl)
        Me.Icon = Global.zenderio.My.Resources.Resources.icon
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ncenter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.lpnl.ResumeLayout(False)
        Me.m_right.ResumeLayout(False)
        Me.fp1.ResumeLayout(False)
        Me.fp2.ResumeLayout(False)
        Me.fp3.ResumeLayout(False)
        Me.pn1.ResumeLayout(False)
        Me.pn1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend menu_other As System.Windows.Forms.ContextMenu
    Friend WithEvents menustrip_other_change_account As System.Windows.Forms.MenuItem
    Friend WithEvents menustrip_other_development_force_emergency_mode As System.Windows.Forms.MenuItem
    Friend WithEvents lpnl As System.Windows.Forms.Panel
    Friend WithEvents npnl As zenderio.Controls.nlinedpanel
    Friend WithEvents b_sync As zenderio.Controls.actionbutton
    Friend WithEvents rb1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb5 As System.Windows.Forms.RadioButton
    Friend WithEvents cb1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb3 As System.Windows.Forms.CheckBox
    Friend WithEvents rb2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb3 As System.Windows.Forms.RadioButton
    Friend WithEvents cb4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb5 As System.Windows.Forms.CheckBox
    Friend WithEvents rb4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb6 As System.Windows.Forms.RadioButton
    Friend WithEvents rb7 As System.Windows.Forms.RadioButton
    Friend WithEvents rb8 As System.Windows.Forms.RadioButton
    Friend WithEvents rb9 As System.Windows.Forms.RadioButton
    Friend WithEvents fp1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents fp2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lp2 As zenderio.Controls.nlinedpanel
    Friend WithEvents fp3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lp1 As zenderio.Controls.nlinedpanel
    Friend WithEvents pb1 As zenderio.Controls.ProgressBar
    Friend WithEvents pn1 As System.Windows.Forms.Panel
    Friend WithEvents tt1 As System.Windows.Forms.ToolTip
    Friend WithEvents b_engine As zenderio.Controls.actionbutton
    Friend WithEvents m_right As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents b_more As zenderio.Controls.actionbutton
    Friend WithEvents menustrip_other_change As System.Windows.Forms.MenuItem
    Friend WithEvents menustrip_other_event_detection As System.Windows.Forms.MenuItem
    Friend WithEvents menustrip_other_change_color As System.Windows.Forms.MenuItem
    Friend WithEvents cb6 As New System.Windows.Forms.RadioButton
End Class
