Imports System.Windows.Forms
Imports Selrodex.Business.Client

''' <summary>Each tab of the profile window lists, creates and changes data through its own handlers.</summary>
Public Class ProfileTabTests
    Private Shared Function Names(list As ListView) As List(Of String)
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
    End Function

    Private Shared Sub SelectRow(list As ListView, text As String)
        list.SelectedItems.Clear()
        list.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = text).Selected = True
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ClientsTabCreatesRenamesAndArchives()
        Using form = Profile()
            Open(form, form.tabClients)
            Click(form.cmdAddClient)
            form.txtClientName.Text = "Acme"
            form.txtClientEmail.Text = "acme@example.test"
            Click(form.cmdClientSave)
            Assert.True(Until(Function() Names(form.lstClients).Contains("Acme")), form.lblStatus.Text & "|" & String.Join(",", Names(form.lstClients)))

            SelectRow(form.lstClients, "Acme")
            form.txtClientName.Text = "Acme Pty"
            Click(form.cmdClientSave)
            Assert.True(Until(Function() Names(form.lstClients).Contains("Acme Pty")), form.lblClientEditStatus.Text)

            SelectRow(form.lstClients, "Acme Pty")
            AnswerNext(DialogResult.Yes)
            Click(form.cmdClientArchive)
            Assert.True(Until(Function() form.lblClientEditStatus.Text = "Archived."), form.lblClientEditStatus.Text)
            Assert.DoesNotContain("Acme Pty", Names(form.lstClients))
        End Using
    End Sub
End Class
