Option Strict On
Option Explicit On

' The client picker's "New client" dialog: a name, and an optional email and phone.
Public Class frmQuickClient

  Public Sub New()
    InitializeComponent()
  End Sub

  ''' <summary>Validated client name when OK is clicked.</summary>
  Public ReadOnly Property ClientName As String = ""

  ''' <summary>The email entered, or "" when left blank.</summary>
  Public ReadOnly Property ClientEmail As String = ""

  ''' <summary>The phone entered, or "" when left blank.</summary>
  Public ReadOnly Property ClientPhone As String = ""

  Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
    Dim name = txtName.Text.Trim()
    If name.Length = 0 Then
      MessageBox.Show(Me, "Please enter a client name.", "Name needed", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
      txtName.Focus()
      Return
    End If
    _ClientName = name
    _ClientEmail = txtEmail.Text.Trim()
    _ClientPhone = txtPhone.Text.Trim()
    DialogResult = DialogResult.OK
    Close()
  End Sub

  Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    DialogResult = DialogResult.Cancel
    Close()
  End Sub

End Class
