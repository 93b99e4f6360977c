Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelrodexProfile))
        Me.cboEqCategory.Items.AddRange(New Object() {"cnc-router", "cnc-mill", "cnc-lathe", "laser", "plasma", "waterjet", "3d-printer", "press", "welder", "sander", "compressor", "extractor", "hand-tool", "other"})
        Me.cboEqCategory.Location = New System.Drawing.Point(220, 38)
        Me.cboEqCategory.Name = "cboEqCategory"
        Me.cboEqCategory.Size = New System.Drawing.Size(90, 23)
        Me.cboEqCategory.TabIndex = 3
        '
        'lblEqMakeLabel
        '
        Me.lblEqMakeLabel.AutoSize = True
        Me.lblEqMakeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqMakeLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqMakeLabel.Location = New System.Drawing.Point(10, 66)
        Me.lblEqMakeLabel.Name = "lblEqMakeLabel"
        Me.lblEqMakeLabel.Size = New System.Drawing.Size(38, 15)
        Me.lblEqMakeLabel.TabIndex = 4
        Me.lblEqMakeLabel.Text = "Make"
        '
        'txtEqMake
        '
        Me.txtEqMake.Location = New System.Drawing.Point(10, 84)
        Me.txtEqMake.MaxLength = 120
        Me.txtEqMake.Name = "txtEqMake"
        Me.txtEqMake.Size = New System.Drawing.Size(145, 23)
        Me.txtEqMake.TabIndex = 5
        '
        'lblEqModelLabel
        '
        Me.lblEqModelLabel.AutoSize = True
        Me.lblEqModelLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqModelLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqModelLabel.Location = New System.Drawing.Point(165, 66)
        Me.lblEqModelLabel.Name = "lblEqModelLabel"
        Me.lblEqModelLabel.Size = New System.Drawing.Size(42, 15)
        Me.lblEqModelLabel.TabIndex = 6
        Me.lblEqModelLabel.Text = "Model"
        '
        'txtEqModel
        '
        Me.txtEqModel.Location = New System.Drawing.Point(165, 84)
        Me.txtEqModel.MaxLength = 120
        Me.txtEqModel.Name = "txtEqModel"
        Me.txtEqModel.Size = New System.Drawing.Size(145, 23)
        Me.txtEqModel.TabIndex = 7
        '
        'lblEqSerialLabel
        '
        Me.lblEqSerialLabel.AutoSize = True
        Me.lblEqSerialLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqSerialLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqSerialLabel.Location = New System.Drawing.Point(10, 112)
        Me.lblEqSerialLabel.Name = "lblEqSerialLabel"
        Me.lblEqSerialLabel.Size = New System.Drawing.Size(85, 15)
        Me.lblEqSerialLabel.TabIndex = 8
        Me.lblEqSerialLabel.Text = "Serial number"
        '
        'txtEqSerial
        '
        Me.txtEqSerial.Location = New System.Drawing.Point(10, 130)
        Me.txtEqSerial.MaxLength = 100
        Me.txtEqSerial.Name = "txtEqSerial"
        Me.txtEqSerial.Size = New System.Drawing.Size(200, 23)
        Me.txtEqSerial.TabIndex = 9
        '
        'lblEqYearLabel
        '
        Me.lblEqYearLabel.AutoSize = True
        Me.lblEqYearLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqYearLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqYearLabel.Location = New System.Drawing.Point(220, 112)
        Me.lblEqYearLabel.Name = "lblEqYearLabel"
        Me.lblEqYearLabel.Size = New System.Drawing.Size(82, 15)
        Me.lblEqYearLabel.TabIndex = 10
        Me.lblEqYearLabel.Text = "Year acquired"
        '
        'numEqYear
        '
        Me.numEqYear.Location = New System.Drawing.Point(220, 130)
        Me.numEqYear.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.numEqYear.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.numEqYear.Name = "numEqYear"
        Me.numEqYear.Size = New System.Drawing.Size(90, 23)
        Me.numEqYear.TabIndex = 11
        Me.numEqYear.Value = New Decimal(New Integer() {2024, 0, 0, 0})
        '
        'lblEqLocationLabel
        '
        Me.lblEqLocationLabel.AutoSize = True
        Me.lblEqLocationLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqLocationLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqLocationLabel.Location = New System.Drawing.Point(10, 158)
        Me.lblEqLocationLabel.Name = "lblEqLocationLabel"
        Me.lblEqLocationLabel.Size = New System.Drawing.Size(54, 15)
        Me.lblEqLocationLabel.TabIndex = 12
        Me.lblEqLocationLabel.Text = "Location"
        '
        'txtEqLocation
        '
        Me.txtEqLocation.Location = New System.Drawing.Point(10, 176)
        Me.txtEqLocation.MaxLength = 120
        Me.txtEqLocation.Name = "txtEqLocation"
        Me.txtEqLocation.Size = New System.Drawing.Size(300, 23)
        Me.txtEqLocation.TabIndex = 13
        '
        'lblEqStatusLabel
        '
        Me.lblEqStatusLabel.AutoSize = True
        Me.lblEqStatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqStatusLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqStatusLabel.Location = New System.Drawing.Point(10, 204)
        Me.lblEqStatusLabel.Name = "lblEqStatusLabel"
        Me.lblEqStatusLabel.Size = New System.Drawing.Size(42, 15)
        Me.lblEqStatusLabel.TabIndex = 14
        Me.lblEqStatusLabel.Text = "Status"
        '
        'cboEqStatus
        '
        Me.cboEqStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEqStatus.FormattingEnabled = True
        Me.cboEqStatus.Items.AddRange(New Object() {"active", "idle", "down", "maintenance", "sold", "retired"})
        Me.cboEqStatus.Location = New System.Drawing.Point(10, 222)
        Me.cboEqStatus.Name = "cboEqStatus"
        Me.cboEqStatus.Size = New System.Drawing.Size(120, 23)
        Me.cboEqStatus.TabIndex = 15
        '
        'lblEqHoursLabel
        '
        Me.lblEqHoursLabel.AutoSize = True
        Me.lblEqHoursLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqHoursLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqHoursLabel.Location = New System.Drawing.Point(145, 204)
        Me.lblEqHoursLabel.Name = "lblEqHoursLabel"
        Me.lblEqHoursLabel.Size = New System.Drawing.Size(62, 15)
        Me.lblEqHoursLabel.TabIndex = 16
        Me.lblEqHoursLabel.Text = "Hours run"
        '
        'numEqHours
        '
        Me.numEqHours.DecimalPlaces = 1
        Me.numEqHours.Location = New System.Drawing.Point(145, 222)
        Me.numEqHours.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numEqHours.Name = "numEqHours"
        Me.numEqHours.Size = New System.Drawing.Size(120, 23)
        Me.numEqHours.TabIndex = 17
        '
        'lblEqNotesLabel
        '
        Me.lblEqNotesLabel.AutoSize = True
        Me.lblEqNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEqNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEqNotesLabel.Location = New System.Drawing.Point(10, 252)
        Me.lblEqNotesLabel.Name = "lblEqNotesLabel"
        Me.lblEqNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblEqNotesLabel.TabIndex = 18
        Me.lblEqNotesLabel.Text = "Notes"
        '
        'txtEqNotes
        '
        Me.txtEqNotes.Location = New System.Drawing.Point(10, 270)
        Me.txtEqNotes.Multiline = True
        Me.txtEqNotes.Name = "txtEqNotes"
        Me.txtEqNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEqNotes.Size = New System.Drawing.Size(300, 60)
        Me.txtEqNotes.TabIndex = 19
        '
        'cmdEquipmentSave
        '
        Me.cmdEquipmentSave.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdEquipmentSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEquipmentSave.Location = New System.Drawing.Point(10, 340)
        Me.cmdEquipmentSave.Name = "cmdEquipmentSave"
        Me.cmdEquipmentSave.ShowTextEffects = False
        Me.cmdEquipmentSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdEquipmentSave.TabIndex = 20
        Me.cmdEquipmentSave.Text = "Save"
        Me.cmdEquipmentSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdEquipmentArchive
        '
        Me.cmdEquipmentArchive.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdEquipmentArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEquipmentArchive.Location = New System.Drawing.Point(95, 340)
        Me.cmdEquipmentArchive.Name = "cmdEquipmentArchive"
        Me.cmdEquipmentArchive.ShowTextEffects = False
        Me.cmdEquipmentArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdEquipmentArchive.TabIndex = 21
        Me.cmdEquipmentArchive.Text = "Archive"
        Me.cmdEquipmentArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdEquipmentRestore
        '
        Me.cmdEquipmentRestore.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdEquipmentRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEquipmentRestore.Location = New System.Drawing.Point(95, 340)
        Me.cmdEquipmentRestore.Name = "cmdEquipmentRestore"
        Me.cmdEquipmentRestore.ShowTextEffects = False
        Me.cmdEquipmentRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdEquipmentRestore.TabIndex = 22
        Me.cmdEquipmentRestore.Text = "Restore"
        Me.cmdEquipmentRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdEquipmentRestore.Visible = False
        '
        'lblEquipmentEditStatus
        '
        Me.lblEquipmentEditStatus.AutoSize = True
        Me.lblEquipmentEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblEquipmentEditStatus.Location = New System.Drawing.Point(10, 378)
        Me.lblEquipmentEditStatus.Name = "lblEquipmentEditStatus"
        Me.lblEquipmentEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblEquipmentEditStatus.TabIndex = 23
        '
        'tabTeam
        '
        Me.tabTeam.Controls.Add(Me.Panel10)
        Me.tabTeam.Controls.Add(Me.cmdRefreshTeam)
        Me.tabTeam.Controls.Add(Me.lblTeamEditStatus)
        Me.tabTeam.Controls.Add(Me.lstTeam)
        Me.tabTeam.Controls.Add(Me.lblInvitePrompt)
        Me.tabTeam.Controls.Add(Me.txtInviteEmail)
        Me.tabTeam.Controls.Add(Me.cboInviteRole)
        Me.tabTeam.Controls.Add(Me.lblTeamSelectionPrompt)
        Me.tabTeam.Controls.Add(Me.cboMemberRole)
        Me.tabTeam.Controls.Add(Me.cmdInviteSend)
        Me.tabTeam.Controls.Add(Me.cmdMemberApplyRole)
        Me.tabTeam.Controls.Add(Me.cmdMemberRemove)
        Me.tabTeam.Controls.Add(Me.cmdMemberCancelInvite)
        Me.tabTeam.Location = New System.Drawing.Point(4, 24)
        Me.tabTeam.Name = "tabTeam"
        Me.tabTeam.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTeam.Size = New System.Drawing.Size(816, 509)
        Me.tabTeam.TabIndex = 6
        Me.tabTeam.Text = "Team"
        Me.tabTeam.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.BackgroundImage = CType(resources.GetObject("Panel10.BackgroundImage"), System.Drawing.Image)
        Me.Panel10.Controls.Add(Me.Label8)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 3)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(810, 47)
        Me.Panel10.TabIndex = 39
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(7, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(427, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Members and pending invitations. Invite or change roles from the web app."
        '
        'cmdRefreshTeam
        '
        Me.cmdRefreshTeam.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdRefreshTeam.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshTeam.Location = New System.Drawing.Point(6, 56)
        Me.cmdRefreshTeam.Name = "cmdRefreshTeam"
        Me.cmdRefreshTeam.ShowTextEffects = False
        Me.cmdRefreshTeam.Size = New System.Drawing.Size(148, 32)
        Me.cmdRefreshTeam.TabIndex = 1
        Me.cmdRefreshTeam.Text = "Refresh list"
        Me.cmdRefreshTeam.ThemeColor = System.Drawing.Color.LightBlue
        '
        'lstTeam
        '
        Me.lstTeam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstTeam.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTeamName, Me.colTeamEmail, Me.colTeamRole, Me.colTeamStatus})
        Me.lstTeam.FullRowSelect = True
        Me.lstTeam.GridLines = True
        Me.lstTeam.HideSelection = False
        Me.lstTeam.Location = New System.Drawing.Point(3, 94)
        Me.lstTeam.MultiSelect = False
        Me.lstTeam.Name = "lstTeam"
        Me.lstTeam.Size = New System.Drawing.Size(810, 377)
        Me.lstTeam.TabIndex = 2
        Me.lstTeam.UseCompatibleStateImageBehavior = False
        Me.lstTeam.View = System.Windows.Forms.View.Details
        '
        'colTeamName
        '
        Me.colTeamName.Text = "Display name"
        Me.colTeamName.Width = 240
        '
        'colTeamEmail
        '
        Me.colTeamEmail.Text = "Email"
        Me.colTeamEmail.Width = 280
        '
        'colTeamRole
        '
        Me.colTeamRole.Text = "Role"
        Me.colTeamRole.Width = 130
        '
        'colTeamStatus
        '
        Me.colTeamStatus.Text = "Status"
        Me.colTeamStatus.Width = 130
        '
        'lblInvitePrompt
        '
        Me.lblInvitePrompt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInvitePrompt.AutoSize = True
        Me.lblInvitePrompt.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblInvitePrompt.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblInvitePrompt.Location = New System.Drawing.Point(167, 65)
        Me.lblInvitePrompt.Name = "lblInvitePrompt"
        Me.lblInvitePrompt.Size = New System.Drawing.Size(121, 15)
        Me.lblInvitePrompt.TabIndex = 3
        Me.lblInvitePrompt.Text = "Invite new member:"
        '
        'txtInviteEmail
        '
        Me.txtInviteEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInviteEmail.Location = New System.Drawing.Point(295, 61)
        Me.txtInviteEmail.MaxLength = 254
        Me.txtInviteEmail.Name = "txtInviteEmail"
        Me.txtInviteEmail.Size = New System.Drawing.Size(280, 23)
        Me.txtInviteEmail.TabIndex = 4
        '
        'cboInviteRole
        '
        Me.cboInviteRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboInviteRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInviteRole.FormattingEnabled = True
        Me.cboInviteRole.Items.AddRange(New Object() {"admin", "staff"})
        Me.cboInviteRole.Location = New System.Drawing.Point(582, 61)
        Me.cboInviteRole.Name = "cboInviteRole"
        Me.cboInviteRole.Size = New System.Drawing.Size(112, 23)
        Me.cboInviteRole.TabIndex = 5
        '
        'lblTeamSelectionPrompt
        '
        Me.lblTeamSelectionPrompt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTeamSelectionPrompt.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTeamSelectionPrompt.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTeamSelectionPrompt.Location = New System.Drawing.Point(3, 478)
        Me.lblTeamSelectionPrompt.Name = "lblTeamSelectionPrompt"
        Me.lblTeamSelectionPrompt.Size = New System.Drawing.Size(451, 23)
        Me.lblTeamSelectionPrompt.TabIndex = 7
        Me.lblTeamSelectionPrompt.Text = "Selected: (none)"
        Me.lblTeamSelectionPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboMemberRole
        '
        Me.cboMemberRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMemberRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMemberRole.FormattingEnabled = True
        Me.cboMemberRole.Items.AddRange(New Object() {"admin", "staff"})
        Me.cboMemberRole.Location = New System.Drawing.Point(463, 478)
        Me.cboMemberRole.Name = "cboMemberRole"
        Me.cboMemberRole.Size = New System.Drawing.Size(112, 23)
        Me.cboMemberRole.TabIndex = 8
        '
        'lblTeamEditStatus
        '
        Me.lblTeamEditStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTeamEditStatus.AutoSize = True
        Me.lblTeamEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblTeamEditStatus.Location = New System.Drawing.Point(13, 407)
        Me.lblTeamEditStatus.Name = "lblTeamEditStatus"
        Me.lblTeamEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblTeamEditStatus.TabIndex = 12
        '
        'cmdInviteSend
        '
        Me.cmdInviteSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInviteSend.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdInviteSend.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInviteSend.Location = New System.Drawing.Point(700, 59)
        Me.cmdInviteSend.Name = "cmdInviteSend"
        Me.cmdInviteSend.ShowTextEffects = False
        Me.cmdInviteSend.Size = New System.Drawing.Size(110, 26)
        Me.cmdInviteSend.TabIndex = 6
        Me.cmdInviteSend.Text = "Send invite"
        Me.cmdInviteSend.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdMemberApplyRole
        '
        Me.cmdMemberApplyRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMemberApplyRole.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdMemberApplyRole.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMemberApplyRole.Location = New System.Drawing.Point(585, 477)
        Me.cmdMemberApplyRole.Name = "cmdMemberApplyRole"
        Me.cmdMemberApplyRole.ShowTextEffects = False
        Me.cmdMemberApplyRole.Size = New System.Drawing.Size(110, 26)
        Me.cmdMemberApplyRole.TabIndex = 9
        Me.cmdMemberApplyRole.Text = "Change role"
        Me.cmdMemberApplyRole.ThemeColor = System.Drawing.Color.LightYellow
        '
        'cmdMemberRemove
        '
        Me.cmdMemberRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMemberRemove.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdMemberRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMemberRemove.Location = New System.Drawing.Point(701, 477)
        Me.cmdMemberRemove.Name = "cmdMemberRemove"
        Me.cmdMemberRemove.ShowTextEffects = False
        Me.cmdMemberRemove.Size = New System.Drawing.Size(110, 26)
        Me.cmdMemberRemove.TabIndex = 10
        Me.cmdMemberRemove.Text = "Remove member"
        Me.cmdMemberRemove.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdMemberCancelInvite
        '
        Me.cmdMemberCancelInvite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMemberCancelInvite.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdMemberCancelInvite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMemberCancelInvite.Location = New System.Drawing.Point(701, 477)
        Me.cmdMemberCancelInvite.Name = "cmdMemberCancelInvite"
        Me.cmdMemberCancelInvite.ShowTextEffects = False
        Me.cmdMemberCancelInvite.Size = New System.Drawing.Size(110, 26)
        Me.cmdMemberCancelInvite.TabIndex = 11
        Me.cmdMemberCancelInvite.Text = "Cancel invite"
        Me.cmdMemberCancelInvite.ThemeColor = System.Drawing.Color.LightCoral
        Me.cmdMemberCancelInvite.Visible = False
        '
        'tabFeedback
        '
        Me.tabFeedback.Controls.Add(Me.lblFeedbackType)
        Me.tabFeedback.Controls.Add(Me.cmbFeedbackType)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackSubject)
        Me.tabFeedback.Controls.Add(Me.txtFeedbackSubject)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackHint)
        Me.tabFeedback.Controls.Add(Me.txtFeedbackMessage)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackSubmit)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackStatus)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackAttachTitle)
        Me.tabFeedback.Controls.Add(Me.lstFeedbackFiles)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackAddFiles)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackRemoveFile)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackShotCommander)
        Me.tabFeedback.Controls.Add(Me.cmdFeedbackShotSuite)
        Me.tabFeedback.Controls.Add(Me.lblFeedbackShotHint)
        Me.tabFeedback.Controls.Add(Me.Panel11)
        Me.tabFeedback.Location = New System.Drawing.Point(4, 24)
        Me.tabFeedback.Name = "tabFeedback"
        Me.tabFeedback.Size = New System.Drawing.Size(816, 509)
        Me.tabFeedback.TabIndex = 10
        Me.tabFeedback.Text = "Feedback!"
        Me.tabFeedback.UseVisualStyleBackColor = True
        '
        'lblFeedbackType
        '
        Me.lblFeedbackType.AutoSize = True
        Me.lblFeedbackType.Location = New System.Drawing.Point(12, 60)
        Me.lblFeedbackType.Name = "lblFeedbackType"
        Me.lblFeedbackType.Size = New System.Drawing.Size(142, 15)
        Me.lblFeedbackType.TabIndex = 33
        Me.lblFeedbackType.Text = "What are you sending us?"
        '
        'cmbFeedbackType
        '
        Me.cmbFeedbackType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFeedbackType.FormattingEnabled = True
        Me.cmbFeedbackType.Items.AddRange(New Object() {"A bug or problem", "A feature request or idea"})
        Me.cmbFeedbackType.Location = New System.Drawing.Point(12, 78)
        Me.cmbFeedbackType.Name = "cmbFeedbackType"
        Me.cmbFeedbackType.Size = New System.Drawing.Size(210, 23)
        Me.cmbFeedbackType.TabIndex = 34
        '
        'lblFeedbackSubject
        '
        Me.lblFeedbackSubject.AutoSize = True
        Me.lblFeedbackSubject.Location = New System.Drawing.Point(12, 110)
        Me.lblFeedbackSubject.Name = "lblFeedbackSubject"
        Me.lblFeedbackSubject.Size = New System.Drawing.Size(88, 15)
        Me.lblFeedbackSubject.TabIndex = 35
        Me.lblFeedbackSubject.Text = "Short summary"
        '
        'txtFeedbackSubject
        '
        Me.txtFeedbackSubject.Location = New System.Drawing.Point(12, 128)
        Me.txtFeedbackSubject.MaxLength = 200
        Me.txtFeedbackSubject.Name = "txtFeedbackSubject"
        Me.txtFeedbackSubject.Size = New System.Drawing.Size(448, 23)
        Me.txtFeedbackSubject.TabIndex = 36
        '
        'lblFeedbackHint
        '
        Me.lblFeedbackHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblFeedbackHint.Location = New System.Drawing.Point(12, 158)
        Me.lblFeedbackHint.Name = "lblFeedbackHint"
        Me.lblFeedbackHint.Size = New System.Drawing.Size(448, 48)
        Me.lblFeedbackHint.TabIndex = 37
        Me.lblFeedbackHint.Text = "Tell us what you were doing, what happened and what you expected to happen. Paste" &
    " any error message text here exactly as it appears, it saves a lot of back and fo" &
    "rth!"
        '
        'txtFeedbackMessage
        '
        Me.txtFeedbackMessage.AcceptsReturn = True
        Me.txtFeedbackMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFeedbackMessage.Location = New System.Drawing.Point(12, 208)
        Me.txtFeedbackMessage.MaxLength = 60000
        Me.txtFeedbackMessage.Multiline = True
        Me.txtFeedbackMessage.Name = "txtFeedbackMessage"
        Me.txtFeedbackMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFeedbackMessage.Size = New System.Drawing.Size(448, 246)
        Me.txtFeedbackMessage.TabIndex = 38
        '
        'cmdFeedbackSubmit
        '
        Me.cmdFeedbackSubmit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackSubmit.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdFeedbackSubmit.Location = New System.Drawing.Point(12, 462)
        Me.cmdFeedbackSubmit.Name = "cmdFeedbackSubmit"
        Me.cmdFeedbackSubmit.ShowTextEffects = False
        Me.cmdFeedbackSubmit.Size = New System.Drawing.Size(170, 38)
        Me.cmdFeedbackSubmit.TabIndex = 39
        Me.cmdFeedbackSubmit.Text = "Send to SELRODEX"
        Me.cmdFeedbackSubmit.ThemeColor = System.Drawing.Color.MediumSeaGreen
        '
        'lblFeedbackStatus
        '
        Me.lblFeedbackStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFeedbackStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblFeedbackStatus.Location = New System.Drawing.Point(192, 462)
        Me.lblFeedbackStatus.Name = "lblFeedbackStatus"
        Me.lblFeedbackStatus.Size = New System.Drawing.Size(268, 38)
        Me.lblFeedbackStatus.TabIndex = 40
        Me.lblFeedbackStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFeedbackAttachTitle
        '
        Me.lblFeedbackAttachTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFeedbackAttachTitle.AutoSize = True
        Me.lblFeedbackAttachTitle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblFeedbackAttachTitle.Location = New System.Drawing.Point(472, 60)
        Me.lblFeedbackAttachTitle.Name = "lblFeedbackAttachTitle"
        Me.lblFeedbackAttachTitle.Size = New System.Drawing.Size(79, 15)
        Me.lblFeedbackAttachTitle.TabIndex = 41
        Me.lblFeedbackAttachTitle.Text = "Attachments"
        '
        'lstFeedbackFiles
        '
        Me.lstFeedbackFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFeedbackFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFbFileName, Me.colFbFileSize})
        Me.lstFeedbackFiles.FullRowSelect = True
        Me.lstFeedbackFiles.HideSelection = False
        Me.lstFeedbackFiles.Location = New System.Drawing.Point(472, 80)
        Me.lstFeedbackFiles.Name = "lstFeedbackFiles"
        Me.lstFeedbackFiles.Size = New System.Drawing.Size(332, 180)
        Me.lstFeedbackFiles.TabIndex = 42
        Me.lstFeedbackFiles.UseCompatibleStateImageBehavior = False
        Me.lstFeedbackFiles.View = System.Windows.Forms.View.Details
        '
        'colFbFileName
        '
        Me.colFbFileName.Text = "File"
        Me.colFbFileName.Width = 225
        '
        'colFbFileSize
        '
        Me.colFbFileSize.Text = "Size"
        Me.colFbFileSize.Width = 80
        '
        'cmdFeedbackAddFiles
        '
        Me.cmdFeedbackAddFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackAddFiles.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdFeedbackAddFiles.Location = New System.Drawing.Point(472, 266)
        Me.cmdFeedbackAddFiles.Name = "cmdFeedbackAddFiles"
        Me.cmdFeedbackAddFiles.ShowTextEffects = False
        Me.cmdFeedbackAddFiles.Size = New System.Drawing.Size(160, 30)
        Me.cmdFeedbackAddFiles.TabIndex = 43
        Me.cmdFeedbackAddFiles.Text = "Attach files..."
        Me.cmdFeedbackAddFiles.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'cmdFeedbackRemoveFile
        '
        Me.cmdFeedbackRemoveFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackRemoveFile.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdFeedbackRemoveFile.Location = New System.Drawing.Point(644, 266)
        Me.cmdFeedbackRemoveFile.Name = "cmdFeedbackRemoveFile"
        Me.cmdFeedbackRemoveFile.ShowTextEffects = False
        Me.cmdFeedbackRemoveFile.Size = New System.Drawing.Size(160, 30)
        Me.cmdFeedbackRemoveFile.TabIndex = 44
        Me.cmdFeedbackRemoveFile.Text = "Remove selected"
        Me.cmdFeedbackRemoveFile.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdFeedbackShotCommander
        '
        Me.cmdFeedbackShotCommander.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackShotCommander.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdFeedbackShotCommander.Location = New System.Drawing.Point(472, 302)
        Me.cmdFeedbackShotCommander.Name = "cmdFeedbackShotCommander"
        Me.cmdFeedbackShotCommander.ShowTextEffects = False
        Me.cmdFeedbackShotCommander.Size = New System.Drawing.Size(332, 30)
        Me.cmdFeedbackShotCommander.TabIndex = 45
        Me.cmdFeedbackShotCommander.Text = "Attach a screenshot of SELRODEX Commander"
        Me.cmdFeedbackShotCommander.ThemeColor = System.Drawing.Color.Khaki
        '
        'cmdFeedbackShotSuite
        '
        Me.cmdFeedbackShotSuite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFeedbackShotSuite.ButtonTheme = SButton.CButton.Themes.Material
        Me.cmdFeedbackShotSuite.Location = New System.Drawing.Point(472, 338)
        Me.cmdFeedbackShotSuite.Name = "cmdFeedbackShotSuite"
        Me.cmdFeedbackShotSuite.ShowTextEffects = False
        Me.cmdFeedbackShotSuite.Size = New System.Drawing.Size(332, 30)
        Me.cmdFeedbackShotSuite.TabIndex = 46
        Me.cmdFeedbackShotSuite.Text = "Attach a screenshot of SELRODEX Design Suite"
        Me.cmdFeedbackShotSuite.ThemeColor = System.Drawing.Color.Khaki
        '
        'lblFeedbackShotHint
        '
        Me.lblFeedbackShotHint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFeedbackShotHint.ForeColor = System.Drawing.Color.DimGray
        Me.lblFeedbackShotHint.Location = New System.Drawing.Point(472, 374)
        Me.lblFeedbackShotHint.Name = "lblFeedbackShotHint"
        Me.lblFeedbackShotHint.Size = New System.Drawing.Size(332, 62)
        Me.lblFeedbackShotHint.TabIndex = 47
        Me.lblFeedbackShotHint.Text = "One click grabs a clean screenshot of the app window and attaches it automaticall" &
    "y. Much easier to read than a phone photo of the screen!"
        '
        'Panel11
        '
        Me.Panel11.BackgroundImage = CType(resources.GetObject("Panel11.BackgroundImage"), System.Drawing.Image)
        Me.Panel11.Controls.Add(Me.Label15)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(816, 47)
        Me.Panel11.TabIndex = 32
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(7, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(622, 15)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "We are extremely proactive to making sure you get the best value from this servic" &
    "e. Your feedback is critical!"
        '
        'lblStatus
        '
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStatus.Location = New System.Drawing.Point(0, 537)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(8, 4, 8, 0)
        Me.lblStatus.Size = New System.Drawing.Size(824, 24)
        Me.lblStatus.TabIndex = 1
        '
        'frmSelrodexProfile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 561)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.lblStatus)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(840, 600)
        Me.Name = "frmSelrodexProfile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SELRODEX Business - My Profile"
        Me.tabs.ResumeLayout(False)
        Me.tabAccount.ResumeLayout(False)
        Me.tabAccount.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpJobNotifications.ResumeLayout(False)
        Me.grpJobNotifications.PerformLayout()
        Me.tabGetQuotes.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tabJobs.ResumeLayout(False)
        Me.tabJobs.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.grpJobFiles.ResumeLayout(False)
        Me.grpJobEdit.ResumeLayout(False)
        Me.grpJobEdit.PerformLayout()
        CType(Me.numJobReminderOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numJobPriority, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numJobRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabClients.ResumeLayout(False)
        Me.tabClients.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.grpClientEdit.ResumeLayout(False)
        Me.panClientEditScroll.ResumeLayout(False)
        Me.panClientEditScroll.PerformLayout()
        Me.tabStock.ResumeLayout(False)
        Me.tabStock.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.grpStockEdit.ResumeLayout(False)
        Me.grpStockEdit.PerformLayout()
        CType(Me.numStockCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numStockReorder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProducts.ResumeLayout(False)
        Me.tabProducts.PerformLayout()
        Me.panProductsHeader.ResumeLayout(False)
        Me.panProductsHeader.PerformLayout()
        Me.grpProductEdit.ResumeLayout(False)
        Me.panProductEditScroll.ResumeLayout(False)
        Me.panProductEditScroll.PerformLayout()
        CType(Me.numProductMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSuppliersList.ResumeLayout(False)
        Me.tabSuppliersList.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.grpSupplierEdit.ResumeLayout(False)
        Me.grpSupplierEdit.PerformLayout()
        CType(Me.numSupLeadTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBrowse.ResumeLayout(False)
        Me.tabBrowse.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.tabMyBids.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.tabEquipment.ResumeLayout(False)
        Me.tabEquipment.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.grpEquipmentEdit.ResumeLayout(False)
        Me.grpEquipmentEdit.PerformLayout()
        CType(Me.numEqYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEqHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTeam.ResumeLayout(False)
        Me.tabTeam.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.tabFeedback.ResumeLayout(False)
        Me.tabFeedback.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
