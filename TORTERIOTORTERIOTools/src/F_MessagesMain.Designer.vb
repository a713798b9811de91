<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_MessagesMain
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_MessagesMain))
    Me.STB_Main = New System.Windows.Forms.StatusBar
    Me.STB_Main_AppName = New System.Windows.Forms.StatusBarPanel
    Me.STB_Main_AppVer = New System.Windows.Forms.StatusBarPanel
    Me.STB_Main_Message = New System.Windows.Forms.StatusBarPanel
    Me.STB_Main_AppCopyright = New System.Windows.Forms.StatusBarPanel
    Me.Splitter1 = New System.Windows.Forms.Splitter
    Me.TXT_MessageItem = New System.Windows.Forms.TextBox
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.TSMain = New System.Windows.Forms.ToolStrip
    Me.CMD_ShowAll = New System.Windows.Forms.ToolStripButton
    Me.CMD_Export = New System.Windows.Forms.ToolStripButton
    Me.LST_Messages = New System.Windows.Forms.ListView
    Me.ID = New System.Windows.Forms.ColumnHeader
    Me.DateTime = New System.Windows.Forms.ColumnHeader
    Me.MessageText = New System.Windows.Forms.ColumnHeader
    CType(Me.STB_Main_AppName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.STB_Main_AppVer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.STB_Main_Message, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.STB_Main_AppCopyright, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    Me.TSMain.SuspendLayout()
    Me.SuspendLayout()
    '
    'STB_Main
    '
    Me.STB_Main.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.STB_Main.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.STB_Main.Location = New System.Drawing.Point(0, 410)
    Me.STB_Main.Margin = New System.Windows.Forms.Padding(1)
    Me.STB_Main.Name = "STB_Main"
    Me.STB_Main.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.STB_Main_AppName, Me.STB_Main_AppVer, Me.STB_Main_Message, Me.STB_Main_AppCopyright})
    Me.STB_Main.ShowPanels = True
    Me.STB_Main.Size = New System.Drawing.Size(710, 16)
    Me.STB_Main.TabIndex = 2
    '
    'STB_Main_AppName
    '
    Me.STB_Main_AppName.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.STB_Main_AppName.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.STB_Main_AppName.Name = "STB_Main_AppName"
    Me.STB_Main_AppName.Width = 10
    '
    'STB_Main_AppVer
    '
    Me.STB_Main_AppVer.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.STB_Main_AppVer.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.STB_Main_AppVer.Name = "STB_Main_AppVer"
    Me.STB_Main_AppVer.Width = 10
    '
    'STB_Main_Message
    '
    Me.STB_Main_Message.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
    Me.STB_Main_Message.Name = "STB_Main_Message"
    Me.STB_Main_Message.Width = 664
    '
    'STB_Main_AppCopyright
    '
    Me.STB_Main_AppCopyright.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.STB_Main_AppCopyright.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.STB_Main_AppCopyright.Name = "STB_Main_AppCopyright"
    Me.STB_Main_AppCopyright.Width = 10
    '
    'Splitter1
    '
    Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
    Me.Splitter1.Location = New System.Drawing.Point(0, 219)
    Me.Splitter1.Name = "Splitter1"
    Me.Splitter1.Size = New System.Drawing.Size(710, 4)
    Me.Splitter1.TabIndex = 4
    Me.Splitter1.TabStop = False
    '
    'TXT_MessageItem
    '
    Me.TXT_MessageItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_MessageItem.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TXT_MessageItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TXT_MessageItem.Location = New System.Drawing.Point(0, 223)
    Me.TXT_MessageItem.Multiline = True
    Me.TXT_MessageItem.Name = "TXT_MessageItem"
    Me.TXT_MessageItem.ScrollBars = System.Windows.Forms.ScrollBars.Both
    Me.TXT_MessageItem.Size = New System.Drawing.Size(710, 163)
    Me.TXT_MessageItem.TabIndex = 5
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.TSMain)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(0, 386)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(710, 24)
    Me.Panel1.TabIndex = 6
    '
    'TSMain
    '
    Me.TSMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TSMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMD_ShowAll, Me.CMD_Export})
    Me.TSMain.Location = New System.Drawing.Point(0, 0)
    Me.TSMain.Name = "TSMain"
    Me.TSMain.Size = New System.Drawing.Size(710, 24)
    Me.TSMain.TabIndex = 0
    '
    'CMD_ShowAll
    '
    Me.CMD_ShowAll.AutoSize = False
    Me.CMD_ShowAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.CMD_ShowAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_ShowAll.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.CMD_ShowAll.Name = "CMD_ShowAll"
    Me.CMD_ShowAll.Size = New System.Drawing.Size(60, 22)
    Me.CMD_ShowAll.Text = "Show All"
    Me.CMD_ShowAll.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
    Me.CMD_ShowAll.ToolTipText = "List all Messages"
    '
    'CMD_Export
    '
    Me.CMD_Export.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.CMD_Export.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_Export.Image = CType(resources.GetObject("CMD_Export.Image"), System.Drawing.Image)
    Me.CMD_Export.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.CMD_Export.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.CMD_Export.Name = "CMD_Export"
    Me.CMD_Export.Size = New System.Drawing.Size(93, 21)
    Me.CMD_Export.Text = "Export Messages"
    Me.CMD_Export.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
    '
    'LST_Messages
    '
    Me.LST_Messages.Activation = System.Windows.Forms.ItemActivation.OneClick
    Me.LST_Messages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.LST_Messages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ID, Me.DateTime, Me.MessageText})
    Me.LST_Messages.Dock = System.Windows.Forms.DockStyle.Top
    Me.LST_Messages.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LST_Messages.FullRowSelect = True
    Me.LST_Messages.GridLines = True
    Me.LST_Messages.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
    Me.LST_Messages.HideSelection = False
    Me.LST_Messages.Location = New System.Drawing.Point(0, 0)
    Me.LST_Messages.MultiSelect = False
    Me.LST_Messages.Name = "LST_Messages"
    Me.LST_Messages.Size = New System.Drawing.Size(710, 219)
    Me.LST_Messages.TabIndex = 0
    Me.LST_Messages.UseCompatibleStateImageBehavior = False
    Me.LST_Messages.View = System.Windows.Forms.View.Details
    '
    'ID
    '
    Me.ID.Text = "ID"
    Me.ID.Width = 40
    '
    'DateTime
    '
    Me.DateTime.Text = "Date/Time"
    Me.DateTime.Width = 120
    '
    'MessageText
    '
    Me.MessageText.Text = "MessageText"
    Me.MessageText.Width = 300
    '
    'F_MessagesMain
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(710, 426)
    Me.Controls.Add(Me.TXT_MessageItem)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.Splitter1)
    Me.Controls.Add(Me.STB_Main)
    Me.Controls.Add(Me.LST_Messages)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Name = "F_MessagesMain"
    Me.Text = "TORTERIO Messaging"
    CType(Me.STB_Main_AppName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.STB_Main_AppVer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.STB_Main_Message, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.STB_Main_AppCopyright, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.TSMain.ResumeLayout(False)
    Me.TSMain.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents STB_Main As System.Windows.Forms.StatusBar
  Friend WithEvents STB_Main_AppName As System.Windows.Forms.StatusBarPanel
  Friend WithEvents STB_Main_AppVer As System.Windows.Forms.StatusBarPanel
  Friend WithEvents STB_Main_Message As System.Windows.Forms.StatusBarPanel
  Friend WithEvents STB_Main_AppCopyright As System.Windows.Forms.StatusBarPanel
  Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
  Friend WithEvents TXT_MessageItem As System.Windows.Forms.TextBox
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents LST_Messages As System.Windows.Forms.ListView
  Friend WithEvents DateTime As System.Windows.Forms.ColumnHeader
  Friend WithEvents MessageText As System.Windows.Forms.ColumnHeader
  Friend WithEvents ID As System.Windows.Forms.ColumnHeader
  Friend WithEvents TSMain As System.Windows.Forms.ToolStrip
  Friend WithEvents CMD_ShowAll As System.Windows.Forms.ToolStripButton
  Friend WithEvents CMD_Export As System.Windows.Forms.ToolStripButton

End Class
