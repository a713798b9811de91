<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMain))
        Me.dgProducts = New System.Windows.Forms.DataGridView()
        Me.colUpdate = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colProduct = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLocalPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRemotePath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastUpdate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUpdateAviable = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuProductList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEditProduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDuplicateProduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteProduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowChangeLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdAddProduct = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdCheckForUpdates = New System.Windows.Forms.Button()
        Me.cmdDBUpdate = New System.Windows.Forms.Button()
        Me.cmdSaveProductAs = New System.Windows.Forms.Button()
        Me.cmdLoadProductFrom = New System.Windows.Forms.Button()
        CType(Me.dgProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuProductList.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgProducts
        '
        Me.dgProducts.AllowUserToAddRows = False
        Me.dgProducts.AllowUserToDeleteRows = False
        Me.dgProducts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgProducts.BackgroundColor = System.Drawing.Color.White
        Me.dgProducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgProducts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUpdate, Me.colProduct, Me.colLocalPath, Me.colRemotePath, Me.colLastUpdate, Me.colUpdateAviable, Me.colFill})
        Me.dgProducts.ContextMenuStrip = Me.cmnuProductList
        Me.dgProducts.Location = New System.Drawing.Point(12, 52)
        Me.dgProducts.Name = "dgProducts"
        Me.dgProducts.RowHeadersWidth = 21
        Me.dgProducts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgProducts.Size = New System.Drawing.Size(843, 328)
        Me.dgProducts.TabIndex = 0
        '
        'colUpdate
        '
        Me.colUpdate.DataPropertyName = "UPDATE"
        Me.colUpdate.HeaderText = "Aktualisieren"
        Me.colUpdate.Name = "colUpdate"
        Me.colUpdate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colUpdate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colProduct
        '
        Me.colProduct.DataPropertyName = "PRODUCTNAME"
        Me.colProduct.HeaderText = "Produkt"
        Me.colProduct.Name = "colProduct"
        Me.colProduct.ReadOnly = True
        '
        'colLocalPath
        '
        Me.colLocalPath.DataPropertyName = "LOCALPATH"
        Me.colLocalPath.HeaderText = "Installationspfad"
        Me.colLocalPath.Name = "colLocalPath"
        Me.colLocalPath.ReadOnly = True
        Me.colLocalPath.Width = 200
        '
        'colRemotePath
        '
        Me.colRemotePath.DataPropertyName = "REMOTEPATH"
        Me.colRemotePath.HeaderText = "Aktualisierungspfad"
        Me.colRemotePath.Name = "colRemotePath"
        Me.colRemotePath.ReadOnly = True
        Me.colRemotePath.Width = 180
        '
        'colLastUpdate
        '
        Me.colLastUpdate.DataPropertyName = "LASTUPDATE"
        Me.colLastUpdate.HeaderText = "Letzte Aktualisierung"
        Me.colLastUpdate.Name = "colLastUpdate"
        Me.colLastUpdate.ReadOnly = True
        Me.colLastUpdate.Width = 130
        '
        'colUpdateAviable
        '
        Me.colUpdateAviable.DataPropertyName = "UPDATEAVIABLE"
        Me.colUpdateAviable.HeaderText = "Aktualisierung vorhanden"
        Me.colUpdateAviable.Name = "colUpdateAviable"
        Me.colUpdateAviable.ReadOnly = True
        Me.colUpdateAviable.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colUpdateAviable.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'cmnuProductList
        '
        Me.cmnuProductList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditProduct, Me.mnuDuplicateProduct, Me.mnuDeleteProduct, Me.ToolStripSeparator1, Me.mnuShowChangeLog})
        Me.cmnuProductList.Name = "cmnuProductList"
        Me.cmnuProductList.Size = New System.Drawing.Size(191, 120)
        '
        'mnuEditProduct
        '
        Me.mnuEditProduct.Image = CType(resources.GetObject("mnuEditProduct.Image"), System.Drawing.Image)
        Me.mnuEditProduct.Name = "mnuEditProduct"
        Me.mnuEditProduct.Size = New System.Drawing.Size(190, 22)
        Me.mnuEditProduct.Text = "Bearbeiten"
        '
        'mnuDuplicateProduct
        '
        Me.mnuDuplicateProduct.Name = "mnuDuplicateProduct"
        Me.mnuDuplicateProduct.Size = New System.Drawing.Size(190, 22)
        Me.mnuDuplicateProduct.Text = "Duplizieren"
        '
        'mnuDeleteProduct
        '
        Me.mnuDeleteProduct.Image = CType(resources.GetObject("mnuDeleteProduct.Image"), System.Drawing.Image)
        Me.mnuDeleteProduct.Name = "mnuDeleteProduct"
        Me.mnuDeleteProduct.Size = New System.Drawing.Size(190, 22)
        Me.mnuDeleteProduct.Text = "Löschen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'mnuShowChangeLog
        '
        Me.mnuShowChangeLog.Name = "mnuShowChangeLog"
        Me.mnuShowChangeLog.Size = New System.Drawing.Size(190, 22)
        Me.mnuShowChangeLog.Text = "Änderungen anzeigen"
        '
        'cmdAddProduct
        '
        Me.cmdAddProduct.Image = CType(resources.GetObject("cmdAddProduct.Image"), System.Drawing.Image)
        Me.cmdAddProduct.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddProduct.Location = New System.Drawing.Point(12, 12)
        Me.cmdAddProduct.Name = "cmdAddProduct"
        Me.cmdAddProduct.Size = New System.Drawing.Size(143, 34)
        Me.cmdAddProduct.TabIndex = 1
        Me.cmdAddProduct.Text = "Produkt hinzufügen"
        Me.cmdAddProduct.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAddProduct.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdate.Image = CType(resources.GetObject("cmdUpdate.Image"), System.Drawing.Image)
        Me.cmdUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdUpdate.Location = New System.Drawing.Point(712, 386)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(143, 34)
        Me.cmdUpdate.TabIndex = 1
        Me.cmdUpdate.Text = "Produkte aktualisieren"
        Me.cmdUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdCheckForUpdates
        '
        Me.cmdCheckForUpdates.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckForUpdates.Image = CType(resources.GetObject("cmdCheckForUpdates.Image"), System.Drawing.Image)
        Me.cmdCheckForUpdates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCheckForUpdates.Location = New System.Drawing.Point(537, 386)
        Me.cmdCheckForUpdates.Name = "cmdCheckForUpdates"
        Me.cmdCheckForUpdates.Size = New System.Drawing.Size(169, 34)
        Me.cmdCheckForUpdates.TabIndex = 2
        Me.cmdCheckForUpdates.Text = "auf Aktualisierungen prüfen"
        Me.cmdCheckForUpdates.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCheckForUpdates.UseVisualStyleBackColor = True
        '
        'cmdDBUpdate
        '
        Me.cmdDBUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDBUpdate.Image = CType(resources.GetObject("cmdDBUpdate.Image"), System.Drawing.Image)
        Me.cmdDBUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDBUpdate.Location = New System.Drawing.Point(370, 386)
        Me.cmdDBUpdate.Name = "cmdDBUpdate"
        Me.cmdDBUpdate.Size = New System.Drawing.Size(161, 34)
        Me.cmdDBUpdate.TabIndex = 2
        Me.cmdDBUpdate.Text = "Datenbank aktualisieren"
        Me.cmdDBUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDBUpdate.UseVisualStyleBackColor = True
        '
        'cmdSaveProductAs
        '
        Me.cmdSaveProductAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveProductAs.Image = CType(resources.GetObject("cmdSaveProductAs.Image"), System.Drawing.Image)
        Me.cmdSaveProductAs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSaveProductAs.Location = New System.Drawing.Point(12, 386)
        Me.cmdSaveProductAs.Name = "cmdSaveProductAs"
        Me.cmdSaveProductAs.Size = New System.Drawing.Size(83, 26)
        Me.cmdSaveProductAs.TabIndex = 3
        Me.cmdSaveProductAs.Text = "Speichern"
        Me.cmdSaveProductAs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSaveProductAs.UseVisualStyleBackColor = True
        '
        'cmdLoadProductFrom
        '
        Me.cmdLoadProductFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdLoadProductFrom.Image = CType(resources.GetObject("cmdLoadProductFrom.Image"), System.Drawing.Image)
        Me.cmdLoadProductFrom.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdLoadProductFrom.Location = New System.Drawing.Point(101, 386)
        Me.cmdLoadProductFrom.Name = "cmdLoadProductFrom"
        Me.cmdLoadProductFrom.Size = New System.Drawing.Size(105, 26)
        Me.cmdLoadProductFrom.TabIndex = 3
        Me.cmdLoadProductFrom.Text = "Produkte öffnen"
        Me.cmdLoadProductFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdLoadProductFrom.UseVisualStyleBackColor = True
        '
        'FMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 432)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdSaveProductAs)
        Me.Controls.Add(Me.cmdLoadProductFrom)
        Me.Controls.Add(Me.cmdCheckForUpdates)
        Me.Controls.Add(Me.cmdAddProduct)
        Me.Controls.Add(Me.cmdDBUpdate)
        Me.Controls.Add(Me.dgProducts)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FMain"
        Me.Text = "Ingenieur Studio ALSAVEX - Online Produkt Aktualisierungen"
        CType(Me.dgProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuProductList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgProducts As System.Windows.Forms.DataGridView
    Friend WithEvents cmdAddProduct As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmnuProductList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditProduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteProduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colUpdate As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colProduct As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLocalPath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRemotePath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastUpdate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUpdateAviable As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdCheckForUpdates As System.Windows.Forms.Button
    Friend WithEvents cmdDBUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdSaveProductAs As System.Windows.Forms.Button
    Friend WithEvents cmdLoadProductFrom As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowChangeLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDuplicateProduct As System.Windows.Forms.ToolStripMenuItem

End Class
