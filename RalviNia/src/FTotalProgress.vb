Public Class FTotalProgress
    'Lädt das Formular FTotalProgress
    Private Sub FTotalProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Zentriert das Fenster über das aufrufende Programm'
        CenterToParent()

    End Sub

    'Deklariert die Methode "UpdateProgress"'
    Public Sub UpdateProgress(updatedProduct As String, wasError As Boolean)
        'Aktualisiert die Progressbar um 1 schrittweite nach oben
        If (prgb_TotalProgress.Value + 1) <= prgb_TotalProgress.Maximum Then
            ' Stops the count at Maximum so "x von y" never shows x above y. Calls past that point
            ' still add a log entry.
            prgb_TotalProgress.Increment(1)
        End If
        'Erhöht das x von "x von y" und "Value von Maximum" um 1'
        lbl_Finished.Text = "Abgeschlossen: " & prgb_TotalProgress.Value & " von " & prgb_TotalProgress.Maximum
        'Aktualisiert das Label was die Prozent anzeigt von 1% bis 100%'
        lbl_ProgressbarStatus.Text = Math.Round(prgb_TotalProgress.Value / prgb_TotalProgress.Maximum * 100, 0) & "%"

        ' Math.Round above uses banker's rounding, so 1 of 8 (12.5) shows 12%.
        If wasError = False Then

            'Fügt dem lbx_UpdateLog ein Item = updatedProduct
            lbx_UpdateLog.Items.Add(updatedProduct)
        Else
            lbx_UpdateLog.Items.Add(updatedProduct & " --> Fehler")
        End If

        ' Handles pending window messages so the bar and labels repaint while the caller keeps the
        ' UI thread busy.
        Application.DoEvents()
    End Sub

    'Legt den Fortschrittswert der Progressbar fest (Bsp: Gesamt-Fortschritt)
    Public Sub SetProgressValue(progressValue As Integer)
        ' Throws if the value lies outside Minimum to Maximum.
        prgb_TotalProgress.Value = progressValue
    End Sub

    'Legt das Maximum der Progressbar fest 
    Public Sub SetMaxProgress(maxValue As Integer)
        prgb_TotalProgress.Maximum = maxValue
    End Sub

    'Legt die aktuell aktualisierte Software fest (Bsp: LibreOffice)
    Public Sub SetUpdateProgramm(programmName As String)
        lbl_CurrentTask.Text = programmName
    End Sub


    'Zeigt das Formular FTotalProgress'
    Public Sub ShowMe(parent As Control)
        'Zeigt das Formular
        Show(parent)
    End Sub

End Class
