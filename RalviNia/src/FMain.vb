' Keeps a list of products in a DataTable that is stored as XML and bound to a grid, and runs file
' and database updates for them through an external update library. Each product has a local
' folder, a remote update source and optional database update settings. Started without arguments,
' it first checks for a newer build of itself, then loads the per-user product list for
' interactive use. Started with three arguments, it runs one product's update from a product file
' next to the executable, writes messages to the console and closes. Every update path turns a
' product row into an update configuration through GetUpdateConfig after expanding environment
' tokens in the local path. Database updates open a connection from the row, read the current
' schema version, apply newer scripts and record each applied version, and all messages go through
' the class's own MsgBox, which m_BatchMode switches to console output.
Imports System.IO
Imports TORTERIO.RegUpdate.Update.Update
Imports TORTERIO.RegUpdate.ErrorReporting.ErrorReporting

''' <summary>
''' Hauptform des Programms
''' </summary>
Public Class FMain

    ''' <summary>
    ''' verweis auf dataset und datatable
    ''' </summary>
    Private m_ProductsDataSet As DataSet
    ''' <summary>
    ''' The single table named PRODUCTS, held inside m_ProductsDataSet. Load and save work on the
    ''' data set, while the grid and the handlers use this table, so it must stay the table that
    ''' sits inside the data set.
    ''' </summary>
    Private m_ProductsTable As DataTable
    ''' <summary>
    ''' True only in three-argument command line runs. It turns MsgBox into console output with exit
    ''' code 1 and makes the error handler in FMain_Load close the form.
    ''' </summary>
    Private m_BatchMode As Boolean = False

    ''' <summary>
    ''' Startmethode
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">event args</param>
    Private Sub FMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Any exception from either mode ends up in the catch below; in the GUI it is shown and
        ' the form stays open.
        Try
            'wenn keine commandline args vorhanden sind, dann gui starten
            If My.Application.CommandLineArgs.Count = 0 Then
                'auf updates für diese app prüfen
                Me.CheckForUpdates()

                'beim start dataset und datatable erstellen
                m_ProductsDataSet = New DataSet
                m_ProductsTable = Me.GetEmptyProductTable()
                m_ProductsDataSet.Tables.Add(m_ProductsTable)

                'products aus der products.xml laden
                Me.LoadProductTable()

                'datagrid an das datatable binden
                dgProducts.AutoGenerateColumns = False
                dgProducts.DataSource = m_ProductsTable

            ElseIf My.Application.CommandLineArgs.Count = 3 Then

                ' Set before anything else, so every message from here on goes to the console.
                Me.m_BatchMode = True

                'beim start dataset und datatable erstellen
                m_ProductsDataSet = New DataSet
                m_ProductsTable = Me.GetEmptyProductTable()
                m_ProductsDataSet.Tables.Add(m_ProductsTable)

                ' The batch product list is always the file products.ishproducts in the
                ' executable's folder, not the per-user products.xml used by the GUI;
                ' cmdSaveProductAs_Click writes the same format.
                Dim ProductsConfig As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "products.ishproducts")
                If File.Exists(ProductsConfig) Then
                    'products laden
                    Me.LoadProductTable(ProductsConfig)

                    If m_ProductsTable IsNot Nothing Then

                        'gewünschtes produkt suchen
                        Dim dr As DataRow = Nothing
                        For Each row As DataRow In m_ProductsTable.Rows
                            ' Argument 1 is the product name, matched case-insensitively against
                            ' PRODUCTNAME. The first match wins, so of two rows named 'Foo' and
                            ' 'FOO' only the earlier one is ever updated; argument 0 is not read.
                            If row("PRODUCTNAME").ToString.ToLower = My.Application.CommandLineArgs(1).ToLower Then
                                dr = row
                                Exit For
                            End If
                        Next

                        'wenn das zu aktualisierende produkt in der config vorhanden ist, dann update ausführen
                        If dr IsNot Nothing Then
                            'zielprodukt gefunden
                            If My.Application.CommandLineArgs(2) = "-update" Then
                                ' A batch file update passes silent = True. Any third argument
                                ' other than '-update' or '-dbupdate' finds the product but does
                                ' nothing and leaves the exit code unchanged.
                                DoUpdate(ReplaceEnvTokens(CType(dr("LOCALPATH"), String)), GetUpdateConfig(CType(dr("REMOTEPATH"), String), True))
                            ElseIf My.Application.CommandLineArgs(2) = "-dbupdate" Then
                                ' No success message is requested here, because any MsgBox call in
                                ' batch mode sets exit code 1.
                                DoDBUpdateForProduct(dr, False)
                            End If
                        Else
                            'product nicht gefunden
                            Console.WriteLine("No Products configured, or Product not found.")
                            Environment.ExitCode = 1
                        End If

                    Else
                        'kein product gefunden
                        Console.WriteLine("No Products configured, or Product not found.")
                        Environment.ExitCode = 1
                    End If

                Else
                    'keine ishproducts datei
                    Console.WriteLine("Productsconfig not found.")
                    Environment.ExitCode = 1
                End If

                'form bzw. app schliessen
                Me.Close()
            Else
                'invalid args
                Console.WriteLine("Invalid CommandlineArgs.")
                ' Reached for any argument count other than 0 or 3.
                Environment.ExitCode = 1

                'form bzw. app schliessen
                Me.Close()
            End If


        Catch ex As Exception
            ' In batch mode this goes to the console and sets exit code 1.
            MsgBox(ex.ToString)
            'im batch betrieb die app auch nach einem fehler schliessen
            If Me.m_BatchMode Then Me.Close()
        End Try

    End Sub

    Private Sub FMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    ''' <summary>
    ''' zeigt je nach betriebsmodus das MessageBoxForm an, oder schreibt die Mitteilung in die Konsole
    ''' </summary>
    ''' <param name="text">text der ausgegeben werden soll</param>
    ''' <param name="buttons">buttons der form (nur im form modus)</param>
    ''' <param name="caption">Caption</param>
    ''' <returns>Der Rückgabewert des User (Form- bzw. Konsolenmodus</returns>
    Private Function MsgBox(ByVal text As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional caption As String = Nothing) As Object
        ' Callers pass MsgBoxStyle flags through the MessageBoxButtons parameter. The cast back
        ' below keeps their numeric value, so icons and Yes/No buttons still take effect.
        If Me.m_BatchMode Then
            'commandline ausgabe; im batch betrieb werden nur fehler gemeldet, der exit code zeigt sie dem aufrufer
            Console.WriteLine(text)
            Environment.ExitCode = 1
            ' 0 matches neither MsgBoxResult.Yes nor MsgBoxResult.No, so in batch mode every
            ' Yes/No question counts as not answered Yes; for example, the error report offer in
            ' DoDBUpdateForProduct is never sent.
            Return 0
        Else
            'wenn nicht im konsolen betrieb, dann vb standard messagebox anzeigen
            Return Interaction.MsgBox(text, CType(buttons, MsgBoxStyle), caption)
        End If
    End Function

    ''' <summary>
    ''' prüft beim Start, ob neue Updates für diese Anwendung existieren
    ''' </summary>
    ''' <remarks>es wird eine Messagebox angezeigt, sofern updates vorhanden sind, und die Anwendung wird beendet,
    ''' wenn der Update Prozess angefangen wurde.</remarks>
    Private Sub CheckForUpdates()
        'auf updates für diese app prüfen
        Dim UpdateConfig As New TORTERIO.RegUpdate.Update.UpdateCFG()
        ' Self-update settings, checked against this executable's own start folder. Unlike
        ' GetUpdateConfig, they run asynchronously and wait for the main executable to close.
        UpdateConfig.SearchSubForlders = True
        UpdateConfig.ServerpathRel = "RalviNia"
        UpdateConfig.ShowForm = True
        UpdateConfig.RunSynchron = False
        UpdateConfig.DeleteFiles = True
        UpdateConfig.doExchange = True
        UpdateConfig.WaitforMainExeToClose = True
        UpdateConfig.AddNewFiles = True
        UpdateConfig.DoAppActivate = Application.ExecutablePath

        Try
            Dim res() As String

            'auf updates prüfen
            res = TORTERIO.RegUpdate.Update.Update.CheckIfUpdatesAvailable(Application.StartupPath, UpdateConfig)

            'wenn updates aviable sind, dann update ausführen und app beenden
            If (Not res Is Nothing) AndAlso (res.Length > 0) Then
                ' Answering No ends the process at once with End and skips the update. Answering
                ' Yes starts the update and then also ends the process, so the GUI never opens
                ' once updates are found.
                If MsgBox("Es steht eine neuere Version zur Verfügung. Das Update wird automatisch durchgeführt.", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.No Then
                    End
                End If

                DoUpdate(Application.StartupPath, UpdateConfig)

                End
            End If
        Catch ex As Exception
            ' Any failure of the check lands here. The three update buttons are disabled, but
            ' product editing stays available.
            MsgBox("Es konnte keine Verbindung mit dem Update Server hergestellt werden." & vbNewLine & "Aktualisierungen können leider nicht durchgeführt werden.", MsgBoxStyle.Exclamation)
            cmdCheckForUpdates.Enabled = False
            cmdUpdate.Enabled = False
            cmdDBUpdate.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' erstellt ein neue in memory Datatable zur produktverwaltung
    ''' </summary>
    ''' <returns>Datatable</returns>
    Private Function GetEmptyProductTable() As DataTable
        ' Column names here are the keys used throughout the form and the element names in the
        ' saved XML, so renaming one breaks reading existing product files.
        Dim dt As New DataTable
        dt.TableName = "PRODUCTS"

        dt.Columns.Add("PRODUCTNAME", GetType(String))
        dt.Columns.Add("LOCALPATH", GetType(String))
        dt.Columns.Add("REMOTEPATH", GetType(String))
        dt.Columns.Add("CHANGELOG", GetType(String))
        ' LASTUPDATE is stamped with Now whenever an update is attempted. UPDATEAVIABLE_FILES
        ' holds the newline-joined file list from cmdCheckForUpdates_Click.
        dt.Columns.Add("LASTUPDATE", GetType(DateTime))
        dt.Columns.Add("UPDATEAVIABLE", GetType(Boolean))
        dt.Columns.Add("UPDATE", GetType(Boolean))
        dt.Columns.Add("UPDATEAVIABLE_FILES", GetType(String))
        ' The UPDATE_DB columns feed GetConnection and DoDBUpdateForProduct. DBNull in UPDATE or
        ' UPDATE_DB is treated as not selected in every handler.
        dt.Columns.Add("UPDATE_DB", GetType(Boolean))
        dt.Columns.Add("UPDATE_DB_CONNECTIONSTRING", GetType(String))
        dt.Columns.Add("UPDATE_DB_PROVIDER", GetType(String))
        dt.Columns.Add("UPDATE_DB_REMOTEPATH", GetType(String))
        dt.Columns.Add("UPDATE_DB_LOCALPATH", GetType(String))
        dt.Columns.Add("UPDATE_DB_INIT_VERSION", GetType(String))



        Return dt

    End Function

    ''' <summary>
    ''' lädt eine vorhandene xml datei mit den produkten in das datatable
    ''' </summary>
    Private Sub LoadProductTable(Optional ByVal filePath As String = "")
        Try
            ' An empty path means the per-user file products.xml in the current user's application
            ' data folder; any other path is read as given.
            Dim pcfg As String = filePath
            If (pcfg = String.Empty) Then
                pcfg = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
                pcfg = Path.Combine(pcfg, "products.xml")
            End If

            If File.Exists(pcfg) Then
                ' Existing rows are cleared only when the file exists. A missing file leaves the
                ' current list untouched, and a present one replaces it instead of appending to
                ' it.
                m_ProductsTable.Rows.Clear()
                Dim settings As New Xml.XmlReaderSettings
                ' DTDs are refused and no resolver is set, so the reader fetches no external
                ' entities while parsing the product file.
                settings.DtdProcessing = Xml.DtdProcessing.Prohibit
                settings.XmlResolver = Nothing
                Using reader As Xml.XmlReader = Xml.XmlReader.Create(pcfg, settings)
                    ' The data is read into the whole data set, and rows reach the PRODUCTS table
                    ' through the matching element name.
                    m_ProductsDataSet.ReadXml(reader, XmlReadMode.ReadSchema)
                End Using
            End If

        Catch ex As Exception
            ' Any read error, including malformed XML, is only reported here; the method returns
            ' normally.
            MsgBox("Fehler beim Laden der Produktdaten.")
        End Try
    End Sub

    ''' <summary>
    ''' speichert die produkte in xml
    ''' </summary>
    Private Sub SaveProductTable(Optional ByVal filePath As String = "")
        Try
            Dim pcfg As String = filePath
            ' Same default path rule as LoadProductTable, so the GUI's saves and loads meet in one
            ' file.
            If (pcfg = String.Empty) Then
                pcfg = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
                pcfg = Path.Combine(pcfg, "products.xml")
            End If

            If File.Exists(pcfg) Then
                ' The old file is deleted first, and then the whole data set is written without an
                ' inline schema.
                File.Delete(pcfg)
            End If
            m_ProductsDataSet.WriteXml(pcfg, XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Produktdaten.")
        End Try
    End Sub

    ''' <summary>
    ''' zeigt das form zum erstellen eines neuen produktes an
    ''' </summary>
    Private Sub cmdAddProduct_Click(sender As System.Object, e As System.EventArgs) Handles cmdAddProduct.Click
        If Me.m_ProductsTable Is Nothing Then
            MsgBox("Producttable nothing")
            Me.m_ProductsTable = Me.GetEmptyProductTable
            If Me.m_ProductsTable Is Nothing Then
                MsgBox("getproducttable return null")
            End If
        End If
        Dim newProduct As DataRow
        Dim fprod As New FProduct
        ' The new row stays detached while the dialog edits it. It joins the table and is saved
        ' only on OK, so Cancel simply drops it.
        newProduct = m_ProductsTable.NewRow
        fprod.ProductRow = newProduct
        If fprod.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_ProductsTable.Rows.Add(newProduct)
            Me.SaveProductTable()
        End If
    End Sub

    ''' <summary>
    ''' zeigt bei einem doppelklick das updatefiles file an
    ''' </summary>
    Private Sub dgProducts_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgProducts.CellDoubleClick
        ' Header clicks report index -1 and are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            Dim dr As DataRowView
            ' The grid is bound to m_ProductsTable, so each bound item is a DataRowView of a
            ' product row.
            dr = dgProducts.Rows(e.RowIndex).DataBoundItem

            Dim fl As New FLongText
            ' Shows the file list stored by the last update check, or an empty text if there is
            ' none.
            fl.txtLongText.Text = dr("UPDATEAVIABLE_FILES").ToString & ""
            fl.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' führt die updates für die produkte durch, wenn werte in der spalte updatet aktiviert sind
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">event args</param>
    Private Sub cmdUpdate_Click(sender As System.Object, e As System.EventArgs) Handles cmdUpdate.Click
        'check wieviel produkte überhaupt zur aktualisierung ausgewählt wurden
        Dim drUpdates() As DataRow = Me.m_ProductsTable.Select("UPDATE = 'True'")

        ' drUpdates only supplies the count that sizes the progress window. The loop below walks
        ' all rows and applies the same UPDATE check itself.
        If drUpdates.Length > 0 Then
            'produkte gefunden, die zu aktualisieren sind

            'gesamtfortschritt anzeigen
            Dim totalProgress As New FTotalProgress
            totalProgress.SetMaxProgress(drUpdates.Length)
            totalProgress.ShowMe(Me)

            'produkte einzeln aktualisieren
            For Each dr As DataRow In Me.m_ProductsTable.Rows
                ' DBNull counts as not selected.
                If Not IsDBNull(dr("UPDATE")) Then
                    If dr("UPDATE") = True Then
                        ' The timestamp is set before the attempt, so a failed update still
                        ' records the time.
                        dr("LASTUPDATE") = Now
                        totalProgress.SetUpdateProgramm(dr("PRODUCTNAME").ToString)
                        Try
                            ' An exception from one product marks it as failed in the progress
                            ' window, and the loop moves on to the next product.
                            Me.DoUpdateForProduct(dr)
                            totalProgress.UpdateProgress(dr("PRODUCTNAME").ToString, False)
                        Catch ex As Exception
                            totalProgress.UpdateProgress(dr("PRODUCTNAME").ToString, True)
                        End Try
                    End If
                End If
            Next

            'speichern der produktdaten
            Me.SaveProductTable()

            MsgBox("Aktualisierung abgeschlossen.", MsgBoxStyle.Information)
            totalProgress.Close()
        Else
            MsgBox("Keine Produkte zur Aktualisierung ausgewählt.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' prüft auf update erhältlichkeit
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">event arg</param>
    Private Sub cmdCheckForUpdates_Click(sender As System.Object, e As System.EventArgs) Handles cmdCheckForUpdates.Click
        ' Only rows marked for update are checked. Exceptions from the library are not caught
        ' here; they stop the loop and skip the save below.
        For Each dr As DataRow In Me.m_ProductsTable.Rows
            If Not IsDBNull(dr("UPDATE")) Then
                If dr("UPDATE") = True Then
                    Dim res() As String = TORTERIO.RegUpdate.Update.Update.CheckIfUpdatesAvailable(Me.ReplaceEnvTokens(CType(dr("LOCALPATH"), String)), Me.GetUpdateConfig(CType(dr("REMOTEPATH"), String)))
                    If (Not res Is Nothing) AndAlso (res.Length > 0) Then
                        ' Example: a result of two file names becomes two lines in
                        ' UPDATEAVIABLE_FILES, which the grid double-click shows.
                        dr("UPDATEAVIABLE_FILES") = Join(res, vbNewLine)
                        dr("UPDATEAVIABLE") = True
                    Else
                        dr("UPDATEAVIABLE_FILES") = ""
                        dr("UPDATEAVIABLE") = False
                    End If

                End If
            End If
        Next
        Me.SaveProductTable()
    End Sub

    ''' <summary>
    ''' Führt nur DB Updates durch
    ''' </summary>
    Private Sub cmdDBUpdate_Click(sender As System.Object, e As System.EventArgs) Handles cmdDBUpdate.Click
        ' A product is handled only when both UPDATE and UPDATE_DB are True; this button never
        ' updates files.
        For Each dr As DataRow In Me.m_ProductsTable.Rows
            If Not IsDBNull(dr("UPDATE")) Then
                If dr("UPDATE") = True Then
                    If Not IsDBNull(dr("UPDATE_DB")) Then
                        If dr("UPDATE_DB") = True Then
                            dr("LASTUPDATE") = Now
                            'db update für dieses produkt durchführen
                            Me.DoDBUpdateForProduct(dr, True)
                        End If

                    End If
                End If
            End If
        Next
        Me.SaveProductTable()
        MsgBox("Aktualisierung abgeschlossen.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' führt updates für das angegebene datatable aus
    ''' </summary>
    ''' <param name="dr">datarow</param>
    Private Sub DoUpdateForProduct(ByVal dr As DataRow)

        'updates durchführen
        DoUpdate(Me.ReplaceEnvTokens(CType(dr("LOCALPATH"), String)), Me.GetUpdateConfig(CType(dr("REMOTEPATH"), String)))

        'datenbankupdate
        If Not IsDBNull(dr("UPDATE_DB")) Then
            ' The database step runs after the file update, and only if DoUpdate returned without
            ' throwing. An exception there propagates to cmdUpdate_Click.
            If dr("UPDATE_DB") = True Then
                Me.DoDBUpdateForProduct(dr, False)
            End If

        End If

        'changelog anzeigen
        If dr("CHANGELOG").ToString <> String.Empty Then
            Try
                ' Process.Start hands the CHANGELOG value to the shell, so it may be a file path
                ' or any address the shell can open.
                Process.Start(dr("CHANGELOG"))
            Catch ex As Exception
                MsgBox("Fehler beim anzeigen der Änderungen." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' führt ein datenbank update aus
    ''' </summary>
    Private Sub DoDBUpdateForProduct(ByVal dr As DataRow, ShowMessage As Boolean)

        ' GetConnection returns an open connection, or Nothing after showing its own error. This
        ' method owns the connection and closes it in the Finally.
        Dim cn As Common.DbConnection = Me.GetConnection(dr)


        ' Nothing or a connection that is not open skips the whole database update without a
        ' further message.
        If Not cn Is Nothing AndAlso cn.State = ConnectionState.Open Then
            Try
            'version abrufen
            Dim productDBVersion As Version = Me.GetDBVersion(cn, dr("UPDATE_DB_PROVIDER"))

            'check ob ein initialversion angegeben ist
            Dim initVersion As Version = New Version(0, 0)
            ' A parsable init version raises the starting point. For example, database version 0.0
            ' from an empty _Version table with init '3.2' starts at 3.2, while database 4.1 with
            ' init 3.2 keeps 4.1. DBNull gives an empty string, which does not parse, so the
            ' database version stands.
            If Version.TryParse(dr("UPDATE_DB_INIT_VERSION").ToString, initVersion) Then
                If Not productDBVersion Is Nothing AndAlso initVersion > productDBVersion Then productDBVersion = initVersion
            End If

            'temp pfad
            Dim TempPath As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "TORTERIO_DBUpdate\" & dr("PRODUCTNAME").ToString)

            ' Lets the UI process pending messages before the folder is created and the update
            ' blocks.
            Application.DoEvents()
            ' The per-product temp folder is created and re-checked every 100 ms until it exists.
            While Not Directory.Exists(TempPath)
                Directory.CreateDirectory(TempPath)
                Threading.Thread.Sleep(100)
            End While

            ' Nothing means GetDBVersion failed and has already reported it, so no scripts run.
            If Not productDBVersion Is Nothing Then
                'updateconfig erstellen
                Dim dbUpdateCfg As TORTERIO.RegUpdate.Update.UpdateCFG = Me.GetUpdateConfig(dr("UPDATE_DB_REMOTEPATH"), Me.m_BatchMode)
                ' Always synchronous, so the result below is complete when it is read; silent
                ' follows batch mode.
                dbUpdateCfg.RunSynchron = True

                Dim factory As Common.DbProviderFactory = Common.DbProviderFactories.GetFactory(dr("UPDATE_DB_PROVIDER").ToString)

                Dim res As New TORTERIO.RegUpdate.DBUpdateErg
                ' An empty UPDATE_DB_LOCALPATH takes scripts from UPDATE_DB_REMOTEPATH through the
                ' temp folder. Otherwise scripts come from the local path, and res is handed to
                ' that call and read afterwards.
                If dr("UPDATE_DB_LOCALPATH").ToString = String.Empty Then
                    res = TORTERIO.RegUpdate.Update.Update.DoDBUpdate(cn, factory, TempPath, dbUpdateCfg, productDBVersion, "", True, False)
                Else
                    TORTERIO.RegUpdate.Update.Update.UpdateDBFromLocalPath(cn, CType(dr("UPDATE_DB_LOCALPATH"), String), productDBVersion, res, True, False)
                End If

                If res.successful Then
                    ' Each applied version is written to _Version, so the next GetDBVersion starts
                    ' after the highest one.
                    For Each v As Version In res.processedVersions
                        InsertDBVersion(cn, dr("UPDATE_DB_PROVIDER"), v)
                    Next
                    If ShowMessage Then
                        MsgBox("Datenbankupdate wurde erfolgreich durchgeführt.", MsgBoxStyle.Information)
                    End If
                Else
                    ' In batch mode MsgBox returns 0, so no report is sent there.
                    If MsgBox("Es hat sich ein Fehler während des Datenbankupdates ereignet. Wollen Sie einen Fehlerbericht senden?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        SendErrorMessage(True, res.Ex, "", Nothing, "", True)
                    End If
                End If
            End If

            Finally
            Try
                ' Close and dispose errors are swallowed so they cannot replace the outcome above
                ' with an exception.
                cn.Close()
                cn.Dispose()
            Catch ex As Exception

            End Try
            End Try
        End If

    End Sub

    ''' <summary>
    ''' ersetzt die umgebungsvariablen in den pfaden
    ''' </summary>
    Private Function ReplaceEnvTokens(ByVal path As String) As String
        ' Each environment variable name is tried as %NAME%, case-insensitively. With TEMP set to
        ' C:\Tmp, '%temp%\app' becomes 'C:\Tmp\app'; tokens with no matching variable stay as they
        ' are.
        Dim envVars As System.Collections.IDictionary = Environment.GetEnvironmentVariables
        Dim res As String = path

        For Each s As String In envVars.Keys
            ' Replace returns Nothing for an empty input, so appending an empty string keeps the
            ' result a string.
            res = Replace(res, "%" & s & "%", envVars(s), Compare:=CompareMethod.Text) & ""
        Next
        Return res
    End Function

    ''' <summary>
    ''' erstellt eine updates config
    ''' </summary>
    ''' <param name="remotePath">pfad zu den updates</param>
    ''' <returns>updatecfg</returns>
    Private Function GetUpdateConfig(ByVal remotePath As String, Optional ByVal silent As Boolean = False) As TORTERIO.RegUpdate.Update.UpdateCFG
        'updates durchführen
        Dim cfg As New TORTERIO.RegUpdate.Update.UpdateCFG
        ' Settings for product updates. They differ from CheckForUpdates by running synchronously
        ' and not waiting for the main executable, and silent is True only where a caller passes
        ' it.
        cfg.SearchSubForlders = True
        cfg.ServerpathRel = remotePath
        cfg.ShowForm = True
        cfg.RunSynchron = True
        cfg.DeleteFiles = True
        cfg.doExchange = True
        cfg.WaitforMainExeToClose = False
        cfg.AddNewFiles = True
        cfg.Silent = silent

        Return cfg
    End Function

    ''' <summary>
    ''' erstellt ein connection objekt anhand einer datarow
    ''' </summary>
    Private Function GetConnection(ByVal dr As DataRow) As Common.DbConnection
        Dim cn As Common.DbConnection

        Try
            ' UPDATE_DB_PROVIDER holds a provider invariant name registered with
            ' DbProviderFactories. An unknown name throws and lands in the catch.
            Dim factory As Common.DbProviderFactory = Common.DbProviderFactories.GetFactory(dr("UPDATE_DB_PROVIDER").ToString)

            cn = factory.CreateConnection()
            cn.ConnectionString = dr("UPDATE_DB_CONNECTIONSTRING")
            ' Returned already open; DoDBUpdateForProduct checks the state and closes it.
            cn.Open()
            Return cn

        Catch ex As Exception
            MsgBox("Fehler beim Herstellen der Datenbankverbindung." & vbNewLine & ex.Message, MsgBoxStyle.Critical)

            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' läd die version einer db 
    ''' </summary>
    Private Function GetDBVersion(ByVal cn As Common.DbConnection, ByVal provider As String) As Version

        Try
            Dim cmd As Common.DbCommand = cn.CreateCommand
            ' Rows are sorted highest first, so row 0 is the current version: rows 1.4, 2.0 and
            ' 1.9 give 2.0.
            cmd.CommandText = "SELECT Major,Minor FROM _Version ORDER BY Major DESC,Minor DESC"

            Dim factory As Common.DbProviderFactory = Common.DbProviderFactories.GetFactory(provider)
            Dim da As Common.DbDataAdapter = factory.CreateDataAdapter
            Dim dt As New DataTable

            da.SelectCommand = cmd
            da.Fill(dt)

            ' No rows means a fresh database that starts at 0.0.
            If dt.Rows.Count > 0 Then
                'version erstellen
                Return New Version(CType(dt.Rows(0).Item("major"), Integer), CType(dt.Rows(0).Item("minor"), Integer))
            Else
                'version mit 0 0 liefern
                Return New Version(0, 0)
            End If

        Catch ex As Exception
            ' Nothing is returned after the message, which makes DoDBUpdateForProduct skip the
            ' update.
            MsgBox("Fehler beim lesen der Datenbankversion." & vbNewLine & ex.ToString, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' schreibt eine neue version in die products db versiontable
    ''' </summary>
    Private Sub InsertDBVersion(ByVal cn As Common.DbConnection, ByVal provider As String, ByVal version As Version)
        Dim cmd As Common.DbCommand = Nothing
        Try
            cmd = cn.CreateCommand
            ' The first attempt assumes _Version generates its own ID; major and minor are sent as
            ' quoted literals.
            cmd.CommandText = "INSERT INTO [_Version] ([Major],[Minor]) VALUES ('" & version.Major & "','" & version.Minor & "')"
            Try
                cmd.ExecuteNonQuery()
                Exit Sub

            Catch ex As Exception
                'prüfen ob die tabellenstruktur stimmt
                cmd.Dispose()
                cmd = Nothing

                cmd = cn.CreateCommand

                Dim factory As Common.DbProviderFactory = Common.DbProviderFactories.GetFactory(provider)
                Dim da As Common.DbDataAdapter = factory.CreateDataAdapter

                da.SelectCommand = cn.CreateCommand
                da.SelectCommand.CommandText = "SELECT * FROM sys.tables"
                Dim dt As New DataTable
                da.Fill(dt)

                ' When the plain insert fails, the next ID is taken from the dbo _Version table.
                ' An empty table gives NULL, treated as 0, so the first ID is 1; a maximum of 7
                ' gives 8.
                cmd.CommandText = "SELECT MAX(ID) AS MAXID FROM [dbo].[_Version]"

                Dim res As Object = cmd.ExecuteScalar

                If IsDBNull(res) OrElse res Is Nothing Then
                    res = 0
                End If
                res = res + 1

                cmd.CommandText = "INSERT INTO [_Version] ([ID],[Major],[Minor]) VALUES (" & res & ",'" & version.Major & "','" & version.Minor & "')"
                cmd.ExecuteNonQuery()

            End Try


        Catch ex As Exception
            ' Any failure, including the fallback insert, is reported with the last command text.
            ' The method does not rethrow, so DoDBUpdateForProduct goes on with the next version.
            MsgBox("Fehler beim aktualisieren der Datenbankversionen." & vbNewLine & If(cmd IsNot Nothing, cmd.CommandText & vbNewLine, "") & ex.ToString, MsgBoxStyle.Critical)

        End Try

    End Sub

    Private Sub cmdSaveProductAs_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveProductAs.Click
        Dim dlg As New SaveFileDialog
        ' The .ishproducts extension matches the file name that batch mode reads from the
        ' executable's folder.
        dlg.Filter = "Produktspeicher (*.ishproducts)|*.ishproducts"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.SaveProductTable(dlg.FileName)
            MsgBox("Produktliste wurde erfolgreich gespeichert.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub cmdLoadProductFrom_Click(sender As System.Object, e As System.EventArgs) Handles cmdLoadProductFrom.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Produktspeicher (*.ishproducts)|*.ishproducts"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Loading replaces the current rows. The per-user products.xml is not touched until
            ' the next save by another handler.
            Me.LoadProductTable(dlg.FileName)
            MsgBox("Produktliste wurde erfolgreich geladen.", MsgBoxStyle.Information)
        End If
    End Sub

#Region " "

    Private Sub mnuEditProduct_Click(sender As System.Object, e As System.EventArgs) Handles mnuEditProduct.Click
        ' The edit, duplicate, delete and changelog commands act only when exactly one grid row is
        ' selected.
        If dgProducts.SelectedRows.Count = 1 Then
            ' DataBoundItem is a DataRowView, and its Row is the live table row, so the dialog
            ' edits it in place.
            Dim dr As DataRow = CType(dgProducts.SelectedRows(0).DataBoundItem, DataRowView).Row
            Dim fprod As New FProduct
            fprod.ProductRow = dr
            If fprod.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' AcceptChanges commits the dialog's edits before saving.
                dr.AcceptChanges()
                Me.SaveProductTable()
            End If
        End If
    End Sub

    Private Sub mnuDuplicateProduct_Click(sender As System.Object, e As System.EventArgs) Handles mnuDuplicateProduct.Click
        If dgProducts.SelectedRows.Count = 1 Then
            Dim dr As DataRow = CType(dgProducts.SelectedRows(0).DataBoundItem, DataRowView).Row
            Dim newDR As DataRow = Me.m_ProductsTable.NewRow
            ' ItemArray copies every column value, and then ' (Kopie)' is appended to the name:
            ' 'Tool' becomes 'Tool (Kopie)'.
            newDR.ItemArray = dr.ItemArray
            newDR("PRODUCTNAME") = newDR("PRODUCTNAME").ToString & " (Kopie)"
            Me.m_ProductsTable.Rows.Add(newDR)
            Me.SaveProductTable()
        End If
    End Sub

    Private Sub mnuDeleteProduct_Click(sender As System.Object, e As System.EventArgs) Handles mnuDeleteProduct.Click
        If dgProducts.SelectedRows.Count = 1 Then
            Dim dr As DataRow = CType(dgProducts.SelectedRows(0).DataBoundItem, DataRowView).Row
            If MsgBox("Wollen Sie das Produkt wirklich löschen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                dr.Delete()
                ' AcceptChanges removes the deleted row from the table, so the save does not write
                ' it.
                dr.Table.AcceptChanges()
                Me.SaveProductTable()
            End If
        End If
    End Sub

    Private Sub mnuShowChangeLog_Click(sender As System.Object, e As System.EventArgs) Handles mnuShowChangeLog.Click
        If dgProducts.SelectedRows.Count = 1 Then

            Dim dr As DataRow = CType(dgProducts.SelectedRows(0).DataBoundItem, DataRowView).Row

            ' DBNull becomes an empty string here, which counts as no changelog.
            Dim changelog As String = dr("CHANGELOG").ToString

            'changelog anzeigen
            If changelog = String.Empty Then
                MsgBox("Es kann leider kein Änderungsverzeichnis angezeigt werden, da keines angegeben wurde.", MsgBoxStyle.Information, "Änderungen anzeigen...")
            Else
                Try
                    Process.Start(changelog)
                Catch ex As Exception
                    MsgBox("Fehler beim anzeigen der Änderungen." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
                End Try
            End If

        End If
    End Sub

#End Region
End Class
