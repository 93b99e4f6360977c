Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

    Private _client As Selrodex.Business.Client.SelrodexBusinessClient
    Private _selectedJob As Selrodex.Business.Client.Models.JobDto

    Friend WithEvents numJobRate As NumericUpDown
    Friend WithEvents lblJobNotesLabel As Label
    Friend WithEvents txtJobNotes As TextBox
    Friend WithEvents cmdJobSave As SButton.CButton
    Friend WithEvents cmdJobClone As SButton.CButton
    Friend WithEvents cmdJobComplete As SButton.CButton
    Friend WithEvents cmdJobReopen As SButton.CButton
    Friend WithEvents cmdJobCancel As SButton.CButton
    Friend WithEvents lblJobEditStatus As Label
    Friend WithEvents grpJobFiles As GroupBox
    Friend WithEvents lstJobFiles As ListView
    Friend WithEvents colJobFileName As ColumnHeader
    Friend WithEvents colJobFileSize As ColumnHeader
    Friend WithEvents colJobFileFrom As ColumnHeader
    Friend WithEvents cmdJobFileOpen As Button
    Friend WithEvents cmdJobFileDownload As Button
    Friend WithEvents cmdJobFileOpenFolder As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents tabFeedback As TabPage
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Label15 As Label
    Friend WithEvents lblFeedbackType As Label
    Friend WithEvents cmbFeedbackType As ComboBox
    Friend WithEvents lblFeedbackSubject As Label
    Friend WithEvents txtFeedbackSubject As TextBox
    Friend WithEvents lblFeedbackHint As Label
    Friend WithEvents txtFeedbackMessage As TextBox
    Friend WithEvents cmdFeedbackSubmit As SButton.CButton
    Friend WithEvents lblFeedbackStatus As Label
    Friend WithEvents lblFeedbackAttachTitle As Label
    Friend WithEvents lstFeedbackFiles As ListView
    Friend WithEvents colFbFileName As ColumnHeader
    Friend WithEvents colFbFileSize As ColumnHeader
    Friend WithEvents cmdFeedbackAddFiles As SButton.CButton
    Friend WithEvents cmdFeedbackRemoveFile As SButton.CButton
    Friend WithEvents cmdFeedbackShotCommander As SButton.CButton
    Friend WithEvents cmdFeedbackShotSuite As SButton.CButton
    Friend WithEvents lblFeedbackShotHint As Label
End Class
