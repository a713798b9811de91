' Keeps a process-wide, in-memory log of messages. Each registered message gets a running ID, a
' timestamp and a user, and is stored in one shared Collection keyed by that ID. MessageAdd is the
' usual entry point: it drops low-severity types unless debug logging is on, picks a constructor
' by the kind of error object given, forwards the result to an open log window and can show it in
' a message box. Callers read the log back by type threshold and ID through MessagesLastID,
' MessagesErrOccured, MessagesShow and getMessages, and write it to disk as XML or text with
' exportMessages. clearMessages empties the collection while the ID counter keeps running, so IDs
' saved earlier stay comparable.
Imports TORTERIO.TORTERIOTools.QuateVan.TORTERIOMessage


''' <summary>
''' Besides the nested message class, every member is Shared or constant, so all log state is one
''' per process.
''' </summary>
Public Class QuateVan

    ''' <summary>
    ''' Severity cut-off used in MessageAdd. With the enum below, only unknown (0) and
    ''' IsDebugMessage (1) fall under 16, so only those two are recorded just while DebugLogON is
    ''' set; type 64, for example, is always kept.
    ''' </summary>
    Const DebugMaxMsgType As Byte = 16 ' Alle Messages mit einem MsgType grösser/gleich 'MsgTypeMin' werden immer geloggt


    '-------------------------------------------------------------------------------------------------
    'TORTERIOMessage - Klasse zur Langzeitspeicherung und Verarbeitung von SAP-bezogenen Nachrichten
    '-------------------------------------------------------------------------------------------------

    <Serializable()> _
    Class TORTERIOMessage


#Region "Class Variables"
        ''' <summary>
        ''' Running number taken from the shared counter; it is also the collection key and the
        ''' value that MessagesShow, MessagesLastID and the StartMsgID filters compare.
        ''' </summary>
        Private pMsgID As Integer
        Private pMsgStr As String
        Private pMsgSource As String
        Private pMsgType As MsgTypes
        ''' <summary>
        ''' Minute-precision stamp from TORTERIODateTimeCurrent, stored as text rather than as a
        ''' date value.
        ''' </summary>
        Private pMsgDateTime As String
        Private pMsgUser As String
        Private pErrNumber As Integer
        Private pErrDescription As String
        Private pErrLineNumber As Integer
        Private pErrSource As String
        ''' <summary>
        ''' Filled only from an Exception's stack trace; MessageLong prints it, Show does not.
        ''' </summary>
        Private pErrCallStack As String = ""
        ''' <summary>
        ''' Stays Nothing when no parameters or an empty array is passed; ErrParamArrIsEmpty treats
        ''' that the same as an array of blanks.
        ''' </summary>
        Private pErrParamArr As String() = Nothing
#End Region


