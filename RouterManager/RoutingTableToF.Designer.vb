<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoutingTableToF
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RoutingTableToF))
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip_Main = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowRoutingList = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.AppExit = New System.Windows.Forms.ToolStripMenuItem
        Me.CmbDest = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BtnCreateRouting = New System.Windows.Forms.Button
        Me.LvRoutingList = New System.Windows.Forms.ListView
        Me.ColStatus = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColProto = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColName = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColWatchDir = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColMemo = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColFilePath = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColModDate = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.StatusImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip_RoutingList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RoutingStart = New System.Windows.Forms.ToolStripMenuItem
        Me.RoutingStop = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.RoutingSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.ExecClient = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.RoutingDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.LogMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.LogShow = New System.Windows.Forms.ToolStripMenuItem
        Me.LogClear = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ContextMenuStrip_Main.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip_RoutingList.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon
        '
        Me.NotifyIcon.ContextMenuStrip = Me.ContextMenuStrip_Main
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "File Router"
        Me.NotifyIcon.Visible = True
        '
        'ContextMenuStrip_Main
        '
        Me.ContextMenuStrip_Main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowRoutingList, Me.ShowSettings, Me.ToolStripSeparator1, Me.AppExit})
        Me.ContextMenuStrip_Main.Name = "ContextMenuStrip_Main"
        Me.ContextMenuStrip_Main.Size = New System.Drawing.Size(180, 76)
        '
        'ShowRoutingList
        '
        Me.ShowRoutingList.Image = CType(resources.GetObject("ShowRoutingList.Image"), System.Drawing.Image)
        Me.ShowRoutingList.Name = "ShowRoutingList"
        Me.ShowRoutingList.Size = New System.Drawing.Size(179, 22)
        Me.ShowRoutingList.Text = "ルーティングテーブル"
        '
        'ShowSettings
        '
        Me.ShowSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuAbout, Me.MenuHelp})
        Me.ShowSettings.Name = "ShowSettings"
        Me.ShowSettings.Size = New System.Drawing.Size(179, 22)
        Me.ShowSettings.Text = "ファイルルーターについて"
        '
        'MenuAbout
        '
        Me.MenuAbout.Name = "MenuAbout"
        Me.MenuAbout.Size = New System.Drawing.Size(115, 22)
        Me.MenuAbout.Text = "バージョン"
        '
        'MenuHelp
        '
        Me.MenuHelp.Image = CType(resources.GetObject("MenuHelp.Image"), System.Drawing.Image)
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(115, 22)
        Me.MenuHelp.Text = "ヘルプ"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(176, 6)
        '
        'AppExit
        '
        Me.AppExit.Name = "AppExit"
        Me.AppExit.Size = New System.Drawing.Size(179, 22)
        Me.AppExit.Text = "終了"
        '
        'CmbDest
        '
        Me.CmbDest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDest.FormattingEnabled = True
        Me.CmbDest.Items.AddRange(New Object() {"ファイルシステム", "FTP", "WebDAV", "eメール", "HTTP", "ユーザー拡張"})
        Me.CmbDest.Location = New System.Drawing.Point(11, 20)
        Me.CmbDest.Name = "CmbDest"
        Me.CmbDest.Size = New System.Drawing.Size(191, 20)
        Me.CmbDest.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnCreateRouting)
        Me.GroupBox1.Controls.Add(Me.CmbDest)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(600, 47)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ルーティングテーブルに追加"
        '
        'BtnCreateRouting
        '
        Me.BtnCreateRouting.Location = New System.Drawing.Point(215, 18)
        Me.BtnCreateRouting.Name = "BtnCreateRouting"
        Me.BtnCreateRouting.Size = New System.Drawing.Size(101, 23)
        Me.BtnCreateRouting.TabIndex = 2
        Me.BtnCreateRouting.Text = "作成"
        Me.BtnCreateRouting.UseVisualStyleBackColor = True
        '
        'LvRoutingList
        '
        Me.LvRoutingList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColStatus, Me.ColProto, Me.ColName, Me.ColWatchDir, Me.ColMemo, Me.ColFilePath, Me.ColModDate})
        Me.LvRoutingList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvRoutingList.FullRowSelect = True
        Me.LvRoutingList.Location = New System.Drawing.Point(0, 0)
        Me.LvRoutingList.MultiSelect = False
        Me.LvRoutingList.Name = "LvRoutingList"
        Me.LvRoutingList.Size = New System.Drawing.Size(646, 252)
        Me.LvRoutingList.SmallImageList = Me.StatusImageList
        Me.LvRoutingList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LvRoutingList.TabIndex = 3
        Me.LvRoutingList.UseCompatibleStateImageBehavior = False
        Me.LvRoutingList.View = System.Windows.Forms.View.Details
        '
        'ColStatus
        '
        Me.ColStatus.Text = "状態"
        '
        'ColProto
        '
        Me.ColProto.Text = "転送プロトコル"
        Me.ColProto.Width = 90
        '
        'ColName
        '
        Me.ColName.Text = "名前"
        Me.ColName.Width = 120
        '
        'ColWatchDir
        '
        Me.ColWatchDir.Text = "監視ディレクトリ"
        Me.ColWatchDir.Width = 216
        '
        'ColMemo
        '
        Me.ColMemo.Text = "メモ"
        Me.ColMemo.Width = 253
        '
        'ColFilePath
        '
        Me.ColFilePath.Text = "設定ファイルパス"
        '
        'ColModDate
        '
        Me.ColModDate.Text = "更新日"
        '
        'StatusImageList
        '
        Me.StatusImageList.ImageStream = CType(resources.GetObject("StatusImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.StatusImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.StatusImageList.Images.SetKeyName(0, "start.png")
        Me.StatusImageList.Images.SetKeyName(1, "stop.png")
        Me.StatusImageList.Images.SetKeyName(2, "error.png")
        '
        'ContextMenuStrip_RoutingList
        '
        Me.ContextMenuStrip_RoutingList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RoutingStart, Me.RoutingStop, Me.ToolStripSeparator2, Me.RoutingSetting, Me.ExecClient, Me.ToolStripSeparator3, Me.RoutingDelete, Me.ToolStripSeparator4, Me.LogMenu})
        Me.ContextMenuStrip_RoutingList.Name = "ContextMenuStrip_RoutingList"
        Me.ContextMenuStrip_RoutingList.Size = New System.Drawing.Size(174, 154)
        '
        'RoutingStart
        '
        Me.RoutingStart.Image = CType(resources.GetObject("RoutingStart.Image"), System.Drawing.Image)
        Me.RoutingStart.Name = "RoutingStart"
        Me.RoutingStart.Size = New System.Drawing.Size(173, 22)
        Me.RoutingStart.Text = "開始"
        '
        'RoutingStop
        '
        Me.RoutingStop.Image = CType(resources.GetObject("RoutingStop.Image"), System.Drawing.Image)
        Me.RoutingStop.Name = "RoutingStop"
        Me.RoutingStop.Size = New System.Drawing.Size(173, 22)
        Me.RoutingStop.Text = "停止"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(170, 6)
        '
        'RoutingSetting
        '
        Me.RoutingSetting.Image = CType(resources.GetObject("RoutingSetting.Image"), System.Drawing.Image)
        Me.RoutingSetting.Name = "RoutingSetting"
        Me.RoutingSetting.Size = New System.Drawing.Size(173, 22)
        Me.RoutingSetting.Text = "設定"
        '
        'ExecClient
        '
        Me.ExecClient.Image = CType(resources.GetObject("ExecClient.Image"), System.Drawing.Image)
        Me.ExecClient.Name = "ExecClient"
        Me.ExecClient.Size = New System.Drawing.Size(173, 22)
        Me.ExecClient.Text = "クライアントを起動する"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(170, 6)
        '
        'RoutingDelete
        '
        Me.RoutingDelete.Image = CType(resources.GetObject("RoutingDelete.Image"), System.Drawing.Image)
        Me.RoutingDelete.Name = "RoutingDelete"
        Me.RoutingDelete.Size = New System.Drawing.Size(173, 22)
        Me.RoutingDelete.Text = "削除"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(170, 6)
        '
        'LogMenu
        '
        Me.LogMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogShow, Me.LogClear})
        Me.LogMenu.Image = CType(resources.GetObject("LogMenu.Image"), System.Drawing.Image)
        Me.LogMenu.Name = "LogMenu"
        Me.LogMenu.Size = New System.Drawing.Size(173, 22)
        Me.LogMenu.Text = "ログ"
        '
        'LogShow
        '
        Me.LogShow.Image = CType(resources.GetObject("LogShow.Image"), System.Drawing.Image)
        Me.LogShow.Name = "LogShow"
        Me.LogShow.Size = New System.Drawing.Size(94, 22)
        Me.LogShow.Text = "参照"
        '
        'LogClear
        '
        Me.LogClear.Image = CType(resources.GetObject("LogClear.Image"), System.Drawing.Image)
        Me.LogClear.Name = "LogClear"
        Me.LogClear.Size = New System.Drawing.Size(94, 22)
        Me.LogClear.Text = "クリア"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(646, 73)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LvRoutingList)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 73)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(646, 252)
        Me.Panel2.TabIndex = 5
        '
        'RoutingTableToF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 325)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "RoutingTableToF"
        Me.ShowInTaskbar = False
        Me.Text = "ルーティングテーブル"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ContextMenuStrip_Main.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ContextMenuStrip_RoutingList.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip_Main As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowRoutingList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AppExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmbDest As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnCreateRouting As System.Windows.Forms.Button
    Friend WithEvents LvRoutingList As System.Windows.Forms.ListView
    Friend WithEvents ColProto As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColMemo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColFilePath As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColModDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColWatchDir As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip_RoutingList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RoutingStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RoutingStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RoutingSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RoutingDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LogMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusImageList As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ExecClient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
End Class
