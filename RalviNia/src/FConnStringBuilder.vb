''' <summary>
''' The property grid edits ConnectionStringBuilder itself, so changes reach the caller's object
''' even when the dialog ends with Cancel.
''' </summary>
Public Class FConnStringBuilder
    ''' <summary>
    ''' Der zu bearbeitende Verbindungsdaten Provider
    ''' </summary>
    Public Property ConnectionStringBuilder As System.Data.Common.DbConnectionStringBuilder

    ''' <summary>
    ''' Weise den Verbindungsdaten Provider dem Propertygrid als Objekt zu
    ''' </summary>
    Private Sub FConnStringBuilder_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Set ConnectionStringBuilder before showing the form; if it is Nothing, the grid stays
        ' empty.
        prgConnStr.SelectedObject = ConnectionStringBuilder
    End Sub

    ''' <summary>
    ''' Schließe den Dialog mit dialog result = OK.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        '-> OK Pressed!
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Schließe den Dialog mit dialog result = cancel.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        '-> Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