#Region " Constructors"

        ''' <summary>
        ''' Does not register the message, take an ID or stamp it. XmlSerializer, used by
        ''' exportMessages, requires a parameterless constructor on the types it handles.
        ''' </summary>
        Sub New()
        End Sub

        ''' <summary>
        ''' Registration step that every other constructor chains to. The first call creates the
        ''' shared collection and starts IDs at 1; later calls take the next number, so IDs keep
        ''' rising even after clearMessages, which leaves the collection in place.
        ''' </summary>
        Sub New(ByVal ParamArr As String())
            If pMsgColl Is Nothing Then
                pMsgColl = New Collection
                pMsgCounter = 1
            Else
                pMsgCounter = pMsgCounter + 1
            End If
            If Not ParamArr Is Nothing AndAlso ParamArr.GetLength(0) > 0 Then Me.pErrParamArr = ParamArr
            pMsgID = pMsgCounter
            pMsgDateTime = TORTERIODateTimeCurrent()
            pMsgUser = TORTERIOUserCurrent()
            ' Added before the chaining constructor sets text and type, so the entry is already in
            ' the collection then. Collection.Add raises on a duplicate key, which the ever-rising
            ' counter avoids; e.g. ID 7 is stored under key "7".
            pMsgColl.Add(Me, "" & Me.Key)
        End Sub

        Sub New(ByVal MsgStr As String, ByVal MsgSource As String, ByVal MsgType As MsgTypes, ByVal ParamArr As String())

            Me.New(ParamArr)

            Me.Message = MsgStr
            Me.Source = MsgSource
            Me.Type = MsgType

            ' Records the newest critical ID for MessagesLastID and MessagesErrOccured; lower
            ' types leave it untouched.
            If MsgType = MsgTypes.IsError_Critical Then pMsgCounter_LastErrCritical = Me.pMsgID

        End Sub

        Sub New(ByVal MsgStr As String, ByVal MsgSource As String, ByVal MsgType As MsgTypes, ByVal ErrObj As ErrObject, ByVal ParamArr As String())

            Me.New(MsgStr, MsgSource, MsgType, ParamArr)

            ' The values are read from the current Err object. Nothing is copied when Err.Number
            ' is 0, so the message then shows no error block.
            If Not ErrObj Is Nothing AndAlso Err.Number <> 0 Then
                Me.pErrNumber = Err.Number
                Me.pErrDescription = Err.Description
                Me.pErrLineNumber = Err.Erl
                Me.pErrSource = Err.Source
            End If

        End Sub

        Sub New(ByVal MsgStr As String, ByVal MsgSource As String, ByVal MsgType As MsgTypes, ByVal ExObj As System.Exception, ByVal ParamArr As String())

            Me.New(MsgStr, MsgSource, MsgType, ParamArr)

            If Not ExObj Is Nothing AndAlso Not ExObj.Message Is Nothing AndAlso ExObj.Message.Length > 0 Then
                ' Any nonzero number makes Show and MessageLong print the error section. The line
                ' number is set to -1 because an Exception carries no Erl value. An exception with
                ' an empty message is not recorded as an error at all.
                Me.pErrNumber = 1023
                Me.pErrDescription = ExObj.Message
                Me.pErrLineNumber = -1
                Me.pErrSource = ExObj.Source
                Me.pErrCallStack = ExObj.StackTrace
            End If

        End Sub
#End Region

        Sub Show()
            ' Any failure while building or showing the box is ignored, so reporting a message
            ' never raises to the caller.
            On Error Resume Next
            Dim Msg As String = ""
            Msg &= "Message-ID: " & Me.ID.ToString & vbCrLf & vbCrLf
            Msg &= Me.Message & vbCrLf & vbCrLf

            ' The error block appears only when one of the error constructors captured an error
            ' number.
            If pErrNumber <> 0 Then
                Msg &= "----------" & vbCrLf & "ErrNr: " & pErrNumber & "    " & Me.pErrSource & " (" & pErrLineNumber & ")" & vbCrLf
                Msg &= Me.pErrDescription & vbCrLf
                Msg &= "----------" & vbCrLf & vbCrLf
            End If

            Msg &= "Source: " & Me.Source & " / Date: " & Me.DateTime & " / User: " & Me.User
            ' MsgBox is modal and blocks the calling thread until the user presses OK.
            MsgBox(Msg, MsgBoxStyle.OkOnly, "QuateVan")
            On Error GoTo 0
        End Sub


#Region " Properties"

        ''' <summary>
        ''' This setter only prints to the debug output and leaves the stored value unchanged, as do
        ''' the setters of MessageLong, DateTime and User. They make the properties read/write,
        ''' which XmlSerializer needs before it includes a property in the exported XML.
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return pMsgID
            End Get
            Set(ByVal Value As Integer)
                Debug.Print(Value.ToString)
            End Set
        End Property

        ''' <summary>
        ''' Converts the integer ID to text implicitly; ID 7 gives key "7".
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                Return Me.ID
            End Get
        End Property

        Public Property Message() As String
            Get
                Return pMsgStr
            End Get
            Set(ByVal Value As String)
                pMsgStr = Value
            End Set
        End Property

        ''' <summary>
        ''' Same layout as Show plus the exception call stack, rebuilt on every read.
        ''' </summary>
        Public Property MessageLong() As String
            Get
                Dim Msg As String = ""
                Msg &= "Message-ID: " & Me.ID.ToString & vbCrLf & vbCrLf
                Msg &= Me.Message & vbCrLf & vbCrLf

                If pErrNumber <> 0 Then
                    Msg &= "----------" & vbCrLf & "ErrNr: " & pErrNumber & "    " & Me.pErrSource & " (" & pErrLineNumber & ")" & vbCrLf
                    Msg &= Me.pErrDescription & vbCrLf
                    Msg &= "----------" & vbCrLf
                    Msg &= Me.pErrCallStack & vbCrLf
                End If

                Msg &= "Source: " & Me.Source & " / Date: " & Me.DateTime & " / User: " & Me.User
                MessageLong = Msg
            End Get
            Set(ByVal Value As String)
                Debug.Print(Value.ToString)
            End Set
        End Property


        Public Property ParamArr() As String()
            Get
                Return pErrParamArr
            End Get
            Set(ByVal Value As String())
                pErrParamArr = Value
            End Set
        End Property

        Public Property Source() As String
            Get
                Return pMsgSource
            End Get
            Set(ByVal Value As String)
                pMsgSource = Value
            End Set
        End Property

        Public Property Type() As MsgTypes
            Get
                Return pMsgType
            End Get
            Set(ByVal Value As MsgTypes)
                pMsgType = Value
            End Set
        End Property

        Public Property DateTime() As String
            Get
                Return pMsgDateTime
            End Get
            Set(ByVal Value As String)
                Debug.Print(Value.ToString)
            End Set
        End Property

        Public Property User() As String
            Get
                Return pMsgUser
            End Get
            Set(ByVal Value As String)
                Debug.Print(Value.ToString)
            End Set
        End Property

        ''' <summary>
        ''' True when the array is Nothing, has no elements, or every element is blank after
        ''' trimming. For {"", "  ", "1F"}, the scan stops at the third element and returns False.
        ''' </summary>
        Public ReadOnly Property ErrParamArrIsEmpty() As Boolean
            Get
                Dim ParamArrEmpty As Boolean = True

                If Not pErrParamArr Is Nothing Then
                    If pErrParamArr.Length > 0 Then
                        Dim I As Integer
                        For I = 0 To pErrParamArr.GetUpperBound(0)
                            If pErrParamArr(I).Trim.Length > 0 Then
                                ParamArrEmpty = False
                                Exit For
                            End If
                        Next
                    End If
                End If
                ErrParamArrIsEmpty = ParamArrEmpty

            End Get
        End Property

