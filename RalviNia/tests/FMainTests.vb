' Drives the main window FMain and its dialogs end to end against a temporary update server
' folder, a temporary install and test databases, using helpers that set these up (Program) and
' that answer each modal dialog in the order it opens (Dialogs). Each test first builds its server
' and local files, then opens FMain or starts the installed program, clicks buttons or menu items,
' and checks the grid's DataTable, the saved products XML, files on disk and database rows.
' Answers are queued before the click, because a click that opens a modal dialog returns only
' after that dialog closes.
Imports System.Reflection
Imports RalviNia

Public Class FMainTests
    <Fact>
    Public Sub Start_WithoutServerFolder_SaysSoAndDisablesTheUpdateButtons()
        ' A server root without the product folder makes FMain report at start that the update
        ' server is unreachable. Only adding a product stays possible.
        Program.NewServer(programFolder:=False)
        Dim message As String = Nothing
        ' The reply captures the message text before pressing OK, so the assertion below can read
        ' it after FMain is open.
        Dialogs.Answer(Dialogs.Reply(DialogResult.OK, Sub(f) message = Dialogs.Text(f)))
        Using main As FMain = Program.OpenMain()
            Assert.StartsWith("Es konnte keine Verbindung mit dem Update Server hergestellt werden.", message)
            Assert.False(main.cmdCheckForUpdates.Enabled)
            Assert.False(main.cmdUpdate.Enabled)
            Assert.False(main.cmdDBUpdate.Enabled)
            Assert.True(main.cmdAddProduct.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Start_WithNothingNewer_LoadsTheSavedProductList()
        Program.NewServer()
        Using main As FMain = Program.OpenMain()
            Assert.Empty(Dialogs.Unexpected)
            ' The product is added and duplicated in a first window. The second OpenMain, with
            ' keepProducts, must then load both rows back from the saved list, the copy named with
            ' the suffix " (Kopie)".
            Program.AddProduct(Program.Products(main), "Saved", "/nowhere", "x")
            main.dgProducts.Rows(0).Selected = True
            main.mnuDuplicateProduct.PerformClick()
        End Using
        Using main As FMain = Program.OpenMain(keepProducts:=True)
            Assert.True(main.cmdUpdate.Enabled)
            Assert.Equal({"Saved", "Saved (Kopie)"}, Program.Products(main).Rows.Cast(Of DataRow).Select(Function(r) r("PRODUCTNAME").ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub Start_WithNewerFiles_AsksUpdatesAndStartsAgain()
        ' The installed program is started against this server and checks it for its own updates.
        ' Only docs/notes.txt is new; RalviNia.exe gets the same length and timestamp below, so it
        ' must not count as changed.
        Dim server As String = Program.NewServer()
        Dim install As String = Program.Install(server)
        Program.WriteFile(Path.Combine(server, "RalviNia", "docs", "notes.txt"))
        IO.File.Copy(Path.Combine(install, "RalviNia.exe"), Path.Combine(server, "RalviNia", "RalviNia.exe"))
        ' With equal length and a server timestamp that is not later, CheckIfUpdatesAvailable
        ' skips the file. Without this copy of the time, the copy's newer timestamp would mark it
        ' as changed.
        IO.File.SetLastWriteTimeUtc(Path.Combine(server, "RalviNia", "RalviNia.exe"), IO.File.GetLastWriteTimeUtc(Path.Combine(install, "RalviNia.exe")))

        Using first As Process = Program.Start(install)
            ' the question is answered with Enter, which takes its default button Yes
            While Not first.WaitForExit(1000)
                ' The key press goes to whichever window has focus. It repeats each second until
                ' the first process ends, so a question that opens late is still answered.
                Process.Start("xdotool", "key Return").WaitForExit()
            End While
            Assert.Equal(0, first.ExitCode)
        End Using
        ' The new file arrived with its server size of 100 bytes, the size WriteFile writes when
        ' none is given. The top-level listing then shows that no .new or .old copy is left beside
        ' the program.
        Assert.Equal(100, New FileInfo(Path.Combine(install, "docs", "notes.txt")).Length)
        Assert.Equal({"RalviNia.exe", "RalviNia.exe.config"}, Directory.GetFiles(install).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))

        ' pkill exits with 0 only if some process whose command line holds the install path was
        ' found, which shows that the updated program started again and is still running.
        Using pkill As Process = Process.Start(New ProcessStartInfo("pkill", "-f " & install) With {.UseShellExecute = False})
            pkill.WaitForExit()
            Assert.Equal(0, pkill.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub ProductList_AddCancelEditDeleteAndChangeLog()
        Program.NewServer()
        Using main As FMain = Program.OpenMain()
            Dim table As DataTable = Program.Products(main)
            ' The two answers are used in order. The first add fills in and confirms the form; the
            ' second types a name and cancels, so only "Viewer" may reach the table and the XML
            ' file.
            Dialogs.Answer(Sub(f)
                               Dim p As FProduct = CType(f, FProduct)
                               p.txtName.Text = "Viewer"
                               p.txtLocalPath.Text = "/opt/viewer"
                               p.cmdOK.PerformClick()
                           End Sub,
                           Sub(f)
                               CType(f, FProduct).txtName.Text = "Dropped"
                               CType(f, FProduct).cmdCancel.PerformClick()
                           End Sub)
            main.cmdAddProduct.PerformClick()
            main.cmdAddProduct.PerformClick()
            Assert.Equal({"Viewer"}, table.Rows.Cast(Of DataRow).Select(Function(r) r("PRODUCTNAME").ToString()))
            Assert.Contains("<LOCALPATH>/opt/viewer</LOCALPATH>", IO.File.ReadAllText(Program.ProductsXml))

            Dialogs.Answer(Sub(f)
                               Dim p As FProduct = CType(f, FProduct)
                               Assert.Equal("Viewer", p.txtName.Text)
                               p.txtName.Text = "Viewer 2"
                               p.cmdOK.PerformClick()
                           End Sub)
            main.dgProducts.Rows(0).Selected = True
            main.mnuEditProduct.PerformClick()
            Assert.Contains("<PRODUCTNAME>Viewer 2</PRODUCTNAME>", IO.File.ReadAllText(Program.ProductsXml))

            Dim message As String = Nothing
            ' Three answers in order: OK for the message that no change log can be shown, No for
            ' the first delete question, which keeps the row, and Yes for the second, which
            ' removes it.
            Dialogs.Answer(Dialogs.Reply(DialogResult.OK, Sub(f) message = Dialogs.Text(f)),
                           Dialogs.Reply(DialogResult.No), Dialogs.Reply(DialogResult.Yes))
            main.mnuShowChangeLog.PerformClick()
            Assert.StartsWith("Es kann leider kein Änderungsverzeichnis angezeigt werden", message)
            main.mnuDeleteProduct.PerformClick()
            Assert.Equal(1, table.Rows.Count)
            main.mnuDeleteProduct.PerformClick()
            Assert.Equal(0, table.Rows.Count)
            Assert.DoesNotContain("Viewer", IO.File.ReadAllText(Program.ProductsXml))
            ' Every queued answer must have been used, so no expected dialog was skipped.
            Assert.True(Dialogs.AllAnswered)
        End Using
    End Sub

    <Fact>
    Public Sub CheckForUpdates_MarksNewAndChangedFilesAndListsThemOnDoubleClick()
        Dim server As String = Program.NewServer()
        Dim local As String = Program.TempDir("local")
        ' Against local: same.dll has equal length and a server copy a day older, so it is not
        ' listed. bigger.dll is 200 bytes on the server but not locally, so it is listed.
        ' sub/new.txt exists only on the server and is listed as a new file.
        Program.WriteFile(Path.Combine(server, "viewer", "same.dll"))
        Program.WriteFile(Path.Combine(server, "viewer", "bigger.dll"), 200)
        Program.WriteFile(Path.Combine(server, "viewer", "sub", "new.txt"))
        Program.WriteFile(Path.Combine(local, "bigger.dll"))
        Program.WriteFile(Path.Combine(local, "same.dll"))
        IO.File.SetLastWriteTimeUtc(Path.Combine(server, "viewer", "same.dll"), Date.UtcNow.AddDays(-1))
        ' The product's local path is given as the reference %RALVINIA_TEST_LOCAL%, so the
        ' expected marks appear only if it is expanded to this folder.
        Environment.SetEnvironmentVariable("RALVINIA_TEST_LOCAL", local)

        Using main As FMain = Program.OpenMain()
            Dim row As DataRow = Program.AddProduct(Program.Products(main), "Viewer", "%RALVINIA_TEST_LOCAL%", "viewer")
            main.cmdCheckForUpdates.PerformClick()

            Assert.True(CBool(row("UPDATEAVIABLE")))
            ' The changed files are stored as one string, a relative path per line, in the order
            ' Directory.GetFiles returns them, hence the sort before comparing.
            Dim files As String() = row("UPDATEAVIABLE_FILES").ToString().Split({vbNewLine}, StringSplitOptions.None)
            Assert.Equal({"bigger.dll", Path.Combine("sub", "new.txt")}, files.OrderBy(Function(f) f))

            Dim shown As String = Nothing
            Dialogs.Answer(Dialogs.Reply(DialogResult.OK, Sub(f) shown = CType(f, FLongText).txtLongText.Text))
            ' The private double-click handler is invoked directly with column 1 of row 0, and the
            ' FLongText window it opens must show the same list.
            GetType(FMain).GetMethod("dgProducts_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                Invoke(main, {main.dgProducts, New DataGridViewCellEventArgs(1, 0)})
            Assert.Equal(row("UPDATEAVIABLE_FILES").ToString(), shown)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateProducts_DownloadsEachMarkedProductAndReportsProgress()
        Dim server As String = Program.NewServer()
        Dim local As String = Program.TempDir("local")
        Program.WriteFile(Path.Combine(server, "viewer", "lib", "big.dll"), 3000000)
        Program.WriteFile(Path.Combine(local, "lib", "big.dll"))

        Using main As FMain = Program.OpenMain()
            Dim table As DataTable = Program.Products(main)
            Dim viewer As DataRow = Program.AddProduct(table, "Viewer", local, "viewer")
            viewer("CHANGELOG") = DBNull.Value
            ' The second product's server folder "missing" does not exist, so checking it throws
            ' DirectoryNotFoundException. The log must then mark that product as failed while the
            ' first one still updates.
            Program.AddProduct(table, "Missing", Program.TempDir(), "missing")
            Dim log As String() = Nothing
            ' The reply reads the log of the open FTotalProgress while the final message is shown.
            ' The later assertion expects that window to be gone after the update.
            Dialogs.Answer(Dialogs.Reply(DialogResult.OK, Sub(f) log = Application.OpenForms.OfType(Of FTotalProgress)().Single().lbx_UpdateLog.Items.Cast(Of String).ToArray()))
            main.cmdUpdate.PerformClick()

            Assert.Equal({"Viewer", "Missing --> Fehler"}, log)
            Assert.Empty(Application.OpenForms.OfType(Of FTotalProgress)())
            ' The local 100-byte file is replaced by the 3000000-byte server copy, and the listing
            ' shows that no .new or .old copy remains beside it.
            Assert.Equal(3000000, New FileInfo(Path.Combine(local, "lib", "big.dll")).Length)
            Assert.Equal({"big.dll"}, Directory.GetFiles(Path.Combine(local, "lib")).Select(Function(f) Path.GetFileName(f)))
            Assert.False(IsDBNull(viewer("LASTUPDATE")))
            Assert.Contains("<LASTUPDATE>", IO.File.ReadAllText(Program.ProductsXml))
        End Using

        ' a server that sends no length (-1), and a file over 2 GB
        Dim download As New Threading.Tasks.TaskCompletionSource(Of Object)(New Uri("file:///srv/viewer/big.dll"))
        ' DownloadProgressChangedEventArgs has no public constructor, so one is built by
        ' reflection from percentage, task, bytes received and total. The task's state is the Uri
        ' whose last segment the form is expected to show.
        Dim progress = Function(percent As Integer, received As Long, total As Long) CType(Activator.CreateInstance(GetType(Net.DownloadProgressChangedEventArgs),
            BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {percent, download, received, total}, Nothing), Net.DownloadProgressChangedEventArgs)
        Using form As New FDownloadProgress
            form.UpdateProgress(progress(0, 5000, -1))
            ' Half of 3000000000 bytes exceeds Int32, yet the bar must show 50, the given
            ' percentage.
            form.UpdateProgress(progress(50, 1500000000, 3000000000))
            Assert.Equal("big.dll", form.lFile.Text)
            Assert.Equal(50, form.pbProgress.Value)
        End Using
    End Sub

    <Fact>
    Public Sub DatabaseUpdate_RunsTheServersScriptsAboveTheVersionAndRecordsThem()
        Dim server As String = Program.NewServer()
        Directory.CreateDirectory(Path.Combine(server, "viewerdb"))
        ' With initVersion 1.10, 1.10.sql is not above the database version and is never run, so
        ' its invalid text causes no error. 1.11.sql splits at its GO line into two batches, and
        ' 2.0.sql runs last, since Version orders 1.11 before 2.0.
        IO.File.WriteAllText(Path.Combine(server, "viewerdb", "1.10.sql"), "THIS IS NO SQL")
        IO.File.WriteAllText(Path.Combine(server, "viewerdb", "1.11.sql"), "CREATE TABLE Drawings (Name VARCHAR(20))" & vbCrLf & "GO" & vbCrLf & "INSERT INTO Drawings VALUES ('plan')" & vbCrLf)
        IO.File.WriteAllText(Path.Combine(server, "viewerdb", "2.0.sql"), "INSERT INTO Drawings VALUES ('cut')")

        Using main As FMain = Program.OpenMain()
            Dim row As DataRow = Program.AddProduct(Program.Products(main), "Viewer", "/nowhere", "viewer")
            Program.AddDatabase(row, "ralvinia_test_server", remotePath:="viewerdb", initVersion:="1.10")
            ' a database whose version cannot be read is left as it is
            Dim plain As DataRow = Program.AddProduct(Program.Products(main), "Plain", "/nowhere", "plain")
            Program.AddDatabase(plain, "ralvinia_test_plain", remotePath:="viewerdb", initVersion:="1.0")
            ' Without the _Version table the second product's version cannot be read, which
            ' produces the second of the three messages.
            Program.Query("ralvinia_test_plain", "DROP TABLE _Version")
            Dim messages As New List(Of String)
            Dim reply As Action(Of Form) = Dialogs.Reply(DialogResult.OK, Sub(f) messages.Add(Dialogs.Text(f)))
            Dialogs.Answer(reply, reply, reply)
            main.cmdDBUpdate.PerformClick()

            Assert.Equal("Datenbankupdate wurde erfolgreich durchgeführt.", messages(0))
            Assert.StartsWith("Fehler beim lesen der Datenbankversion.", messages(1))
            Assert.Equal("Aktualisierung abgeschlossen.", messages(2))
        End Using
        ' Versions 1.11 and 2.0 must be recorded in the order they ran, and Drawings must hold two
        ' rows, one from each of those scripts.
        Assert.Equal({"1.11", "2.0"}, Program.Query("ralvinia_test_server", "SELECT Major, Minor FROM _Version ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "." & r(1)))
        Assert.Equal(2, Program.Query("ralvinia_test_server", "SELECT * FROM Drawings").Rows.Count)
    End Sub

    <Fact>
    Public Sub DatabaseUpdate_FromLocalPath_RollsBackAFailureAndSendsTheReport()
        Dim server As String = Program.NewServer()
        Dim scripts As String = Program.TempDir("scripts")
        ' 1.1.sql succeeds and 1.2.sql fails. Both run in one transaction, so the rollback must
        ' also remove the 7.7 row written by 1.1.sql, leaving _Version empty.
        IO.File.WriteAllText(Path.Combine(scripts, "1.1.sql"), "INSERT INTO [_Version] ([Major],[Minor]) VALUES (7,7)")
        IO.File.WriteAllText(Path.Combine(scripts, "1.2.sql"), "SELECT * FROM NoSuchTable")

        Using main As FMain = Program.OpenMain()
            Dim row As DataRow = Program.AddProduct(Program.Products(main), "Viewer", "/nowhere", "viewer")
            Program.AddDatabase(row, "ralvinia_test_local", localPath:=scripts)
            Dim question As String = Nothing
            ' Yes answers the question asked after the failure, which leads to an error report.
            ' The report file must then be found in ErrorReports under the server root, holding
            ' the failing table's name, program and machine.
            Dialogs.Answer(Dialogs.Reply(DialogResult.Yes, Sub(f) question = Dialogs.Text(f)), Dialogs.Reply(DialogResult.OK), Dialogs.Reply(DialogResult.OK))
            main.cmdDBUpdate.PerformClick()
            Assert.True(Dialogs.AllAnswered)
            Assert.StartsWith("Es hat sich ein Fehler während des Datenbankupdates ereignet.", question)
        End Using
        Assert.Equal(0, Program.Query("ralvinia_test_local", "SELECT * FROM _Version").Rows.Count)
        Dim report As String = IO.File.ReadAllText(Directory.GetFiles(Path.Combine(server, "ErrorReports")).Single())
        Assert.Contains("NoSuchTable", report)
        Assert.Contains("Program: RalviNia 1.0.0", report)
        Assert.Contains("Machine: " & Environment.MachineName, report)
    End Sub

    <Fact>
    Public Sub SaveAndOpen_RoundTripTheListThroughAnIshproductsFile()
        Program.NewServer()
        Dim file As String = Path.Combine(Program.TempDir(), "list.ishproducts")
        Using main As FMain = Program.OpenMain()
            Dim table As DataTable = Program.Products(main)
            Program.AddProduct(table, "Viewer", "/opt/viewer", "viewer")
            ' One queued answer picks the file in the file dialog; the OK reply closes the
            ' following message. Clearing the table before loading proves the row comes back from
            ' the file.
            Dialogs.Answer(Dialogs.ChooseFile(file), Dialogs.Reply(DialogResult.OK))
            main.cmdSaveProductAs.PerformClick()
            table.Rows.Clear()

            Dialogs.Answer(Dialogs.ChooseFile(file), Dialogs.Reply(DialogResult.OK))
            main.cmdLoadProductFrom.PerformClick()
            Assert.Equal("/opt/viewer", table.Rows.Cast(Of DataRow).Single()("LOCALPATH"))
        End Using
    End Sub

    <Fact>
    Public Sub Batch_UpdatesFilesAndDatabaseOfTheNamedProduct()
        Dim server As String = Program.NewServer()
        Dim local As String = Program.TempDir("local")
        Program.WriteFile(Path.Combine(server, "viewer", "viewer.dll"))
        Directory.CreateDirectory(Path.Combine(server, "viewerdb"))
        IO.File.WriteAllText(Path.Combine(server, "viewerdb", "1.1.sql"), "CREATE TABLE Sheets (Name VARCHAR(20))")
        Dim install As String = Program.Install(server)

        Using main As FMain = Program.OpenMain()
            Dim table As DataTable = Program.Products(main)
            Program.AddDatabase(Program.AddProduct(table, "Batch", local, "viewer"), "ralvinia_test_batch", remotePath:="viewerdb")
            ' The products list is written beside the installed program as products.ishproducts,
            ' which the batch runs read.
            table.DataSet.WriteXml(Path.Combine(install, "products.ishproducts"), XmlWriteMode.IgnoreSchema)
        End Using

        ' Run returns the exit code and the output. The product name is given in other cases than
        ' "Batch", so matching it must ignore case.
        Assert.Equal(0, Program.Run(install, "x", "batch", "-update").Item1)
        Assert.True(IO.File.Exists(Path.Combine(local, "viewer.dll")))
        ' 1.1.sql is the only script, and a single _Version row 1.1 must record it after the
        ' database update.
        Assert.Equal(0, Program.Run(install, "x", "BATCH", "-dbupdate").Item1)
        Assert.Equal(1, Program.Query("ralvinia_test_batch", "SELECT * FROM _Version WHERE Major = 1 AND Minor = 1").Rows.Count)
    End Sub

    <Fact>
    Public Sub Batch_ErrorsEndWithExitCodeOne()
        Dim install As String = Program.Install(Program.NewServer())
        ' Each error is printed as one line ending in a line feed, with exit code 1: missing
        ' arguments, no products file, and a products file without the named product.
        Assert.Equal(Tuple.Create(1, "Invalid CommandlineArgs." & vbLf), Program.Run(install, "x", "viewer"))
        Assert.Equal(Tuple.Create(1, "Productsconfig not found." & vbLf), Program.Run(install, "x", "viewer", "-update"))
        IO.File.WriteAllText(Path.Combine(install, "products.ishproducts"), "<NewDataSet />")
        Assert.Equal(Tuple.Create(1, "No Products configured, or Product not found." & vbLf), Program.Run(install, "x", "viewer", "-update"))

        ' the product's server folder is missing, and its database cannot be reached
        IO.File.WriteAllText(Path.Combine(install, "products.ishproducts"), "<NewDataSet><PRODUCTS><PRODUCTNAME>viewer</PRODUCTNAME><LOCALPATH>/nowhere</LOCALPATH>" &
            "<REMOTEPATH>missing</REMOTEPATH><UPDATE_DB_PROVIDER>System.Data.Odbc</UPDATE_DB_PROVIDER><UPDATE_DB_CONNECTIONSTRING>" &
            Program.ConnectionString("ralvinia_test_none") & "</UPDATE_DB_CONNECTIONSTRING></PRODUCTS></NewDataSet>")
        ' The files update fails because the server folder is missing; the database update fails
        ' because the ODBC connection points to a database that cannot be reached.
        Assert.Equal(1, Program.Run(install, "x", "viewer", "-update").Item1)
        Assert.Equal(1, Program.Run(install, "x", "viewer", "-dbupdate").Item1)
    End Sub

    <Fact>
    Public Sub Product_BuildsTheConnectionStringAndTestsTheConnection()
        Program.NewServer()
        Dim table As DataTable
        Using main As FMain = Program.OpenMain()
            table = Program.Products(main)
        End Using
        Dim row As DataRow = Program.AddProduct(table, "Viewer", "/opt/viewer", "viewer")
        Program.AddDatabase(row, "ralvinia_test_conn")
        Program.Query("ralvinia_test_conn", "INSERT INTO _Version (Major, Minor) VALUES (3, 4)")

        Dim tables As String() = Nothing, message As String = Nothing, connection As String = Nothing
        Dim unread As String = Nothing, unreadMessage As String = Nothing
        ' Dialogs open in this order: the product form, the message that the first connection
        ' string cannot be read, a dialog answered with Cancel, the connection string builder,
        ' where the database is set, the table list, and the connection test result.
        Dialogs.Answer(Sub(f)
                           Dim p As FProduct = CType(f, FProduct)
                           p.txtConnectionString.Text = "Server=localhost;Database"
                           p.cmdEditConnectionString.PerformClick()
                           unread = p.txtConnectionString.Text
                           p.txtConnectionString.Text = Program.ConnectionString("wrong")
                           p.cmdEditConnectionString.PerformClick()
                           connection = p.txtConnectionString.Text
                           p.cmdTestConnection.PerformClick()
                           p.cmdOK.PerformClick()
                       End Sub,
                       Dialogs.Reply(DialogResult.OK, Sub(f) unreadMessage = Dialogs.Text(f)),
                       Dialogs.Reply(DialogResult.Cancel),
                       Sub(f)
                           Dim c As FConnStringBuilder = CType(f, FConnStringBuilder)
                           c.ConnectionStringBuilder("Database") = "ralvinia_test_conn"
                           c.cmdOK.PerformClick()
                       End Sub,
                       Dialogs.Reply(DialogResult.OK, Sub(f) tables = CType(CType(f, FTable).dgTable.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("name").ToString()).ToArray()),
                       Dialogs.Reply(DialogResult.OK, Sub(f) message = Dialogs.Text(f)))
        ' The form is shown for a row outside any open main window; it must close with OK, and the
        ' provider must be saved as System.Data.Odbc.
        Using p As New FProduct With {.ProductRow = row}
            Assert.Equal(DialogResult.OK, p.ShowDialog())
        End Using
        Assert.StartsWith("Der Verbindungsstring konnte nicht gelesen werden.", unreadMessage)
        Assert.Equal("Server=localhost;Database", unread)
        Assert.Contains("ralvinia_test_conn", connection)
        Assert.Equal({"_Version"}, tables)
        Assert.Equal("Verbindung erfolgreich." & vbCrLf & "Aktuelle Datenbankversion:1", message)
        Assert.Equal("System.Data.Odbc", row("UPDATE_DB_PROVIDER"))
    End Sub
End Class
