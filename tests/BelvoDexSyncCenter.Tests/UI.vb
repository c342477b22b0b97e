Imports BelvoDex.Core

''' <summary>
''' Drives a modal dialog from inside its own message loop: a timer finds the open form of the type and runs the step.
''' </summary>
Friend Module UI
    Friend Function Find(Of T As Control)(form As Control, name As String) As T
        Return CType(form.Controls.Find(name, True).Single, T)
    End Function

    ''' <summary>
    ''' Runs show (which opens a modal form); once a form of type TForm is open, runs step on it and then closes every
    ''' message box the step opened, keeping their texts.
    ''' </summary>
    Friend Function WhileOpen(Of TForm As Form, TResult)(show As Func(Of TResult), stepOnForm As Action(Of TForm), messages As List(Of String)) As TResult
        Dim done As Boolean = False
        Dim failure As Exception = Nothing
        ' Two timers: a timer does not tick again while its own handler runs, and the step's handler waits in the
        ' message box it opens.
        Dim stepTimer As New Timer With {.Interval = 200}
        Dim closeTimer As New Timer With {.Interval = 200}
        ' A dialog that is not shown within a minute (a message box in its Load, say) or still open a minute on fails the test
        ' with the texts of the message boxes then open, instead of waiting for ever.
        Dim deadline As DateTime = Now.AddMinutes(1)
        Dim dialog As TForm = Nothing
        AddHandler closeTimer.Tick, Sub()
                                        Dim late As Boolean = Now > deadline
                                        If late AndAlso failure Is Nothing Then failure = New TimeoutException(GetType(TForm).Name & If(done, " still open after the step", " not shown"))
                                        done = done OrElse late
                                        If Not done Then Return
                                        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If Not open.Modal OrElse (open Is dialog AndAlso Not late) Then Continue For
                                            ' A message box draws its text itself: its string fields hold it.
                                            If open IsNot dialog Then messages.Add(open.Text & " " & String.Join(" ", open.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) f.GetValue(open))))
                                            open.Close()
                                        Next
                                    End Sub
        AddHandler stepTimer.Tick, Sub()
                                       If done Then Return
                                       dialog = Application.OpenForms.OfType(Of TForm).FirstOrDefault
                                       If dialog Is Nothing OrElse Not dialog.Visible Then Return
                                       ' Not inside the dialog's Load: a Load that reports an error pumps messages there (ErrorHandler's
                                       ' DoEvents), and the step would run on half-filled fields. Mono's Form marks the Shown that follows Load.
                                       If Not CBool(If(GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(dialog), True)) Then Return
                                       done = True
                                       Try
                                           stepOnForm(dialog)
                                       Catch ex As Exception
                                           failure = ex
                                           dialog.Close()
                                       End Try
                                   End Sub
        stepTimer.Start()
        closeTimer.Start()
        Try
            Dim result As TResult = show()
            If failure IsNot Nothing Then Throw New Exception("step failed: " & String.Join(" | ", messages), failure)
            Return result
        Finally
            stepTimer.Stop()
            closeTimer.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Shows a settings dialog and presses its browse button for the company file; in the file dialog that opens, opens file,
    ''' gives the questions that follow the answers in turn (closing any further one), and then presses OK where ok.
    ''' </summary>
    Friend Sub ChooseCompanyFile(dialog As Form, file As String, answers As DialogResult(), ok As Boolean)
        Dim steps As New Queue(Of Action(Of Form))
        steps.Enqueue(Sub(open)
                          open.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Concat({c})).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                          CType(open.AcceptButton, Button).PerformClick()
                      End Sub)
        For Each answer As DialogResult In answers
            steps.Enqueue(Sub(open) open.DialogResult = answer)
        Next
        Dim answered As New HashSet(Of Form)
        Using answerer As New Timer With {.Interval = 150}
            AddHandler answerer.Tick, Sub()
                                          For Each open In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso answered.Add(f)).ToList
                                              If steps.Count > 0 Then steps.Dequeue()(open) Else open.Close()
                                          Next
                                      End Sub
            dialog.Show()
            Application.DoEvents()
            answerer.Start()
            Find(Of Button)(dialog, "BelvoDexCompanyUltraButton").PerformClick()
            answerer.Stop()
        End Using
        If ok Then Find(Of Button)(dialog, "OkUltraButton").PerformClick()
    End Sub

    Friend Function Setting(name As String, location As String) As Object
        Return Tools.GetRegistryValue(name, Nothing, location, "BelvoDex")
    End Function

    Friend Sub SetLogFolder()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "BelvoDexSyncCenterTests", "Log")
        Directory.CreateDirectory(folder)
        Tools.SetRegistryValue("Path", folder, "Log", "BelvoDex")
    End Sub
End Module
