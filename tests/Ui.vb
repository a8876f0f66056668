Imports System.Collections.Concurrent
Imports System.Threading

''' <summary>
''' Runs the plug-in's window code on one thread, as the host does, and plays the user at its
''' modal windows: message boxes get the answer set in Answer, and OnShown acts on a window.
''' </summary>
Friend Module Ui
    Private ReadOnly Jobs As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()
    ''' <summary>The message boxes shown so far, as "caption: message".</summary>
    Friend ReadOnly Messages As New List(Of String)
    Friend Answer As DialogResult = DialogResult.OK
    Private WindowFailure As Exception
    Private Deadline As DateTime

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                Dim boxes As New System.Windows.Forms.Timer With {.Interval = 50}
                                AddHandler boxes.Tick, AddressOf AnswerMessageBoxes
                                boxes.Start()
                                For Each job As Action In Jobs.GetConsumingEnumerable()
                                    job()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>Runs the action on the window thread and waits for it; its exception is thrown here.</summary>
    Friend Sub Run(action As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Jobs.Add(Sub()
                         Try
                             WindowFailure = Nothing
                             Deadline = DateTime.Now.AddSeconds(20)
                             action()
                             If WindowFailure IsNot Nothing Then failure = WindowFailure
                         Catch ex As Exception
                             failure = If(WindowFailure, ex)
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            If Not done.Wait(TimeSpan.FromMinutes(1)) Then Throw New TimeoutException("window thread")
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Called on the window thread before the call that shows the window: once it has been shown
    ''' (its Load and Shown handlers done), the action runs on it; it may click and close it.
    ''' </summary>
    Friend Sub OnShown(Of T As Form)(window As T, action As Action(Of T))
        Dim shown As EventHandler = Nothing
        shown = Sub()
                    RemoveHandler window.Shown, shown
                    Dim wait As New System.Windows.Forms.Timer With {.Interval = 50}
                    AddHandler wait.Tick, Sub()
                                              wait.Stop()
                                              Try
                                                  action(window)
                                              Catch ex As Exception
                                                  ' The window closes so that the call that showed it returns.
                                                  WindowFailure = ex
                                                  If window.Visible Then window.DialogResult = DialogResult.Cancel
                                              End Try
                                          End Sub
                    wait.Start()
                End Sub
        AddHandler window.Shown, shown
    End Sub

    ''' <summary>
    ''' Called on the window thread before the call that opens the file dialog: the path is typed in
    ''' its file name box and Open clicked, or Cancel clicked when the path is Nothing.
    ''' </summary>
    Friend Sub OnFileDialog(dialog As FileDialog, path As String)
        Dim wait As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim part As Func(Of Type, String, Object) = Function(type, name) type.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
        AddHandler wait.Tick, Sub()
                                  If Not CType(part(GetType(CommonDialog), "form"), Form).Visible Then Return
                                  wait.Stop()
                                  If path Is Nothing Then
                                      CType(part(GetType(FileDialog), "cancelButton"), Button).PerformClick()
                                  Else
                                      CType(part(GetType(FileDialog), "fileNameComboBox"), ComboBox).Text = path
                                      CType(part(GetType(FileDialog), "openSaveButton"), Button).PerformClick()
                                  End If
                              End Sub
        wait.Start()
    End Sub

    Private Sub AnswerMessageBoxes(sender As Object, e As EventArgs)
        ' A window still open at the deadline is closed, so that the test fails and the next one runs.
        If DateTime.Now > Deadline Then
            For Each window As Form In Application.OpenForms.Cast(Of Form)().Where(Function(w) w.Modal).ToList()
                WindowFailure = If(WindowFailure, New TimeoutException("still open: " & window.Text))
                window.DialogResult = DialogResult.Cancel
            Next
        End If
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(box.Text & ": " & If(text?.GetValue(box), ""))
                box.DialogResult = Answer
            End If
        Next
    End Sub
End Module
