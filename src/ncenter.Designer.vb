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
        Me.pb_reload = New zenderio.Controls.ProgressBar()
        Me.b_more = New zenderio.Controls.actionbutton()
        Me.b_engine = New zenderio.Controls.actionbutton()
        Me.b_sync = New zenderio.Controls.actionbutton()
        Me.npnl = New zenderio.Controls.nlinedpanel()
        Me.rb_move_and_resize_fade = New System.Windows.Forms.RadioButton()
        Me.rb_jelly_windows = New System.Windows.Forms.RadioButton()
        Me.cb_pixidust = New System.Windows.Forms.CheckBox()
        Me.cb_kinesis = New System.Windows.Forms.CheckBox()
        Me.cb_kinetic = New System.Windows.Forms.CheckBox()
        Me.rb_fade_inactive = New System.Windows.Forms.RadioButton()
        Me.rb_focus = New System.Windows.Forms.RadioButton()
        Me.cb_window_shift = New System.Windows.Forms.CheckBox()
        Me.cb_bounce = New System.Windows.Forms.CheckBox()
        Me.rb_warp = New System.Windows.Forms.RadioButton()
        Me.rb_visibility_fade = New System.Windows.Forms.RadioButton()
        Me.rb_visibility_fade_aurora = New System.Windows.Forms.RadioButton()
        Me.rb_visibility_changed_none = New System.Windows.Forms.RadioButton()
        Me.rb_being_activated_none = New System.Windows.Forms.RadioButton()
        Me.rb_moving_or_sizing_none = New System.Windows.Forms.RadioButton()
        Me.fp_being_activated = New System.Windows.Forms.FlowLayoutPanel()
        Me.fp_moving_or_sizing = New System.Windows.Forms.FlowLayoutPanel()
        Me.fp_visibility_changed = New System.Windows.Forms.FlowLayoutPanel()
        Me.pn_rows = New System.Windows.Forms.Panel()
        Me.lp_below_moving_or_sizing = New zenderio.Controls.nlinedpanel()
        Me.lp_below_being_activated = New zenderio.Controls.nlinedpanel()
        Me.tt_buttons = New System.Windows.Forms.ToolTip(Me.components)
        Me.menu_other = New System.Windows.Forms.ContextMenu()
        Me.menustrip_other_change = New System.Windows.Forms.MenuItem()
        Me.menustrip_other_change_account = New System.Windows.Forms.MenuItem()
        Me.menustrip_other_change_color = New System.Windows.Forms.MenuItem()
        Me.menustrip_other_event_detection = New System.Windows.Forms.MenuItem()
        Me.menustrip_other_development_force_emergency_mode = New System.Windows.Forms.MenuItem()
        Me.lpnl.SuspendLayout()
        Me.m_right.SuspendLayout()
        Me.fp_being_activated.SuspendLayout()
        Me.fp_moving_or_sizing.SuspendLayout()
        Me.fp_visibility_changed.SuspendLayout()
        Me.pn_rows.SuspendLayout()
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
        Me.m_right.Controls.Add(Me.pb_reload)
        Me.m_right.Controls.Add(Me.b_more)
        Me.m_right.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.m_right.Location = New System.Drawing.Point(542, 2)
        Me.m_right.Margin = New System.Windows.Forms.Padding(0)
        Me.m_right.Name = "m_right"
        Me.m_right.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.m_right.Size = New System.Drawing.Size(146, 30)
        Me.m_right.TabIndex = 101
        '
        'pb_reload
        '
        Me.pb_reload.Location = New System.Drawing.Point(47, 3)
        Me.pb_reload.Name = "pb_reload"
        Me.pb_reload.Size = New System.Drawing.Size(94, 23)
        Me.pb_reload.TabIndex = 100
        Me.pb_reload.Visible = False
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
        'rb_move_and_resize_fade
        '
        Me.rb_move_and_resize_fade.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_move_and_resize_fade.Image = Global.zenderio.My.Resources.Resources.effect_fade
        Me.rb_move_and_resize_fade.Location = New System.Drawing.Point(101, 3)
        Me.rb_move_and_resize_fade.Name = "rb_move_and_resize_fade"
        Me.rb_move_and_resize_fade.Size = New System.Drawing.Size(92, 80)
        Me.rb_move_and_resize_fade.TabIndex = 7
        Me.rb_move_and_resize_fade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_move_and_resize_fade.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_move_and_resize_fade.UseVisualStyleBackColor = True
        '
        'rb_jelly_windows
        '
        Me.rb_jelly_windows.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_jelly_windows.Image = Global.zenderio.My.Resources.Resources.effect_jelly
        Me.rb_jelly_windows.Location = New System.Drawing.Point(395, 3)
        Me.rb_jelly_windows.Name = "rb_jelly_windows"
        Me.rb_jelly_windows.Size = New System.Drawing.Size(92, 80)
        Me.rb_jelly_windows.TabIndex = 10
        Me.rb_jelly_windows.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_jelly_windows.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_jelly_windows.UseVisualStyleBackColor = True
        '
        'cb_pixidust
        '
        Me.cb_pixidust.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_pixidust.Image = Global.zenderio.My.Resources.Resources.effect_pixi
        Me.cb_pixidust.Location = New System.Drawing.Point(493, 3)
        Me.cb_pixidust.Name = "cb_pixidust"
        Me.cb_pixidust.Size = New System.Drawing.Size(92, 80)
        Me.cb_pixidust.TabIndex = 11
        Me.cb_pixidust.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb_pixidust.UseVisualStyleBackColor = True
        '
        'cb_kinesis
        '
        Me.cb_kinesis.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_kinesis.Image = Global.zenderio.My.Resources.Resources.effect_kinetic
        Me.cb_kinesis.Location = New System.Drawing.Point(297, 3)
        Me.cb_kinesis.Name = "cb_kinesis"
        Me.cb_kinesis.Size = New System.Drawing.Size(92, 80)
        Me.cb_kinesis.TabIndex = 9
        Me.cb_kinesis.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb_kinesis.UseVisualStyleBackColor = True
        '
        'cb_kinetic
        '
        Me.cb_kinetic.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_kinetic.Image = Global.zenderio.My.Resources.Resources.effect_kinesis
        Me.cb_kinetic.Location = New System.Drawing.Point(199, 3)
        Me.cb_kinetic.Name = "cb_kinetic"
        Me.cb_kinetic.Size = New System.Drawing.Size(92, 80)
        Me.cb_kinetic.TabIndex = 8
        Me.cb_kinetic.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb_kinetic.UseVisualStyleBackColor = True
        '
        'rb_fade_inactive
        '
        Me.rb_fade_inactive.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_fade_inactive.Image = Global.zenderio.My.Resources.Resources.effect_fade_inactive
        Me.rb_fade_inactive.Location = New System.Drawing.Point(101, 3)
        Me.rb_fade_inactive.Name = "rb_fade_inactive"
        Me.rb_fade_inactive.Size = New System.Drawing.Size(92, 80)
        Me.rb_fade_inactive.TabIndex = 2
        Me.rb_fade_inactive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_fade_inactive.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_fade_inactive.UseVisualStyleBackColor = True
        '
        'rb_focus
        '
        Me.rb_focus.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_focus.Image = Global.zenderio.My.Resources.Resources.effect_contrast_screen
        Me.rb_focus.Location = New System.Drawing.Point(199, 3)
        Me.rb_focus.Name = "rb_focus"
        Me.rb_focus.Size = New System.Drawing.Size(92, 80)
        Me.rb_focus.TabIndex = 3
        Me.rb_focus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_focus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_focus.UseVisualStyleBackColor = True
        '
        'cb_window_shift
        '
        Me.cb_window_shift.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_window_shift.Image = Global.zenderio.My.Resources.Resources.effect_shift
        Me.cb_window_shift.Location = New System.Drawing.Point(395, 3)
        Me.cb_window_shift.Name = "cb_window_shift"
        Me.cb_window_shift.Size = New System.Drawing.Size(92, 80)
        Me.cb_window_shift.TabIndex = 5
        Me.cb_window_shift.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb_window_shift.UseVisualStyleBackColor = True
        '
        'cb_bounce
        '
        Me.cb_bounce.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cb_bounce.Image = Global.zenderio.My.Resources.Resources.effect_bounce
        Me.cb_bounce.Location = New System.Drawing.Point(297, 3)
        Me.cb_bounce.Name = "cb_bounce"
        Me.cb_bounce.Size = New System.Drawing.Size(92, 80)
        Me.cb_bounce.TabIndex = 4
        Me.cb_bounce.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cb_bounce.UseVisualStyleBackColor = True
        '
        'rb_warp
        '
        Me.rb_warp.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_warp.Image = Global.zenderio.My.Resources.Resources.effect_warp
        Me.rb_warp.Location = New System.Drawing.Point(591, 3)
        Me.rb_warp.Name = "rb_warp"
        Me.rb_warp.Size = New System.Drawing.Size(92, 80)
        Me.rb_warp.TabIndex = 12
        Me.rb_warp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_warp.UseVisualStyleBackColor = True
        Me.rb_warp.Visible = False
        '
        'rb_visibility_fade
        '
        Me.rb_visibility_fade.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_visibility_fade.Image = Global.zenderio.My.Resources.Resources.effect_creation_fade
        Me.rb_visibility_fade.Location = New System.Drawing.Point(199, 3)
        Me.rb_visibility_fade.Name = "rb_visibility_fade"
        Me.rb_visibility_fade.Size = New System.Drawing.Size(92, 80)
        Me.rb_visibility_fade.TabIndex = 14
        Me.rb_visibility_fade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_visibility_fade.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_visibility_fade.UseVisualStyleBackColor = True
        '
        'rb_visibility_fade_aurora
        '
        Me.rb_visibility_fade_aurora.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_visibility_fade_aurora.Image = Global.zenderio.My.Resources.Resources.effect_aurora
        Me.rb_visibility_fade_aurora.Location = New System.Drawing.Point(101, 3)
        Me.rb_visibility_fade_aurora.Name = "rb_visibility_fade_aurora"
        Me.rb_visibility_fade_aurora.Size = New System.Drawing.Size(92, 80)
        Me.rb_visibility_fade_aurora.TabIndex = 13
        Me.rb_visibility_fade_aurora.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_visibility_fade_aurora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_visibility_fade_aurora.UseVisualStyleBackColor = True
        '
        'rb_visibility_changed_none
        '
        Me.rb_visibility_changed_none.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_visibility_changed_none.Checked = True
        Me.rb_visibility_changed_none.Image = Global.zenderio.My.Resources.Resources.effect_none
        Me.rb_visibility_changed_none.Location = New System.Drawing.Point(3, 3)
        Me.rb_visibility_changed_none.Name = "rb_visibility_changed_none"
        Me.rb_visibility_changed_none.Size = New System.Drawing.Size(92, 80)
        Me.rb_visibility_changed_none.TabIndex = 12
        Me.rb_visibility_changed_none.TabStop = True
        Me.rb_visibility_changed_none.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_visibility_changed_none.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_visibility_changed_none.UseVisualStyleBackColor = True
        '
        'rb_being_activated_none
        '
        Me.rb_being_activated_none.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_being_activated_none.Checked = True
        Me.rb_being_activated_none.Image = Global.zenderio.My.Resources.Resources.effect_none
        Me.rb_being_activated_none.Location = New System.Drawing.Point(3, 3)
        Me.rb_being_activated_none.Name = "rb_being_activated_none"
        Me.rb_being_activated_none.Size = New System.Drawing.Size(92, 80)
        Me.rb_being_activated_none.TabIndex = 1
        Me.rb_being_activated_none.TabStop = True
        Me.rb_being_activated_none.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_being_activated_none.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_being_activated_none.UseVisualStyleBackColor = True
        '
        'rb_moving_or_sizing_none
        '
        Me.rb_moving_or_sizing_none.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rb_moving_or_sizing_none.Checked = True
        Me.rb_moving_or_sizing_none.Image = Global.zenderio.My.Resources.Resources.effect_none
        Me.rb_moving_or_sizing_none.Location = New System.Drawing.Point(3, 3)
        Me.rb_moving_or_sizing_none.Name = "rb_moving_or_sizing_none"
        Me.rb_moving_or_sizing_none.Size = New System.Drawing.Size(92, 80)
        Me.rb_moving_or_sizing_none.TabIndex = 6
        Me.rb_moving_or_sizing_none.TabStop = True
        Me.rb_moving_or_sizing_none.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_moving_or_sizing_none.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.rb_moving_or_sizing_none.UseVisualStyleBackColor = True
        '
        'fp_being_activated
        '
        Me.fp_being_activated.AutoSize = True
        Me.fp_being_activated.Controls.Add(Me.rb_being_activated_none)
        Me.fp_being_activated.Controls.Add(Me.rb_fade_inactive)
        Me.fp_being_activated.Controls.Add(Me.rb_focus)
        Me.fp_being_activated.Controls.Add(Me.cb_bounce)
        Me.fp_being_activated.Controls.Add(Me.cb_window_shift)
        Me.fp_being_activated.Dock = System.Windows.Forms.DockStyle.Top
        Me.fp_being_activated.Location = New System.Drawing.Point(0, 0)
        Me.fp_being_activated.Margin = New System.Windows.Forms.Padding(0)
        Me.fp_being_activated.Name = "fp_being_activated"
        Me.fp_being_activated.Size = New System.Drawing.Size(688, 86)
        Me.fp_being_activated.TabIndex = 20
        '
        'fp_moving_or_sizing
        '
        Me.fp_moving_or_sizing.AutoSize = True
        Me.fp_moving_or_sizing.Controls.Add(Me.rb_moving_or_sizing_none)
        Me.fp_moving_or_sizing.Controls.Add(Me.rb_move_and_resize_fade)
        Me.fp_moving_or_sizing.Controls.Add(Me.cb_kinetic)
        Me.fp_moving_or_sizing.Controls.Add(Me.cb_kinesis)
        Me.fp_moving_or_sizing.Controls.Add(Me.rb_jelly_windows)
        Me.fp_moving_or_sizing.Controls.Add(Me.cb_pixidust)
        Me.fp_moving_or_sizing.Controls.Add(Me.rb_warp)
        Me.fp_moving_or_sizing.Dock = System.Windows.Forms.DockStyle.Top
        Me.fp_moving_or_sizing.Location = New System.Drawing.Point(0, 88)
        Me.fp_moving_or_sizing.Margin = New System.Windows.Forms.Padding(0)
        Me.fp_moving_or_sizing.Name = "fp_moving_or_sizing"
        Me.fp_moving_or_sizing.Size = New System.Drawing.Size(688, 86)
        Me.fp_moving_or_sizing.TabIndex = 21
        '
        'fp_visibility_changed
        '
        Me.fp_visibility_changed.AutoSize = True
        Me.fp_visibility_changed.Controls.Add(Me.rb_visibility_changed_none)
        Me.fp_visibility_changed.Controls.Add(Me.rb_visibility_fade_aurora)
        Me.fp_visibility_changed.Controls.Add(Me.rb_visibility_fade)
        Me.fp_visibility_changed.Dock = System.Windows.Forms.DockStyle.Top
        Me.fp_visibility_changed.Location = New System.Drawing.Point(0, 176)
        Me.fp_visibility_changed.Name = "fp_visibility_changed"
        Me.fp_visibility_changed.Size = New System.Drawing.Size(688, 86)
        Me.fp_visibility_changed.TabIndex = 23
        '
        'pn_rows
        '
        Me.pn_rows.AutoScroll = True
        Me.pn_rows.Controls.Add(Me.fp_visibility_changed)
        Me.pn_rows.Controls.Add(Me.lp_below_moving_or_sizing)
        Me.pn_rows.Controls.Add(Me.fp_moving_or_sizing)
        Me.pn_rows.Controls.Add(Me.lp_below_being_activated)
        Me.pn_rows.Controls.Add(Me.fp_being_activated)
        Me.pn_rows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pn_rows.Location = New System.Drawing.Point(0, 0)
        Me.pn_rows.Name = "pn_rows"
        Me.pn_rows.Size = New System.Drawing.Size(688, 263)
        Me.pn_rows.TabIndex = 25
        '
        'lp_below_moving_or_sizing
        '
        Me.lp_below_moving_or_sizing.color_dark = System.Drawing.SystemColors.ControlDark
        Me.lp_below_moving_or_sizing.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.lp_below_moving_or_sizing.Dock = System.Windows.Forms.DockStyle.Top
        Me.lp_below_moving_or_sizing.Location = New System.Drawing.Point(0, 174)
        Me.lp_below_moving_or_sizing.Margin = New System.Windows.Forms.Padding(0)
        Me.lp_below_moving_or_sizing.Name = "lp_below_moving_or_sizing"
        Me.lp_below_moving_or_sizing.Size = New System.Drawing.Size(688, 2)
        Me.lp_below_moving_or_sizing.TabIndex = 24
        Me.lp_below_moving_or_sizing.TabStop = False
        '
        'lp_below_being_activated
        '
        Me.lp_below_being_activated.color_dark = System.Drawing.SystemColors.ControlDark
        Me.lp_below_being_activated.color_light = System.Drawing.SystemColors.ControlLightLight
        Me.lp_below_being_activated.Dock = System.Windows.Forms.DockStyle.Top
        Me.lp_below_being_activated.Location = New System.Drawing.Point(0, 86)
        Me.lp_below_being_activated.Margin = New System.Windows.Forms.Padding(0)
        Me.lp_below_being_activated.Name = "lp_below_being_activated"
        Me.lp_below_being_activated.Size = New System.Drawing.Size(688, 2)
        Me.lp_below_being_activated.TabIndex = 22
        Me.lp_below_being_activated.TabStop = False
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
        Me.Controls.Add(Me.pn_rows)
        Me.Controls.Add(Me.lpnl)
        Me.Icon = Global.zenderio.My.Resources.Resources.icon
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ncenter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.lpnl.ResumeLayout(False)
        Me.m_right.ResumeLayout(False)
        Me.fp_being_activated.ResumeLayout(False)
        Me.fp_moving_or_sizing.ResumeLayout(False)
        Me.fp_visibility_changed.ResumeLayout(False)
        Me.pn_rows.ResumeLayout(False)
        Me.pn_rows.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend menu_other As System.Windows.Forms.ContextMenu
    Friend WithEvents menustrip_other_change_account As System.Windows.Forms.MenuItem
    Friend WithEvents menustrip_other_development_force_emergency_mode As System.Windows.Forms.MenuItem
    Friend WithEvents lpnl As System.Windows.Forms.Panel
    Friend WithEvents npnl As zenderio.Controls.nlinedpanel
    Friend WithEvents b_sync As zenderio.Controls.actionbutton
    Friend WithEvents rb_move_and_resize_fade As System.Windows.Forms.RadioButton
    Friend WithEvents rb_jelly_windows As System.Windows.Forms.RadioButton
    Friend WithEvents cb_pixidust As System.Windows.Forms.CheckBox
    Friend WithEvents cb_kinesis As System.Windows.Forms.CheckBox
    Friend WithEvents cb_kinetic As System.Windows.Forms.CheckBox
    Friend WithEvents rb_fade_inactive As System.Windows.Forms.RadioButton
    Friend WithEvents rb_focus As System.Windows.Forms.RadioButton
    Friend WithEvents cb_window_shift As System.Windows.Forms.CheckBox
    Friend WithEvents cb_bounce As System.Windows.Forms.CheckBox
    Friend WithEvents rb_visibility_fade As System.Windows.Forms.RadioButton
    Friend WithEvents rb_visibility_fade_aurora As System.Windows.Forms.RadioButton
    Friend WithEvents rb_visibility_changed_none As System.Windows.Forms.RadioButton
    Friend WithEvents rb_being_activated_none As System.Windows.Forms.RadioButton
    Friend WithEvents rb_moving_or_sizing_none As System.Windows.Forms.RadioButton
    Friend WithEvents fp_being_activated As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents fp_moving_or_sizing As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lp_below_being_activated As zenderio.Controls.nlinedpanel
    Friend WithEvents fp_visibility_changed As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lp_below_moving_or_sizing As zenderio.Controls.nlinedpanel
    Friend WithEvents pb_reload As zenderio.Controls.ProgressBar
    Friend WithEvents pn_rows As System.Windows.Forms.Panel
    Friend WithEvents tt_buttons As System.Windows.Forms.ToolTip
    Friend WithEvents b_engine As zenderio.Controls.actionbutton
    Friend WithEvents m_right As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents b_more As zenderio.Controls.actionbutton
    Friend WithEvents menustrip_other_change As System.Windows.Forms.MenuItem
    Friend WithEvents menustrip_other_event_detection As System.Windows.Forms.MenuItem
    Friend WithEvents menustrip_other_change_color As System.Windows.Forms.MenuItem
    Friend WithEvents rb_warp As New System.Windows.Forms.RadioButton
End Class
