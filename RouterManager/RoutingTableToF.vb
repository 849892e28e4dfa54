' Manages a set of routing definitions and the background router process for each one, shown in a
' tray-resident window. Settings files are loaded into a ListView whose items carry the settings
' object in Tag and a key in Name. The same key indexes _ActiveRouters, which holds the running
' process for each route. StartRouter and StopRouter are the only places that add to or remove
' from that dictionary, and the UI handlers read it through IsActiveRouter. Router_Exited reacts
' to a router process that ends on its own by clearing its entry and marking its row as an error.
Imports FileRouter.Lib

Public Class RoutingTableToF

    ''' <summary>
    ''' Maps a route key (the settings file name without extension, as stored in ListViewItem.Name)
    ''' to its running router process. A key being present is what counts as "running" everywhere in
    ''' this form.
    ''' </summary>
    Private _ActiveRouters As New Dictionary(Of String, Process)

    'フォームクロージングイベント
    Private Sub RoutingTableToF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Minimizing and hiding from the taskbar happen before the close reason is checked, so an
        ' ordinary close just tucks the window into the tray.
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False

        ' Only Task Manager, Windows shutdown and Application.Exit are allowed to really close the
        ' form. Every other reason, such as the title-bar close button, is cancelled.
        If e.CloseReason = CloseReason.TaskManagerClosing Or _
           e.CloseReason = CloseReason.WindowsShutDown Or _
           e.CloseReason = CloseReason.ApplicationExitCall Then
            Return
        End If

        e.Cancel = True
    End Sub

    'ロードイベント
    Private Sub RoutingTableToF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'ログ初期化
            RouterLog.Open("manager")

            ' Index 0 of CmbDest maps to RoutingProtoType.FileSystem in BtnCreateRouting_Click, so
            ' that protocol is preselected.
            Me.CmbDest.SelectedIndex = 0

            ' The list must be filled before the auto-start loop, because that loop reads each
            ' item's Tag and SubItems(5).
            LoadRoutingList()

            '自動開始
            For Each item As ListViewItem In Me.LvRoutingList.Items
                Dim Setting As ToCommonSetting
                ' Tag holds the object loaded by LoadRoutingList, and every route setting is
                ' treated as a ToCommonSetting.
                Setting = CType(item.Tag, ToCommonSetting)

                If Setting.AutoStart = True Then
                    Dim fpath As String
                    ' Column layout for every item: Text is the status, 1 is the protocol, 2 is
                    ' the name, 3 is the watch dir, 4 is the memo, 5 is the settings file path and
                    ' 6 is the last modify time.
                    fpath = item.SubItems(5).Text
                    ' A route that fails to start is marked as an error, and the other routes still start.
                    Try
                        StartRouter(item.Name, fpath, Setting.RouterPriority)
                        item.Text = "自動開始"
                        item.ImageIndex = 0
                    Catch ex As Exception
                        RouterLog.WriteException(ex)
                        item.Text = "エラー"
                        item.ImageIndex = 2
                        MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else
                    ' Routes that are not auto-started still need a status here, because
                    ' LoadRoutingList leaves item.Text empty.
                    item.Text = "停止"
                    item.ImageIndex = 1
                End If
            Next
        Catch ex As Exception
            ' An error from LoadRoutingList lands here, which ends loading and skips auto-start
            ' for all routes.
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ルーティングテーブルロード
    Private Sub LoadRoutingList()
        ' Clearing first makes this a full reload from disk rather than a merge.
        Me.LvRoutingList.Items.Clear()

        Dim DirPath As String
        DirPath = RouterEnviron.GetConfRouteToDirPath()

        Dim rtsPath As String
        Dim rData As Object
        Dim rts As ToCommonSetting
        ' Only *.trs files directly in the route config directory are read. If one of them fails
        ' to load or cast, the exception leaves the loop, and later files are not listed.
        For Each rtsPath In System.IO.Directory.GetFiles(DirPath, "*.trs", IO.SearchOption.TopDirectoryOnly)

            rData = ToBaseSetting.LoadFromBinaryFile(rtsPath)
            rts = CType(rData, ToCommonSetting)

            Dim item As New ListViewItem
            ' The uncast object is stored so that the edit and client handlers can later cast it
            ' to its protocol-specific type.
            item.Tag = rData
            ' The file name without extension becomes the route key. For example, route1.trs gives
            ' "route1", which is used for _ActiveRouters, RemoveByKey and the route's log file
            ' name.
            item.Name = System.IO.Path.GetFileNameWithoutExtension(rtsPath)
            item.SubItems.Add(rts.Proto.ToString())
            item.SubItems.Add(rts.Name)
            item.SubItems.Add(rts.WatchDir)
            item.SubItems.Add(rts.Memo)
            item.SubItems.Add(rts.SettingFile)
            item.SubItems.Add(rts.LastModifyTime)

            Me.LvRoutingList.Items.Add(item)
        Next
    End Sub

#Region "トレイメニュー操作"

    '終了確認処理
    Private Sub AppExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppExit.Click
        ' The user is asked to confirm only when at least one router is tracked as running. With
        ' none, exit proceeds at once.
        If Me._ActiveRouters.Count > 0 Then
            Dim result As DialogResult
            result = MessageBox.Show("動作中のルーターが存在します。終了してもよろしいですか？", "ファイルルーター終了確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        Try
            For Each p As Process In _ActiveRouters.Values
                p.Kill()
            Next
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally block runs whether or not killing succeeded, so the app always logs and
            ' exits once this point is reached.
            RouterLog.Write(RouterLogLevel.Info, "ファイルルーターを終了しました。")

            'シェル終了
            Me.NotifyIcon.Visible = False
            ' Application.Exit raises FormClosing with ApplicationExitCall, which the closing
            ' handler lets through.
            Application.Exit()
        End Try
    End Sub

    'バージョン表示
    Private Sub MenuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAbout.Click
        Dim about As New AboutBox

        ' Shown modally, so the tray menu waits until the dialog closes.
        about.ShowDialog()
    End Sub

    'ヘルプ表示
    Private Sub MenuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHelp.Click
        Dim verpage As String
        verpage = "http://www.valmedor.jp/filerouter/help.php"

        ' The help page address is opened through RouterEnviron.OpenDocument rather than a browser
        ' launched here.
        RouterEnviron.OpenDocument(verpage)
    End Sub

    'ルーティングテーブル表示
    Private Sub ShowRoutingList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowRoutingList.Click, NotifyIcon.DoubleClick
        ' Bound to both the menu item and a tray icon double-click. It undoes the minimize and
        ' taskbar hiding done in the FormClosing handler.
        Try

            Me.WindowState = Windows.Forms.FormWindowState.Normal
            Me.ShowInTaskbar = True
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "ルーティングテーブル操作"

    'マウスイベント
    Private Sub LvRoutingList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvRoutingList.MouseDown

        Try
            ' The context menu is shown only for a right click while at least one row is selected.
            If Me.LvRoutingList.SelectedItems.Count < 1 Then Exit Sub
            If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

            Me.ContextMenuStrip_RoutingList.Show(Cursor.Position)
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ルーティング追加
    Private Sub BtnCreateRouting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCreateRouting.Click
        Try
            Dim routingProto As RoutingProtoType

            ' The combo box item order must match this mapping. Any other index, including -1 when
            ' nothing is selected, does nothing.
            Select Case Me.CmbDest.SelectedIndex
                Case 0
                    routingProto = RoutingProtoType.FileSystem
                Case 1
                    routingProto = RoutingProtoType.FTP
                Case 2
                    routingProto = RoutingProtoType.WebDAV
                Case 3
                    routingProto = RoutingProtoType.MAIL
                Case 4
                    routingProto = RoutingProtoType.HTTP
                Case 5
                    routingProto = RoutingProtoType.USERFILE
                Case Else
                    Exit Sub
            End Select

            Dim routerSettings As New RouterSettingsToF(routingProto)

            Dim result As DialogResult
            result = routerSettings.ShowDialog()

            ' Any result other than Cancel is taken as accepted, and the new setting is read from
            ' the dialog's Tag.
            If result = Windows.Forms.DialogResult.Cancel Then Exit Sub

            Dim rts As ToCommonSetting
            rts = CType(routerSettings.Tag, ToCommonSetting)

            Dim item As New ListViewItem
            item.Tag = rts
            ' A newly created route always starts in the stopped state. It is not started even if
            ' its AutoStart is set.
            item.Text = "停止"
            item.ImageIndex = 1
            ' The key is derived the same way as in LoadRoutingList, so a reload produces the same
            ' key for this route.
            item.Name = System.IO.Path.GetFileNameWithoutExtension(rts.SettingFile)
            item.SubItems.Add(rts.Proto.ToString())
            item.SubItems.Add(rts.Name)
            item.SubItems.Add(rts.WatchDir)
            item.SubItems.Add(rts.Memo)
            item.SubItems.Add(rts.SettingFile)
            item.SubItems.Add(rts.LastModifyTime)

            LvRoutingList.Items.Add(item)
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ルーティング編集
    Private Sub LvRoutingList_Edit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LvRoutingList.DoubleClick, RoutingSetting.Click
        Try
            If Me.LvRoutingList.SelectedItems.Count < 1 Then Exit Sub

            Dim item As ListViewItem = Me.LvRoutingList.SelectedItems(0)
            Dim rts As ToCommonSetting = Nothing

            Dim proto As String
            ' The protocol is recovered from column 1, which holds Proto.ToString(). Each case
            ' compares against that same string form.
            proto = item.SubItems(1).Text

            Dim result As DialogResult
            Dim RouterSettings As RouterSettingsToF

            Select Case proto
                Case RoutingProtoType.FileSystem.ToString()
                    Dim Setting As ToFsSetting
                    ' The cast requires Tag to actually be the matching subclass. If it is not,
                    ' the cast throws and is reported by the outer Catch.
                    Setting = CType(item.Tag, ToFsSetting)
                    RouterSettings = New RouterSettingsToF(RoutingProtoType.FileSystem, Setting)
                    result = RouterSettings.ShowDialog()
                    rts = CType(RouterSettings.Tag, ToCommonSetting)
                Case RoutingProtoType.FTP.ToString()
                    Dim Setting As ToFtpSetting
                    Setting = CType(item.Tag, ToFtpSetting)
                    RouterSettings = New RouterSettingsToF(RoutingProtoType.FTP, Setting)
                    result = RouterSettings.ShowDialog()
                    rts = CType(RouterSettings.Tag, ToCommonSetting)
                Case RoutingProtoType.WebDAV.ToString()
                    Dim Setting As ToWebDavSetting
                    Setting = CType(item.Tag, ToWebDavSetting)
                    RouterSettings = New RouterSettingsToF(RoutingProtoType.WebDAV, Setting)
                    result = RouterSettings.ShowDialog()
                    rts = CType(RouterSettings.Tag, ToCommonSetting)
                Case RoutingProtoType.MAIL.ToString()
                    Dim Setting As ToMailSetting
                    Setting = CType(item.Tag, ToMailSetting)
                    RouterSettings = New RouterSettingsToF(RoutingProtoType.MAIL, Setting)
                    result = RouterSettings.ShowDialog()
                    rts = CType(RouterSettings.Tag, ToCommonSetting)
                Case RoutingProtoType.HTTP.ToString()
                    Dim Setting As ToHttpSetting
                    Setting = CType(item.Tag, ToHttpSetting)
                    RouterSettings = New RouterSettingsToF(RoutingProtoType.HTTP, Setting)
                    result = RouterSettings.ShowDialog()
                    rts = CType(RouterSettings.Tag, ToCommonSetting)
                Case RoutingProtoType.USERFILE.ToString()
                    Dim Setting As ToUserFileSetting
                    Setting = CType(item.Tag, ToUserFileSetting)
                    RouterSettings = New RouterSettingsToF(RoutingProtoType.USERFILE, Setting)
                    result = RouterSettings.ShowDialog()
                    rts = CType(RouterSettings.Tag, ToCommonSetting)
                Case Else
                    ' An unrecognized protocol string leaves without opening any dialog.
                    Exit Sub
            End Select

            If result = Windows.Forms.DialogResult.Cancel Then Exit Sub

            'データリスト反映
            item.SubItems(2).Text = rts.Name
            item.SubItems(3).Text = rts.WatchDir
            item.SubItems(4).Text = rts.Memo
            item.SubItems(5).Text = rts.SettingFile
            item.SubItems(6).Text = rts.LastModifyTime
            item.Tag = rts

            ' Restarting is offered only when the route is running. A stopped route keeps its new
            ' settings until it is next started.
            If IsActiveRouter(item.Name) Then
                result = MessageBox.Show("設定を反映させるためルーターを再起動しますか？", "再起動確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If result = Windows.Forms.DialogResult.Yes Then
                    'ルーター再起動
                    StopRouter(item.Name)
                    ' StopRouter must come first, because StartRouter returns without doing
                    ' anything if the key is still in _ActiveRouters.
                    StartRouter(item.Name, item.SubItems(5).Text, rts.RouterPriority)
                End If
            End If
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ルーター開始
    Private Sub RoutingStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutingStart.Click
        Try
            '単一選択中のみ処理する
            If Me.LvRoutingList.SelectedItems.Count < 1 Then Exit Sub

            'ルーター開始
            Dim item As ListViewItem = Me.LvRoutingList.SelectedItems(0)
            Dim Setting As ToCommonSetting
            Setting = CType(item.Tag, ToCommonSetting)
            ' If the route is already running, StartRouter returns without launching a second
            ' process, and the status and log lines below still run.
            StartRouter(item.Name, item.SubItems(5).Text, Setting.RouterPriority)
            item.Text = "開始"
            item.ImageIndex = 0

            'ログ
            RouterLog.Write(RouterLogLevel.Info, item.SubItems(2).Text + "を開始します。")
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ルーター停止
    Private Sub RoutingStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutingStop.Click
        Try
            If Me.LvRoutingList.SelectedItems.Count < 1 Then Exit Sub

            Dim item As ListViewItem = Me.LvRoutingList.SelectedItems(0)

            ' Stopping a route that is not running is a silent no-op, and its status text is left
            ' unchanged.
            If Me.IsActiveRouter(item.Name) = False Then Exit Sub

            'ルーター停止
            StopRouter(item.Name)
            item.Text = "停止"
            item.ImageIndex = 1

            'ログ
            RouterLog.Write(RouterLogLevel.Info, item.SubItems(2).Text + "を停止しました。")
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ルーター削除
    Private Sub RoutingDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutingDelete.Click
        Try
            '単一選択中のみ処理する
            If Me.LvRoutingList.SelectedItems.Count < 1 Then Exit Sub

            Dim item As ListViewItem = Me.LvRoutingList.SelectedItems(0)

            Dim result As DialogResult

            Dim fPath As String
            fPath = item.SubItems(5).Text

            Dim msg As String = "削除してよろしいですか？"
            ' The confirmation only changes its wording for a running route. Deleting goes ahead
            ' either way once the user answers Yes.
            If IsActiveRouter(item.Name) Then
                msg = "ルーターが起動中です。削除してよろしいですか？"
            End If

            result = MessageBox.Show(msg, "ルーター削除", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

            ' Any answer other than Yes cancels the deletion.
            If result <> Windows.Forms.DialogResult.Yes Then Exit Sub

            'ルーター削除
            DeleteRouter(item.Name, fPath)

            'ログ
            RouterLog.Write(RouterLogLevel.Info, item.SubItems(2).Text + "を削除しました。")

            'リストビュー更新
            LvRoutingList.Items.RemoveByKey(item.Name)
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ルーター終了イベントリスナー
    Private Sub Router_Exited(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' Because StartRouter sets SynchronizingObject, this handler runs on the UI thread and
            ' can update the ListView directly.
            Dim p As Process = CType(sender, Process)
            Dim rkey As String

            rkey = String.Empty
            For Each dic As KeyValuePair(Of String, Process) In Me._ActiveRouters
                ' The lookup compares process references, because the dictionary is keyed by route
                ' and not by process.
                If dic.Value Is p Then
                    ' StopRouter removes the entry from the dictionary being enumerated. The Exit
                    ' For right after it stops the loop before the changed collection is read
                    ' again.
                    StopRouter(dic.Key)
                    rkey = dic.Key
                    Exit For
                End If
            Next

            ' No match means the process was already removed by StopRouter, which happens on a
            ' deliberate stop, restart or delete. Those exits are therefore not reported as
            ' errors.
            If rkey = String.Empty Then Exit Sub

            For Each item As ListViewItem In Me.LvRoutingList.Items
                If item.Name = rkey Then
                    item.Text = "エラー"
                    item.ImageIndex = 2
                    ' Only a process that ended while still tracked reaches here, so its row is
                    ' marked as an error and the exit is logged.
                    RouterLog.Write(RouterLogLevel.Error, item.SubItems(2).Text + "が異常終了しました。")
                    Exit For
                End If
            Next
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'ルーター起動
    Private Sub StartRouter(ByVal key As String, ByVal fPath As String, ByVal prio As ProcessPriorityClass)
        ' Starting an already tracked key is ignored, so each route has at most one router process
        ' launched from this form.
        If Me._ActiveRouters.ContainsKey(key) = True Then Exit Sub

        Dim psi As New System.Diagnostics.ProcessStartInfo()

        psi.FileName = RouterEnviron.GetWatchRouterPath()
        ' The settings file path is wrapped in double quotes so that a path containing spaces
        ' reaches the router as one argument.
        psi.Arguments = """" + fPath + """"
        psi.UseShellExecute = False
        psi.ErrorDialog = True
        psi.ErrorDialogParentHandle = Me.Handle
        psi.WorkingDirectory = RouterEnviron.GetAppDir()
        psi.CreateNoWindow = True

        Dim p As Process
        p = System.Diagnostics.Process.Start(psi)

        ' Without EnableRaisingEvents the Exited event never fires, and an unexpected router exit
        ' would go unnoticed.
        p.EnableRaisingEvents = True
        p.SynchronizingObject = Me
        AddHandler p.Exited, AddressOf Router_Exited

        p.Refresh()
        ' Refresh is called before the priority is set. The route's RouterPriority is applied only
        ' after the process has started.
        p.PriorityClass = prio
        ' The key is recorded last, after the process has been started and configured.
        Me._ActiveRouters.Add(key, p)
    End Sub

    'ルーター停止
    Private Sub StopRouter(ByVal key As String)
        If Me._ActiveRouters.ContainsKey(key) = False Then Exit Sub

        Dim p As Process = Me._ActiveRouters.Item(key)
        ' The entry is removed before Kill. As a result, the Exited event caused by this kill
        ' finds no entry in Router_Exited and the route is not marked as an error.
        Me._ActiveRouters.Remove(key)

        Try
            p.Kill()
            ' The wait is capped at 10000 ms, or 10 seconds. Errors from Kill or the wait, such as
            ' a process that has already exited, are logged and not rethrown.
            p.WaitForExit(10000)
        Catch ex As Exception
            RouterLog.WriteException(ex)
        End Try
        ' Dispose runs after the Try block whether or not Kill succeeded, because the process has
        ' already been removed from the dictionary.
        p.Dispose()
    End Sub

    'ルーター削除
    Private Sub DeleteRouter(ByVal key As String, ByVal fPath As String)
        'ルーター停止
        StopRouter(key)

        '設定ファイル削除
        IO.File.Delete(fPath)
    End Sub

    'ルーター状態
    Private Function IsActiveRouter(ByVal key As String) As Boolean
        Return Me._ActiveRouters.ContainsKey(key)
    End Function

    'クライアント起動
    Private Sub ExecClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecClient.Click
        Try
            If Me.LvRoutingList.SelectedItems.Count < 1 Then Exit Sub

            Dim item As ListViewItem = Me.LvRoutingList.SelectedItems(0)
            Dim proto As String
            proto = item.SubItems(1).Text

            Dim setfPath As String
            setfPath = item.SubItems(5).Text

            Select Case proto
                Case RoutingProtoType.FileSystem.ToString()
                    Dim Setting As ToFsSetting
                    Dim result As Boolean
                    Setting = CType(item.Tag, ToFsSetting)
                    If Setting.EnableFsAuth Then
                        ' When file-system authentication is enabled, a connection to the target
                        ' directory using the stored credentials is attempted before Explorer
                        ' opens.
                        result = ToFsSetting.ConnectRemoteDir(Setting.TargetDir, Setting.FsAuthUserId, Setting.FsAuthPasswd)
                    End If
                    ' Explorer is given "/e," and the quoted target directory, so it opens the
                    ' route's destination folder.
                    System.Diagnostics.Process.Start("EXPLORER.EXE", "/e, """ + Setting.TargetDir + """")
                Case RoutingProtoType.HTTP.ToString()
                    'HTTPだけはルータープロセスが常駐しない
                    Dim Setting As ToHttpSetting
                    Setting = CType(item.Tag, ToHttpSetting)
                    Dim destUrl As String = Setting.UpUrl
                    ' A non-empty UrlForClient takes precedence over UpUrl as the address opened
                    ' for the user.
                    If Setting.UrlForClient <> "" Then
                        destUrl = Setting.UrlForClient
                    End If

                    RouterEnviron.OpenDocument(destUrl)
                Case RoutingProtoType.FTP.ToString()
                    ' FTP, WebDAV and MAIL routes each launch their own client program, passing it
                    ' the route's settings file path. Other protocols fall through the Select and
                    ' nothing is launched.
                    Me.StartClient(RouterEnviron.GetFtpClientPath(), setfPath)
                Case RoutingProtoType.WebDAV.ToString()
                    Me.StartClient(RouterEnviron.GetWebDavClientPath(), setfPath)
                Case RoutingProtoType.MAIL.ToString()
                    Me.StartClient(RouterEnviron.GetMailClientPath(), setfPath)
            End Select
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'クライアントスタート
    Private Sub StartClient(ByVal epath As String, ByVal param As String)
        ' Uses the same launch settings as StartRouter, but the client process is neither tracked
        ' nor watched for exit.
        Dim psi As New System.Diagnostics.ProcessStartInfo()
        psi.FileName = epath
        psi.Arguments = """" + param + """"
        psi.UseShellExecute = False
        psi.ErrorDialog = True
        psi.ErrorDialogParentHandle = Me.Handle
        psi.WorkingDirectory = RouterEnviron.GetAppDir()
        psi.CreateNoWindow = True

        System.Diagnostics.Process.Start(psi)
    End Sub

    'ルーティングログ参照
    Private Sub LogShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogShow.Click
        Try
            If Me.LvRoutingList.SelectedItems.Count < 1 Then Exit Sub

            Dim item As ListViewItem = Me.LvRoutingList.SelectedItems(0)

            Dim logPath As String

            logPath = RouterEnviron.GetLogsDir()
            ' The log file is named after the route key. For example, key "route1" gives
            ' route1.log in the logs directory.
            logPath = IO.Path.Combine(logPath, item.Name)
            logPath = logPath + ".log"

            Dim logF As New RouterLogF(item.SubItems(2).Text, logPath)
            ' Show is non-modal, so several log windows can be open at the same time.
            logF.Show()
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ルーティングのログをクリア
    Private Sub LogClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogClear.Click
        Try
            If Me.LvRoutingList.SelectedItems.Count < 1 Then Exit Sub

            Dim item As ListViewItem = Me.LvRoutingList.SelectedItems(0)

            ' A log cannot be cleared while its route is running. The user must stop the router
            ' first.
            If Me.IsActiveRouter(item.Name) Then
                MessageBox.Show("ルーターを停止してからクリアしてください", "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim logPath As String

            logPath = RouterEnviron.GetLogsDir()
            logPath = IO.Path.Combine(logPath, item.Name)
            logPath = logPath + ".log"

            ' This check is needed because FileMode.Truncate throws when the file does not exist.
            If IO.File.Exists(logPath) = False Then Exit Sub

            ' Opening the file with FileMode.Truncate sets its length to zero, which clears the
            ' log while keeping the file in place.
            Using outFile As New IO.FileStream(logPath, IO.FileMode.Truncate)
                outFile.Close()
            End Using
        Catch ex As Exception
            RouterLog.WriteException(ex)
            MessageBox.Show(ex.Message, "ファイルルーター例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
