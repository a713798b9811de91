''' <summary>
''' A form that lists messages in a list view and shows the full text of the selected one. On load
''' the status bar is filled from the running assembly's file version info, and the last list column
''' is stretched to fill the view. That stretch runs again whenever the list resizes or a column
''' width changes, and pResizeActive stops the stretch from re-triggering itself. Rows come in
''' through MessagesAddToList, and the full text is looked up by key in MessageColl. The buttons
''' reload all messages through MessagesShow or export them to an XML file through exportMessages,
''' and closing the form clears the list.
''' </summary>
Public Class F_MessagesMain


  ''' <summary>
  ''' True only while LSTResizeLastColumn is setting widths, so the ColumnWidthChanging events
  ''' raised by that change do not start another resize.
  ''' </summary>
  Private pResizeActive As Boolean = False



  Private Sub F_MessagesMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    InitializeValues()

  End Sub

 
  Private Sub F_MessagesMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    myFinalize()

  End Sub



#Region "Initialization"

  Private Sub InitializeValues()

    '
    '   Statusbar
    InitializeValues_StatusBar()

    '
    '   List
    LSTResizeLastColumn(LST_Messages)

  End Sub

  Private Sub InitializeValues_StatusBar()

    Dim LocApp As String
    Dim AppVerNum(0 To 2) As Integer

    LocApp = Reflection.Assembly.GetExecutingAssembly.Location()

    AppVerNum(0) = FileVersionInfo.GetVersionInfo(LocApp).FileMajorPart
    AppVerNum(1) = FileVersionInfo.GetVersionInfo(LocApp).FileMinorPart
    AppVerNum(2) = FileVersionInfo.GetVersionInfo(LocApp).FileBuildPart

    STB_Main_AppName.Text = FileVersionInfo.GetVersionInfo(LocApp).FileDescription
    ' Minor is padded to two digits and build to four, so major 2, minor 3, build 45 gives "Vers.:
    ' 2.03.0045".
    STB_Main_AppVer.Text = "Vers.: " & AppVerNum(0) & "." & Format(AppVerNum(1), "00") & "." & Format(AppVerNum(2), "0000")
    STB_Main_AppCopyright.Text = FileVersionInfo.GetVersionInfo(LocApp).LegalCopyright()
    STB_Main_Message.Text = ""
    STB_Main.Refresh()

  End Sub

#End Region

#Region "Finalize"

  Private Sub myFinalize()

    ' Errors while clearing are ignored so that closing the form goes ahead.
    On Error Resume Next

    LST_Messages.Clear()

    On Error GoTo 0
  End Sub

#End Region

  Public Sub MessagesAddToList(ByRef Msg As TORTERIOMessage)

    Dim cItem As ListViewItem

    On Error Resume Next

    cItem = New ListViewItem(Msg.Key)

    ' Only these three types get a background colour; any other type keeps the default.
    If Msg.Type = MsgTypes.IsError_Critical Then
      cItem.BackColor = Color.Red
    End If

    If Msg.Type = MsgTypes.IsError_Blue Then
      cItem.BackColor = Color.LightBlue
    End If

    If Msg.Type = MsgTypes.IsError_NonCritical Then
      cItem.BackColor = Color.Yellow
    End If

    ' Columns are key, date/time and message, in that order; the selection handler reads the key
    ' back from the first column.
    cItem.SubItems.Add(Msg.DateTime)
    cItem.SubItems.Add(Msg.Message)

    LST_Messages.Items.Add(cItem)
    cItem = Nothing


    On Error GoTo 0
  End Sub

#Region "List"
  Private Sub LST_Messages_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_Messages.SelectedIndexChanged

    Dim cMsgItem As QuateVan.TORTERIOMessage
    Dim cKey As String

    On Error Resume Next

    ' Layout is suspended while the text box is cleared and refilled, and resumed at the end.
    Me.SuspendLayout()
    TXT_MessageItem.Text = Nothing

    If Not (LST_Messages.SelectedItems Is Nothing OrElse _
      LST_Messages.SelectedItems.Count <= 0) Then

      ' The key from the first column is looked up in MessageColl; if no message is found, the
      ' text box stays empty.
      cKey = LST_Messages.SelectedItems(0).SubItems(0).Text
      cMsgItem = CType(MessageColl(cKey), TORTERIOMessage)

      If cMsgItem Is Nothing = False Then
        TXT_MessageItem.Text = cMsgItem.MessageLong
      End If

    End If

    Me.ResumeLayout()
    On Error GoTo 0
  End Sub

  Private Sub LST_Messages_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles LST_Messages.ColumnWidthChanging

    ' Skips width changes caused by LSTResizeLastColumn itself.
    If pResizeActive = True Then
      Exit Sub
    End If

    LSTResizeLastColumn(LST_Messages)

  End Sub

  Private Sub LST_Messages_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_Messages.Resize

    LSTResizeLastColumn(LST_Messages)

  End Sub

  Private Sub LSTResizeLastColumn(ByRef LstView As ListView)

    Dim xLast As Integer
    Dim xCWidth As Integer
    Dim mCount As Integer

    On Error Resume Next

    pResizeActive = True
    xLast = LstView.Columns.Count
    xCWidth = 0


    ' xLast is the column count, so this sums every column except the last.
    For mCount = 0 To xLast - 2
      xCWidth = xCWidth + LstView.Columns(mCount).Width
    Next

    ' If the other columns already fill the view, the last column keeps its width.
    If xCWidth >= LstView.Width Then
      pResizeActive = False
      Exit Sub
    End If

    ' For a view 500 wide with other columns of 100 and 150, the last column becomes 500 - 250 - 1
    ' = 249.
    LstView.Columns(xLast - 1).Width = LstView.Width - xCWidth - 1
    pResizeActive = False

    On Error GoTo 0
  End Sub

#End Region

#Region "Command-Events"

  Private Sub CMD_ShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_ShowAll.Click

    ' The list is emptied first, so the reload does not leave the previous rows in place.
    LST_Messages.Items.Clear()
    MessagesShow(-1, MsgTypes.unknown, Me)

  End Sub

  Private Sub CMD_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_Export.Click

    Dim DLG As DialogResult
    Dim DialogSaveFile As SaveFileDialog

    Try
      DialogSaveFile = New SaveFileDialog
      DialogSaveFile.CheckFileExists = False
      DialogSaveFile.AddExtension = True
      DialogSaveFile.CheckPathExists = True
      DialogSaveFile.CreatePrompt = False
      DialogSaveFile.DefaultExt = "xml"
      DialogSaveFile.Filter = "XML-files (*.xml)|*.xml"
      ' The dialog opens in the directory stored in settings; the export runs only when the user
      ' confirms with OK.
      DialogSaveFile.InitialDirectory = My.Settings.XmlExportDirectory
      DialogSaveFile.OverwritePrompt = True

      DLG = DialogSaveFile.ShowDialog()


      If DLG = Windows.Forms.DialogResult.OK Then
        ' Any exception from the dialog or the export is caught below and shown in a message box.
        exportMessages(DialogSaveFile.FileName, MsgTypes.unknown, True, True, False, -1)

      End If

    Catch ex As Exception
      'Konnte nicht schreiben//Meldung sichern....
      MsgBox(String.Concat("Unbekannter Fehler bei Xml-Export" & vbNewLine & ex.Message))
    End Try
  End Sub
#End Region

End Class
