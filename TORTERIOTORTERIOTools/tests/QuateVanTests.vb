' Tests the QuateVan message store through its shared members: adding, numbering, filtering,
' showing and exporting messages. All tests share one static collection and shared flags such as
' DebugLogON, LogFormActive and LogFormOnTop, so they compare IDs with each other or with a start
' ID taken first, never with fixed values, and they reset flags in Finally blocks. Modal windows
' opened by MessageAdd or MessagesShow are answered by Dialogs handlers, which must be queued
' before the call that opens them and are used in opening order. Tests run one at a time, so the
' shared state and the UI timer are never used by two tests at once.
Imports TORTERIO.TORTERIOTools.QuateVan

Public Class QuateVanTests
    ''' <summary>
    ''' Each call makes a new folder with a unique name, so export files from earlier runs are never
    ''' read back.
    ''' </summary>
    Private Shared Function TempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    <Fact>
    Public Sub MessageAdd_NumbersStampsAndShowsTheMessage()
        Dim first As TORTERIOMessage = MessageAdd("first", "Tests", Nothing, MsgTypes.IsMessage)
        Dim shown As String = Nothing
        ' The handler is queued before the call because MessageAdd with True waits on a modal box;
        ' the handler saves the box text and closes it with OK.
        Dialogs.Answer(Dialogs.Reply(DialogResult.OK, Sub(f) shown = Dialogs.Text(f)))
        Dim second As TORTERIOMessage = MessageAdd("second", "Tests", Nothing, MsgTypes.IsMessage, True)

        Assert.True(Dialogs.AllAnswered)
        ' IDs count up by one on each add, so this holds whatever earlier tests have already
        ' added.
        Assert.Equal(first.ID + 1, second.ID)
        Assert.Same(second, MessageColl(second.Key))
        Assert.Matches("^\d{12}$", second.DateTime)
        Assert.Contains(SystemInformation.UserName & "@", second.User)
        Assert.Contains("Message-ID: " & second.ID, shown)
        Assert.Contains("second", shown)
    End Sub

    <Fact>
    Public Sub MessageAdd_KeepsDebugTypesOnlyWhileDebugLogIsOn()
        ' While DebugLogON is False a debug message is not stored and Nothing is returned; the
        ' Finally block turns the flag off again for later tests.
        Assert.Null(MessageAdd("hidden", "Tests", Nothing, MsgTypes.IsDebugMessage))
        DebugLogON = True
        Try
            Assert.NotNull(MessageAdd("kept", "Tests", Nothing, MsgTypes.IsDebugMessage))
        Finally
            DebugLogON = False
        End Try
        Assert.NotNull(MessageAdd("always", "Tests", Nothing, MsgTypes.IsError_NonCritical))
    End Sub

    <Fact>
    Public Sub MessageAdd_TakesErrorDetailsFromExceptionOrErrObject()
        Dim fromEx As TORTERIOMessage = MessageAdd("ex", "Tests", New InvalidOperationException("pipe broke"), MsgTypes.IsError_Critical)
        ' For a .NET exception the long text is expected to hold ErrNr 1023 and the exception's
        ' message.
        Assert.Contains("ErrNr: 1023", fromEx.MessageLong)
        Assert.Contains("pipe broke", fromEx.MessageLong)

        Dim fromErr As TORTERIOMessage = Nothing
        Try
            Err.Raise(53, "Disk", "file not found")
        Catch
            ' Err is passed in inside the Catch, while it still holds number 53 and source "Disk".
            fromErr = MessageAdd("err", "Tests", Err, MsgTypes.IsError_Critical)
        End Try
        Assert.Contains("ErrNr: 53    Disk", fromErr.MessageLong)
        Assert.Contains("file not found", fromErr.MessageLong)

        ' After Err.Clear the number is zero, so no ErrNr line is written; an exception with an
        ' empty message adds none either.
        Err.Clear()
        Assert.DoesNotContain("ErrNr", MessageAdd("none", "Tests", Err, MsgTypes.IsError_Critical).MessageLong)
        Assert.DoesNotContain("ErrNr", MessageAdd("empty", "Tests", New Exception(""), MsgTypes.IsError_Critical).MessageLong)
    End Sub

    <Fact>
    Public Sub LastIDAndErrOccured_TellWhetherACriticalErrorCameAfter()
        ' Only messages after this ID are checked: the non-critical warning leaves the result
        ' False and the critical one makes it True.
        Dim before As Long = MessagesLastID()
        MessageAdd("warning", "Tests", Nothing, MsgTypes.IsError_NonCritical)
        Assert.False(MessagesErrOccured(before))
        Dim critical As TORTERIOMessage = MessageAdd("critical", "Tests", Nothing, MsgTypes.IsError_Critical)
        Assert.True(MessagesErrOccured(before))
        Assert.Equal(CLng(critical.ID), MessagesLastID())
    End Sub

    <Fact>
    Public Sub LogWindow_ShowsNewestMessageOnTopWhileActive()
        ' Turning LogFormActive off in Finally is expected to close the F_Log window, which is
        ' checked after the block.
        LogFormOnTop = True
        LogFormActive = True
        Try
            MessageAdd("older", "Tests", Nothing, MsgTypes.IsMessage)
            MessageAdd("newer", "Tests", Nothing, MsgTypes.IsMessage)
            Dim log As F_Log = Application.OpenForms.OfType(Of F_Log)().Single()
            Assert.True(log.TopMost)
            ' The newest entry is on top: the text starts with the type name and "newer", and
            ' "older" appears further down.
            Assert.StartsWith(MsgTypes.IsMessage.ToString & " newer", log.TXT_MsgLog.Text)
            Assert.True(log.TXT_MsgLog.Text.IndexOf("older") > log.TXT_MsgLog.Text.IndexOf("newer"))
        Finally
            LogFormActive = False
            LogFormOnTop = False
        End Try
        Assert.Empty(Application.OpenForms.OfType(Of F_Log)())
    End Sub

    <Fact>
    Public Sub MessagesShow_ListsFromStartIDAndTypeAndShowsDetails()
        ' The listing starts after this ID, so the info message is hidden by the NonCritical
        ' filter and only the warning (yellow) and the critical (red) are listed; item 1 is the
        ' critical, whose details text is its MessageLong.
        Dim start As Long = MessagesLastID(MsgTypes.unknown)
        Dim info As TORTERIOMessage = MessageAdd("info", "Tests", Nothing, MsgTypes.IsMessage)
        Dim warning As TORTERIOMessage = MessageAdd("warning", "Tests", Nothing, MsgTypes.IsError_NonCritical)
        Dim critical As TORTERIOMessage = MessageAdd("critical", "Tests", New Exception("boom"), MsgTypes.IsError_Critical)
        Dim listed, all As Integer
        Dim colours As New List(Of Drawing.Color)
        Dim details, status As String

        ' This runs inside the modal window that MessagesShow opens; CMD_ShowAll relists the whole
        ' collection, and Close lets MessagesShow return.
        Dialogs.Answer(Sub(f)
                           Dim m As F_MessagesMain = CType(f, F_MessagesMain)
                           listed = m.LST_Messages.Items.Count
                           For Each item As ListViewItem In m.LST_Messages.Items
                               colours.Add(item.BackColor)
                           Next
                           m.LST_Messages.Items(1).Selected = True
                           details = m.TXT_MessageItem.Text
                           status = m.STB_Main_AppName.Text & "|" & m.STB_Main_AppVer.Text & "|" & m.STB_Main_AppCopyright.Text
                           m.CMD_ShowAll.PerformClick()
                           all = m.LST_Messages.Items.Count
                           m.Close()
                       End Sub)
        MessagesShow(start, MsgTypes.IsError_NonCritical)

        Assert.Equal(2, listed)
        Assert.Equal({Drawing.Color.Yellow, Drawing.Color.Red}, colours)
        Assert.Equal(critical.MessageLong, details)
        Assert.Equal("TORTERIO Tools|Vers.: 1.00.0000|Copyright © TORTERIO", status)
        Assert.Equal(MessageColl.Count, all)
    End Sub

    <Fact>
    Public Sub ExportButton_WritesXmlFromTheRememberedFolderAndRemembersTheNewOne()
        Dim oldDir As String = TempDir(), newDir As String = TempDir()
        ' The saved folder becomes the file dialog's start folder. The export button opens a
        ' second modal window, which goes to the ChooseFile handler queued second.
        Settings.Default.XmlExportDirectory = oldDir
        MessageAdd("exported", "Tests", Nothing, MsgTypes.IsMessage)
        Dim startDir As String = Nothing
        Dim file As String = Path.Combine(newDir, "messages.xml")

        Dialogs.Answer(Sub(f)
                           CType(f, F_MessagesMain).CMD_Export.PerformClick()
                           f.Close()
                       End Sub,
                       Dialogs.ChooseFile(file, Sub(d) startDir = d.InitialDirectory))
        ' The read-back XML still holds the IsMessage entry, though the window is opened with the
        ' critical filter.
        MessagesShow(0, MsgTypes.IsError_Critical)

        Assert.Equal(oldDir, startDir)
        Dim read As List(Of TORTERIOMessage)
        Using s As Stream = IO.File.OpenRead(file)
            read = CType(New Xml.Serialization.XmlSerializer(GetType(List(Of TORTERIOMessage))).Deserialize(s), List(Of TORTERIOMessage))
        End Using
        Assert.Contains(read, Function(m) m.Message = "exported")
        ' Reload reads the stored settings again, so the check proves the new folder was saved and
        ' not only set in memory.
        Settings.Default.Reload()
        Assert.Equal(newDir, Settings.Default.XmlExportDirectory)
    End Sub

    <Fact>
    Public Sub TextExport_LabelsTypesJoinsParamsAndReplacesCrLfWhenAsked()
        ' The five parameters are joined with "#" as T1##R##D.dwg: Nothing and "" become empty
        ' fields and " R " is trimmed.
        Dim start As TORTERIOMessage = MessageAdd("line1" & vbCrLf & "line2", "Src", Nothing, MsgTypes.IsError_NonCritical,
                                                  False, getOmvParamArr("T1", Nothing, " R ", "", "D.dwg"))
        MessageAdd("done", "Src", Nothing, MsgTypes.IsMessage)
        MessageAdd("debug", "Src", Nothing, MsgTypes.IsDebugMessage)
        Dim file As String = Path.Combine(TempDir(), "sub", "out.txt")

        ' With the last flag True, CrLf becomes "$$". Only messages from start onward are written,
        ' and "debug" is missing because it was never stored.
        Assert.True(exportMessages(file, MsgTypes.unknown, False, False, True, start.ID))
        Dim text As String = IO.File.ReadAllText(file)
        Assert.Contains(" TORTERIOMsg_Warning: line1$$line2 (Src) #T1##R##D.dwg", text)
        Assert.Contains(" TORTERIOMsg_Message: done (Src)", text)
        Assert.DoesNotContain("debug", text)

        ' The file is overwritten: "done" is gone because of the NonCritical filter, the CrLf
        ' stays, and the parameters have no leading "#".
        Assert.True(exportMessages(file, MsgTypes.IsError_NonCritical, False, False, CLng(start.ID)))
        text = IO.File.ReadAllText(file)
        Assert.Contains(" TORTERIOMsg_Warning: line1" & vbCrLf & "line2 (Src) T1##R##D.dwg", text)
        Assert.DoesNotContain("done", text)
    End Sub

    <Fact>
    Public Sub GetMessagesAndClear_FilterByTypeAndKeepNumbering()
        Dim warning As TORTERIOMessage = MessageAdd("w", "Tests", Nothing, MsgTypes.IsError_NonCritical)
        ' A type filter gives that type and every type above it.
        Assert.All(getMessages(MsgTypes.IsError_NonCritical), Sub(m) Assert.True(m.Type >= MsgTypes.IsError_NonCritical))
        Assert.Contains(warning, getMessages(MsgTypes.IsError_NonCritical))

        ' Clearing empties the collection but keeps the ID counter, so the next ID is one past the
        ' warning's.
        Assert.True(clearMessages())
        Assert.Empty(getMessages(MsgTypes.unknown))
        Dim after As TORTERIOMessage = MessageAdd("after", "Tests", Nothing, MsgTypes.IsMessage)
        Assert.Equal(warning.ID + 1, after.ID)

        ' IDs go on past the cleared ones, so they no longer match positions in the collection
        Assert.Equal(CLng(after.ID), MessagesLastID(MsgTypes.IsMessage))
        Dim listed As String() = Nothing
        Dialogs.Answer(Sub(f)
                           ' SubItems(2) holds the message text. Listing from after.ID shows only
                           ' "newest", so the start ID itself is left out and is compared with
                           ' IDs, not positions.
                           listed = CType(f, F_MessagesMain).LST_Messages.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray()
                           f.Close()
                       End Sub)
        MessageAdd("newest", "Tests", Nothing, MsgTypes.IsMessage)
        MessagesShow(after.ID, MsgTypes.IsMessage)
        Assert.Equal({"newest"}, listed)
    End Sub
End Class
