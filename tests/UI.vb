Imports System.Threading

''' <summary>
''' Runs test code on one UI thread with a message loop (the programs' default instances belong
''' to one thread), answers message boxes and runs code on forms when they open.
''' </summary>
Public Module UI
    Private ReadOnly ready As New ManualResetEvent(False)
    Private invoker As Control
    ''' <summary>Texts of the message boxes answered since the last Run.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The answer given to the next message boxes.</summary>
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>File names given, in turn, to the next file dialogs; Nothing cancels one.</summary>
    Public ReadOnly Files As New Queue(Of String)
    Private handlerFailure As Exception
    Private ReadOnly openHandlers As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly handledForms As New List(Of Form)

    Private Sub startThread()
        Dim thread As New Thread(Sub()
                                     invoker = New Control
                                     Dim handle = invoker.Handle
                                     Dim answers As New Windows.Forms.Timer With {.Interval = 100}
                                     AddHandler answers.Tick, Sub() tick(True)
                                     answers.Start()
                                     Dim opened As New Windows.Forms.Timer With {.Interval = 100}
                                     AddHandler opened.Tick, Sub() tick(False)
                                     opened.Start()
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs action on the UI thread; its exception fails the test.</summary>
    Public Sub Run(ByVal action As Action)
        If invoker Is Nothing Then startThread()
        Dim failure As Exception = Nothing
        Messages.Clear()
        Files.Clear()
        Answer = DialogResult.OK
        invoker.Invoke(Sub()
                           Try
                               action()
                           Catch ex As Exception
                               failure = ex
                           End Try
                       End Sub)
        If failure Is Nothing Then failure = handlerFailure
        handlerFailure = Nothing
        openHandlers.Clear()
        handledForms.Clear()
        If failure IsNot Nothing Then Throw New Exception("Failed on the UI thread: " & failure.Message & " Messages: " & String.Join(" | ", Messages), failure)
    End Sub

    ''' <summary>Runs handler once on the next modal dialog of type T that got no handler yet.</summary>
    Public Sub OnOpen(Of T As Form)(ByVal handler As Action(Of T))
        openHandlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) handler(CType(f, T))))
    End Sub

    Private Function field(ByVal target As Object, ByVal name As String) As Object
        Dim type = target.GetType
        Do Until type.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) IsNot Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' answer: message boxes and file dialogs; else the open-handlers, run outside the tick (Mono
    ''' fires no timer while a tick runs), so that a message box raised in a handler gets its answer.
    ''' </summary>
    Private Sub tick(ByVal answer As Boolean)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not form.Visible Then Continue For
            If answer AndAlso form.GetType.Name = "MessageBoxForm" Then
                Dim text = form.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, form.Text, CStr(text.GetValue(form))))
                Dim buttons = form.Controls.OfType(Of Button).ToList
                Dim button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = UI.Answer.ToString), buttons.FirstOrDefault)
                If button Is Nothing Then form.Close() Else button.PerformClick()
                Continue For
            End If
            If answer AndAlso form.GetType.Name = "DialogForm" AndAlso Files.Count > 0 Then
                Dim dialog = field(form, "owner")
                If TypeOf dialog Is FileDialog Then
                    Dim name = Files.Dequeue
                    If name Is Nothing Then
                        CType(field(dialog, "cancelButton"), Button).PerformClick()
                    Else
                        CType(field(dialog, "fileNameComboBox"), ComboBox).Text = name
                        CType(field(dialog, "openSaveButton"), Button).PerformClick()
                    End If
                    Continue For
                End If
            End If
            Dim found = If(Not answer AndAlso form.Modal AndAlso Not handledForms.Contains(form), openHandlers.FindIndex(Function(pair) pair.Key Is form.GetType), -1)
            If found >= 0 Then
                Dim handler = openHandlers(found).Value
                openHandlers.RemoveAt(found)
                handledForms.Add(form)
                form.BeginInvoke(Sub()
                                     Try
                                         handler(form)
                                     Catch ex As Exception
                                         handlerFailure = ex
                                         form.Close()
                                     End Try
                                 End Sub)
            End If
        Next
    End Sub
End Module
