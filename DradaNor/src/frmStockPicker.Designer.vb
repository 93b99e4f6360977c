<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmStockPicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStockPicker))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.chkOffcuts = New System.Windows.Forms.CheckBox()
        Me.lstItems = New System.Windows.Forms.ListView()
        Me.colItem = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMaterial = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colColour = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSupplier = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colQty = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdUse = New SButton.CButton()
        Me.cmdCancel = New SButton.CButton()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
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
        Me.pnlHeader.TabIndex = 0
        '
        'lblHeaderText
        '
        Me.lblHeaderText.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.ForeColor = System.Drawing.Color.Navy
        Me.lblHeaderText.Location = New System.Drawing.Point(12, 42)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(762, 23)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "Pick the sheet or blank you are cutting. Its material, colour and supplier fill " &
    "the project, and its size can become the stock."
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.Navy
        Me.lblTitle.Location = New System.Drawing.Point(10, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(180, 25)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Pick from My Stock"
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSearch.Location = New System.Drawing.Point(16, 89)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(48, 15)
        Me.lblSearch.TabIndex = 1
        Me.lblSearch.Text = "Search:"
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(70, 86)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(420, 23)
        Me.txtSearch.TabIndex = 2
        '
        'chkOffcuts
        '
        Me.chkOffcuts.AutoSize = True
        Me.chkOffcuts.Checked = True
        Me.chkOffcuts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOffcuts.Location = New System.Drawing.Point(510, 88)
        Me.chkOffcuts.Name = "chkOffcuts"
        Me.chkOffcuts.Size = New System.Drawing.Size(107, 19)
        Me.chkOffcuts.TabIndex = 3
        Me.chkOffcuts.Text = "Include offcuts"
        Me.chkOffcuts.UseVisualStyleBackColor = True
        '
        'lstItems
        '
        Me.lstItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colItem, Me.colMaterial, Me.colColour, Me.colSize, Me.colSupplier, Me.colQty})
        Me.lstItems.FullRowSelect = True
        Me.lstItems.GridLines = True
        Me.lstItems.HideSelection = False
        Me.lstItems.Location = New System.Drawing.Point(16, 117)
        Me.lstItems.MultiSelect = False
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(795, 385)
        Me.lstItems.TabIndex = 4
        Me.lstItems.UseCompatibleStateImageBehavior = False
        Me.lstItems.View = System.Windows.Forms.View.Details
        '
        'colItem
        '
        Me.colItem.Text = "Item"
        Me.colItem.Width = 230
        '
        'colMaterial
        '
        Me.colMaterial.Text = "Material"
        Me.colMaterial.Width = 120
        '
        'colColour
        '
        Me.colColour.Text = "Colour"
        Me.colColour.Width = 90
        '
        'colSize
        '
        Me.colSize.Text = "Size (W x H x T mm)"
        Me.colSize.Width = 150
        '
        'colSupplier
        '
        Me.colSupplier.Text = "Supplier"
        Me.colSupplier.Width = 130
        '
        'colQty
        '
        Me.colQty.Text = "On hand"
        Me.colQty.Width = 70
        '
        'cmdUse
        '
        Me.cmdUse.ButtonTheme = SButton.CButton.Themes.Vista
        Me.cmdUse.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdUse.Location = New System.Drawing.Point(617, 512)
        Me.cmdUse.Name = "cmdUse"
        Me.cmdUse.ShowTextEffects = False
        Me.cmdUse.Size = New System.Drawing.Size(95, 36)
        Me.cmdUse.TabIndex = 5
        Me.cmdUse.Text = "Use item"
        Me.cmdUse.ThemeColor = System.Drawing.Color.LightGreen
        '
        'cmdCancel
        '
        Me.cmdCancel.ButtonTheme = SButton.CButton.Themes.Vista
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.Location = New System.Drawing.Point(722, 512)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ShowTextEffects = False
        Me.cmdCancel.Size = New System.Drawing.Size(89, 36)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.ThemeColor = System.Drawing.Color.LightCoral
        '
        'lblStatus
        '
        Me.lblStatus.ForeColor = System.Drawing.Color.DimGray
        Me.lblStatus.Location = New System.Drawing.Point(16, 519)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(595, 22)
        Me.lblStatus.TabIndex = 7
        '
        'frmStockPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(824, 558)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.chkOffcuts)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.cmdUse)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblStatus)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStockPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pick from My Stock"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlHeader As Panel
    Friend WithEvents lblHeaderText As Label
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblSearch As Label
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents chkOffcuts As CheckBox
    Friend WithEvents lstItems As ListView
    Friend WithEvents colItem As ColumnHeader
    Friend WithEvents colMaterial As ColumnHeader
    Friend WithEvents colColour As ColumnHeader
    Friend WithEvents colSize As ColumnHeader
    Friend WithEvents colSupplier As ColumnHeader
    Friend WithEvents colQty As ColumnHeader
    Friend WithEvents cmdUse As SButton.CButton
    Friend WithEvents cmdCancel As SButton.CButton
    Friend WithEvents lblStatus As Label
End Class
