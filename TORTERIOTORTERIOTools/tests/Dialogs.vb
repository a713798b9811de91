''' <summary>
''' Test helper: answers the modal windows that the code under test opens, one handler each, in the
''' order they open. A timer on the UI thread finds each new modal form and hands it on.
''' </summary>
Public Class Dialogs
    Private Shared ReadOnly Handlers As New Queue(Of Action(Of Form))
    Private Shared ReadOnly Seen As New List(Of Form)
    Private Shared TickThread As Threading.Thread

    ''' <summary>The texts of the modal windows that opened with no handler queued; each was closed with Cancel.</summary>
    Public Shared ReadOnly Unexpected As New List(Of String)

    ''' <summary>Queues the handlers; with none, only watches for unexpected windows.</summary>
    Public Shared Sub Answer(ParamArray answers As Action(Of Form)())
        For Each a As Action(Of Form) In answers
            Handlers.Enqueue(a)
        Next
        ' A timer ticks on the thread that made it, so each test's thread gets its own.
        If TickThread IsNot Threading.Thread.CurrentThread Then
            TickThread = Threading.Thread.CurrentThread
            Dim tick As New Timer With {.Interval = 100}
            AddHandler tick.Tick, AddressOf OnTick
            tick.Start()
        End If
    End Sub

    ''' <summary>True once every queued handler has had its window.</summary>
    Public Shared ReadOnly Property AllAnswered As Boolean
        Get
            Return Handlers.Count = 0
        End Get
    End Property

    Private Shared Sub OnTick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso Not Seen.Contains(f) Then
                Seen.Add(f)
                Dim handler As Action(Of Form) = If(Handlers.Count > 0, Handlers.Dequeue(), Reply(DialogResult.Cancel, Sub(u) Unexpected.Add(Text(u))))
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

    ''' <summary>The text of a message box, or the title of another window.</summary>
    Public Shared Function Text(f As Form) As String
        Dim field As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, f.Text, CStr(field.GetValue(f)))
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
End Class
