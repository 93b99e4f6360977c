Partial Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelrodexProfile))
        Me.grpJobEdit.Controls.Add(Me.dtpJobReminder)
        Me.grpJobEdit.Controls.Add(Me.lblJobReminderOr)
        Me.grpJobEdit.Controls.Add(Me.lblJobReminderOffsetLabel)
        Me.grpJobEdit.Controls.Add(Me.numJobReminderOffset)
        Me.grpJobEdit.Controls.Add(Me.lblJobPriorityLabel)
        Me.grpJobEdit.Controls.Add(Me.numJobPriority)
        Me.grpJobEdit.Controls.Add(Me.lblJobRateLabel)
        Me.grpJobEdit.Controls.Add(Me.numJobRate)
        Me.grpJobEdit.Controls.Add(Me.lblJobNotesLabel)
        Me.grpJobEdit.Controls.Add(Me.txtJobNotes)
        Me.grpJobEdit.Controls.Add(Me.cmdJobSave)
        Me.grpJobEdit.Controls.Add(Me.cmdJobClone)
        Me.grpJobEdit.Controls.Add(Me.cmdJobCancel)
        Me.grpJobEdit.Controls.Add(Me.lblJobEditStatus)
        Me.grpJobEdit.Controls.Add(Me.cmdJobComplete)
        Me.grpJobEdit.Controls.Add(Me.cmdJobReopen)
        '
        'grpJobEdit
        '
        Me.grpJobEdit.Location = New System.Drawing.Point(488, 87)
        Me.grpJobEdit.Name = "grpJobEdit"
        Me.grpJobEdit.Size = New System.Drawing.Size(322, 416)
        Me.grpJobEdit.TabIndex = 6
        Me.grpJobEdit.TabStop = False
        Me.grpJobEdit.Text = "Job details"
        '
        'lblJobNameLabel
        '
        Me.lblJobNameLabel.AutoSize = True
        Me.lblJobNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobNameLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobNameLabel.Location = New System.Drawing.Point(10, 21)
        Me.lblJobNameLabel.Name = "lblJobNameLabel"
        Me.lblJobNameLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblJobNameLabel.TabIndex = 0
        Me.lblJobNameLabel.Text = "Name"
        '
        'txtJobName
        '
        Me.txtJobName.Location = New System.Drawing.Point(10, 39)
        Me.txtJobName.MaxLength = 200
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(300, 23)
        Me.txtJobName.TabIndex = 1
        '
        'lblJobClientLabel
        '
        Me.lblJobClientLabel.AutoSize = True
        Me.lblJobClientLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobClientLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobClientLabel.Location = New System.Drawing.Point(10, 67)
        Me.lblJobClientLabel.Name = "lblJobClientLabel"
        Me.lblJobClientLabel.Size = New System.Drawing.Size(39, 15)
        Me.lblJobClientLabel.TabIndex = 2
        Me.lblJobClientLabel.Text = "Client"
        '
        'cboJobClient
        '
        Me.cboJobClient.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJobClient.FormattingEnabled = True
        Me.cboJobClient.Location = New System.Drawing.Point(10, 85)
        Me.cboJobClient.Name = "cboJobClient"
        Me.cboJobClient.Size = New System.Drawing.Size(300, 23)
        Me.cboJobClient.TabIndex = 3
        '
        'lblJobDueLabel
        '
        Me.lblJobDueLabel.AutoSize = True
        Me.lblJobDueLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobDueLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobDueLabel.Location = New System.Drawing.Point(10, 119)
        Me.lblJobDueLabel.Name = "lblJobDueLabel"
        Me.lblJobDueLabel.Size = New System.Drawing.Size(30, 15)
        Me.lblJobDueLabel.TabIndex = 4
        Me.lblJobDueLabel.Text = "Due"
        '
        'chkJobHasDue
        '
        Me.chkJobHasDue.AutoSize = True
        Me.chkJobHasDue.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJobHasDue.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkJobHasDue.Location = New System.Drawing.Point(13, 137)
        Me.chkJobHasDue.Name = "chkJobHasDue"
        Me.chkJobHasDue.Size = New System.Drawing.Size(43, 19)
        Me.chkJobHasDue.TabIndex = 5
        Me.chkJobHasDue.Text = "set"
        Me.chkJobHasDue.UseVisualStyleBackColor = True
        '
        'dtpJobDue
        '
        Me.dtpJobDue.CustomFormat = "ddd dd MMM yyyy"
        Me.dtpJobDue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpJobDue.Location = New System.Drawing.Point(60, 137)
        Me.dtpJobDue.Name = "dtpJobDue"
        Me.dtpJobDue.Size = New System.Drawing.Size(205, 23)
        Me.dtpJobDue.TabIndex = 6
        '
        'lblJobReminderLabel
        '
        Me.lblJobReminderLabel.AutoSize = True
        Me.lblJobReminderLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobReminderLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobReminderLabel.Location = New System.Drawing.Point(10, 167)
        Me.lblJobReminderLabel.Name = "lblJobReminderLabel"
        Me.lblJobReminderLabel.Size = New System.Drawing.Size(62, 15)
        Me.lblJobReminderLabel.TabIndex = 7
        Me.lblJobReminderLabel.Text = "Reminder"
        '
        'chkJobHasReminder
        '
        Me.chkJobHasReminder.AutoSize = True
        Me.chkJobHasReminder.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJobHasReminder.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkJobHasReminder.Location = New System.Drawing.Point(13, 190)
        Me.chkJobHasReminder.Name = "chkJobHasReminder"
        Me.chkJobHasReminder.Size = New System.Drawing.Size(43, 19)
        Me.chkJobHasReminder.TabIndex = 8
        Me.chkJobHasReminder.Text = "set"
        Me.chkJobHasReminder.UseVisualStyleBackColor = True
        '
        'dtpJobReminder
        '
        Me.dtpJobReminder.CustomFormat = "ddd dd MMM yyyy HH:mm"
        Me.dtpJobReminder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpJobReminder.Location = New System.Drawing.Point(60, 189)
        Me.dtpJobReminder.Name = "dtpJobReminder"
        Me.dtpJobReminder.Size = New System.Drawing.Size(205, 23)
        Me.dtpJobReminder.TabIndex = 9
        '
        'lblJobReminderOr
        '
        Me.lblJobReminderOr.AutoSize = True
        Me.lblJobReminderOr.ForeColor = System.Drawing.Color.DimGray
        Me.lblJobReminderOr.Location = New System.Drawing.Point(10, 217)
        Me.lblJobReminderOr.Name = "lblJobReminderOr"
        Me.lblJobReminderOr.Size = New System.Drawing.Size(166, 15)
        Me.lblJobReminderOr.TabIndex = 10
        Me.lblJobReminderOr.Text = "OR remind N days before due:"
        '
        'lblJobReminderOffsetLabel
        '
        Me.lblJobReminderOffsetLabel.AutoSize = True
        Me.lblJobReminderOffsetLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobReminderOffsetLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobReminderOffsetLabel.Location = New System.Drawing.Point(10, 241)
        Me.lblJobReminderOffsetLabel.Name = "lblJobReminderOffsetLabel"
        Me.lblJobReminderOffsetLabel.Size = New System.Drawing.Size(36, 15)
        Me.lblJobReminderOffsetLabel.TabIndex = 11
        Me.lblJobReminderOffsetLabel.Text = "Days:"
        '
        'numJobReminderOffset
        '
        Me.numJobReminderOffset.Location = New System.Drawing.Point(50, 239)
        Me.numJobReminderOffset.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.numJobReminderOffset.Name = "numJobReminderOffset"
        Me.numJobReminderOffset.Size = New System.Drawing.Size(60, 23)
        Me.numJobReminderOffset.TabIndex = 12
        '
        'lblJobPriorityLabel
        '
        Me.lblJobPriorityLabel.AutoSize = True
        Me.lblJobPriorityLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobPriorityLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobPriorityLabel.Location = New System.Drawing.Point(135, 241)
        Me.lblJobPriorityLabel.Name = "lblJobPriorityLabel"
        Me.lblJobPriorityLabel.Size = New System.Drawing.Size(51, 15)
        Me.lblJobPriorityLabel.TabIndex = 13
        Me.lblJobPriorityLabel.Text = "Priority:"
        '
        'numJobPriority
        '
        Me.numJobPriority.Location = New System.Drawing.Point(190, 239)
        Me.numJobPriority.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numJobPriority.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numJobPriority.Name = "numJobPriority"
        Me.numJobPriority.Size = New System.Drawing.Size(60, 23)
        Me.numJobPriority.TabIndex = 14
        '
        'lblJobRateLabel
        '
        Me.lblJobRateLabel.AutoSize = True
        Me.lblJobRateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobRateLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobRateLabel.Location = New System.Drawing.Point(10, 279)
        Me.lblJobRateLabel.Name = "lblJobRateLabel"
        Me.lblJobRateLabel.Size = New System.Drawing.Size(91, 15)
        Me.lblJobRateLabel.TabIndex = 15
        Me.lblJobRateLabel.Text = "Rate ($ / hour):"
        '
        'numJobRate
        '
        Me.numJobRate.DecimalPlaces = 2
        Me.numJobRate.Location = New System.Drawing.Point(108, 277)
        Me.numJobRate.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numJobRate.Name = "numJobRate"
        Me.numJobRate.Size = New System.Drawing.Size(90, 23)
        Me.numJobRate.TabIndex = 16
        '
        'lblJobNotesLabel
        '
        Me.lblJobNotesLabel.AutoSize = True
        Me.lblJobNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblJobNotesLabel.Location = New System.Drawing.Point(10, 305)
        Me.lblJobNotesLabel.Name = "lblJobNotesLabel"
        Me.lblJobNotesLabel.Size = New System.Drawing.Size(43, 15)
        Me.lblJobNotesLabel.TabIndex = 17
        Me.lblJobNotesLabel.Text = "Notes:"
        '
        'txtJobNotes
        '
        Me.txtJobNotes.Location = New System.Drawing.Point(10, 323)
        Me.txtJobNotes.Multiline = True
        Me.txtJobNotes.Name = "txtJobNotes"
        Me.txtJobNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtJobNotes.Size = New System.Drawing.Size(300, 50)
        Me.txtJobNotes.TabIndex = 18
        '
        'cmdJobSave
        '
        Me.cmdJobSave.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdJobSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobSave.Location = New System.Drawing.Point(10, 381)
        Me.cmdJobSave.Name = "cmdJobSave"
        Me.cmdJobSave.ShowTextEffects = False
        Me.cmdJobSave.Size = New System.Drawing.Size(70, 28)
        Me.cmdJobSave.TabIndex = 19
        Me.cmdJobSave.Text = "Save"
        Me.cmdJobSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdJobClone
        '
        Me.cmdJobClone.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdJobClone.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobClone.Location = New System.Drawing.Point(85, 381)
        Me.cmdJobClone.Name = "cmdJobClone"
        Me.cmdJobClone.ShowTextEffects = False
        Me.cmdJobClone.Size = New System.Drawing.Size(60, 28)
        Me.cmdJobClone.TabIndex = 20
        Me.cmdJobClone.Text = "Clone"
        Me.cmdJobClone.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'cmdJobCancel
        '
        Me.cmdJobCancel.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdJobCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobCancel.Location = New System.Drawing.Point(225, 381)
        Me.cmdJobCancel.Name = "cmdJobCancel"
        Me.cmdJobCancel.ShowTextEffects = False
        Me.cmdJobCancel.Size = New System.Drawing.Size(80, 28)
        Me.cmdJobCancel.TabIndex = 23
        Me.cmdJobCancel.Text = "Cancel"
        Me.cmdJobCancel.ThemeColor = System.Drawing.Color.LightCoral
        '
        'lblJobEditStatus
        '
        Me.lblJobEditStatus.AutoSize = True
        Me.lblJobEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblJobEditStatus.Location = New System.Drawing.Point(10, 403)
        Me.lblJobEditStatus.Name = "lblJobEditStatus"
        Me.lblJobEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblJobEditStatus.TabIndex = 24
        '
        'cmdJobComplete
        '
        Me.cmdJobComplete.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdJobComplete.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobComplete.Location = New System.Drawing.Point(150, 381)
        Me.cmdJobComplete.Name = "cmdJobComplete"
        Me.cmdJobComplete.ShowTextEffects = False
        Me.cmdJobComplete.Size = New System.Drawing.Size(70, 28)
        Me.cmdJobComplete.TabIndex = 21
        Me.cmdJobComplete.Text = "Complete"
        Me.cmdJobComplete.ThemeColor = System.Drawing.Color.LightYellow
        '
        'cmdJobReopen
        '
        Me.cmdJobReopen.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdJobReopen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJobReopen.Location = New System.Drawing.Point(150, 382)
        Me.cmdJobReopen.Name = "cmdJobReopen"
        Me.cmdJobReopen.ShowTextEffects = False
        Me.cmdJobReopen.Size = New System.Drawing.Size(70, 28)
        Me.cmdJobReopen.TabIndex = 22
        Me.cmdJobReopen.Text = "Reopen"
        Me.cmdJobReopen.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdJobReopen.Visible = False
        '
        'tabClients
        '
        Me.tabClients.Controls.Add(Me.cmdClientsOpenInBrowser)
        Me.tabClients.Controls.Add(Me.Panel4)
        Me.tabClients.Controls.Add(Me.chkClientsShowArchived)
        Me.tabClients.Controls.Add(Me.cmdRefreshClients)
        Me.tabClients.Controls.Add(Me.cmdAddClient)
        Me.tabClients.Controls.Add(Me.lstClients)
        Me.tabClients.Controls.Add(Me.grpClientEdit)
        Me.tabClients.Location = New System.Drawing.Point(4, 24)
        Me.tabClients.Name = "tabClients"
        Me.tabClients.Padding = New System.Windows.Forms.Padding(3)
        Me.tabClients.Size = New System.Drawing.Size(816, 509)
        Me.tabClients.TabIndex = 2
        Me.tabClients.Text = "Clients"
        Me.tabClients.UseVisualStyleBackColor = True
        '
        'cmdClientsOpenInBrowser
        '
        Me.cmdClientsOpenInBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClientsOpenInBrowser.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdClientsOpenInBrowser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClientsOpenInBrowser.Location = New System.Drawing.Point(681, 58)
        Me.cmdClientsOpenInBrowser.Name = "cmdClientsOpenInBrowser"
        Me.cmdClientsOpenInBrowser.ShowTextEffects = False
        Me.cmdClientsOpenInBrowser.Size = New System.Drawing.Size(125, 32)
        Me.cmdClientsOpenInBrowser.TabIndex = 4
        Me.cmdClientsOpenInBrowser.Text = "Open in browser"
        Me.cmdClientsOpenInBrowser.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(810, 47)
        Me.Panel4.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(7, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(458, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Customers you bill work to. Full add / edit / archive flow lives on the web for n" &
    "ow."
        '
        'chkClientsShowArchived
        '
        Me.chkClientsShowArchived.AutoSize = True
        Me.chkClientsShowArchived.Location = New System.Drawing.Point(242, 66)
        Me.chkClientsShowArchived.Name = "chkClientsShowArchived"
        Me.chkClientsShowArchived.Size = New System.Drawing.Size(103, 19)
        Me.chkClientsShowArchived.TabIndex = 3
        Me.chkClientsShowArchived.Text = "Show archived"
        Me.chkClientsShowArchived.UseVisualStyleBackColor = True
        '
        'cmdRefreshClients
        '
        Me.cmdRefreshClients.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdRefreshClients.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshClients.Location = New System.Drawing.Point(10, 58)
        Me.cmdRefreshClients.Name = "cmdRefreshClients"
        Me.cmdRefreshClients.ShowTextEffects = False
        Me.cmdRefreshClients.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshClients.TabIndex = 1
        Me.cmdRefreshClients.Text = "Refresh"
        Me.cmdRefreshClients.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddClient
        '
        Me.cmdAddClient.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdAddClient.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddClient.Location = New System.Drawing.Point(117, 58)
        Me.cmdAddClient.Name = "cmdAddClient"
        Me.cmdAddClient.ShowTextEffects = False
        Me.cmdAddClient.Size = New System.Drawing.Size(110, 32)
        Me.cmdAddClient.TabIndex = 2
        Me.cmdAddClient.Text = "Add client"
        Me.cmdAddClient.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lstClients
        '
        Me.lstClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstClients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCliName, Me.colCliUnbilled, Me.colCliBilled, Me.colCliTotal, Me.colCliCompany, Me.colCliEmail})
        Me.lstClients.FullRowSelect = True
        Me.lstClients.GridLines = True
        Me.lstClients.HideSelection = False
        Me.lstClients.Location = New System.Drawing.Point(10, 100)
        Me.lstClients.MultiSelect = False
        Me.lstClients.Name = "lstClients"
        Me.lstClients.Size = New System.Drawing.Size(371, 400)
        Me.lstClients.TabIndex = 2
        Me.lstClients.UseCompatibleStateImageBehavior = False
        Me.lstClients.View = System.Windows.Forms.View.Details
        '
        'colCliName
        '
        Me.colCliName.Text = "Client"
        Me.colCliName.Width = 140
        '
        'colCliUnbilled
        '
        Me.colCliUnbilled.Text = "Unbilled"
        Me.colCliUnbilled.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCliUnbilled.Width = 70
        '
        'colCliBilled
        '
        Me.colCliBilled.Text = "Billed"
        Me.colCliBilled.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCliBilled.Width = 70
        '
        'colCliTotal
        '
        Me.colCliTotal.Text = "Total"
        Me.colCliTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCliTotal.Width = 70
        '
        'colCliCompany
        '
        Me.colCliCompany.Text = "Company"
        Me.colCliCompany.Width = 150
        '
        'colCliEmail
        '
        Me.colCliEmail.Text = "Email"
        Me.colCliEmail.Width = 170
        '
        'grpClientEdit
        '
        Me.grpClientEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpClientEdit.Controls.Add(Me.panClientEditScroll)
        Me.grpClientEdit.Location = New System.Drawing.Point(387, 93)
        Me.grpClientEdit.Name = "grpClientEdit"
        Me.grpClientEdit.Size = New System.Drawing.Size(422, 408)
        Me.grpClientEdit.TabIndex = 6
        Me.grpClientEdit.TabStop = False
        Me.grpClientEdit.Text = "Client details"
        '
        'panClientEditScroll
        '
        Me.panClientEditScroll.AutoScroll = True
        Me.panClientEditScroll.Controls.Add(Me.lblClientNameLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientName)
        Me.panClientEditScroll.Controls.Add(Me.lblClientCompanyLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientCompany)
        Me.panClientEditScroll.Controls.Add(Me.lblClientContactLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientContact)
        Me.panClientEditScroll.Controls.Add(Me.lblClientEmailLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientEmail)
        Me.panClientEditScroll.Controls.Add(Me.lblClientPhoneLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientPhone)
        Me.panClientEditScroll.Controls.Add(Me.lblClientAbnLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientAbn)
        Me.panClientEditScroll.Controls.Add(Me.lblClientTaxesLabel)
        Me.panClientEditScroll.Controls.Add(Me.chkClientTaxes)
        Me.panClientEditScroll.Controls.Add(Me.lblClientAddressLine1Label)
        Me.panClientEditScroll.Controls.Add(Me.txtClientAddressLine1)
        Me.panClientEditScroll.Controls.Add(Me.lblClientAddressLine2Label)
        Me.panClientEditScroll.Controls.Add(Me.txtClientAddressLine2)
        Me.panClientEditScroll.Controls.Add(Me.lblClientCityLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientCity)
        Me.panClientEditScroll.Controls.Add(Me.lblClientStateLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientState)
        Me.panClientEditScroll.Controls.Add(Me.lblClientPostalCodeLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientPostalCode)
        Me.panClientEditScroll.Controls.Add(Me.lblClientCountryLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientCountry)
        Me.panClientEditScroll.Controls.Add(Me.lblClientNotesLabel)
        Me.panClientEditScroll.Controls.Add(Me.txtClientNotes)
        Me.panClientEditScroll.Controls.Add(Me.cmdClientSave)
        Me.panClientEditScroll.Controls.Add(Me.cmdClientArchive)
        Me.panClientEditScroll.Controls.Add(Me.cmdClientRestore)
        Me.panClientEditScroll.Controls.Add(Me.lblClientEditStatus)
        Me.panClientEditScroll.Controls.Add(Me.panClientEditBottomSpacer)
        Me.panClientEditScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panClientEditScroll.Location = New System.Drawing.Point(3, 19)
        Me.panClientEditScroll.Name = "panClientEditScroll"
        Me.panClientEditScroll.Size = New System.Drawing.Size(416, 386)
        Me.panClientEditScroll.TabIndex = 0
        '
        'lblClientNameLabel
        '
        Me.lblClientNameLabel.AutoSize = True
        Me.lblClientNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientNameLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientNameLabel.Location = New System.Drawing.Point(10, 22)
        Me.lblClientNameLabel.Name = "lblClientNameLabel"
        Me.lblClientNameLabel.Size = New System.Drawing.Size(88, 15)
        Me.lblClientNameLabel.TabIndex = 0
        Me.lblClientNameLabel.Text = "Display name *"
        '
        'txtClientName
        '
        Me.txtClientName.Location = New System.Drawing.Point(10, 40)
        Me.txtClientName.MaxLength = 200
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.Size = New System.Drawing.Size(300, 23)
        Me.txtClientName.TabIndex = 1
        '
        'lblClientCompanyLabel
        '
        Me.lblClientCompanyLabel.AutoSize = True
        Me.lblClientCompanyLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientCompanyLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientCompanyLabel.Location = New System.Drawing.Point(10, 70)
        Me.lblClientCompanyLabel.Name = "lblClientCompanyLabel"
        Me.lblClientCompanyLabel.Size = New System.Drawing.Size(58, 15)
        Me.lblClientCompanyLabel.TabIndex = 2
        Me.lblClientCompanyLabel.Text = "Company"
        '
        'txtClientCompany
        '
        Me.txtClientCompany.Location = New System.Drawing.Point(10, 88)
        Me.txtClientCompany.MaxLength = 200
        Me.txtClientCompany.Name = "txtClientCompany"
        Me.txtClientCompany.Size = New System.Drawing.Size(300, 23)
        Me.txtClientCompany.TabIndex = 3
        '
        'lblClientContactLabel
        '
        Me.lblClientContactLabel.AutoSize = True
        Me.lblClientContactLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientContactLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientContactLabel.Location = New System.Drawing.Point(10, 118)
        Me.lblClientContactLabel.Name = "lblClientContactLabel"
        Me.lblClientContactLabel.Size = New System.Drawing.Size(91, 15)
        Me.lblClientContactLabel.TabIndex = 4
        Me.lblClientContactLabel.Text = "Contact person"
        '
        'txtClientContact
        '
        Me.txtClientContact.Location = New System.Drawing.Point(10, 136)
        Me.txtClientContact.MaxLength = 160
        Me.txtClientContact.Name = "txtClientContact"
        Me.txtClientContact.Size = New System.Drawing.Size(300, 23)
        Me.txtClientContact.TabIndex = 5
        '
        'lblClientEmailLabel
        '
        Me.lblClientEmailLabel.AutoSize = True
        Me.lblClientEmailLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientEmailLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientEmailLabel.Location = New System.Drawing.Point(10, 166)
        Me.lblClientEmailLabel.Name = "lblClientEmailLabel"
        Me.lblClientEmailLabel.Size = New System.Drawing.Size(36, 15)
        Me.lblClientEmailLabel.TabIndex = 6
        Me.lblClientEmailLabel.Text = "Email"
        '
        'txtClientEmail
        '
        Me.txtClientEmail.Location = New System.Drawing.Point(10, 184)
        Me.txtClientEmail.MaxLength = 254
        Me.txtClientEmail.Name = "txtClientEmail"
        Me.txtClientEmail.Size = New System.Drawing.Size(300, 23)
        Me.txtClientEmail.TabIndex = 7
        '
        'lblClientPhoneLabel
        '
        Me.lblClientPhoneLabel.AutoSize = True
        Me.lblClientPhoneLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientPhoneLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientPhoneLabel.Location = New System.Drawing.Point(10, 214)
        Me.lblClientPhoneLabel.Name = "lblClientPhoneLabel"
        Me.lblClientPhoneLabel.Size = New System.Drawing.Size(42, 15)
        Me.lblClientPhoneLabel.TabIndex = 8
        Me.lblClientPhoneLabel.Text = "Phone"
        '
        'txtClientPhone
        '
        Me.txtClientPhone.Location = New System.Drawing.Point(10, 232)
        Me.txtClientPhone.MaxLength = 64
        Me.txtClientPhone.Name = "txtClientPhone"
        Me.txtClientPhone.Size = New System.Drawing.Size(300, 23)
        Me.txtClientPhone.TabIndex = 9
        '
        'lblClientAbnLabel
        '
        Me.lblClientAbnLabel.AutoSize = True
        Me.lblClientAbnLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientAbnLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientAbnLabel.Location = New System.Drawing.Point(10, 262)
        Me.lblClientAbnLabel.Name = "lblClientAbnLabel"
        Me.lblClientAbnLabel.Size = New System.Drawing.Size(137, 15)
        Me.lblClientAbnLabel.TabIndex = 10
        Me.lblClientAbnLabel.Text = "ABN / Business number"
        '
        'txtClientAbn
        '
        Me.txtClientAbn.Location = New System.Drawing.Point(10, 280)
        Me.txtClientAbn.MaxLength = 32
        Me.txtClientAbn.Name = "txtClientAbn"
        Me.txtClientAbn.Size = New System.Drawing.Size(300, 23)
        Me.txtClientAbn.TabIndex = 11
        '
        'lblClientTaxesLabel
        '
        Me.lblClientTaxesLabel.AutoSize = True
        Me.lblClientTaxesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientTaxesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientTaxesLabel.Location = New System.Drawing.Point(10, 310)
        Me.lblClientTaxesLabel.Name = "lblClientTaxesLabel"
        Me.lblClientTaxesLabel.Size = New System.Drawing.Size(97, 15)
        Me.lblClientTaxesLabel.TabIndex = 12
        Me.lblClientTaxesLabel.Text = "Applicable taxes"
        '
        'chkClientTaxes
        '
        Me.chkClientTaxes.CheckOnClick = True
        Me.chkClientTaxes.FormattingEnabled = True
        Me.chkClientTaxes.IntegralHeight = False
        Me.chkClientTaxes.Location = New System.Drawing.Point(10, 328)
        Me.chkClientTaxes.Name = "chkClientTaxes"
        Me.chkClientTaxes.Size = New System.Drawing.Size(380, 90)
        Me.chkClientTaxes.TabIndex = 13
        '
        'lblClientAddressLine1Label
        '
        Me.lblClientAddressLine1Label.AutoSize = True
        Me.lblClientAddressLine1Label.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientAddressLine1Label.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientAddressLine1Label.Location = New System.Drawing.Point(10, 425)
        Me.lblClientAddressLine1Label.Name = "lblClientAddressLine1Label"
        Me.lblClientAddressLine1Label.Size = New System.Drawing.Size(84, 15)
        Me.lblClientAddressLine1Label.TabIndex = 14
        Me.lblClientAddressLine1Label.Text = "Address line 1"
        '
        'txtClientAddressLine1
        '
        Me.txtClientAddressLine1.Location = New System.Drawing.Point(10, 443)
        Me.txtClientAddressLine1.MaxLength = 255
        Me.txtClientAddressLine1.Name = "txtClientAddressLine1"
        Me.txtClientAddressLine1.Size = New System.Drawing.Size(300, 23)
        Me.txtClientAddressLine1.TabIndex = 15
        '
        'lblClientAddressLine2Label
        '
        Me.lblClientAddressLine2Label.AutoSize = True
        Me.lblClientAddressLine2Label.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientAddressLine2Label.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientAddressLine2Label.Location = New System.Drawing.Point(10, 473)
        Me.lblClientAddressLine2Label.Name = "lblClientAddressLine2Label"
        Me.lblClientAddressLine2Label.Size = New System.Drawing.Size(84, 15)
        Me.lblClientAddressLine2Label.TabIndex = 16
        Me.lblClientAddressLine2Label.Text = "Address line 2"
        '
        'txtClientAddressLine2
        '
        Me.txtClientAddressLine2.Location = New System.Drawing.Point(10, 491)
        Me.txtClientAddressLine2.MaxLength = 255
        Me.txtClientAddressLine2.Name = "txtClientAddressLine2"
        Me.txtClientAddressLine2.Size = New System.Drawing.Size(300, 23)
        Me.txtClientAddressLine2.TabIndex = 17
        '
        'lblClientCityLabel
        '
        Me.lblClientCityLabel.AutoSize = True
        Me.lblClientCityLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientCityLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientCityLabel.Location = New System.Drawing.Point(10, 521)
        Me.lblClientCityLabel.Name = "lblClientCityLabel"
        Me.lblClientCityLabel.Size = New System.Drawing.Size(28, 15)
        Me.lblClientCityLabel.TabIndex = 18
        Me.lblClientCityLabel.Text = "City"
        '
        'txtClientCity
        '
        Me.txtClientCity.Location = New System.Drawing.Point(10, 539)
        Me.txtClientCity.MaxLength = 120
        Me.txtClientCity.Name = "txtClientCity"
        Me.txtClientCity.Size = New System.Drawing.Size(175, 23)
        Me.txtClientCity.TabIndex = 19
        '
        'lblClientStateLabel
        '
        Me.lblClientStateLabel.AutoSize = True
        Me.lblClientStateLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientStateLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientStateLabel.Location = New System.Drawing.Point(195, 521)
        Me.lblClientStateLabel.Name = "lblClientStateLabel"
        Me.lblClientStateLabel.Size = New System.Drawing.Size(97, 15)
        Me.lblClientStateLabel.TabIndex = 20
        Me.lblClientStateLabel.Text = "State / Province"
        '
        'txtClientState
        '
        Me.txtClientState.Location = New System.Drawing.Point(195, 539)
        Me.txtClientState.MaxLength = 120
        Me.txtClientState.Name = "txtClientState"
        Me.txtClientState.Size = New System.Drawing.Size(115, 23)
        Me.txtClientState.TabIndex = 21
        '
        'lblClientPostalCodeLabel
        '
        Me.lblClientPostalCodeLabel.AutoSize = True
        Me.lblClientPostalCodeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientPostalCodeLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientPostalCodeLabel.Location = New System.Drawing.Point(10, 569)
        Me.lblClientPostalCodeLabel.Name = "lblClientPostalCodeLabel"
        Me.lblClientPostalCodeLabel.Size = New System.Drawing.Size(70, 15)
        Me.lblClientPostalCodeLabel.TabIndex = 22
        Me.lblClientPostalCodeLabel.Text = "Postal code"
        '
        'txtClientPostalCode
        '
        Me.txtClientPostalCode.Location = New System.Drawing.Point(10, 587)
        Me.txtClientPostalCode.MaxLength = 32
        Me.txtClientPostalCode.Name = "txtClientPostalCode"
        Me.txtClientPostalCode.Size = New System.Drawing.Size(95, 23)
        Me.txtClientPostalCode.TabIndex = 23
        '
        'lblClientCountryLabel
        '
        Me.lblClientCountryLabel.AutoSize = True
        Me.lblClientCountryLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientCountryLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientCountryLabel.Location = New System.Drawing.Point(115, 569)
        Me.lblClientCountryLabel.Name = "lblClientCountryLabel"
        Me.lblClientCountryLabel.Size = New System.Drawing.Size(51, 15)
        Me.lblClientCountryLabel.TabIndex = 24
        Me.lblClientCountryLabel.Text = "Country"
        '
        'txtClientCountry
        '
        Me.txtClientCountry.Location = New System.Drawing.Point(115, 587)
        Me.txtClientCountry.MaxLength = 120
        Me.txtClientCountry.Name = "txtClientCountry"
        Me.txtClientCountry.Size = New System.Drawing.Size(195, 23)
        Me.txtClientCountry.TabIndex = 25
        '
        'lblClientNotesLabel
        '
        Me.lblClientNotesLabel.AutoSize = True
        Me.lblClientNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblClientNotesLabel.Location = New System.Drawing.Point(10, 617)
        Me.lblClientNotesLabel.Name = "lblClientNotesLabel"
        Me.lblClientNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblClientNotesLabel.TabIndex = 26
        Me.lblClientNotesLabel.Text = "Notes"
        '
        'txtClientNotes
        '
        Me.txtClientNotes.Location = New System.Drawing.Point(10, 635)
        Me.txtClientNotes.Multiline = True
        Me.txtClientNotes.Name = "txtClientNotes"
        Me.txtClientNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtClientNotes.Size = New System.Drawing.Size(300, 60)
        Me.txtClientNotes.TabIndex = 27
        '
        'cmdClientSave
        '
        Me.cmdClientSave.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdClientSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClientSave.Location = New System.Drawing.Point(10, 715)
        Me.cmdClientSave.Name = "cmdClientSave"
        Me.cmdClientSave.ShowTextEffects = False
        Me.cmdClientSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdClientSave.TabIndex = 28
        Me.cmdClientSave.Text = "Save"
        Me.cmdClientSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdClientArchive
        '
        Me.cmdClientArchive.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdClientArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClientArchive.Location = New System.Drawing.Point(95, 715)
        Me.cmdClientArchive.Name = "cmdClientArchive"
        Me.cmdClientArchive.ShowTextEffects = False
        Me.cmdClientArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdClientArchive.TabIndex = 29
        Me.cmdClientArchive.Text = "Archive"
        Me.cmdClientArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdClientRestore
        '
        Me.cmdClientRestore.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdClientRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClientRestore.Location = New System.Drawing.Point(95, 715)
        Me.cmdClientRestore.Name = "cmdClientRestore"
        Me.cmdClientRestore.ShowTextEffects = False
        Me.cmdClientRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdClientRestore.TabIndex = 30
        Me.cmdClientRestore.Text = "Restore"
        Me.cmdClientRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdClientRestore.Visible = False
        '
        'lblClientEditStatus
        '
        Me.lblClientEditStatus.AutoSize = True
        Me.lblClientEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblClientEditStatus.Location = New System.Drawing.Point(10, 755)
        Me.lblClientEditStatus.Name = "lblClientEditStatus"
        Me.lblClientEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblClientEditStatus.TabIndex = 31
        '
        'panClientEditBottomSpacer
        '
        Me.panClientEditBottomSpacer.Location = New System.Drawing.Point(10, 734)
        Me.panClientEditBottomSpacer.Name = "panClientEditBottomSpacer"
        Me.panClientEditBottomSpacer.Size = New System.Drawing.Size(300, 24)
        Me.panClientEditBottomSpacer.TabIndex = 32
        '
        'tabStock
        '
        Me.tabStock.Controls.Add(Me.Panel5)
        Me.tabStock.Controls.Add(Me.chkStockShowArchived)
        Me.tabStock.Controls.Add(Me.cmdRefreshStock)
        Me.tabStock.Controls.Add(Me.cmdAddStock)
        Me.tabStock.Controls.Add(Me.lstStock)
        Me.tabStock.Controls.Add(Me.grpStockEdit)
        Me.tabStock.Location = New System.Drawing.Point(4, 24)
        Me.tabStock.Name = "tabStock"
        Me.tabStock.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStock.Size = New System.Drawing.Size(816, 509)
        Me.tabStock.TabIndex = 3
        Me.tabStock.Text = "Stock"
        Me.tabStock.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(810, 47)
        Me.Panel5.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(7, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(435, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Materials and consumables in your inventory. Adjust qty on the web for now."
        '
        'chkStockShowArchived
        '
        Me.chkStockShowArchived.AutoSize = True
        Me.chkStockShowArchived.Location = New System.Drawing.Point(242, 66)
        Me.chkStockShowArchived.Name = "chkStockShowArchived"
        Me.chkStockShowArchived.Size = New System.Drawing.Size(103, 19)
        Me.chkStockShowArchived.TabIndex = 3
        Me.chkStockShowArchived.Text = "Show archived"
        Me.chkStockShowArchived.UseVisualStyleBackColor = True
        '
        'cmdRefreshStock
        '
        Me.cmdRefreshStock.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdRefreshStock.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefreshStock.Location = New System.Drawing.Point(10, 58)
        Me.cmdRefreshStock.Name = "cmdRefreshStock"
        Me.cmdRefreshStock.ShowTextEffects = False
        Me.cmdRefreshStock.Size = New System.Drawing.Size(100, 32)
        Me.cmdRefreshStock.TabIndex = 1
        Me.cmdRefreshStock.Text = "Refresh"
        Me.cmdRefreshStock.ThemeColor = System.Drawing.Color.LightBlue
        '
        'cmdAddStock
        '
        Me.cmdAddStock.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdAddStock.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddStock.Location = New System.Drawing.Point(117, 58)
        Me.cmdAddStock.Name = "cmdAddStock"
        Me.cmdAddStock.ShowTextEffects = False
        Me.cmdAddStock.Size = New System.Drawing.Size(110, 32)
        Me.cmdAddStock.TabIndex = 2
        Me.cmdAddStock.Text = "Add item"
        Me.cmdAddStock.ThemeColor = System.Drawing.Color.LightGreen
        '
        'lstStock
        '
        Me.lstStock.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstStock.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStockName, Me.colStockMaterial, Me.colStockOnHand, Me.colStockUnit, Me.colStockReorder, Me.colStockLocation})
        Me.lstStock.FullRowSelect = True
        Me.lstStock.GridLines = True
        Me.lstStock.HideSelection = False
        Me.lstStock.Location = New System.Drawing.Point(10, 100)
        Me.lstStock.MultiSelect = False
        Me.lstStock.Name = "lstStock"
        Me.lstStock.Size = New System.Drawing.Size(467, 403)
        Me.lstStock.TabIndex = 2
        Me.lstStock.UseCompatibleStateImageBehavior = False
        Me.lstStock.View = System.Windows.Forms.View.Details
        '
        'colStockName
        '
        Me.colStockName.Text = "Item"
        Me.colStockName.Width = 156
        '
        'colStockMaterial
        '
        Me.colStockMaterial.Text = "Material"
        Me.colStockMaterial.Width = 100
        '
        'colStockOnHand
        '
        Me.colStockOnHand.Text = "On hand"
        Me.colStockOnHand.Width = 90
        '
        'colStockUnit
        '
        Me.colStockUnit.Text = "Unit"
        Me.colStockUnit.Width = 70
        '
        'colStockReorder
        '
        Me.colStockReorder.Text = "Reorder at"
        Me.colStockReorder.Width = 90
        '
        'colStockLocation
        '
        Me.colStockLocation.Text = "Location"
        Me.colStockLocation.Width = 110
        '
        'grpStockEdit
        '
        Me.grpStockEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpStockEdit.Controls.Add(Me.lblStockNameLabel)
        Me.grpStockEdit.Controls.Add(Me.txtStockName)
        Me.grpStockEdit.Controls.Add(Me.lblStockSkuLabel)
        Me.grpStockEdit.Controls.Add(Me.txtStockSku)
        Me.grpStockEdit.Controls.Add(Me.lblStockMaterialLabel)
        Me.grpStockEdit.Controls.Add(Me.cboStockMaterial)
        Me.grpStockEdit.Controls.Add(Me.lblStockItemTypeLabel)
        Me.grpStockEdit.Controls.Add(Me.cboStockItemType)
        Me.grpStockEdit.Controls.Add(Me.lblStockUnitLabel)
        Me.grpStockEdit.Controls.Add(Me.cboStockUnit)
        Me.grpStockEdit.Controls.Add(Me.lblStockCostLabel)
        Me.grpStockEdit.Controls.Add(Me.numStockCost)
        Me.grpStockEdit.Controls.Add(Me.lblStockReorderLabel)
        Me.grpStockEdit.Controls.Add(Me.numStockReorder)
        Me.grpStockEdit.Controls.Add(Me.lblStockSupplierLabel)
        Me.grpStockEdit.Controls.Add(Me.cboStockSupplier)
        Me.grpStockEdit.Controls.Add(Me.lblStockLocationLabel)
        Me.grpStockEdit.Controls.Add(Me.txtStockLocation)
        Me.grpStockEdit.Controls.Add(Me.lblStockOnHandLabel)
        Me.grpStockEdit.Controls.Add(Me.lblStockOnHandValue)
        Me.grpStockEdit.Controls.Add(Me.lblStockNotesLabel)
        Me.grpStockEdit.Controls.Add(Me.txtStockNotes)
        Me.grpStockEdit.Controls.Add(Me.cmdStockSave)
        Me.grpStockEdit.Controls.Add(Me.cmdStockArchive)
        Me.grpStockEdit.Controls.Add(Me.cmdStockRestore)
        Me.grpStockEdit.Controls.Add(Me.lblStockEditStatus)
        Me.grpStockEdit.Location = New System.Drawing.Point(483, 92)
        Me.grpStockEdit.Name = "grpStockEdit"
        Me.grpStockEdit.Size = New System.Drawing.Size(322, 380)
        Me.grpStockEdit.TabIndex = 5
        Me.grpStockEdit.TabStop = False
        Me.grpStockEdit.Text = "Stock item details"
        '
        'lblStockNameLabel
        '
        Me.lblStockNameLabel.AutoSize = True
        Me.lblStockNameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockNameLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockNameLabel.Location = New System.Drawing.Point(10, 20)
        Me.lblStockNameLabel.Name = "lblStockNameLabel"
        Me.lblStockNameLabel.Size = New System.Drawing.Size(48, 15)
        Me.lblStockNameLabel.TabIndex = 0
        Me.lblStockNameLabel.Text = "Name *"
        '
        'txtStockName
        '
        Me.txtStockName.Location = New System.Drawing.Point(10, 38)
        Me.txtStockName.MaxLength = 200
        Me.txtStockName.Name = "txtStockName"
        Me.txtStockName.Size = New System.Drawing.Size(200, 23)
        Me.txtStockName.TabIndex = 1
        '
        'lblStockSkuLabel
        '
        Me.lblStockSkuLabel.AutoSize = True
        Me.lblStockSkuLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockSkuLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockSkuLabel.Location = New System.Drawing.Point(220, 20)
        Me.lblStockSkuLabel.Name = "lblStockSkuLabel"
        Me.lblStockSkuLabel.Size = New System.Drawing.Size(31, 15)
        Me.lblStockSkuLabel.TabIndex = 2
        Me.lblStockSkuLabel.Text = "SKU"
        '
        'txtStockSku
        '
        Me.txtStockSku.Location = New System.Drawing.Point(220, 38)
        Me.txtStockSku.MaxLength = 64
        Me.txtStockSku.Name = "txtStockSku"
        Me.txtStockSku.Size = New System.Drawing.Size(90, 23)
        Me.txtStockSku.TabIndex = 3
        '
        'lblStockMaterialLabel
        '
        Me.lblStockMaterialLabel.AutoSize = True
        Me.lblStockMaterialLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockMaterialLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockMaterialLabel.Location = New System.Drawing.Point(10, 66)
        Me.lblStockMaterialLabel.Name = "lblStockMaterialLabel"
        Me.lblStockMaterialLabel.Size = New System.Drawing.Size(81, 15)
        Me.lblStockMaterialLabel.TabIndex = 4
        Me.lblStockMaterialLabel.Text = "Material type"
        '
        'cboStockMaterial
        '
        Me.cboStockMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStockMaterial.FormattingEnabled = True
        Me.cboStockMaterial.Location = New System.Drawing.Point(10, 84)
        Me.cboStockMaterial.Name = "cboStockMaterial"
        Me.cboStockMaterial.Size = New System.Drawing.Size(200, 23)
        Me.cboStockMaterial.TabIndex = 5
        '
        'lblStockItemTypeLabel
        '
        Me.lblStockItemTypeLabel.AutoSize = True
        Me.lblStockItemTypeLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockItemTypeLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockItemTypeLabel.Location = New System.Drawing.Point(220, 66)
        Me.lblStockItemTypeLabel.Name = "lblStockItemTypeLabel"
        Me.lblStockItemTypeLabel.Size = New System.Drawing.Size(62, 15)
        Me.lblStockItemTypeLabel.TabIndex = 6
        Me.lblStockItemTypeLabel.Text = "Item type"
        '
        'cboStockItemType
        '
        Me.cboStockItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStockItemType.FormattingEnabled = True
        Me.cboStockItemType.Items.AddRange(New Object() {"material", "tool", "consumable", "part", "offcut"})
        Me.cboStockItemType.Location = New System.Drawing.Point(220, 84)
        Me.cboStockItemType.Name = "cboStockItemType"
        Me.cboStockItemType.Size = New System.Drawing.Size(90, 23)
        Me.cboStockItemType.TabIndex = 7
        '
        'lblStockUnitLabel
        '
        Me.lblStockUnitLabel.AutoSize = True
        Me.lblStockUnitLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockUnitLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockUnitLabel.Location = New System.Drawing.Point(10, 112)
        Me.lblStockUnitLabel.Name = "lblStockUnitLabel"
        Me.lblStockUnitLabel.Size = New System.Drawing.Size(31, 15)
        Me.lblStockUnitLabel.TabIndex = 8
        Me.lblStockUnitLabel.Text = "Unit"
        '
        'cboStockUnit
        '
        Me.cboStockUnit.FormattingEnabled = True
        Me.cboStockUnit.Items.AddRange(New Object() {"ea", "m", "mm", "kg", "g", "L", "mL", "sheet", "roll", "box", "set"})
        Me.cboStockUnit.Location = New System.Drawing.Point(10, 130)
        Me.cboStockUnit.Name = "cboStockUnit"
        Me.cboStockUnit.Size = New System.Drawing.Size(80, 23)
        Me.cboStockUnit.TabIndex = 9
        '
        'lblStockCostLabel
        '
        Me.lblStockCostLabel.AutoSize = True
        Me.lblStockCostLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockCostLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockCostLabel.Location = New System.Drawing.Point(100, 112)
        Me.lblStockCostLabel.Name = "lblStockCostLabel"
        Me.lblStockCostLabel.Size = New System.Drawing.Size(76, 15)
        Me.lblStockCostLabel.TabIndex = 10
        Me.lblStockCostLabel.Text = "Cost ($/unit)"
        '
        'numStockCost
        '
        Me.numStockCost.DecimalPlaces = 2
        Me.numStockCost.Location = New System.Drawing.Point(100, 130)
        Me.numStockCost.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numStockCost.Name = "numStockCost"
        Me.numStockCost.Size = New System.Drawing.Size(110, 23)
        Me.numStockCost.TabIndex = 11
        '
        'lblStockReorderLabel
        '
        Me.lblStockReorderLabel.AutoSize = True
        Me.lblStockReorderLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockReorderLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockReorderLabel.Location = New System.Drawing.Point(220, 112)
        Me.lblStockReorderLabel.Name = "lblStockReorderLabel"
        Me.lblStockReorderLabel.Size = New System.Drawing.Size(67, 15)
        Me.lblStockReorderLabel.TabIndex = 12
        Me.lblStockReorderLabel.Text = "Reorder at"
        '
        'numStockReorder
        '
        Me.numStockReorder.DecimalPlaces = 2
        Me.numStockReorder.Location = New System.Drawing.Point(220, 130)
        Me.numStockReorder.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numStockReorder.Name = "numStockReorder"
        Me.numStockReorder.Size = New System.Drawing.Size(90, 23)
        Me.numStockReorder.TabIndex = 13
        '
        'lblStockSupplierLabel
        '
        Me.lblStockSupplierLabel.AutoSize = True
        Me.lblStockSupplierLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockSupplierLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockSupplierLabel.Location = New System.Drawing.Point(10, 158)
        Me.lblStockSupplierLabel.Name = "lblStockSupplierLabel"
        Me.lblStockSupplierLabel.Size = New System.Drawing.Size(53, 15)
        Me.lblStockSupplierLabel.TabIndex = 14
        Me.lblStockSupplierLabel.Text = "Supplier"
        '
        'cboStockSupplier
        '
        Me.cboStockSupplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStockSupplier.FormattingEnabled = True
        Me.cboStockSupplier.Location = New System.Drawing.Point(10, 176)
        Me.cboStockSupplier.Name = "cboStockSupplier"
        Me.cboStockSupplier.Size = New System.Drawing.Size(300, 23)
        Me.cboStockSupplier.TabIndex = 15
        '
        'lblStockLocationLabel
        '
        Me.lblStockLocationLabel.AutoSize = True
        Me.lblStockLocationLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockLocationLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockLocationLabel.Location = New System.Drawing.Point(10, 204)
        Me.lblStockLocationLabel.Name = "lblStockLocationLabel"
        Me.lblStockLocationLabel.Size = New System.Drawing.Size(54, 15)
        Me.lblStockLocationLabel.TabIndex = 16
        Me.lblStockLocationLabel.Text = "Location"
        '
        'txtStockLocation
        '
        Me.txtStockLocation.Location = New System.Drawing.Point(10, 222)
        Me.txtStockLocation.MaxLength = 120
        Me.txtStockLocation.Name = "txtStockLocation"
        Me.txtStockLocation.Size = New System.Drawing.Size(200, 23)
        Me.txtStockLocation.TabIndex = 17
        '
        'lblStockOnHandLabel
        '
        Me.lblStockOnHandLabel.AutoSize = True
        Me.lblStockOnHandLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockOnHandLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockOnHandLabel.Location = New System.Drawing.Point(220, 204)
        Me.lblStockOnHandLabel.Name = "lblStockOnHandLabel"
        Me.lblStockOnHandLabel.Size = New System.Drawing.Size(53, 15)
        Me.lblStockOnHandLabel.TabIndex = 18
        Me.lblStockOnHandLabel.Text = "On hand"
        '
        'lblStockOnHandValue
        '
        Me.lblStockOnHandValue.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblStockOnHandValue.ForeColor = System.Drawing.Color.DimGray
        Me.lblStockOnHandValue.Location = New System.Drawing.Point(220, 222)
        Me.lblStockOnHandValue.Name = "lblStockOnHandValue"
        Me.lblStockOnHandValue.Size = New System.Drawing.Size(90, 23)
        Me.lblStockOnHandValue.TabIndex = 19
        Me.lblStockOnHandValue.Text = "-"
        '
        'lblStockNotesLabel
        '
        Me.lblStockNotesLabel.AutoSize = True
        Me.lblStockNotesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStockNotesLabel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblStockNotesLabel.Location = New System.Drawing.Point(10, 250)
        Me.lblStockNotesLabel.Name = "lblStockNotesLabel"
        Me.lblStockNotesLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblStockNotesLabel.TabIndex = 20
        Me.lblStockNotesLabel.Text = "Notes"
        '
        'txtStockNotes
        '
        Me.txtStockNotes.Location = New System.Drawing.Point(10, 268)
        Me.txtStockNotes.Multiline = True
        Me.txtStockNotes.Name = "txtStockNotes"
        Me.txtStockNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStockNotes.Size = New System.Drawing.Size(300, 60)
        Me.txtStockNotes.TabIndex = 21
        '
        'cmdStockSave
        '
        Me.cmdStockSave.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdStockSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStockSave.Location = New System.Drawing.Point(10, 342)
        Me.cmdStockSave.Name = "cmdStockSave"
        Me.cmdStockSave.ShowTextEffects = False
        Me.cmdStockSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdStockSave.TabIndex = 22
        Me.cmdStockSave.Text = "Save"
        Me.cmdStockSave.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdStockArchive
        '
        Me.cmdStockArchive.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdStockArchive.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStockArchive.Location = New System.Drawing.Point(95, 342)
        Me.cmdStockArchive.Name = "cmdStockArchive"
        Me.cmdStockArchive.ShowTextEffects = False
        Me.cmdStockArchive.Size = New System.Drawing.Size(90, 30)
        Me.cmdStockArchive.TabIndex = 23
        Me.cmdStockArchive.Text = "Archive"
        Me.cmdStockArchive.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdStockRestore
        '
        Me.cmdStockRestore.ButtonTheme = SButton.CButton.Themes.Light
        Me.cmdStockRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStockRestore.Location = New System.Drawing.Point(95, 340)
        Me.cmdStockRestore.Name = "cmdStockRestore"
        Me.cmdStockRestore.ShowTextEffects = False
        Me.cmdStockRestore.Size = New System.Drawing.Size(90, 30)
        Me.cmdStockRestore.TabIndex = 24
        Me.cmdStockRestore.Text = "Restore"
        Me.cmdStockRestore.ThemeColor = System.Drawing.Color.LightYellow
        Me.cmdStockRestore.Visible = False
        '
        'lblStockEditStatus
        '
        Me.lblStockEditStatus.AutoSize = True
        Me.lblStockEditStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStockEditStatus.Location = New System.Drawing.Point(10, 378)
        Me.lblStockEditStatus.Name = "lblStockEditStatus"
        Me.lblStockEditStatus.Size = New System.Drawing.Size(0, 15)
        Me.lblStockEditStatus.TabIndex = 25
        '
        'tabProducts
        '
        Me.tabProducts.Controls.Add(Me.cmdProductsOpenInBrowser)
        Me.tabProducts.Controls.Add(Me.panProductsHeader)
        Me.tabProducts.Controls.Add(Me.chkProductsShowArchived)
        Me.tabProducts.Controls.Add(Me.cmdRefreshProducts)
        Me.tabProducts.Controls.Add(Me.cmdAddProduct)
        Me.tabProducts.Controls.Add(Me.lstProducts)
        Me.tabProducts.Controls.Add(Me.grpProductEdit)
        Me.tabProducts.Location = New System.Drawing.Point(4, 24)
        Me.tabProducts.Name = "tabProducts"
    End Sub

End Class
