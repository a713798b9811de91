<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDownloadProgress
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
        Me.lFile = New System.Windows.Forms.Label()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.lValue = New System.Windows.Forms.Label()
        Me.lPercent = New System.Windows.Forms.Label()
        Me.lMax = New System.Windows.Forms.Label()
        Me.lnkCancel = New System.Windows.Forms.LinkLabel()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lFile
        '
        Me.lFile.AutoSize = True
        Me.lFile.Location = New System.Drawing.Point(9, 9)
        Me.lFile.Name = "lFile"
        Me.lFile.Size = New System.Drawing.Size(32, 13)
        Me.lFile.TabIndex = 0
        Me.lFile.Text = "Datei"
        '
        'pbProgress
        '
        Me.pbProgress.Location = New System.Drawing.Point(12, 25)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(389, 23)
        Me.pbProgress.TabIndex = 1
        '
        'lValue
        '
        Me.lValue.Location = New System.Drawing.Point(9, 51)
        Me.lValue.Name = "lValue"
        Me.lValue.Size = New System.Drawing.Size(175, 13)
        Me.lValue.TabIndex = 2
        Me.lValue.Text = "0 MB"
        '
        'lPercent
        '
        Me.lPercent.AutoSize = True
        Me.lPercent.Location = New System.Drawing.Point(190, 51)
        Me.lPercent.Name = "lPercent"
        Me.lPercent.Size = New System.Drawing.Size(21, 13)
        Me.lPercent.TabIndex = 4
        Me.lPercent.Text = "0%"
        '
        'lMax
        '
        Me.lMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lMax.Location = New System.Drawing.Point(229, 51)
        Me.lMax.Name = "lMax"
        Me.lMax.Size = New System.Drawing.Size(172, 13)
        Me.lMax.TabIndex = 5
        Me.lMax.Text = "0 MB"
        Me.lMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lnkCancel
        '
        Me.lnkCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lnkCancel.AutoSize = True
        Me.lnkCancel.Location = New System.Drawing.Point(177, 67)
        Me.lnkCancel.Name = "lnkCancel"
        Me.lnkCancel.Size = New System.Drawing.Size(59, 13)
        Me.lnkCancel.TabIndex = 6
        Me.lnkCancel.TabStop = True
        Me.lnkCancel.Text = "Abbrechen"
        '
        'lblSpeed
        '
        Me.lblSpeed.Location = New System.Drawing.Point(318, 9)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(83, 13)
        Me.lblSpeed.TabIndex = 7
        Me.lblSpeed.Text = "kb/s"
        Me.lblSpeed.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FDownloadProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 89)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSpeed)
        Me.Controls.Add(Me.lnkCancel)
        Me.Controls.Add(Me.lMax)
        Me.Controls.Add(Me.lPercent)
        Me.Controls.Add(Me.lValue)
        Me.Controls.Add(Me.pbProgress)
        Me.Controls.Add(Me.lFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FDownloadProgress"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Donwload"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lFile As Label
    Friend WithEvents pbProgress As ProgressBar
    Friend WithEvents lValue As Label
    Friend WithEvents lPercent As Label
    Friend WithEvents lMax As Label
    Friend WithEvents lnkCancel As LinkLabel
    Friend WithEvents lblSpeed As Label
End Class
