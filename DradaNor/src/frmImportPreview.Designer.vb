<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportPreview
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
        Me.dgvRows = New System.Windows.Forms.DataGridView()
        Me.colInclude = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colRow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKind = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWhat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.rdoFillBlanks = New System.Windows.Forms.RadioButton()
        Me.rdoOverwrite = New System.Windows.Forms.RadioButton()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        CType(Me.dgvRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvRows
        '
        Me.dgvRows.AllowUserToAddRows = False
        Me.dgvRows.AllowUserToDeleteRows = False
        Me.dgvRows.AllowUserToResizeRows = False
        Me.dgvRows.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvRows.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvRows.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRows.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInclude, Me.colRow, Me.colStatus, Me.colKind, Me.colName, Me.colWhat, Me.colNote})
        Me.dgvRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRows.Location = New System.Drawing.Point(0, 0)
        Me.dgvRows.MultiSelect = False
        Me.dgvRows.Name = "dgvRows"
        Me.dgvRows.RowHeadersVisible = False
        Me.dgvRows.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRows.Size = New System.Drawing.Size(984, 505)
        Me.dgvRows.TabIndex = 0
        '
        'colInclude
        '
        Me.colInclude.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colInclude.HeaderText = "Import"
        Me.colInclude.Name = "colInclude"
        Me.colInclude.Width = 56
        '
        'colRow
        '
        Me.colRow.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colRow.HeaderText = "Row"
        Me.colRow.Name = "colRow"
        Me.colRow.ReadOnly = True
        Me.colRow.Width = 48
        '
        'colStatus
        '
        Me.colStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        Me.colStatus.Width = 84
        '
        'colKind
        '
        Me.colKind.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colKind.HeaderText = "Type"
        Me.colKind.Name = "colKind"
        Me.colKind.ReadOnly = True
        Me.colKind.Width = 80
        '
        'colName
        '
        Me.colName.FillWeight = 30.0!
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        '
        'colWhat
        '
        Me.colWhat.FillWeight = 40.0!
        Me.colWhat.HeaderText = "What it brings"
        Me.colWhat.Name = "colWhat"
        Me.colWhat.ReadOnly = True
        '
        'colNote
        '
        Me.colNote.FillWeight = 30.0!
        Me.colNote.HeaderText = "Notes"
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.rdoFillBlanks)
        Me.pnlBottom.Controls.Add(Me.rdoOverwrite)
        Me.pnlBottom.Controls.Add(Me.cmdImport)
        Me.pnlBottom.Controls.Add(Me.cmdCancel)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 505)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(984, 56)
        Me.pnlBottom.TabIndex = 1
        '
        'rdoFillBlanks
        '
        Me.rdoFillBlanks.AutoSize = True
        Me.rdoFillBlanks.Checked = True
        Me.rdoFillBlanks.Location = New System.Drawing.Point(12, 8)
        Me.rdoFillBlanks.Name = "rdoFillBlanks"
        Me.rdoFillBlanks.Size = New System.Drawing.Size(350, 19)
        Me.rdoFillBlanks.TabIndex = 0
        Me.rdoFillBlanks.TabStop = True
        Me.rdoFillBlanks.Text = "Already on your account: only fill in what is missing"
        Me.rdoFillBlanks.UseVisualStyleBackColor = True
        '
        'rdoOverwrite
        '
        Me.rdoOverwrite.AutoSize = True
        Me.rdoOverwrite.Location = New System.Drawing.Point(12, 30)
        Me.rdoOverwrite.Name = "rdoOverwrite"
        Me.rdoOverwrite.Size = New System.Drawing.Size(320, 19)
        Me.rdoOverwrite.TabIndex = 1
        Me.rdoOverwrite.Text = "Already on your account: use the file's values"
        Me.rdoOverwrite.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.Location = New System.Drawing.Point(726, 12)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(150, 32)
        Me.cmdImport.TabIndex = 2
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(884, 12)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 32)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmImportPreview
        '
        Me.AcceptButton = Me.cmdImport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.dgvRows)
        Me.Controls.Add(Me.pnlBottom)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 420)
        Me.Name = "frmImportPreview"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import preview"
        CType(Me.dgvRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvRows As System.Windows.Forms.DataGridView
    Friend WithEvents colInclude As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colRow As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKind As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWhat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNote As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents rdoFillBlanks As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
