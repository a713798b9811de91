''' <summary>
''' Example caller of the TORTERIO messaging library.
''' </summary>
Module Program
    <STAThread()>
    Sub Main(ByVal args As String())
        ' Each command-line argument becomes its own plain message, added before the fixed warning
        ' and the critical error.
        For Each arg As String In args
            QuateVan.MessageAdd(arg, "Example", Nothing, QuateVan.MsgTypes.IsMessage)
        Next
        QuateVan.MessageAdd("Disk space is low", "Example", Nothing, QuateVan.MsgTypes.IsError_NonCritical)
        Try
            Throw New InvalidOperationException("Pipe could not be placed")
        Catch ex As Exception
            ' The caught exception supplies the error details; False, unlike True in the tests,
            ' opens no message box.
            QuateVan.MessageAdd("Placing failed", "Example", ex, QuateVan.MsgTypes.IsError_Critical, False, _
                                QuateVan.getOmvParamArr("T1", "GUID-1", "Pipe", "1F", "Plant.dwg"))
        End Try

        QuateVan.LogFormActive = True
        ' A start ID of 0 with the unknown type lists every stored message.
        QuateVan.MessagesShow(0, QuateVan.MsgTypes.unknown)

        QuateVan.exportMessages(IO.Path.Combine(Environment.CurrentDirectory, "messages.txt"), QuateVan.MsgTypes.unknown, True, False, True)
    End Sub
End Module
