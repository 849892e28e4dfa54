' A Windows Forms dialog that creates or edits one routing destination for the protocol passed in
' at construction. The one-argument constructor starts a blank entry with default combo
' selections. The two-argument constructor fills every control from an existing ToCommonSetting.
' InitTab then leaves only the chosen protocol's tab visible. On save, a new setting object of the
' matching subtype is built from the controls, written with SaveToBinaryFile, and returned through
' Tag with DialogResult OK. _RoutingProto picks the branch in every step, and _SettingFile decides
' whether save reuses a file path or creates a new one.
Imports FileRouter.Lib
Imports System.IO

Partial Public Class RouterSettingsToF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fixed at construction. Selects which tab InitTab keeps, which subtype fields the edit
    ''' constructor loads, and which subtype BtnSave_Click instantiates.
    ''' </summary>
    Private _RoutingProto As RoutingProtoType

    ''' <summary>
    ''' Stays empty for a new entry, which makes save generate a fresh GUID-named path. Holds the
    ''' loaded entry's path when editing.
    ''' </summary>
    Private _SettingFile As String = String.Empty

    ''' <summary>
    ''' Constructor for a new entry. InitTab must follow InitializeComponent because the tab pages
    ''' only exist after the designer code runs.
    ''' </summary>
    Public Sub New(ByVal proto As RoutingProtoType)

        InitializeComponent()
        _RoutingProto = proto
        InitTab()

        ' Every combo starts at index 0. Save calls SelectedItem.ToString on the encoding, hour
        ' and minute combos, and with no selection SelectedItem would be Nothing and those calls
        ' would throw.
        CmbHttpSslLevel.SelectedIndex = 0
        CmbMailSslLevel.SelectedIndex = 0
        CmbFtpsLevel.SelectedIndex = 0
        CmbHttpEnc.SelectedIndex = 0
        CmbFtpEnc.SelectedIndex = 0
        CmbDavSslLevel.SelectedIndex = 0
        CmbDavEncoding.SelectedIndex = 0
        CmbHour.SelectedIndex = 0
        CmbMin.SelectedIndex = 0
        ' Appends a marker to the window title so a new entry can be told apart from editing one.
        Me.Text = Me.Text & "(新規追加)"
    End Sub

    ''' <summary>
    ''' Constructor for editing. param must be the subtype that matches proto, because the
    ''' DirectCast in the protocol branch below throws InvalidCastException otherwise. Combos are
    ''' not preset to index 0 here; they take their values from param.
    ''' </summary>
    Public Sub New(ByVal proto As RoutingProtoType, ByVal param As ToCommonSetting)
        InitializeComponent()
        _RoutingProto = proto
        InitTab()

        ' Shows the entry's name in the title bar.
        Me.Text = Me.Text & "(" & param.Name & ")"

        TxtName.Text = param.Name
        TxtMemo.Text = param.Memo
        ChkAutoStart.Checked = param.AutoStart

        ' Keeping the path makes save overwrite the same file instead of creating a second one.
        _SettingFile = param.SettingFile
        TxtWatchDir.Text = param.WatchDir
        ChkEnableWatchSubDir.Checked = param.IsWatchSubDir

        ChkWatchCreateEvent.Checked = param.EnableCreateEvent
        ChkWatchChangeEvent.Checked = param.EnableChangeEvent
        ChkWatchDeleteEvent.Checked = param.EnableDeleteEvent
        ChkWatchRenameEvent.Checked = param.EnableRenameEvent

        ChkDeleteAndCreate.Checked = param.SplitDeleteAndCreate

        TxtFilter.Text = param.ExtFilter
        RdoWatchOnly.Checked = param.WatchExtOnly

        ' Only sets the box when the flag is true; a false value leaves the designer default.
        If param.IsLimitFileSize = True Then
            ChkIsLimit.Checked = True
        End If

        ' Exactly one radio button of the pair is checked, so save can read the upper/lower choice
        ' from RdoUpLimitSize alone.
        If param.IsUpLimit = True Then
            RdoUpLimitSize.Checked = True
        Else
            RdoLowLimitSize.Checked = True
        End If

        ' Save stores -1 when the box is blank, so an entry without a size gets shown here as
        ' "-1". Saving it again parses back to -1.
        TxtLimitSize.Text = param.LimitSize.ToString()
        If param.OnErrorStop = True Then
            RdoErrStop.Checked = True
        Else
            RdoErrContinue.Checked = True
        End If


        ' Trackbar positions map to priorities: 0 RealTime, 1 High, 2 AboveNormal, 3 Normal, 4
        ' BelowNormal, 5 Idle. Any other value shows as 3. Save uses the inverse table, so the two
        ' must change together.
        Select Case param.RouterPriority
            Case Diagnostics.ProcessPriorityClass.RealTime
                TkbProcessPriority.Value = 0
            Case Diagnostics.ProcessPriorityClass.High
                TkbProcessPriority.Value = 1
            Case Diagnostics.ProcessPriorityClass.AboveNormal
                TkbProcessPriority.Value = 2
            Case Diagnostics.ProcessPriorityClass.Normal
                TkbProcessPriority.Value = 3
            Case Diagnostics.ProcessPriorityClass.BelowNormal
                TkbProcessPriority.Value = 4
            Case Diagnostics.ProcessPriorityClass.Idle
                TkbProcessPriority.Value = 5
            Case Else
                TkbProcessPriority.Value = 3
        End Select

        EnableDirSync.Checked = param.EnableSync
        ChkMon.Checked = param.SyncMon
        ChkTue.Checked = param.SyncTue
        ChkWed.Checked = param.SyncWed
        ChkThu.Checked = param.SyncThu
        ChkFri.Checked = param.SyncFri
        ChkSat.Checked = param.SyncSat
        ChkSun.Checked = param.SyncSun
        ' Items are matched by their string form. For example, hour 9 looks for an item "9" and
        ' would not match "09".
        CmbHour.SelectedItem = param.SyncHour.ToString
        CmbMin.SelectedItem = param.SyncMin.ToString
        ChkExecInStopping.Checked = param.SyncExecInStopping


        ' Loads the protocol-specific fields from the subtype that matches _RoutingProto.
        Select Case _RoutingProto
            Case RoutingProtoType.WebDav
                Dim _setting As ToWebDavSetting = DirectCast(param, ToWebDavSetting)
                TxtDavUploadUrl.Text = _setting.UploadUrl
                TxtDavUserId.Text = _setting.UserId
                TxtDavPasswd.Text = _setting.Passwd
                ' SslLevel is stored as a combo index, so the order of the combo's items defines
                ' what each stored number means.
                CmbDavSslLevel.SelectedIndex = _setting.SslLevel
                ' Encoding is stored as the item's text, matching the SelectedItem.ToString
                ' written on save.
                CmbDavEncoding.SelectedItem = _setting.HostEncoding
            Case RoutingProtoType.FileSystem
                Dim _setting As ToFsSetting = DirectCast(param, ToFsSetting)
                TxtTargetDir.Text = _setting.TargetDir
                ChkEnableFsAuth.Checked = _setting.EnableFsAuth
                TxtFsUserId.Text = _setting.FsAuthUserId
                TxtFsPasswd.Text = _setting.FsAuthPasswd
            Case RoutingProtoType.Ftp
                Dim _setting As ToFtpSetting = DirectCast(param, ToFtpSetting)
                TxtFtpHostAddr.Text = _setting.ServerAddr
                TxtFtpDir.Text = _setting.DirPath
                TxtFtpPortNum.Text = _setting.PortNum.ToString
                TxtFtpUser.Text = _setting.UserId
                TxtFtpPasswd.Text = _setting.Passwd
                If _setting.IsPassive = True Then
                    RdoPassive.Checked = True
                Else
                    RdoActive.Checked = True
                End If

                If _setting.IsBinary = True Then
                    RdoBinary.Checked = True
                Else
                    RdoAscii.Checked = True
                End If
                If _setting.EnableSsl = True Then
                    RdoFtpUseSsl.Checked = True
                Else
                    RdoFtpNoSsl.Checked = True
                End If
                CmbFtpsLevel.SelectedIndex = _setting.SslLevel
                CmbFtpEnc.SelectedItem = _setting.HostEncoding
            Case RoutingProtoType.Http
                Dim _setting As ToHttpSetting = DirectCast(param, ToHttpSetting)
                TxtUploadUrl.Text = _setting.UpUrl
                CmbHttpEnc.SelectedItem = _setting.Encoding
                CmbHttpSslLevel.SelectedIndex = _setting.SslLevel
                TxtHttpAttrEventType.Text = _setting.AttrEventType
                TxtHttpAttrWatchDir.Text = _setting.AttrWatchDir
                TxtHttpAttrFullPath.Text = _setting.AttrFullPath
                TxtHttpAttrUploadFile.Text = _setting.AttrUploadFile
                TxtUrlForClient.Text = _setting.UrlForClient
            Case RoutingProtoType.Mail
                Dim _setting As ToMailSetting = DirectCast(param, ToMailSetting)
                TxtMailServer.Text = _setting.ServerAddr
                TxtSmtpPortNum.Text = _setting.PortNum.ToString
                TxtFrom.Text = _setting.FromAddr
                TxtTo.Text = _setting.ToAddr
                TxtCc.Text = _setting.CcAddr
                TxtBcc.Text = _setting.BccAddr
                ChkUseMailAuth.Checked = _setting.UseAuth
                TxtMailAuthId.Text = _setting.AuthId
                TxtMailAuthPasswd.Text = _setting.AuthPasswd
                ChkMailEnableSsl.Checked = _setting.EnableSsl
                CmbMailSslLevel.SelectedIndex = _setting.SslLevel
                TxtMailSubject.Text = _setting.Subject
                TxtMailBody.Text = _setting.Body
            Case RoutingProtoType.UserFile
                Dim _setting As ToUserFileSetting = DirectCast(param, ToUserFileSetting)
                TxtUserFile.Text = _setting.UserFilePath
                ChkSyncExecMode.Checked = _setting.SyncExecMode

        End Select

    End Sub

    ''' <summary>
    ''' Removes every protocol tab except the one for _RoutingProto. The removed pages' controls
    ''' remain on the form, so save can still read them. GrpSync is made visible for FileSystem,
    ''' WebDav, Ftp and Http; for Mail and UserFile it keeps its designer visibility.
    ''' </summary>
    Private Sub InitTab()
        Select Case _RoutingProto
            Case RoutingProtoType.FileSystem
                TabSetting.TabPages.Remove(Me.TabFtp)
                TabSetting.TabPages.Remove(Me.TabHttp)
                TabSetting.TabPages.Remove(Me.TabMail)
                TabSetting.TabPages.Remove(Me.TabDav)
                TabSetting.TabPages.Remove(TabUser)
                GrpSync.Visible = True
            Case RoutingProtoType.Mail
                TabSetting.TabPages.Remove(Me.TabFs)
                TabSetting.TabPages.Remove(Me.TabFtp)
                TabSetting.TabPages.Remove(Me.TabHttp)
                TabSetting.TabPages.Remove(Me.TabDav)
                TabSetting.TabPages.Remove(TabUser)
            Case RoutingProtoType.WebDav
                TabSetting.TabPages.Remove(Me.TabFs)
                TabSetting.TabPages.Remove(Me.TabFtp)
                TabSetting.TabPages.Remove(Me.TabHttp)
                TabSetting.TabPages.Remove(Me.TabMail)
                TabSetting.TabPages.Remove(TabUser)
                GrpSync.Visible = True
            Case RoutingProtoType.Ftp
                TabSetting.TabPages.Remove(Me.TabFs)
                TabSetting.TabPages.Remove(Me.TabHttp)
                TabSetting.TabPages.Remove(Me.TabMail)
                TabSetting.TabPages.Remove(Me.TabDav)
                TabSetting.TabPages.Remove(TabUser)
                GrpSync.Visible = True
            Case RoutingProtoType.Http
                TabSetting.TabPages.Remove(Me.TabFs)
                TabSetting.TabPages.Remove(Me.TabFtp)
                TabSetting.TabPages.Remove(Me.TabMail)
                TabSetting.TabPages.Remove(Me.TabDav)
                TabSetting.TabPages.Remove(TabUser)
                GrpSync.Visible = True
            Case RoutingProtoType.UserFile
                TabSetting.TabPages.Remove(Me.TabFs)
                TabSetting.TabPages.Remove(Me.TabHttp)
                TabSetting.TabPages.Remove(Me.TabFtp)
                TabSetting.TabPages.Remove(Me.TabMail)
                TabSetting.TabPages.Remove(Me.TabDav)
        End Select
    End Sub

    ''' <summary>
    ''' Builds a brand-new setting object rather than mutating the one passed in. Each validation
    ''' failure shows a message and returns before SaveToBinaryFile, so nothing is written and the
    ''' dialog stays open for correction.
    ''' </summary>
    Private Sub BtnSave_Click(sender As System.Object, e As System.EventArgs) Handles BtnSave.Click

        ' Assigned only inside the matching Case below. The subtype must exist before the common
        ' fields are set further down.
        Dim Setting As ToCommonSetting = Nothing

        Select Case _RoutingProto
            Case RoutingProtoType.WebDav
                Setting = New ToWebDavSetting()
                Dim _setting As ToWebDavSetting = DirectCast(Setting, ToWebDavSetting)
                _setting.UploadUrl = TxtDavUploadUrl.Text
                _setting.UserId = TxtDavUserId.Text
                _setting.Passwd = TxtDavPasswd.Text
                _setting.SslLevel = CmbDavSslLevel.SelectedIndex
                _setting.HostEncoding = CmbDavEncoding.SelectedItem.ToString()
            Case RoutingProtoType.FileSystem
                Setting = New ToFsSetting()
                Dim _setting As ToFsSetting = DirectCast(Setting, ToFsSetting)
                ' File-system fields are trimmed, unlike the other protocols' text fields, which
                ' are stored as typed.
                _setting.TargetDir = TxtTargetDir.Text.Trim()
                _setting.EnableFsAuth = ChkEnableFsAuth.Checked
                _setting.FsAuthUserId = TxtFsUserId.Text.Trim()
                _setting.FsAuthPasswd = TxtFsPasswd.Text.Trim()
            Case RoutingProtoType.Ftp
                Dim _prt As Integer
                ' The port is parsed before the object is created, so text such as "21a" aborts
                ' the save with an error message.
                If Integer.TryParse(TxtFtpPortNum.Text, _prt) = False Then
                    MessageBox.Show("ポート番号が不正です。", "設定エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If

                Setting = New ToFtpSetting()
                Dim _setting As ToFtpSetting = DirectCast(Setting, ToFtpSetting)
                _setting.ServerAddr = TxtFtpHostAddr.Text
                _setting.DirPath = TxtFtpDir.Text
                _setting.PortNum = _prt
                _setting.UserId = TxtFtpUser.Text
                _setting.Passwd = TxtFtpPasswd.Text
                _setting.IsPassive = RdoPassive.Checked
                _setting.IsBinary = RdoBinary.Checked
                _setting.EnableSsl = RdoFtpUseSsl.Checked
                _setting.SslLevel = CmbFtpsLevel.SelectedIndex
                _setting.HostEncoding = CmbFtpEnc.SelectedItem.ToString()
            Case RoutingProtoType.Http
                Setting = New ToHttpSetting()
                Dim _setting As ToHttpSetting = DirectCast(Setting, ToHttpSetting)
                _setting.UpUrl = TxtUploadUrl.Text
                _setting.Encoding = CmbHttpEnc.SelectedItem.ToString()
                _setting.SslLevel = CmbHttpSslLevel.SelectedIndex
                _setting.AttrEventType = TxtHttpAttrEventType.Text
                _setting.AttrWatchDir = TxtHttpAttrWatchDir.Text
                _setting.AttrFullPath = TxtHttpAttrFullPath.Text
                _setting.AttrUploadFile = TxtHttpAttrUploadFile.Text
                _setting.UrlForClient = TxtUrlForClient.Text

            Case RoutingProtoType.Mail
                Dim _prt As Integer
                ' Same port check as the FTP branch, applied to the SMTP port box.
                If Integer.TryParse(TxtSmtpPortNum.Text, _prt) = False Then
                    MessageBox.Show("ポート番号が不正です。", "設定エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
                Setting = New ToMailSetting()
                Dim _setting As ToMailSetting = DirectCast(Setting, ToMailSetting)
                _setting.ServerAddr = TxtMailServer.Text
                _setting.PortNum = _prt
                _setting.FromAddr = TxtFrom.Text
                _setting.ToAddr = TxtTo.Text
                _setting.CcAddr = TxtCc.Text
                _setting.BccAddr = TxtBcc.Text
                _setting.UseAuth = ChkUseMailAuth.Checked
                _setting.AuthId = TxtMailAuthId.Text
                _setting.AuthPasswd = TxtMailAuthPasswd.Text
                _setting.EnableSsl = ChkMailEnableSsl.Checked
                _setting.SslLevel = CmbMailSslLevel.SelectedIndex
                _setting.Subject = TxtMailSubject.Text
                _setting.Body = TxtMailBody.Text

            Case RoutingProtoType.UserFile
                Setting = New ToUserFileSetting()
                Dim _setting As ToUserFileSetting = DirectCast(Setting, ToUserFileSetting)
                _setting.UserFilePath = TxtUserFile.Text
                _setting.SyncExecMode = ChkSyncExecMode.Checked

        End Select

        ' Common fields go onto whichever subtype was created above, through the base type.
        Setting.Name = TxtName.Text
        Setting.Memo = TxtMemo.Text
        Setting.AutoStart = ChkAutoStart.Checked

        ' An edited entry keeps its original path, so saving overwrites its file.
        If _SettingFile = String.Empty Then
            Dim _path As String = RouterEnviron.GetConfRouteToDirPath()
            ' A new entry gets a path such as <conf dir>\<new guid>.trs. The path is not stored in
            ' _SettingFile, so a save aborted later regenerates it on the next attempt, and no
            ' stray file results.
            Setting.SettingFile = System.IO.Path.Combine(_path, System.Guid.NewGuid().ToString() & ".trs")
        Else
            Setting.SettingFile = _SettingFile
        End If

        Setting.WatchDir = TxtWatchDir.Text
        Setting.IsWatchSubDir = ChkEnableWatchSubDir.Checked

        Setting.EnableCreateEvent = ChkWatchCreateEvent.Checked
        Setting.EnableChangeEvent = ChkWatchChangeEvent.Checked
        Setting.EnableDeleteEvent = ChkWatchDeleteEvent.Checked
        Setting.EnableRenameEvent = ChkWatchRenameEvent.Checked

        Setting.SplitDeleteAndCreate = ChkDeleteAndCreate.Checked

        Setting.ExtFilter = TxtFilter.Text.Trim()
        Setting.WatchExtOnly = RdoWatchOnly.Checked

        Setting.IsLimitFileSize = ChkIsLimit.Checked
        ' IsUpLimit is true only when the upper-limit radio is checked; otherwise it means a lower
        ' limit.
        If RdoUpLimitSize.Checked = True Then
            Setting.IsUpLimit = True
        Else
            Setting.IsUpLimit = False
        End If

        ' A blank box becomes -1. "1024" becomes 1024. Text such as "1k" fails TryParse and aborts
        ' before anything is written.
        Dim _limit As Long = -1
        If TxtLimitSize.Text.Trim() = "" Then
            Setting.LimitSize = -1
        Else
            If Long.TryParse(TxtLimitSize.Text, _limit) = False Then
                MessageBox.Show("転送条件：ファイルサイズの指定に誤りがあります。", "設定エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            Setting.LimitSize = _limit
        End If

        Setting.OnErrorStop = RdoErrStop.Checked
        ' Inverse of the constructor's priority table. Out-of-range trackbar values fall back to
        ' Normal.
        Select Case TkbProcessPriority.Value
            Case 0
                Setting.RouterPriority = Diagnostics.ProcessPriorityClass.RealTime
            Case 1
                Setting.RouterPriority = Diagnostics.ProcessPriorityClass.High
            Case 2
                Setting.RouterPriority = Diagnostics.ProcessPriorityClass.AboveNormal
            Case 3
                Setting.RouterPriority = Diagnostics.ProcessPriorityClass.Normal
            Case 4
                Setting.RouterPriority = Diagnostics.ProcessPriorityClass.BelowNormal
            Case 5
                Setting.RouterPriority = Diagnostics.ProcessPriorityClass.Idle
            Case Else
                Setting.RouterPriority = Diagnostics.ProcessPriorityClass.Normal

        End Select

        Setting.EnableSync = EnableDirSync.Checked
        Setting.SyncMon = ChkMon.Checked
        Setting.SyncTue = ChkTue.Checked
        Setting.SyncWed = ChkWed.Checked
        Setting.SyncThu = ChkThu.Checked
        Setting.SyncFri = ChkFri.Checked
        Setting.SyncSat = ChkSat.Checked
        Setting.SyncSun = ChkSun.Checked
        ' Hour and minute are parsed from the selected item's text, which the constructors
        ' guarantee is set.
        Setting.SyncHour = Integer.Parse(CmbHour.SelectedItem.ToString)
        Setting.SyncMin = Integer.Parse(CmbMin.SelectedItem.ToString)
        Setting.SyncExecInStopping = ChkExecInStopping.Checked

        ' Writes to Setting.SettingFile. This is the only persistence step, and it runs after all
        ' validation has passed.
        Setting.SaveToBinaryFile()

        ' The caller reads Tag for the saved object and checks DialogResult for OK.
        Me.Dispose()
        Me.Tag = Setting
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Nothing is written, and Tag is left unset, so the caller can tell a cancel apart from a
    ''' save.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancel.Click
        Me.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The text box changes only when the user confirms a folder; cancelling keeps the previous
    ''' value.
    ''' </summary>
    Private Sub BtnRefWatchDir_Click(sender As System.Object, e As System.EventArgs) Handles BtnRefWatchDir.Click
        Dim _folderDlg As New System.Windows.Forms.FolderBrowserDialog()
        _folderDlg.Description = "監視ディレクトリの設定"
        _folderDlg.RootFolder = System.Environment.SpecialFolder.Desktop
        If _folderDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TxtWatchDir.Text = _folderDlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Same browsing pattern as the watch directory, filling the file-system destination instead.
    ''' </summary>
    Private Sub BtnRefDstDir_Click(sender As System.Object, e As System.EventArgs) Handles BtnRefDstDir.Click
        Dim _folderDlg As New System.Windows.Forms.FolderBrowserDialog()
        _folderDlg.Description = "転送先ディレクトリの設定"
        _folderDlg.RootFolder = System.Environment.SpecialFolder.Desktop
        If _folderDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TxtTargetDir.Text = _folderDlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Tests the destination with the current, untrimmed text box values, whereas save stores
    ''' trimmed ones. Only a true/false result is shown.
    ''' </summary>
    Private Sub BtnFsConfirmConnect_Click(sender As System.Object, e As System.EventArgs) Handles BtnFsConfirmConnect.Click
        Dim _ret As Boolean
        _ret = ToFsSetting.ConnectRemoteDir(TxtTargetDir.Text, TxtFsUserId.Text, TxtFsPasswd.Text)
        If _ret = True Then
            MessageBox.Show("正常に接続されました。")
        Else
            MessageBox.Show("接続に失敗しました。")
        End If
    End Sub

    ''' <summary>
    ''' Picks the program to launch. The filter offers exe, bat and all files. RestoreDirectory puts
    ''' the process's current directory back after the dialog closes.
    ''' </summary>
    Private Sub BtnCreateFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnCreateFile.Click
        Dim _ofd As New OpenFileDialog()
        _ofd.Filter = "exeファイル(*.exe)|*.exe|batファイル(*.bat)|*.bat|すべてのファイル(*.*)|*.*"
        _ofd.Title = "起動ファイルの選択"
        _ofd.RestoreDirectory = True
        If (_ofd.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            TxtUserFile.Text = _ofd.FileName
        End If
    End Sub
End Class
