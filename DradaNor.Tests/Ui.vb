Imports System.Reflection
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's forms on one window thread, as a person would.</summary>
Friend Module Ui
    Private ReadOnly Work As New Concurrent.BlockingCollection(Of Action)()

    Sub New()
        Dim thread As New Threading.Thread(
            Sub()
                For Each job In Work.GetConsumingEnumerable()
                    job()
                Next
            End Sub) With {.IsBackground = True}
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
    End Sub

    ''' <summary>
    ''' Runs a test on the one thread that holds every window of the tests: under Mono, every
    ''' WindowsFormsSynchronizationContext posts to the thread that made the first one.
    ''' </summary>
    Friend Sub OnUiThread(body As Action)
        Dim failure As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim()
            Work.Add(
                Sub()
                    Try
                        body()
                    Catch ex As Exception
                        failure = ex
                    Finally
                        ' A dialog that a failed test waited for must not take the next test's.
                        Dialogs.Pending.ForEach(Sub(t) t.Dispose())
                        Dialogs.Pending.Clear()
                        done.Set()
                    End Try
                End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Pumps the window messages until the condition holds or 20 seconds pass.</summary>
    Friend Function Until(condition As Func(Of Boolean)) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do Until condition() OrElse sw.ElapsedMilliseconds > 20000
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return condition()
    End Function

    ''' <summary>The first column of each row of a list.</summary>
    Friend Function Names(list As ListView) As List(Of String)
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
    End Function

    ''' <summary>Selects the one row with this text, as a click on it would.</summary>
    Friend Sub SelectRow(list As ListView, text As String)
        list.SelectedItems.Clear()
        list.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = text).Selected = True
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a control through its own OnClick, which raises its Click handlers.</summary>
    Friend Sub Click(control As Control)
        control.GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>Double-clicks a list, which raises its MouseDoubleClick handlers.</summary>
    Friend Sub DoubleClick(list As ListView)
        list.GetType().GetMethod("OnMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(list, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
    End Sub

    ''' <summary>
    ''' The profile window on a signed-up client, shown on the tests' window thread, whose awaits come back to
    ''' it as they do in the program.
    ''' </summary>
    Friend Function Profile(Optional name As String = "Tester", Optional verified As Boolean = False) As DradaNor.frmSelrodexProfile
        Dim client = Task.Run(Function() If(verified, VerifiedAsync(name), SignedUpAsync(name))).GetAwaiter().GetResult()
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim form As New DradaNor.frmSelrodexProfile(client)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' The profile window from the program's own start, on a session signed up before and kept
    ''' where the program keeps it.
    ''' </summary>
    Friend Function Started() As (Form As DradaNor.frmSelrodexProfile, Email As String)
        DradaNor.My.Settings.ApiBase = StandIn.BaseUri.ToString()
        Dim before As New Selrodex.Business.Client.SelrodexBusinessClient(StandIn.BaseUri)
        Task.Run(Function() before.Auth.SignUpAsync($"{Guid.NewGuid():N}@example.test", "password1")).GetAwaiter().GetResult()
        Return (DradaNor.My.Application.CreateProfileWindow(), before.State.Account.Email)
    End Function

    ''' <summary>Switches the window to a tab, which loads its data, and waits for the list.</summary>
    Friend Sub Open(form As DradaNor.frmSelrodexProfile, tab As TabPage)
        form.tabs.SelectedTab = tab
        Application.DoEvents()
    End Sub
End Module

Friend Module Dialogs
    Friend ReadOnly Pending As New List(Of Timer)

    ''' <summary>Answers the next message box or dialog that opens with the given result.</summary>
    Friend Sub AnswerNext(result As DialogResult, Optional fill As Action(Of Form) = Nothing)
        Dim known = Application.OpenForms.Cast(Of Form)().ToList()
        Dim timer As New Timer With {.Interval = 50}
        Pending.Add(timer)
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
