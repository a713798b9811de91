''' <summary>
''' Shows messages newest first in the log text box, then repaints the box and brings the form to
''' the front.
''' </summary>
Public Class F_Log
    Public Sub addMessage(ByRef Msg As QuateVan.TORTERIOMessage)
        If Not Msg Is Nothing Then
            ' Message and MessageLong are joined with no separator between them.
            Me.TXT_MsgLog.Text = Msg.Type.ToString & " " & Msg.Message & Msg.MessageLong & vbNewLine & Me.TXT_MsgLog.Text
            Me.TXT_MsgLog.Refresh()
            Me.BringToFront()
        End If
    End Sub

End Class
