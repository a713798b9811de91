<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTotalProgress
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.prgb_TotalProgress = New System.Windows.Forms.ProgressBar()
        Me.lbl_ProgressbarStatus = New System.Windows.Forms.Label()
        Me.lbl_CurrentTask = New System.Windows.Forms.Label()
        Me.lbx_UpdateLog = New System.Windows.Forms.ListBox()
        Me.lbl_Finished = New System.Windows.Forms.Label()
        Me.lbl_Current_Text = New System.Windows.Forms.Label()
        Me.lbl_UpdateLog_Text = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'prgb_TotalProgress
        '
        Me.prgb_TotalProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgb_TotalProgress.Location = New System.Drawing.Point(1, 2)
        Me.prgb_TotalProgress.Name = "prgb_TotalProgress"
        Me.prgb_TotalProgress.Size = New System.Drawing.Size(523, 23)
        Me.prgb_TotalProgress.Step = 1
        Me.prgb_TotalProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.prgb_TotalProgress.TabIndex = 0
        '
        'lbl_ProgressbarStatus
        '
        Me.lbl_ProgressbarStatus.AutoSize = True
        Me.lbl_ProgressbarStatus.Location = New System.Drawing.Point(253, 28)
        Me.lbl_ProgressbarStatus.Name = "lbl_ProgressbarStatus"
        Me.lbl_ProgressbarStatus.Size = New System.Drawing.Size(21, 13)
        Me.lbl_ProgressbarStatus.TabIndex = 1
        Me.lbl_ProgressbarStatus.Text = "0%"
        '
        'lbl_CurrentTask
        '
        Me.lbl_CurrentTask.AutoSize = True
        Me.lbl_CurrentTask.Location = New System.Drawing.Point(103, 220)
        Me.lbl_CurrentTask.Name = "lbl_CurrentTask"
        Me.lbl_CurrentTask.Size = New System.Drawing.Size(33, 13)
        Me.lbl_CurrentTask.TabIndex = 2
        Me.lbl_CurrentTask.Text = "None"
        Me.lbl_CurrentTask.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbx_UpdateLog
        '
        Me.lbx_UpdateLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbx_UpdateLog.FormattingEnabled = True
        Me.lbx_UpdateLog.Location = New System.Drawing.Point(12, 70)
        Me.lbx_UpdateLog.Name = "lbx_UpdateLog"
        Me.lbx_UpdateLog.Size = New System.Drawing.Size(501, 147)
        Me.lbx_UpdateLog.TabIndex = 3
        '
        'lbl_Finished
        '
        Me.lbl_Finished.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_Finished.AutoSize = True
        Me.lbl_Finished.Location = New System.Drawing.Point(207, 244)
        Me.lbl_Finished.Name = "lbl_Finished"
        Me.lbl_Finished.Size = New System.Drawing.Size(121, 13)
        Me.lbl_Finished.TabIndex = 4
        Me.lbl_Finished.Text = "Abgeschlossen: 0 von 0"
        '
        'lbl_Current_Text
        '
        Me.lbl_Current_Text.AutoSize = True
        Me.lbl_Current_Text.Location = New System.Drawing.Point(9, 220)
        Me.lbl_Current_Text.Name = "lbl_Current_Text"
        Me.lbl_Current_Text.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Current_Text.TabIndex = 5
        Me.lbl_Current_Text.Text = "Wird aktualisiert: "
        '
        'lbl_UpdateLog_Text
        '
        Me.lbl_UpdateLog_Text.AutoSize = True
        Me.lbl_UpdateLog_Text.Location = New System.Drawing.Point(9, 54)
        Me.lbl_UpdateLog_Text.Name = "lbl_UpdateLog_Text"
        Me.lbl_UpdateLog_Text.Size = New System.Drawing.Size(150, 13)
        Me.lbl_UpdateLog_Text.TabIndex = 6
        Me.lbl_UpdateLog_Text.Text = "Bereits aktualisierte Produkte: "
        '
        'FTotalProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(525, 266)
        Me.Controls.Add(Me.lbl_UpdateLog_Text)
        Me.Controls.Add(Me.lbl_Current_Text)
        Me.Controls.Add(Me.lbl_Finished)
        Me.Controls.Add(Me.lbx_UpdateLog)
        Me.Controls.Add(Me.lbl_CurrentTask)
        Me.Controls.Add(Me.lbl_ProgressbarStatus)
        Me.Controls.Add(Me.prgb_TotalProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FTotalProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fortschritt - Insgesamt"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents prgb_TotalProgress As ProgressBar
    Friend WithEvents lbl_ProgressbarStatus As Label
    Friend WithEvents lbl_CurrentTask As Label
    Friend WithEvents lbx_UpdateLog As ListBox
    Friend WithEvents lbl_Finished As Label
    Friend WithEvents lbl_Current_Text As Label
    Friend WithEvents lbl_UpdateLog_Text As Label
End Class
