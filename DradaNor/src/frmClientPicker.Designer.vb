<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientPicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientPicker))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblClients = New System.Windows.Forms.Label()
        Me.lstClients = New System.Windows.Forms.ListView()
        Me.colClientName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblJobs = New System.Windows.Forms.Label()
        Me.lstJobs = New System.Windows.Forms.ListView()
        Me.colJobName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colJobDue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chkShowClosed = New System.Windows.Forms.CheckBox()
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.lstFiles = New System.Windows.Forms.ListView()
        Me.colFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileWhere = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdRegisterLocal = New SButton.CButton()
        Me.cmdOpen = New SButton.CButton()
        Me.cmdCancel = New SButton.CButton()
        Me.cmdNewClient = New SButton.CButton()
        Me.cmdNewJob = New SButton.CButton()
        Me.cmdUseCurrent = New SButton.CButton()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.Navy
        Me.lblTitle.Location = New System.Drawing.Point(10, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(196, 25)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Open a client project"
        '
        'lblClients
        '
        Me.lblClients.AutoSize = True
        Me.lblClients.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClients.Location = New System.Drawing.Point(16, 81)
        Me.lblClients.Name = "lblClients"
        Me.lblClients.Size = New System.Drawing.Size(44, 15)
        Me.lblClients.TabIndex = 2
        Me.lblClients.Text = "Clients"
        '
        'lstClients
        '
        Me.lstClients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colClientName})
        Me.lstClients.FullRowSelect = True
        Me.lstClients.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstClients.HideSelection = False
        Me.lstClients.Location = New System.Drawing.Point(16, 101)
        Me.lstClients.MultiSelect = False
        Me.lstClients.Name = "lstClients"
        Me.lstClients.Size = New System.Drawing.Size(238, 340)
        Me.lstClients.TabIndex = 3
        Me.lstClients.UseCompatibleStateImageBehavior = False
        Me.lstClients.View = System.Windows.Forms.View.Details
        '
        'colClientName
        '
        Me.colClientName.Text = "Client"
        Me.colClientName.Width = 234
        '
        'lblJobs
        '
        Me.lblJobs.AutoSize = True
        Me.lblJobs.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobs.Location = New System.Drawing.Point(262, 81)
        Me.lblJobs.Name = "lblJobs"
        Me.lblJobs.Size = New System.Drawing.Size(31, 15)
        Me.lblJobs.TabIndex = 4
        Me.lblJobs.Text = "Jobs"
        '
        'lstJobs
        '
        Me.lstJobs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colJobName, Me.colJobStatus, Me.colJobDue})
        Me.lstJobs.FullRowSelect = True
        Me.lstJobs.GridLines = True
        Me.lstJobs.HideSelection = False
        Me.lstJobs.Location = New System.Drawing.Point(262, 101)
        Me.lstJobs.MultiSelect = False
        Me.lstJobs.Name = "lstJobs"
        Me.lstJobs.Size = New System.Drawing.Size(286, 340)
        Me.lstJobs.TabIndex = 5
        Me.lstJobs.UseCompatibleStateImageBehavior = False
        Me.lstJobs.View = System.Windows.Forms.View.Details
        '
        'colJobName
        '
        Me.colJobName.Text = "Job"
        Me.colJobName.Width = 150
        '
        'colJobStatus
        '
        Me.colJobStatus.Text = "Status"
        Me.colJobStatus.Width = 70
        '
        'colJobDue
        '
        Me.colJobDue.Text = "Due"
        '
        'chkShowClosed
        '
        Me.chkShowClosed.AutoSize = True
        Me.chkShowClosed.Location = New System.Drawing.Point(262, 487)
        Me.chkShowClosed.Name = "chkShowClosed"
        Me.chkShowClosed.Size = New System.Drawing.Size(186, 19)
        Me.chkShowClosed.TabIndex = 6
        Me.chkShowClosed.Text = "Include completed / cancelled"
        Me.chkShowClosed.UseVisualStyleBackColor = True
        '
        'lblFiles
        '
        Me.lblFiles.AutoSize = True
        Me.lblFiles.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblFiles.Location = New System.Drawing.Point(556, 81)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(31, 15)
        Me.lblFiles.TabIndex = 7
        Me.lblFiles.Text = "Files"
        '
        'lstFiles
        '
        Me.lstFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colFileWhere})
        Me.lstFiles.FullRowSelect = True
        Me.lstFiles.GridLines = True
        Me.lstFiles.HideSelection = False
        Me.lstFiles.Location = New System.Drawing.Point(556, 101)
        Me.lstFiles.MultiSelect = False
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(255, 340)
        Me.lstFiles.TabIndex = 8
        Me.lstFiles.UseCompatibleStateImageBehavior = False
        Me.lstFiles.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "Filename"
        Me.colFileName.Width = 140
        '
        'colFileWhere
        '
        Me.colFileWhere.Text = "Where"
        Me.colFileWhere.Width = 110
        '
        'cmdRegisterLocal
        '
        Me.cmdRegisterLocal.ButtonTheme = SButton.CButton.Themes.Theme9
        Me.cmdRegisterLocal.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdRegisterLocal.Location = New System.Drawing.Point(556, 449)
        Me.cmdRegisterLocal.Name = "cmdRegisterLocal"
        Me.cmdRegisterLocal.ShowTextEffects = False
        Me.cmdRegisterLocal.Size = New System.Drawing.Size(255, 30)
        Me.cmdRegisterLocal.TabIndex = 9
        Me.cmdRegisterLocal.Text = "Register a local file..."
        Me.cmdRegisterLocal.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'cmdOpen
        '
        Me.cmdOpen.ButtonTheme = SButton.CButton.Themes.Theme9
        Me.cmdOpen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOpen.Location = New System.Drawing.Point(617, 522)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.ShowTextEffects = False
        Me.cmdOpen.Size = New System.Drawing.Size(95, 36)
        Me.cmdOpen.TabIndex = 10
        Me.cmdOpen.Text = "Open"
        Me.cmdOpen.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdCancel
        '
        Me.cmdCancel.ButtonTheme = SButton.CButton.Themes.Theme9
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.Location = New System.Drawing.Point(722, 522)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ShowTextEffects = False
        Me.cmdCancel.Size = New System.Drawing.Size(89, 36)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.ThemeColor = System.Drawing.Color.LightCoral
        '
        'cmdNewClient
        '
        Me.cmdNewClient.ButtonTheme = SButton.CButton.Themes.Theme9
        Me.cmdNewClient.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdNewClient.Location = New System.Drawing.Point(16, 449)
        Me.cmdNewClient.Name = "cmdNewClient"
        Me.cmdNewClient.ShowTextEffects = False
        Me.cmdNewClient.Size = New System.Drawing.Size(238, 30)
        Me.cmdNewClient.TabIndex = 14
        Me.cmdNewClient.Text = "New client..."
        Me.cmdNewClient.ThemeColor = System.Drawing.Color.Khaki
        '
        'cmdNewJob
        '
        Me.cmdNewJob.ButtonTheme = SButton.CButton.Themes.Theme9
        Me.cmdNewJob.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdNewJob.Location = New System.Drawing.Point(262, 449)
        Me.cmdNewJob.Name = "cmdNewJob"
        Me.cmdNewJob.ShowTextEffects = False
        Me.cmdNewJob.Size = New System.Drawing.Size(286, 30)
        Me.cmdNewJob.TabIndex = 15
        Me.cmdNewJob.Text = "New job..."
        Me.cmdNewJob.ThemeColor = System.Drawing.Color.Khaki
        '
        'cmdUseCurrent
        '
        Me.cmdUseCurrent.ButtonTheme = SButton.CButton.Themes.Theme9
        Me.cmdUseCurrent.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdUseCurrent.Location = New System.Drawing.Point(556, 485)
        Me.cmdUseCurrent.Name = "cmdUseCurrent"
        Me.cmdUseCurrent.ShowTextEffects = False
        Me.cmdUseCurrent.Size = New System.Drawing.Size(255, 30)
        Me.cmdUseCurrent.TabIndex = 16
        Me.cmdUseCurrent.Text = "Use current project"
        Me.cmdUseCurrent.ThemeColor = System.Drawing.Color.LightSkyBlue
        '
        'lblStatus
        '
        Me.lblStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStatus.Location = New System.Drawing.Point(16, 527)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(595, 22)
        Me.lblStatus.TabIndex = 12
        '
        'pnlHeader
        '
        Me.pnlHeader.BackgroundImage = CType(resources.GetObject("pnlHeader.BackgroundImage"), System.Drawing.Image)
        Me.pnlHeader.Controls.Add(Me.lblHeaderText)
        Me.pnlHeader.Controls.Add(Me.lblTitle)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(824, 75)
        Me.pnlHeader.TabIndex = 13
        '
        'lblHeaderText
        '
        Me.lblHeaderText.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.ForeColor = System.Drawing.Color.Navy
        Me.lblHeaderText.Location = New System.Drawing.Point(12, 42)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(762, 23)
        Me.lblHeaderText.TabIndex = 0
        Me.lblHeaderText.Text = "Pick a client then a job, or use New client / New job to add them. Attach the pro" &
    "ject you're working on to a job to bill against it."
        '
        'frmClientPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(824, 568)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.lblClients)
        Me.Controls.Add(Me.lstClients)
        Me.Controls.Add(Me.lblJobs)
        Me.Controls.Add(Me.lstJobs)
        Me.Controls.Add(Me.chkShowClosed)
        Me.Controls.Add(Me.lblFiles)
        Me.Controls.Add(Me.lstFiles)
        Me.Controls.Add(Me.cmdRegisterLocal)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNewClient)
        Me.Controls.Add(Me.cmdNewJob)
        Me.Controls.Add(Me.cmdUseCurrent)
        Me.Controls.Add(Me.lblStatus)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClientPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open client project"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As Label
    Friend WithEvents lblClients As Label
    Friend WithEvents lstClients As ListView
    Friend WithEvents colClientName As ColumnHeader
    Friend WithEvents lblJobs As Label
    Friend WithEvents lstJobs As ListView
    Friend WithEvents colJobName As ColumnHeader
    Friend WithEvents colJobStatus As ColumnHeader
    Friend WithEvents colJobDue As ColumnHeader
    Friend WithEvents chkShowClosed As CheckBox
    Friend WithEvents lblFiles As Label
    Friend WithEvents lstFiles As ListView
    Friend WithEvents colFileName As ColumnHeader
    Friend WithEvents colFileWhere As ColumnHeader
    Friend WithEvents cmdRegisterLocal As SButton.CButton
    Friend WithEvents cmdOpen As SButton.CButton
    Friend WithEvents cmdCancel As SButton.CButton
    Friend WithEvents cmdNewClient As SButton.CButton
    Friend WithEvents cmdNewJob As SButton.CButton
    Friend WithEvents cmdUseCurrent As SButton.CButton
    Friend WithEvents lblStatus As Label
    Friend WithEvents pnlHeader As Panel
    Friend WithEvents lblHeaderText As Label
End Class
