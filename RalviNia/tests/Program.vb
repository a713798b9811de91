Imports System.Collections.ObjectModel
Imports System.Reflection

''' <summary>
''' Test helper: starts RalviNia as its users do, in this process (FMain) or as its own process (RalviNia.exe),
''' against an update server folder and a database of the SQL Server stand-in.
''' </summary>
Public Class Program
    Public Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory

    Public Shared Function TempDir(ParamArray parts As String()) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "ralvinia-tests", Guid.NewGuid().ToString("N"))
        d = Path.Combine({d}.Concat(parts).ToArray())
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>A new update server, with RalviNia's own folder empty unless left out; the program's setting points at it.</summary>
    Public Shared Function NewServer(Optional programFolder As Boolean = True) As String
        Dim root As String = TempDir()
        If programFolder Then Directory.CreateDirectory(Path.Combine(root, "RalviNia"))
        Global.RalviNia.My.MySettings.Default("UpdateServerRoot") = root
        Return root
    End Function

    Public Shared Sub WriteFile(file As String, Optional size As Integer = 100)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllBytes(file, Enumerable.Repeat(CByte(65), size).ToArray())
    End Sub

    Public Shared ReadOnly Property ProductsXml As String
        Get
            Return Path.Combine(FileIO.SpecialDirectories.CurrentUserApplicationData, "products.xml")
        End Get
    End Property

    ''' <summary>Shows FMain as the program's start does, with no command-line arguments and no saved products.</summary>
    Public Shared Function OpenMain(Optional keepProducts As Boolean = False) As Global.RalviNia.FMain
        Dim app As Object = Global.RalviNia.My.MyProject.Application
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).
            SetValue(app, New ReadOnlyCollection(Of String)(New String() {}))
        If Not keepProducts AndAlso IO.File.Exists(ProductsXml) Then IO.File.Delete(ProductsXml)
        Dialogs.Unexpected.Clear()
        Dialogs.Answer()
        Dim main As New Global.RalviNia.FMain
        main.Show()
        Return main
    End Function

    Public Shared Function Products(main As Global.RalviNia.FMain) As DataTable
        Return CType(GetType(Global.RalviNia.FMain).GetField("m_ProductsTable", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), DataTable)
    End Function

    ''' <summary>Adds a product marked Aktualisieren.</summary>
    Public Shared Function AddProduct(table As DataTable, name As String, localPath As String, remotePath As String) As DataRow
        Dim row As DataRow = table.NewRow()
        row("PRODUCTNAME") = name
        row("LOCALPATH") = localPath
        row("REMOTEPATH") = remotePath
        row("CHANGELOG") = ""
        row("UPDATE") = True
        row("UPDATE_DB") = False
        table.Rows.Add(row)
        Return row
    End Function

    ''' <summary>Gives the product a fresh database of the stand-in, with its _Version table.</summary>
    Public Shared Sub AddDatabase(row As DataRow, database As String, Optional remotePath As String = "", Optional localPath As String = "", Optional initVersion As String = "")
        Dim root As String = Bin
        While Not Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root)
        End While
        Using p As Process = Process.Start(New ProcessStartInfo("bash", Path.Combine(root, "stubs", "sqlserver.sh") & " create " & database) With {.UseShellExecute = False})
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
        row("UPDATE_DB") = True
        row("UPDATE_DB_PROVIDER") = "System.Data.Odbc"
        row("UPDATE_DB_CONNECTIONSTRING") = ConnectionString(database)
        row("UPDATE_DB_REMOTEPATH") = remotePath
        row("UPDATE_DB_LOCALPATH") = localPath
        row("UPDATE_DB_INIT_VERSION") = initVersion
    End Sub

    Public Shared Function ConnectionString(database As String) As String
        Return "Driver={MariaDB Unicode};Server=localhost;Database=" & database & ";User=ralvinia;Password=ralvinia"
    End Function

    Public Shared Function Query(database As String, sql As String) As DataTable
        Using cn As New Odbc.OdbcConnection(ConnectionString(database)), da As New Odbc.OdbcDataAdapter(sql, cn)
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        End Using
    End Function

    ''' <summary>Copies RalviNia.exe with its config, set to the given server, into a new folder.</summary>
    Public Shared Function Install(server As String) As String
        Dim dir As String = TempDir("install")
        IO.File.Copy(Path.Combine(Bin, "RalviNia.exe"), Path.Combine(dir, "RalviNia.exe"))
        IO.File.WriteAllText(Path.Combine(dir, "RalviNia.exe.config"),
                             IO.File.ReadAllText(Path.Combine(Bin, "RalviNia.exe.config")).Replace("<value></value>", "<value>" & server & "</value>"))
        Return dir
    End Function

    ''' <summary>Starts the installed RalviNia.exe under Mono.</summary>
    Public Shared Function Start(dir As String, ParamArray args As String()) As Process
        Dim info As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(dir, "RalviNia.exe")}.Concat(args))) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = dir}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    ''' <summary>Runs the installed RalviNia.exe to its end; gives its exit code and what it printed.</summary>
    Public Shared Function Run(dir As String, ParamArray args As String()) As Tuple(Of Integer, String)
        Using p As Process = Start(dir, args)
            Dim output As String = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(60000))
            Return Tuple.Create(p.ExitCode, output)
        End Using
    End Function
End Class
