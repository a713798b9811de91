''' <summary>
''' Test helper: answers the modal windows that the code under test opens, one handler each, in the
''' order they open. A timer on the UI thread finds each new modal form and hands it on.
''' </summary>
Public Class Dialogs
    Private Shared ReadOnly Handlers As New Queue(Of Action(Of Form))
    Private Shared ReadOnly Seen As New List(Of Form)
    Private Shared Tick As Timer

    Public Shared Sub Answer(ParamArray answers As Action(Of Form)())
        For Each a As Action(Of Form) In answers
            Handlers.Enqueue(a)
        Next
        ' A timer ticks on the thread that made it, so each test's thread gets its own.
        If Tick Is Nothing Then
            Tick = New Timer With {.Interval = 100}
            AddHandler Tick.Tick, AddressOf OnTick
            Tick.Start()
        End If
    End Sub

    ''' <summary>True once every queued handler has had its window.</summary>
    Public Shared ReadOnly Property AllAnswered As Boolean
        Get
            Return Handlers.Count = 0
        End Get
    End Property

    Private Shared Sub OnTick(sender As Object, e As EventArgs)
        If Handlers.Count = 0 Then
            Tick.Dispose()
            Tick = Nothing
            Return
        End If
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso Not Seen.Contains(f) Then
                Seen.Add(f)
                Dim handler As Action(Of Form) = Handlers.Dequeue()
                f.BeginInvoke(Sub() handler(f))
                Return
            End If
        Next
    End Sub

    ''' <summary>Closes the window with the given result, as its button would.</summary>
    Public Shared Function Reply(result As DialogResult, Optional seen As Action(Of Form) = Nothing) As Action(Of Form)
        Return Sub(f As Form)
                   If seen IsNot Nothing Then seen(f)
                   f.DialogResult = result
               End Sub
    End Function

    ''' <summary>The text of a message box.</summary>
    Public Shared Function Text(f As Form) As String
        Return CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
    End Function

    ''' <summary>Enters a file name in a file dialog and confirms it.</summary>
    Public Shared Function ChooseFile(fileName As String, Optional seen As Action(Of FileDialog) = Nothing) As Action(Of Form)
        Return Sub(f As Form)
                   Dim dlg As FileDialog = CType(f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), FileDialog)
                   If seen IsNot Nothing Then seen(dlg)
                   For Each c As Control In f.Controls
                       If c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = fileName
                   Next
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Runs the UI thread's messages until the condition holds or ten seconds pass.</summary>
    Public Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub
End Class
