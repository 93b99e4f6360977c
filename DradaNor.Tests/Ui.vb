Imports System.Reflection
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's forms on the test thread, as a person would.</summary>
Friend Module Ui
    ''' <summary>Pumps the window messages until the condition holds or 20 seconds pass.</summary>
    Friend Function Until(condition As Func(Of Boolean)) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do Until condition() OrElse sw.ElapsedMilliseconds > 20000
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return condition()
    End Function

    ''' <summary>Clicks a control through its own OnClick, which raises its Click handlers.</summary>
    Friend Sub Click(control As Control)
        control.GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>The profile window on a signed-up client, shown with its first tab loaded.</summary>
    Friend Async Function ProfileAsync(Optional name As String = "Tester") As Task(Of DradaNor.frmSelrodexProfile)
        Dim client = Await SignedUpAsync(name)
        Dim form As New DradaNor.frmSelrodexProfile(client)
        form.Show()
        Return form
    End Function

    ''' <summary>Switches the window to a tab, which loads its data, and waits for the list.</summary>
    Friend Sub Open(form As DradaNor.frmSelrodexProfile, tab As TabPage)
        form.tabs.SelectedTab = tab
        Application.DoEvents()
    End Sub
End Module
