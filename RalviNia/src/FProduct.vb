' Edits one product record in a dialog. On load, the provider list is filled from the registered
' ADO.NET factories, and the fields are then copied out of ProductRow. OK writes the fields back
' into that same row and closes with DialogResult.OK. Cancel closes with Abort and leaves the row
' unchanged. ProductRow must be assigned before the form loads, because the load handler reads it
' at once. The helper buttons pick a folder, edit the connection string through a builder made by
' the chosen provider, and test a connection.
Imports System.Data.Common

Public Class FProduct

    ''' <summary>
    ''' The row is changed in place by ToRow, so the caller's DataTable sees the edits without any
    ''' copying back.
    ''' </summary>
    Public Property ProductRow() As DataRow

    Private Sub FProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each row is one registered provider. DESCRIPTION is shown in the list, and INVARIANTNAME
        ' is the value stored in the product row.
        Dim Factories As DataTable = DbProviderFactories.GetFactoryClasses()
        cmbFactories.DataSource = Factories
        cmbFactories.DisplayMember = "DESCRIPTION"
        cmbFactories.ValueMember = "INVARIANTNAME"

        ' Runs after the combo is bound, so that setting SelectedValue can find the stored
        ' provider among the items.
        FromRow()
    End Sub

    Private Sub FromRow()
        Me.txtName.Text = ProductRow("PRODUCTNAME").ToString()
        Me.txtLocalPath.Text = ProductRow("LOCALPATH").ToString()
        Me.txtRemotePath.Text = ProductRow("REMOTEPATH").ToString()
        Me.txtChangeLog.Text = ProductRow("CHANGELOG").ToString()
        ' A null or empty UPDATE_DB gives an empty string and maps to False. Any other value goes
        ' through CBool, so a stored True comes back checked.
        Me.chkUseDBUpdate.Checked = CBool(If(ProductRow("UPDATE_DB").ToString() = String.Empty, False, ProductRow("UPDATE_DB")))
        ' The stored text is matched against the INVARIANTNAME values of the bound provider table.
        Me.cmbFactories.SelectedValue = ProductRow("UPDATE_DB_PROVIDER").ToString()
        Me.txtConnectionString.Text = ProductRow("UPDATE_DB_CONNECTIONSTRING").ToString()
        Me.txtDBRemotePath.Text = ProductRow("UPDATE_DB_REMOTEPATH").ToString()
        Me.txtDBLocalPath.Text = ProductRow("UPDATE_DB_LOCALPATH").ToString()
        Me.txtVersion.Text = ProductRow("UPDATE_DB_INIT_VERSION").ToString()
    End Sub

    Private Sub ToRow()
        ProductRow("PRODUCTNAME") = Me.txtName.Text
        ProductRow("LOCALPATH") = Me.txtLocalPath.Text
        ProductRow("REMOTEPATH") = Me.txtRemotePath.Text
        ProductRow("CHANGELOG") = Me.txtChangeLog.Text
        ' Stored as a Boolean, which FromRow reads back through CBool.
        ProductRow("UPDATE_DB") = Me.chkUseDBUpdate.Checked
        ProductRow("UPDATE_DB_PROVIDER") = Me.cmbFactories.SelectedValue
        ProductRow("UPDATE_DB_CONNECTIONSTRING") = Me.txtConnectionString.Text
        ProductRow("UPDATE_DB_REMOTEPATH") = Me.txtDBRemotePath.Text
        ProductRow("UPDATE_DB_LOCALPATH") = Me.txtDBLocalPath.Text
        ProductRow("UPDATE_DB_INIT_VERSION") = Me.txtVersion.Text
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ToRow()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort

        Me.Close()
    End Sub

    Private Sub cmdBrowseLocalPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseLocalPath.Click
        Dim FBDlg As FolderBrowserDialog = New FolderBrowserDialog()
        Dim DlgResult As DialogResult = FBDlg.ShowDialog()

        If DlgResult = System.Windows.Forms.DialogResult.OK Then
            Me.txtLocalPath.Text = FBDlg.SelectedPath
        End If
    End Sub

    Private Sub cmdEditConnectionString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditConnectionString.Click
        Dim ConnFrm As FConnStringBuilder = New FConnStringBuilder()
        ' SelectedItem is a DataRowView because the combo is bound to a DataTable. Its whole
        ' provider row is passed to GetFactory.
        Dim Factory As DbProviderFactory = DbProviderFactories.GetFactory(CType(cmbFactories.SelectedItem, DataRowView).Row)

        ConnFrm.ConnectionStringBuilder = Factory.CreateConnectionStringBuilder()
        ' Loads the current string so the builder dialog starts from the existing values; a string it
        ' cannot read is reported, and the dialog then starts empty.
        Try
            ConnFrm.ConnectionStringBuilder.ConnectionString = txtConnectionString.Text
        Catch ex As ArgumentException
            MsgBox("Der Verbindungsstring konnte nicht gelesen werden." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Verbindungsstring...")
        End Try

        If ConnFrm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The builder's text is copied back only on OK, so cancelling keeps the previous
            ' string.
            txtConnectionString.Text = ConnFrm.ConnectionStringBuilder.ConnectionString
        End If
        ConnFrm.Dispose()
    End Sub

    Private Sub cmdTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestConnection.Click
        Dim cn As DbConnection = Nothing

        Try
            ' This overload looks up the factory by the invariant name held in SelectedValue.
            Dim fact As DbProviderFactory = DbProviderFactories.GetFactory(cmbFactories.SelectedValue)
            cn = fact.CreateConnection()
            cn.ConnectionString = txtConnectionString.Text
            cn.Open()

            Dim cmd As DbCommand = cn.CreateCommand()
            ' The highest ID in the _Version table is reported as the current database version. If
            ' the table is missing, the exception goes to the catch below.
            cmd.CommandText = "SELECT MAX(ID) AS MAXID FROM [_Version]"
            Dim Version As Object = cmd.ExecuteScalar()
            cmd.Dispose()

            Dim adp As DbDataAdapter = fact.CreateDataAdapter()
            adp.SelectCommand = cn.CreateCommand()
            ' sys.tables is a SQL Server catalog view. The table list is shown in an FTable dialog
            ' before the success message.
            adp.SelectCommand.CommandText = "SELECT * FROM sys.tables"

            Dim dt As DataTable = New DataTable()
            adp.Fill(dt)

            Dim fm As FTable = New FTable()
            fm.dgTable.DataSource = dt
            fm.ShowDialog()
            fm.Dispose()

            MsgBox("Verbindung erfolgreich." & vbCrLf & "Aktuelle Datenbankversion:" & Version)
        Catch ex As Exception
            MsgBox("Fehler beim Verbindungstest." & vbCrLf & ex.ToString(), MsgBoxStyle.Exclamation, "Verbindung Testen...")
        Finally
            ' The connection is closed only if it was opened. A failure before Open leaves cn as
            ' Nothing or still closed.
            If (cn IsNot Nothing) AndAlso (cn.State = ConnectionState.Open) Then
                cn.Close()
            End If
        End Try
    End Sub
End Class
