<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FProduct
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
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtLocalPath = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRemotePath = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdBrowseLocalPath = New System.Windows.Forms.Button
        Me.cmbFactories = New System.Windows.Forms.ComboBox
        Me.grpProduktInfo = New System.Windows.Forms.GroupBox
        Me.txtChangeLog = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.grpProduktDatabaseInfo = New System.Windows.Forms.GroupBox
        Me.cmdTestConnection = New System.Windows.Forms.Button
        Me.cmdEditConnectionString = New System.Windows.Forms.Button
        Me.chkUseDBUpdate = New System.Windows.Forms.CheckBox
        Me.txtConnectionString = New System.Windows.Forms.TextBox
        Me.txtVersion = New System.Windows.Forms.TextBox
        Me.txtDBRemotePath = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtDBLocalPath = New System.Windows.Forms.TextBox
        Me.grpProduktInfo.SuspendLayout()
        Me.grpProduktDatabaseInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(110, 22)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(135, 20)
        Me.txtName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(383, 364)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(302, 364)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtLocalPath
        '
        Me.txtLocalPath.Location = New System.Drawing.Point(110, 48)
        Me.txtLocalPath.Name = "txtLocalPath"
        Me.txtLocalPath.Size = New System.Drawing.Size(294, 20)
        Me.txtLocalPath.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Lokaler Pfad"
        '
        'txtRemotePath
        '
        Me.txtRemotePath.Location = New System.Drawing.Point(110, 74)
        Me.txtRemotePath.Name = "txtRemotePath"
        Me.txtRemotePath.Size = New System.Drawing.Size(294, 20)
        Me.txtRemotePath.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Aktualisierungspfad"
        '
        'cmdBrowseLocalPath
        '
        Me.cmdBrowseLocalPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseLocalPath.Location = New System.Drawing.Point(410, 47)
        Me.cmdBrowseLocalPath.Name = "cmdBrowseLocalPath"
        Me.cmdBrowseLocalPath.Size = New System.Drawing.Size(30, 21)
        Me.cmdBrowseLocalPath.TabIndex = 2
        Me.cmdBrowseLocalPath.Text = "..."
        Me.cmdBrowseLocalPath.UseVisualStyleBackColor = True
        '
        'cmbFactories
        '
        Me.cmbFactories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFactories.FormattingEnabled = True
        Me.cmbFactories.Location = New System.Drawing.Point(138, 46)
        Me.cmbFactories.Name = "cmbFactories"
        Me.cmbFactories.Size = New System.Drawing.Size(302, 21)
        Me.cmbFactories.TabIndex = 0
        '
        'grpProduktInfo
        '
        Me.grpProduktInfo.Controls.Add(Me.Label1)
        Me.grpProduktInfo.Controls.Add(Me.txtName)
        Me.grpProduktInfo.Controls.Add(Me.txtLocalPath)
        Me.grpProduktInfo.Controls.Add(Me.cmdBrowseLocalPath)
        Me.grpProduktInfo.Controls.Add(Me.txtChangeLog)
        Me.grpProduktInfo.Controls.Add(Me.txtRemotePath)
        Me.grpProduktInfo.Controls.Add(Me.Label8)
        Me.grpProduktInfo.Controls.Add(Me.Label2)
        Me.grpProduktInfo.Controls.Add(Me.Label3)
        Me.grpProduktInfo.Location = New System.Drawing.Point(12, 12)
        Me.grpProduktInfo.Name = "grpProduktInfo"
        Me.grpProduktInfo.Size = New System.Drawing.Size(446, 128)
        Me.grpProduktInfo.TabIndex = 4
        Me.grpProduktInfo.TabStop = False
        Me.grpProduktInfo.Text = "Produkt Informationen"
        '
        'txtChangeLog
        '
        Me.txtChangeLog.Location = New System.Drawing.Point(110, 100)
        Me.txtChangeLog.Name = "txtChangeLog"
        Me.txtChangeLog.Size = New System.Drawing.Size(294, 20)
        Me.txtChangeLog.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "ChangeLog"
        '
        'grpProduktDatabaseInfo
        '
        Me.grpProduktDatabaseInfo.Controls.Add(Me.cmdTestConnection)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.cmdEditConnectionString)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.chkUseDBUpdate)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.cmbFactories)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.txtConnectionString)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.txtVersion)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.txtDBLocalPath)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.txtDBRemotePath)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.Label5)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.Label9)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.Label7)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.Label6)
        Me.grpProduktDatabaseInfo.Controls.Add(Me.Label4)
        Me.grpProduktDatabaseInfo.Location = New System.Drawing.Point(12, 146)
        Me.grpProduktDatabaseInfo.Name = "grpProduktDatabaseInfo"
        Me.grpProduktDatabaseInfo.Size = New System.Drawing.Size(446, 208)
        Me.grpProduktDatabaseInfo.TabIndex = 5
        Me.grpProduktDatabaseInfo.TabStop = False
        Me.grpProduktDatabaseInfo.Text = "Datenbank Aktualisierungen"
        '
        'cmdTestConnection
        '
        Me.cmdTestConnection.Location = New System.Drawing.Point(307, 177)
        Me.cmdTestConnection.Name = "cmdTestConnection"
        Me.cmdTestConnection.Size = New System.Drawing.Size(133, 23)
        Me.cmdTestConnection.TabIndex = 5
        Me.cmdTestConnection.Text = "Verbindung Testen"
        Me.cmdTestConnection.UseVisualStyleBackColor = True
        '
        'cmdEditConnectionString
        '
        Me.cmdEditConnectionString.Location = New System.Drawing.Point(410, 72)
        Me.cmdEditConnectionString.Name = "cmdEditConnectionString"
        Me.cmdEditConnectionString.Size = New System.Drawing.Size(30, 21)
        Me.cmdEditConnectionString.TabIndex = 2
        Me.cmdEditConnectionString.Text = "..."
        Me.cmdEditConnectionString.UseVisualStyleBackColor = True
        '
        'chkUseDBUpdate
        '
        Me.chkUseDBUpdate.AutoSize = True
        Me.chkUseDBUpdate.Location = New System.Drawing.Point(8, 23)
        Me.chkUseDBUpdate.Name = "chkUseDBUpdate"
        Me.chkUseDBUpdate.Size = New System.Drawing.Size(141, 17)
        Me.chkUseDBUpdate.TabIndex = 0
        Me.chkUseDBUpdate.Text = "Datenbank aktualisieren"
        Me.chkUseDBUpdate.UseVisualStyleBackColor = True
        '
        'txtConnectionString
        '
        Me.txtConnectionString.Location = New System.Drawing.Point(138, 73)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(266, 20)
        Me.txtConnectionString.TabIndex = 1
        '
        'txtVersion
        '
        Me.txtVersion.Location = New System.Drawing.Point(138, 151)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.Size = New System.Drawing.Size(302, 20)
        Me.txtVersion.TabIndex = 4
        Me.txtVersion.Text = "1.0"
        '
        'txtDBRemotePath
        '
        Me.txtDBRemotePath.Location = New System.Drawing.Point(138, 99)
        Me.txtDBRemotePath.Name = "txtDBRemotePath"
        Me.txtDBRemotePath.Size = New System.Drawing.Size(302, 20)
        Me.txtDBRemotePath.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Datenbank"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 154)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Initial DB Version (X.X)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 102)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Aktualisierungspfad DB"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Verbindungszeichenfolge"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Lokaler Pfad"
        '
        'txtDBLocalPath
        '
        Me.txtDBLocalPath.Location = New System.Drawing.Point(138, 125)
        Me.txtDBLocalPath.Name = "txtDBLocalPath"
        Me.txtDBLocalPath.Size = New System.Drawing.Size(302, 20)
        Me.txtDBLocalPath.TabIndex = 3
        '
        'FProduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 399)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpProduktDatabaseInfo)
        Me.Controls.Add(Me.grpProduktInfo)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FProduct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Produkt..."
        Me.grpProduktInfo.ResumeLayout(False)
        Me.grpProduktInfo.PerformLayout()
        Me.grpProduktDatabaseInfo.ResumeLayout(False)
        Me.grpProduktDatabaseInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtLocalPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRemotePath As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseLocalPath As System.Windows.Forms.Button
    Friend WithEvents cmbFactories As System.Windows.Forms.ComboBox
    Friend WithEvents grpProduktInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grpProduktDatabaseInfo As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseDBUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents txtConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdEditConnectionString As System.Windows.Forms.Button
    Friend WithEvents txtDBRemotePath As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdTestConnection As System.Windows.Forms.Button
    Friend WithEvents txtChangeLog As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDBLocalPath As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