#End Region
    End Class
    '-------------------------------------------------------------------------------------------------


    '-------------------------------------------------------------------------------------------------
    'QuateVan - Klasse
    '-------------------------------------------------------------------------------------------------
    Public Enum MsgTypes As Byte
        ''' <summary>
        ''' Severity rises with the value, so every filter here uses a minimum compared with &gt;=.
        ''' A minimum of 160 selects IsError_NonCritical, IsError_Blue and IsError_Critical.
        ''' </summary>
        unknown = 0
        IsDebugMessage = 1
        IsMessage = 64
        IsError_NonCritical = 160
        IsError_Blue = 192
        IsError_Critical = 255
        ' ACHTUNG: Wenn hier neue Werte hinzugefügt werden, muss auch die Funktion exportMessages() überarbeitet werden !
    End Enum
    '-------------------------------------------------------------------------------------------------

    ' Logging:
    Private Shared pLogForm As F_Log = Nothing
    ''' <summary>
    ''' Kept even while no log window exists, so the choice applies when LogFormActive next opens
    ''' one.
    ''' </summary>
    Private Shared pLogFormOnTop As Boolean = False
    '-------------------------------------------------------------------------------------------------


#Region " Static Class Variables"
    ''' <summary>
    ''' Created lazily by the first registering constructor and Nothing until then, which every
    ''' reader below checks.
    ''' </summary>
    Private Shared pMsgColl As Collection
    Private Shared pMsgCounter As Integer
    Private Shared pDebugLogON As Boolean

    ''' <summary>
    ''' Stays 0 until the first critical message; clearMessages does not reset it.
    ''' </summary>
    Private Shared pMsgCounter_LastErrCritical As Long ' Hat Errorchecking-Funktion

    ''' <summary>
    ''' Separator used when exportMessages joins a message's parameter array into one text field.
    ''' </summary>
    Public Const pParamArrSplitChar As Char = "#"
