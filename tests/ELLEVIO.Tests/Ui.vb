Imports System.Threading

''' <summary>
''' Runs the program's code on one UI thread for all tests (the My.Forms default instances belong
''' to the thread that made them), with a data folder of its own, and answers message boxes.
''' </summary>
Public Module Ui
    Private UiThread As Thread
    Private Invoker As Control
    Private WithEvents Answerer As System.Windows.Forms.Timer
    ''' <summary>The captions and texts of the message boxes shown, in order.</summary>
    Public Messages As New List(Of String)
    ''' <summary>The answer given to the next message boxes (OK where a box has no such button).</summary>
    Public Answer As DialogResult = DialogResult.Yes
    Public DataFolder As String
    ''' <summary>Called with each modal form other than a message box while it is open; it
    ''' returns True once it has dealt with (and closed) the form.</summary>
    Public OnDialog As Func(Of Form, Boolean)
    ' When a modal form that no test deals with was first seen; it is closed after a while, so
    ' that a test that did not expect it fails instead of waiting forever.
    Private Unhandled As New Dictionary(Of Form, Date)

    ''' <summary>Runs work on the UI thread and waits for it.</summary>
    Public Sub Run(ByVal work As Action)
        Start()
        Dim failure As Exception = Nothing
        Invoker.Invoke(Sub()
                           Try
                               work()
                           Catch ex As Exception
                               failure = ex
                           End Try
                       End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public Function Run(Of T)(ByVal work As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = work())
        Return result
    End Function

    ''' <summary>Clicks a button as a user can: only while it is enabled and shown.</summary>
    Public Sub Click(ByVal button As Object)
        Run(Sub()
                If button.Enabled AndAlso button.Visible Then button.PerformClick()
            End Sub)
    End Sub

    ''' <summary>Types into a grid cell as a user does; a drop-down cell takes the item picked from its list.</summary>
    Public Sub TypeCell(ByVal grid As DataGridView, ByVal col As Integer, ByVal row As Integer, ByVal text As String)
        grid.CurrentCell = grid(col, row)
        grid.BeginEdit(True)
        Dim box = TryCast(grid.EditingControl, ComboBox)
        If box IsNot Nothing AndAlso box.Items.Contains(text) Then box.SelectedIndex = box.Items.IndexOf(text) Else grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    ''' <summary>Lets the UI thread handle its pending events for a while.</summary>
    Public Sub Pump(Optional ByVal milliseconds As Integer = 200)
        Dim until = Now.AddMilliseconds(milliseconds)
        Run(Sub()
                Do While Now < until
                    Application.DoEvents()
                    Thread.Sleep(10)
                Loop
            End Sub)
    End Sub

    Private Sub Start()
        If UiThread IsNot Nothing Then Return
        Dim ready As New ManualResetEvent(False)
        UiThread = New Thread(Sub()
                                  Invoker = New Control()
                                  Invoker.CreateControl()
                                  Dim h = Invoker.Handle
                                  Answerer = New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
                                  ' An exception that a form's event handler lets through is recorded, as
                                  ' the program's own error dialog would show it, instead of stopping here.
                                  AddHandler Application.ThreadException, Sub(o, ex) Messages.Add("Exception: " & ex.Exception.Message)
                                  ready.Set()
                                  Application.Run()
                              End Sub)
        UiThread.IsBackground = True
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        ready.WaitOne()
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf Finish
    End Sub

    ''' <summary>At the end of the run the program is closed as a user closes it, and the UI
    ''' thread ends, so that nothing of it is left to the runtime's shutdown.</summary>
    Private Sub Finish(sender As Object, e As EventArgs)
        Try
            Answer = DialogResult.Yes
            Invoker.Invoke(Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                                   f.Close()
                               Next
                               ' Closed dialogs are not disposed; their finalizers would lay out their
                               ' owners after drawing has shut down, which ends the run with an error.
                               Dim forms = Global.ELLEVIO.My.MyProject.Forms
                               For Each field In forms.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   TryCast(field.GetValue(forms), Form)?.Dispose()
                               Next
                               GC.Collect()
                               GC.WaitForPendingFinalizers()
                               Application.ExitThread()
                           End Sub)
            UiThread.Join(5000)
        Catch
        End Try
    End Sub

    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(f.Text & ": " & MessageText(f))
                f.DialogResult = Answer
                f.Close()
            ElseIf f.Modal AndAlso OnDialog IsNot Nothing AndAlso f.Visible Then
                ' The handler runs after this tick, so that message boxes it brings up are answered.
                Dim handler = OnDialog, dialog = f
                OnDialog = Nothing
                Invoker.BeginInvoke(Sub()
                                        If Not handler(dialog) AndAlso OnDialog Is Nothing Then OnDialog = handler
                                    End Sub)
            ElseIf f.Modal AndAlso f.Visible AndAlso OnDialog Is Nothing Then
                If Not Unhandled.ContainsKey(f) Then Unhandled(f) = Now
                If Now > Unhandled(f).AddSeconds(10) Then
                    Unhandled.Remove(f)
                    Messages.Add("Unexpected dialog: " & f.Name)
                    Console.WriteLine("Unexpected dialog: " & f.Name & " after: " & String.Join(" | ", Messages.Skip(Math.Max(0, Messages.Count - 6))))
                    f.Close()
                End If
            End If
        Next
    End Sub

    Private Function MessageText(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field Is Nothing Then Return ""
        Return CStr(field.GetValue(f))
    End Function
End Module
