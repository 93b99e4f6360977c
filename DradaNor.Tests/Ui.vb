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

    ''' <summary>
    ''' The profile window on a signed-up client, shown on this thread, whose awaits come back to
    ''' it as they do in the program.
    ''' </summary>
    Friend Function Profile(Optional name As String = "Tester", Optional verified As Boolean = False) As DradaNor.frmSelrodexProfile
        Dim client = If(verified, VerifiedAsync(name), SignedUpAsync(name)).GetAwaiter().GetResult()
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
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

Friend Module Dialogs
    ''' <summary>Answers the next message box or dialog that opens with the given result.</summary>
    Friend Sub AnswerNext(result As DialogResult, Optional fill As Action(Of Form) = Nothing)
        Dim known = Application.OpenForms.Cast(Of Form)().ToList()
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim opened = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) Not known.Contains(f) AndAlso f.Modal)
                If opened Is Nothing Then Return
                timer.Stop()
                fill?.Invoke(opened)
                If result <> DialogResult.None Then opened.DialogResult = result
            End Sub
        timer.Start()
    End Sub
End Module
