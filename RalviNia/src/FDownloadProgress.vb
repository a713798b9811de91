''' <summary>
''' Shows the progress of a download: the owner passes each progress event to UpdateProgress, which
''' refreshes the file name, bar, sizes and an average speed timed from the first update, while the
''' cancel link only raises CancelDownload for the owner to act on.
''' </summary>
Public Class FDownloadProgress
#Region "Events"
    Public Event CancelDownload As EventHandler
#End Region
#Region "Private Member"
    Private m_FirstProgressUpdate As Boolean = True
    ''' <summary>
    ''' Set on the first UpdateProgress call, so speed is averaged from the first reported progress
    ''' rather than from the start of the download.
    ''' </summary>
    Private m_FirstProgressTime As Date
#End Region
#Region "Public Methods"
    Public Sub UpdateProgress(e As System.Net.DownloadProgressChangedEventArgs)
        If m_FirstProgressUpdate Then
            m_FirstProgressUpdate = False
            m_FirstProgressTime = Date.Now
        End If
        lFile.Text = System.IO.Path.GetFileName(CType(e.UserState.Task.AsyncState, Uri).AbsolutePath)
        ' The bar counts percent, which stays in range for an unknown length (-1) and for files over 2 GB.
        pbProgress.Maximum = 100
        pbProgress.Value = e.ProgressPercentage
        Dim MB As Double = Math.Round(e.BytesReceived / 1024 / 1024, 2)
        lValue.Text = MB & "MB"
        lMax.Text = Math.Round(e.TotalBytesToReceive / 1024 / 1024, 2) & "MB"
        lPercent.Text = e.ProgressPercentage & "%"
        ' Average speed from MB per second times 1024, e.g. 2 MB after 4 s gives 512.0 kb/s; the
        ' guard skips zero elapsed time.
        If (Now - m_FirstProgressTime).TotalSeconds > 0 Then lblSpeed.Text = Format(MB / (Now - m_FirstProgressTime).TotalSeconds * 1024, "N1") & " kb/s"
    End Sub
    Public Sub CloseAndDispose()
        Me.Close()
        MyBase.Dispose()
    End Sub
#End Region
    Private Sub lnkCancel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCancel.LinkClicked
        RaiseEvent CancelDownload(Me, EventArgs.Empty)
    End Sub
End Class
