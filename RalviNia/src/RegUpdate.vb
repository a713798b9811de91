Imports System.Data.Common
Imports System.IO

Namespace Global.TORTERIO.RegUpdate

    ''' <summary>
    ''' Ergebnis eines Datenbankupdates
    ''' </summary>
    Public Class DBUpdateErg
        Public successful As Boolean = True
        ''' <summary>the versions whose scripts ran, in order</summary>
        Public processedVersions As New List(Of Version)
        ''' <summary>the exception of the failing script</summary>
        Public Ex As Exception
    End Class

    ''' <summary>
    ''' The update server is a folder: a network share, or any local folder. The setting UpdateServerRoot
    ''' in RalviNia.exe.config names its root.
    ''' </summary>
    Friend Module UpdateServer
        ''' <summary>
        ''' the folder under the server's root; a rooted path is used as it is
        ''' </summary>
        Friend Function ServerPath(ByVal relPath As String) As String
            Return Path.Combine(Global.RalviNia.My.Settings.UpdateServerRoot, relPath)
        End Function
    End Module

    Namespace Update

        ''' <summary>
        ''' Einstellungen eines Updates
        ''' </summary>
        Public Class UpdateCFG
            ''' <summary>files in subfolders count too</summary>
            Public Property SearchSubForlders As Boolean
            ''' <summary>the product's folder under the update server's root</summary>
            Public Property ServerpathRel As String
            ''' <summary>FDownloadProgress is shown while files download, unless Silent is set</summary>
            Public Property ShowForm As Boolean
            ''' <summary>DoUpdate returns with the files in place; otherwise they take their place when this program ends</summary>
            Public Property RunSynchron As Boolean
            ''' <summary>the replaced old files are deleted afterwards</summary>
            Public Property DeleteFiles As Boolean
            ''' <summary>each file comes in under a temporary name and then takes the old file's place</summary>
            Public Property doExchange As Boolean
            ''' <summary>DoAppActivate is started once this program has closed</summary>
            Public Property WaitforMainExeToClose As Boolean
            ''' <summary>files that are missing locally count too</summary>
            Public Property AddNewFiles As Boolean
            ''' <summary>the program to start after the update</summary>
            Public Property DoAppActivate As String
            ''' <summary>batch mode: no form and no message box</summary>
            Public Property Silent As Boolean
        End Class

        Public Class Update
            Private Const NewSuffix As String = ".new"
            Private Const OldSuffix As String = ".old"

            ''' <summary>
            ''' liefert die relativen Pfade der Dateien im Serverordner, die neu oder geändert sind: ihre Grösse
            ''' weicht ab, oder die Serverkopie wurde später geschrieben
            ''' </summary>
            ''' <exception cref="DirectoryNotFoundException">der Serverordner ist nicht erreichbar</exception>
            Public Shared Function CheckIfUpdatesAvailable(ByVal localPath As String, ByVal cfg As UpdateCFG) As String()
                Dim serverDir As String = ServerPath(cfg.ServerpathRel)
                If Not Directory.Exists(serverDir) Then Throw New DirectoryNotFoundException("Update server folder not found: " & serverDir)

                Dim res As New List(Of String)
                For Each serverFile As String In Directory.GetFiles(serverDir, "*", If(cfg.SearchSubForlders, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
                    Dim relPath As String = serverFile.Substring(serverDir.Length).TrimStart(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                    Dim remote As New FileInfo(serverFile)
                    Dim local As New FileInfo(Path.Combine(localPath, relPath))
                    If Not local.Exists Then
                        If cfg.AddNewFiles Then res.Add(relPath)
                    ElseIf local.Length <> remote.Length OrElse remote.LastWriteTimeUtc > local.LastWriteTimeUtc Then
                        res.Add(relPath)
                    End If
                Next
                Return res.ToArray()
            End Function

            ''' <summary>
            ''' lädt die neuen und geänderten Dateien des Serverordners nach localPath
            ''' </summary>
            Public Shared Sub DoUpdate(ByVal localPath As String, ByVal cfg As UpdateCFG)
                Dim serverDir As String = ServerPath(cfg.ServerpathRel)
                Dim files() As String = CheckIfUpdatesAvailable(localPath, cfg)
                Dim exchanged As New List(Of String)
                Dim form As Global.RalviNia.FDownloadProgress = Nothing

                Using client As New Net.WebClient
                    If cfg.ShowForm AndAlso Not cfg.Silent AndAlso files.Length > 0 Then
                        form = New Global.RalviNia.FDownloadProgress
                        AddHandler form.CancelDownload, Sub(sender, e) client.CancelAsync()
                        AddHandler client.DownloadProgressChanged, Sub(sender, e) form.UpdateProgress(e)
                        form.Show()
                    End If
                    Try
                        For Each relPath As String In files
                            Dim target As String = Path.Combine(localPath, relPath)
                            Directory.CreateDirectory(Path.GetDirectoryName(target))
                            If cfg.doExchange Then
                                exchanged.Add(target)
                                target &= NewSuffix
                            End If
                            Dim download As Threading.Tasks.Task = client.DownloadFileTaskAsync(New Uri(Path.GetFullPath(Path.Combine(serverDir, relPath))), target)
                            'webclient meldet seine events über den ui thread, darum läuft dieser während des wartens weiter
                            While Not download.IsCompleted
                                Application.DoEvents()
                                Threading.Thread.Sleep(10)
                            End While
                            download.GetAwaiter().GetResult()
                        Next
                    Catch
                        'bei abbruch oder fehler bleiben die alten dateien
                        For Each target As String In exchanged
                            File.Delete(target & NewSuffix)
                        Next
                        Throw
                    Finally
                        If form IsNot Nothing Then form.CloseAndDispose()
                    End Try
                End Using

                If cfg.RunSynchron Then
                    Exchange(exchanged, cfg.DeleteFiles)
                Else
                    AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(sender, e) Exchange(exchanged, cfg.DeleteFiles)
                End If
                If Not String.IsNullOrEmpty(cfg.DoAppActivate) Then
                    If cfg.WaitforMainExeToClose Then
                        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(sender, e) Process.Start(cfg.DoAppActivate)
                    Else
                        Process.Start(cfg.DoAppActivate)
                    End If
                End If
            End Sub

            ''' <summary>
            ''' die unter temporärem namen geladenen dateien nehmen den platz der alten ein
            ''' </summary>
            Private Shared Sub Exchange(ByVal targets As List(Of String), ByVal deleteOld As Boolean)
                For Each target As String In targets
                    If File.Exists(target) Then
                        File.Delete(target & OldSuffix)
                        File.Move(target, target & OldSuffix)
                    End If
                    File.Move(target & NewSuffix, target)
                    If deleteOld Then File.Delete(target & OldSuffix)
                Next
            End Sub

            ''' <summary>
            ''' holt die Datenbankskripte aus dem Serverordner cfg.ServerpathRel nach tempPath und führt sie aus wie
            ''' UpdateDBFromLocalPath
            ''' </summary>
            ''' <param name="factory">the provider of cn; the commands come from cn itself</param>
            ''' <param name="scriptPattern">the file pattern of the scripts to run, "" for *.sql</param>
            ''' <param name="useTransaction">all scripts run in one transaction, rolled back on an error</param>
            ''' <param name="continueOnError">a failing script does not stop the ones after it</param>
            Public Shared Function DoDBUpdate(ByVal cn As DbConnection, ByVal factory As DbProviderFactory, ByVal tempPath As String, ByVal cfg As UpdateCFG,
                                              ByVal dbVersion As Version, ByVal scriptPattern As String, ByVal useTransaction As Boolean, ByVal continueOnError As Boolean) As DBUpdateErg
                Dim res As New DBUpdateErg
                Try
                    DoUpdate(tempPath, cfg)
                Catch ex As Exception
                    res.successful = False
                    res.Ex = ex
                    Return res
                End Try
                RunScripts(cn, tempPath, If(scriptPattern = "", "*.sql", scriptPattern), dbVersion, res, useTransaction, continueOnError)
                Return res
            End Function

            ''' <summary>
            ''' führt die Skripte in localPath aus, deren Version über dbVersion liegt
            ''' </summary>
            ''' <param name="useTransaction">all scripts run in one transaction, rolled back on an error</param>
            ''' <param name="continueOnError">a failing script does not stop the ones after it</param>
            Public Shared Sub UpdateDBFromLocalPath(ByVal cn As DbConnection, ByVal localPath As String, ByVal dbVersion As Version, ByRef res As DBUpdateErg,
                                                    ByVal useTransaction As Boolean, ByVal continueOnError As Boolean)
                RunScripts(cn, localPath, "*.sql", dbVersion, res, useTransaction, continueOnError)
            End Sub

            ''' <summary>
            ''' runs, in version order, each script whose name gives a version above dbVersion ("1.2.sql" is 1.2),
            ''' batch by batch between lines that hold only GO
            ''' </summary>
            Private Shared Sub RunScripts(ByVal cn As DbConnection, ByVal folder As String, ByVal pattern As String, ByVal dbVersion As Version, ByVal res As DBUpdateErg,
                                          ByVal useTransaction As Boolean, ByVal continueOnError As Boolean)
                Dim scripts As New SortedList(Of Version, String)
                For Each script As String In Directory.GetFiles(folder, pattern)
                    Dim v As Version = Nothing
                    If Version.TryParse(Path.GetFileNameWithoutExtension(script), v) AndAlso v > dbVersion Then scripts.Add(v, script)
                Next

                Dim tr As DbTransaction = If(useTransaction, cn.BeginTransaction(), Nothing)
                For Each script As KeyValuePair(Of Version, String) In scripts
                    Try
                        For Each batch As String In Text.RegularExpressions.Regex.Split(File.ReadAllText(script.Value), "^[ \t]*GO[ \t]*\r?$", Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.IgnoreCase)
                            If batch.Trim() <> "" Then
                                Using cmd As DbCommand = cn.CreateCommand()
                                    cmd.Transaction = tr
                                    cmd.CommandText = batch
                                    cmd.ExecuteNonQuery()
                                End Using
                            End If
                        Next
                        res.processedVersions.Add(script.Key)
                    Catch ex As Exception
                        res.successful = False
                        res.Ex = ex
                        If Not continueOnError Then Exit For
                    End Try
                Next
                If tr IsNot Nothing Then
                    If res.successful Then
                        tr.Commit()
                    Else
                        tr.Rollback()
                        res.processedVersions.Clear()
                    End If
                End If
            End Sub
        End Class
    End Namespace

    Namespace ErrorReporting
        Public Class ErrorReporting
            ''' <summary>
            ''' sendet einen Fehlerbericht an den Hersteller: eine Textdatei im Ordner ErrorReports unter dem
            ''' Stammordner des Updateservers
            ''' </summary>
            ''' <param name="withStackTrace">the report holds the exception's full text, else only its message</param>
            ''' <param name="comment">the user's account of what happened, written when not empty</param>
            ''' <param name="owner">the window that owns the confirmation</param>
            ''' <param name="contact">how the maker reaches the user, written when not empty</param>
            ''' <param name="showConfirmation">tells the user that the report was sent</param>
            Public Shared Sub SendErrorMessage(ByVal withStackTrace As Boolean, ByVal ex As Exception, ByVal comment As String, ByVal owner As IWin32Window,
                                               ByVal contact As String, ByVal showConfirmation As Boolean)
                Dim folder As String = ServerPath("ErrorReports")
                Directory.CreateDirectory(folder)

                Dim report As New Text.StringBuilder
                report.AppendLine("Date: " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
                report.AppendLine("Program: " & Application.ProductName & " " & Application.ProductVersion)
                report.AppendLine("User: " & Environment.UserName)
                report.AppendLine("Machine: " & Environment.MachineName)
                If contact <> "" Then report.AppendLine("Contact: " & contact)
                If comment <> "" Then report.AppendLine("Comment: " & comment)
                report.AppendLine(If(withStackTrace, ex.ToString(), ex.Message))
                File.WriteAllText(Path.Combine(folder, Now.ToString("yyyyMMdd_HHmmss_fff") & "_" & Environment.MachineName & ".txt"), report.ToString())

                If showConfirmation Then MessageBox.Show(owner, "Der Fehlerbericht wurde gesendet.", "Fehlerbericht")
            End Sub
        End Class
    End Namespace
End Namespace