#End Region

#Region " Shared Functions and Properties"

    '-------------------------------------------------------------------------------------------------

    Public Shared Function MessageAdd( _
                      ByVal MsgStr As String, _
                      ByVal MsgSource As String, _
                      Optional ByVal ErrObj As Object = Nothing, _
                      Optional ByVal MsgType As MsgTypes = MsgTypes.IsError_Critical, _
                      Optional ByVal ShowMessage As Boolean = False, _
                      Optional ByVal ParamArr As String() = Nothing _
                             ) As QuateVan.TORTERIOMessage
        ' Any failure while building the message also leaves MyMsg as Nothing instead of raising.
        ' Try rather than On Error, which would clear the caller's Err object before it is read.
        Try
        Dim MyMsg As QuateVan.TORTERIOMessage = Nothing

        ' Or evaluates both sides. A type of at least 16, or debug logging switched on, lets the
        ' message be built. With logging off, an IsDebugMessage builds nothing and the function
        ' returns Nothing.
        If MsgType >= DebugMaxMsgType Or DebugLogON Then
            ' 16 = Debugging-Limit, alles unter 16 wird nicht gespeichert, wenn "Debug-ON" nicht aktiviert ist
            If TypeOf (ErrObj) Is ErrObject Then
                MyMsg = New TORTERIOMessage(MsgStr, MsgSource, MsgType, CType(ErrObj, ErrObject), ParamArr)
            Else
                If TypeOf (ErrObj) Is System.Exception Then
                    MyMsg = New TORTERIOMessage(MsgStr, MsgSource, MsgType, CType(ErrObj, System.Exception), ParamArr)
                Else
                    MyMsg = New TORTERIOMessage(MsgStr, MsgSource, MsgType, ParamArr)
                End If
            End If
            ' Forwarded only while a log window is held; setting LogFormActive to False stops
            ' this.
            If Not MyMsg Is Nothing AndAlso LogFormActive Then pLogForm.addMessage(MyMsg)
        End If
        ' A message filtered out above is never shown, even with ShowMessage set.
        If ShowMessage AndAlso Not MyMsg Is Nothing Then MyMsg.Show()
        MessageAdd = MyMsg

        Catch ex As Exception
        End Try
    End Function

    Public Shared Function MessagesLastID( _
        Optional ByVal MsgTypeMin As MsgTypes = MsgTypes.IsError_Critical _
        ) As Long
        Dim tLastID As Long = -1

        ' Critical lookups use the ID recorded at construction, so they need no scan and still
        ' work after clearMessages. They return 0, not -1, when no critical message was ever
        ' logged.
        If MsgTypeMin = MsgTypes.IsError_Critical Then
            tLastID = pMsgCounter_LastErrCritical
        Else
            If Not pMsgColl Is Nothing AndAlso pMsgColl.Count > 0 Then
                ' Reads by position and reports that message's ID, since IDs go on past messages
                ' removed by clearMessages. It scans from the newest entry back and stops at the
                ' first one with Type >= MsgTypeMin.
                For i As Integer = pMsgColl.Count To 1 Step -1
                    If CType(pMsgColl(i), TORTERIOMessage).Type >= MsgTypeMin Then
                        tLastID = CType(pMsgColl(i), TORTERIOMessage).ID
                        Exit For
                    End If
                Next
            End If
        End If

        MessagesLastID = tLastID
    End Function

    ''' <summary>
    ''' Pass an ID taken from MessagesLastID before some work. A larger value now means a critical
    ''' message arrived since; e.g. saved 5 with a new critical message 8 gives True.
    ''' </summary>
    Public Shared Function MessagesErrOccured( _
                ByVal LastErrID As Long) As Boolean
        Return (MessagesLastID(MsgTypes.IsError_Critical) > LastErrID)
    End Function

    Public Shared Sub MessagesShow( _
            ByVal StartID As Long, _
            Optional ByVal MsgTypeMin As MsgTypes = MsgTypes.IsError_Critical, _
            Optional ByRef FormObj As F_MessagesMain = Nothing _
            )


        ' When the caller passes its own form, messages are only added to it; the form is not
        ' shown here.
        Dim MyForm As F_MessagesMain = CType(IIf(Not FormObj Is Nothing, FormObj, New F_MessagesMain), F_MessagesMain)

        ' Shows messages strictly after StartID. StartID 5 starts at ID 6, while 0 or a negative
        ' value starts at 1 and includes everything.
        Dim StartIntI As Integer = CInt(IIf(StartID < 1, 1, StartID + 1))

        ' IDs are compared, not positions, which differ once clearMessages has removed messages.
        If Not pMsgColl Is Nothing Then
            For I As Long = 1 To pMsgColl.Count
                If CType(pMsgColl(I), QuateVan.TORTERIOMessage).ID >= StartIntI AndAlso CType(pMsgColl(I), QuateVan.TORTERIOMessage).Type >= MsgTypeMin Then MyForm.MessagesAddToList(CType(pMsgColl(I), QuateVan.TORTERIOMessage))
            Next
        End If

        ' A form created here is shown modal and top-most, so it stays above other windows until
        ' closed.
        If FormObj Is Nothing Then
            MyForm.TopMost = True
            MyForm.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Returns the shared collection itself, which is Nothing before the first message, so changes
    ''' made through it affect the log.
    ''' </summary>
    Public Shared ReadOnly Property MessageColl() As Collection
        Get
            MessageColl = pMsgColl
        End Get
    End Property

    ''' <summary>
    ''' Returns a new list, in insertion order, holding the message objects themselves; it is empty
    ''' when nothing was ever logged.
    ''' </summary>
    Public Shared Function getMessages(ByVal MsgTypeMin As MsgTypes _
                ) As Generic.List(Of QuateVan.TORTERIOMessage)

        Dim tMsgList As Generic.List(Of QuateVan.TORTERIOMessage) = New Generic.List(Of QuateVan.TORTERIOMessage)

        If Not pMsgColl Is Nothing Then
            Dim iTORTERIOMsg As QuateVan.TORTERIOMessage
            For Each iTORTERIOMsg In pMsgColl
                If iTORTERIOMsg.Type >= MsgTypeMin Then
                    tMsgList.Add(iTORTERIOMsg)
                End If
            Next
        End If

        getMessages = tMsgList
    End Function


    '-------------------------------------------------------------------------------------------------
    ' Logging:
    Public Shared Property DebugLogON() As Boolean
        Get
            DebugLogON = pDebugLogON
        End Get
        Set(ByVal Value As Boolean)
            ' Affects only messages added afterwards; entries already stored are kept.
            pDebugLogON = Value
        End Set
    End Property

    Public Shared Property LogFormActive() As Boolean
        Get
            ' True whenever the form object is held, whether or not it is visible.
            LogFormActive = Not (pLogForm Is Nothing)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                ' Reuses a window that is already held, so setting True again only brings it
                ' forward.
                If pLogForm Is Nothing Then pLogForm = New F_Log
                pLogForm.Show()
                pLogForm.BringToFront()
                pLogForm.TopMost = pLogFormOnTop
            Else
                If Not pLogForm Is Nothing Then
                    ' Disposed and released so that MessageAdd, which checks LogFormActive, stops
                    ' forwarding messages.
                    pLogForm.Dispose()
                    pLogForm = Nothing
                End If
            End If
        End Set
    End Property

    Public Shared Property LogFormOnTop() As Boolean
        Get
            LogFormOnTop = pLogFormOnTop
        End Get
        Set(ByVal Value As Boolean)
            pLogFormOnTop = Value
            ' Applied at once to an open window; the stored value also covers windows opened
            ' later.
            If Not pLogForm Is Nothing AndAlso pLogForm.TopMost <> Value Then pLogForm.TopMost = Value
        End Set
    End Property
    '-------------------------------------------------------------------------------------------------

    Public Shared Function getOmvParamArr( _
                    ByVal TagNum As String, _
                    ByVal SapGuid As String, _
                    ByVal RufName As String, _
                    ByVal HandleHexStr As String, _
                    ByVal DwgName As String _
                    ) As String()
        ' Always returns five slots in fixed positions so readers can index them; a missing or
        ' blank argument leaves "" in its slot. ("A1 ", Nothing, "", "1F", "x.dwg") gives {"A1",
        ' "", "", "1F", "x.dwg"}.
        Dim tParamArr(4) As String

        tParamArr(0) = ""
        tParamArr(1) = ""
        tParamArr(2) = ""
        tParamArr(3) = ""
        tParamArr(4) = ""

        If Not TagNum Is Nothing AndAlso TagNum.Trim.Length > 0 Then tParamArr(0) = TagNum.Trim
        If Not SapGuid Is Nothing AndAlso SapGuid.Trim.Length > 0 Then tParamArr(1) = SapGuid.Trim
        If Not RufName Is Nothing AndAlso RufName.Trim.Length > 0 Then tParamArr(2) = RufName.Trim
        If Not HandleHexStr Is Nothing AndAlso HandleHexStr.Trim.Length > 0 Then tParamArr(3) = HandleHexStr.Trim
        If Not DwgName Is Nothing AndAlso DwgName.Trim.Length > 0 Then tParamArr(4) = DwgName.Trim

        Return tParamArr
    End Function


    ''' <summary>
    ''' Writes the messages with Type &gt;= MsgTypeMin to FileName, either as XML of the message
    ''' list or as text lines, replacing any existing file. Returns True only when the file exists
    ''' afterwards; errors become a critical message instead of being raised.
    ''' </summary>
    Public Shared Function exportMessages( _
                       ByVal FileName As String, _
                       ByVal MsgTypeMin As MsgTypes, _
                       ByVal ShowMsgBox_OnError As Boolean, _
                       ByVal DetailedOutput As Boolean, _
                       Optional ByVal StartMsgID As Long = -1 _
               ) As Boolean

        Dim IsOK As Boolean = False
        Dim fs As IO.FileStream = Nothing

        ' The type filter is applied here. StartMsgID is checked only in the text branch, so the
        ' XML holds every message of the chosen types.
        Dim MsgList As List(Of TORTERIOMessage) = getMessages(MsgTypeMin)

        Try
            ' Altes File löschen falls vorhanden
            If My.Computer.FileSystem.FileExists(FileName) Then My.Computer.FileSystem.DeleteFile(FileName)
            ' The Else branch is reached only when the deletion above left the file in place.
            If Not My.Computer.FileSystem.FileExists(FileName) Then
                Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(FileName)
                If Not My.Computer.FileSystem.DirectoryExists(ParentPath) Then
                    My.Computer.FileSystem.CreateDirectory(ParentPath)
                End If
                If My.Computer.FileSystem.DirectoryExists(ParentPath) Then
                    If DetailedOutput Then
                        Dim xmlser As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(MsgList.GetType)

                        ' CreateNew fails if the file exists again at this point; that error goes
                        ' to the Catch below.
                        fs = New System.IO.FileStream(FileName, IO.FileMode.CreateNew)
                        xmlser.Serialize(fs, MsgList)
                        fs.Close()
                        ' Stores the folder of the last XML export in the user settings.
                        My.Settings.XmlExportDirectory = ParentPath
                        My.Settings.Save()
                    Else
                        Dim TextString As String = ""
                        For Each oMsg As TORTERIOMessage In MsgList
                            If oMsg.ID >= StartMsgID Then
                                ' Each entry starts with a line break, so the text opens with an
                                ' empty line and then holds one entry per line, each prefixed with
                                ' the 12-digit stamp.
                                TextString &= vbCrLf & oMsg.DateTime & ": "

                                ' Vorgang identifizieren
                                Select Case oMsg.Type
                                    ' Only these four types get a label; IsDebugMessage and
                                    ' IsError_Blue entries are written without one.
                                    Case MsgTypes.unknown : If MsgTypeMin = MsgTypes.unknown Then TextString &= " TORTERIOMsg_unknown: "
                                    Case MsgTypes.IsMessage : If MsgTypeMin <= MsgTypes.IsMessage Then TextString &= " TORTERIOMsg_Message: "
                                    Case MsgTypes.IsError_NonCritical : If MsgTypeMin <= MsgTypes.IsError_NonCritical Then TextString &= " TORTERIOMsg_Warning: "
                                    Case MsgTypes.IsError_Critical : If MsgTypeMin <= MsgTypes.IsError_Critical Then TextString &= " TORTERIOMsg_Error: "
                                End Select
                                ' Non-blank parameters follow, joined with '#'.
                                ' {"A1","","","1F","x.dwg"} gives " A1###1F#x.dwg", so empty slots
                                ' keep their separators and positions stay countable.
                                TextString &= oMsg.Message & " (" & oMsg.Source & ")"

                                ' ParamArr
                                If Not oMsg.ErrParamArrIsEmpty Then TextString &= " " & Join(oMsg.ParamArr, pParamArrSplitChar)

                            End If
                        Next
                        ' Writes the whole file at once; an empty message list still creates an
                        ' empty file, so IsOK becomes True.
                        My.Computer.FileSystem.WriteAllText(FileName, TextString, False)
                    End If
                    IsOK = My.Computer.FileSystem.FileExists(FileName)

                Else
                    If ShowMsgBox_OnError Then MsgBox("Directory '" & ParentPath & "' does not exist or could not be created, FUNCTION CANCELLED")
                End If
            Else
                If ShowMsgBox_OnError Then MsgBox("File allready exists and could not be overridden, FUNCTION CANCELLED")
            End If
        Catch ex As Exception
            ' The caught error is logged as a critical message through MessageAdd, so
            ' MessagesErrOccured detects it, and IsOK stays False.
            MessageAdd("Error during XML-Export", "TORTERIO.TORTERIOTools.QuateVan.exportMessages", ex, MsgTypes.IsError_Critical)
        End Try

        Return IsOK

    End Function


    ''' <summary>
    ''' Gibt die Logeinträge aus der TORTERIOMessgingKlasse in eine Datei aus
    ''' </summary>
    ''' <param name="RemoveCrLf">Falls True, werden CR und LF in der Meldung durch $ ersetzt.</param>
    Public Shared Function exportMessages( _
                       ByVal FileName As String, _
                       ByVal MsgTypeMin As MsgTypes, _
                       ByVal ShowMsgBox_OnError As Boolean, _
                       ByVal DetailedOutput As Boolean, _
                       ByVal RemoveCrLf As Boolean, _
                       Optional ByVal StartMsgID As Long = -1 _
               ) As Boolean

        Dim IsOK As Boolean = False
        Dim fs As IO.FileStream = Nothing

        Dim MsgList As List(Of TORTERIOMessage) = getMessages(MsgTypeMin)
        Try
            ' Altes File löschen falls vorhanden
            If My.Computer.FileSystem.FileExists(FileName) Then My.Computer.FileSystem.DeleteFile(FileName)
            If Not My.Computer.FileSystem.FileExists(FileName) Then
                Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(FileName)
                ' An empty parent path is not passed to CreateDirectory; the DirectoryExists check
                ' below then decides whether to continue.
                If Not My.Computer.FileSystem.DirectoryExists(ParentPath) AndAlso ParentPath.Trim.Length > 0 Then
                    My.Computer.FileSystem.CreateDirectory(ParentPath)
                End If
                If My.Computer.FileSystem.DirectoryExists(ParentPath) Then
                    If DetailedOutput Then
                        Dim xmlser As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(MsgList.GetType)

                        fs = New System.IO.FileStream(FileName, IO.FileMode.CreateNew)
                        xmlser.Serialize(fs, MsgList)
                        fs.Close()
                        My.Settings.XmlExportDirectory = ParentPath
                        My.Settings.Save()
                    Else

                        Dim TextString As String = ""
                        For Each oMsg As TORTERIOMessage In MsgList
                            If oMsg.ID >= StartMsgID Then
                                TextString &= vbCrLf & oMsg.DateTime & ": "
                                ' Vorgang identifizieren
                                Select Case oMsg.Type
                                    Case MsgTypes.unknown : If MsgTypeMin = MsgTypes.unknown Then TextString &= " TORTERIOMsg_unknown: "
                                    Case MsgTypes.IsMessage : If MsgTypeMin <= MsgTypes.IsMessage Then TextString &= " TORTERIOMsg_Message: "
                                    Case MsgTypes.IsError_NonCritical : If MsgTypeMin <= MsgTypes.IsError_NonCritical Then TextString &= " TORTERIOMsg_Warning: "
                                    Case MsgTypes.IsError_Critical : If MsgTypeMin <= MsgTypes.IsError_Critical Then TextString &= " TORTERIOMsg_Error: "
                                End Select

                                Dim MsgStr As String = oMsg.Message
                                If RemoveCrLf Then
                                    ' CR and LF are replaced one at a time, so "a" CrLf "b"
                                    ' becomes "a$$b" and every entry stays on a single line.
                                    TextString &= MsgStr.Replace(vbCr, "$").Replace(vbLf, "$") & " (" & oMsg.Source & ")"
                                Else
                                    TextString &= MsgStr & " (" & oMsg.Source & ")"
                                End If
                                ' ParamArr
                                If Not oMsg.ErrParamArrIsEmpty Then
                                    ' The test uses the original message text. If it already
                                    ' contains '#', the parameters follow after a space; otherwise
                                    ' a leading '#' is added, giving e.g. "Fail (src)
                                    ' #A1###1F#x.dwg".
                                    If (MsgStr.Contains(pParamArrSplitChar)) Then
                                        TextString &= " " & Join(oMsg.ParamArr, pParamArrSplitChar)
                                    Else
                                        TextString &= " " & pParamArrSplitChar & Join(oMsg.ParamArr, pParamArrSplitChar)
                                    End If

                                End If
                            End If
                        Next
                        My.Computer.FileSystem.WriteAllText(FileName, TextString, False)
                    End If
                    IsOK = My.Computer.FileSystem.FileExists(FileName)

                Else
                    If ShowMsgBox_OnError Then MsgBox("Directory '" & ParentPath & "' does not exist or could not be created, FUNCTION CANCELLED")
                End If
            Else
                If ShowMsgBox_OnError Then MsgBox("File allready exists and could not be overridden, FUNCTION CANCELLED")
            End If
        Catch ex As Exception
            MessageAdd("Error during XML-Export", "TORTERIO.TORTERIOTools.QuateVan.exportMessages", ex, MsgTypes.IsError_Critical)
        End Try
        Return IsOK
    End Function

    ''' <summary>
    ''' Empties the log but leaves the ID counter and the last critical ID unchanged. New messages
    ''' continue the numbering, and IDs saved earlier stay valid for MessagesShow and
    ''' MessagesErrOccured. Returns True even when Clear fails.
    ''' </summary>
    Public Shared Function clearMessages() As Boolean

        Try
            If Not pMsgColl Is Nothing Then
                pMsgColl.Clear()
            End If
        Catch ex As Exception
        End Try

        Return True
    End Function

    Public Shared Function TORTERIODateTimeCurrent() As String
        ' Minute precision, zero-padded to 12 digits, so stamps sort correctly as text; two
        ' messages in the same minute get the same stamp.
        Return Format(Now(), "yyyyMMddHHmm")
    End Function

    Public Shared Function TORTERIOUserCurrent() As String

        Return SystemInformation.UserName & "@" & SystemInformation.ComputerName & "." & SystemInformation.UserDomainName
    End Function


#End Region

End Class
