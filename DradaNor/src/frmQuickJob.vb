' Dialog that collects a job name, an optional non-negative hourly rate converted to cents, and an
' optional due date. These values are exposed through read-only properties that are set only when
' OK passes validation. Callers should read the properties only after the dialog returns
' DialogResult.OK, because Cancel and Escape close it without setting them.
Option Strict On
Option Explicit On

Imports Selrodex.Business.Client

Public Class frmQuickJob

  Public Sub New()
    InitializeComponent()
  End Sub

  ''' <summary>Validated job name when OK is clicked.</summary>
  Public ReadOnly Property JobName As String

  ''' <summary>The hourly rate entered, in cents, or Nothing if none / left blank.</summary>
  Public ReadOnly Property HourlyRateCents As Long?

  ''' <summary>The due date entered, or Nothing if the due date wasn't set.</summary>
  Public ReadOnly Property DueAt As Date?

  Private Sub chkDue_CheckedChanged(sender As Object, e As EventArgs) Handles chkDue.CheckedChanged
    ' The picker's value is ignored on OK unless the box is ticked, so disabling it keeps the two
    ' in step.
    dtpDue.Enabled = chkDue.Checked
  End Sub

  Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click

    Dim name = txtName.Text.Trim()
    If name.Length = 0 Then
      MessageBox.Show(Me, "Please enter a job name.", "Name needed", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
      txtName.Focus()
      Return
    End If

    Dim rateCents As Long? = Nothing
    Dim rateText = txtRate.Text.Trim()
    If rateText.Length > 0 Then
      Dim rate As Decimal
      ' Zero is accepted, only negatives are rejected.
      If Not Decimal.TryParse(rateText, Globalization.NumberStyles.Number, frmSelrodexProfile.AmountCulture(rateText), rate) OrElse rate < 0D Then
        MessageBox.Show(Me, "Enter the hourly rate as a number, for example 95 or 95.00.", "Check the rate", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        txtRate.Focus()
        Return
      End If
      ' CLng rounds to the nearest whole number, with ties to even, so 95.125 becomes 9512 cents
      ' and 95.135 becomes 9514.
      rateCents = CLng(rate * 100D)
    End If

    _JobName = name
    _HourlyRateCents = rateCents
    ' Only the calendar date is kept, and the picker's time of day is dropped.
    _DueAt = If(chkDue.Checked, CType(dtpDue.Value.Date, Date?), Nothing)
    DialogResult = DialogResult.OK
    Close()
  End Sub

  Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    DialogResult = DialogResult.Cancel
    Close()
  End Sub

  Private Sub frmQuickJob_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      ' Suppressing the key press stops the focused control from also handling Escape.
      e.SuppressKeyPress = True
      cmdCancel_Click(sender, EventArgs.Empty)
    End If
  End Sub

End Class
