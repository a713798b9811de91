''' <summary>
''' Enter in the multiline text box triggers OK as the accept button, and Esc ends the dialog with
''' Cancel.
''' </summary>
Public Class FLongText
    ''' <summary>
    ''' Schließe dialog, dialogresult = OK
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        '-> Close Form; out Value = OK
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Schließe dialog, dialogresult = cancel
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        '-> Close Form; out Value = Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
