<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RouterSettingsToF
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally order matters: the components this form owns are released first, and the
        ' base form is torn down last whatever happens before it.
        Try
            ' The components are touched only on an explicit Dispose, when disposing is True. A
            ' False value means the call came from the finalizer, where other managed objects may
            ' already be finalized and must be left alone. The field stays Nothing when the form
            ' owns no container-held components, so the null check is needed.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base Form still frees its window handle and child
            ' controls even if components.Dispose throws. Moving it into the Try block would skip
            ' that cleanup whenever disposing the container fails.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナに必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RouterSettingsToF))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkAutoStart = New System.Windows.Forms.CheckBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtMemo = New System.Windows.Forms.TextBox
        Me.TabSetting = New System.Windows.Forms.TabControl
        Me.TabWatch = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.ChkIsLimit = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.RdoLowLimitSize = New System.Windows.Forms.RadioButton
        Me.RdoUpLimitSize = New System.Windows.Forms.RadioButton
        Me.TxtLimitSize = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RdoOutOfWatch = New System.Windows.Forms.RadioButton
        Me.RdoWatchOnly = New System.Windows.Forms.RadioButton
        Me.TxtFilter = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ChkDeleteAndCreate = New System.Windows.Forms.CheckBox
        Me.ChkWatchDeleteEvent = New System.Windows.Forms.CheckBox
        Me.ChkWatchRenameEvent = New System.Windows.Forms.CheckBox
        Me.ChkWatchChangeEvent = New System.Windows.Forms.CheckBox
        Me.ChkWatchCreateEvent = New System.Windows.Forms.CheckBox
        Me.BtnRefWatchDir = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtWatchDir = New System.Windows.Forms.TextBox
        Me.ChkEnableWatchSubDir = New System.Windows.Forms.CheckBox
        Me.TabFs = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.BtnFsConfirmConnect = New System.Windows.Forms.Button
        Me.ChkEnableFsAuth = New System.Windows.Forms.CheckBox
        Me.TxtFsPasswd = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TxtFsUserId = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TxtTargetDir = New System.Windows.Forms.TextBox
        Me.BtnRefDstDir = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.TabMail = New System.Windows.Forms.TabPage
        Me.TxtFrom = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.認証 = New System.Windows.Forms.GroupBox
        Me.ChkUseMailAuth = New System.Windows.Forms.CheckBox
        Me.CmbMailSslLevel = New System.Windows.Forms.ComboBox
        Me.ChkMailEnableSsl = New System.Windows.Forms.CheckBox
        Me.TxtMailAuthPasswd = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtMailAuthId = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TxtMailBody = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TxtMailSubject = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TxtBcc = New System.Windows.Forms.TextBox
        Me.TxtCc = New System.Windows.Forms.TextBox
        Me.TxtTo = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtSmtpPortNum = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtMailServer = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabFtp = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.TxtFtpDir = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.RdoActive = New System.Windows.Forms.RadioButton
        Me.RdoPassive = New System.Windows.Forms.RadioButton
        Me.Label24 = New System.Windows.Forms.Label
        Me.TxtFtpPasswd = New System.Windows.Forms.TextBox
        Me.TxtFtpUser = New System.Windows.Forms.TextBox
        Me.TxtFtpPortNum = New System.Windows.Forms.TextBox
        Me.TxtFtpHostAddr = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.CmbFtpEnc = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.RdoAscii = New System.Windows.Forms.RadioButton
        Me.Label29 = New System.Windows.Forms.Label
        Me.RdoBinary = New System.Windows.Forms.RadioButton
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.RdoFtpUseSsl = New System.Windows.Forms.RadioButton
        Me.RdoFtpNoSsl = New System.Windows.Forms.RadioButton
        Me.CmbFtpsLevel = New System.Windows.Forms.ComboBox
        Me.TabDav = New System.Windows.Forms.TabPage
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.CmbDavEncoding = New System.Windows.Forms.ComboBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.TxtDavPasswd = New System.Windows.Forms.TextBox
        Me.TxtDavUserId = New System.Windows.Forms.TextBox
        Me.TxtDavUploadUrl = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.CmbDavSslLevel = New System.Windows.Forms.ComboBox
        Me.TabHttp = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.TxtUrlForClient = New System.Windows.Forms.TextBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.TxtHttpAttrUploadFile = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.TxtHttpAttrFullPath = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.TxtHttpAttrWatchDir = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.TxtHttpAttrEventType = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.CmbHttpSslLevel = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.CmbHttpEnc = New System.Windows.Forms.ComboBox
        Me.TxtUploadUrl = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TabUser = New System.Windows.Forms.TabPage
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.ChkSyncExecMode = New System.Windows.Forms.CheckBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.BtnCreateFile = New System.Windows.Forms.Button
        Me.TxtUserFile = New System.Windows.Forms.TextBox
        Me.TabOther = New System.Windows.Forms.TabPage
        Me.GrpSync = New System.Windows.Forms.GroupBox
        Me.ChkExecInStopping = New System.Windows.Forms.CheckBox
        Me.ChkSun = New System.Windows.Forms.CheckBox
        Me.ChkSat = New System.Windows.Forms.CheckBox
        Me.ChkFri = New System.Windows.Forms.CheckBox
        Me.ChkThu = New System.Windows.Forms.CheckBox
        Me.ChkWed = New System.Windows.Forms.CheckBox
        Me.ChkTue = New System.Windows.Forms.CheckBox
        Me.ChkMon = New System.Windows.Forms.CheckBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.CmbMin = New System.Windows.Forms.ComboBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.CmbHour = New System.Windows.Forms.ComboBox
        Me.EnableDirSync = New System.Windows.Forms.CheckBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.TkbProcessPriority = New System.Windows.Forms.TrackBar
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.RdoErrStop = New System.Windows.Forms.RadioButton
        Me.RdoErrContinue = New System.Windows.Forms.RadioButton
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.TabSetting.SuspendLayout()
        Me.TabWatch.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabFs.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabMail.SuspendLayout()
        Me.認証.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabFtp.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.TabDav.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.TabHttp.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabUser.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.TabOther.SuspendLayout()
        Me.GrpSync.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.TkbProcessPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.ChkAutoStart)
        Me.GroupBox1.Controls.Add(Me.TxtName)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtMemo)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 95)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "基本"
        'ChkAutoStart
        Me.ChkAutoStart.AutoSize = True
        Me.ChkAutoStart.Location = New System.Drawing.Point(66, 73)
        Me.ChkAutoStart.Name = "ChkAutoStart"
        Me.ChkAutoStart.Size = New System.Drawing.Size(215, 16)
        Me.ChkAutoStart.TabIndex = 6
        Me.ChkAutoStart.Text = "アプリケーション起動時に自動で開始する"
        Me.ChkAutoStart.UseVisualStyleBackColor = True
        'TxtName
        Me.TxtName.Location = New System.Drawing.Point(66, 19)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(423, 19)
        Me.TxtName.TabIndex = 3
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "名前"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "メモ"
        'TxtMemo
        Me.TxtMemo.Location = New System.Drawing.Point(66, 46)
        Me.TxtMemo.Name = "TxtMemo"
        Me.TxtMemo.Size = New System.Drawing.Size(423, 19)
        Me.TxtMemo.TabIndex = 5
        'TabSetting
        Me.TabSetting.Controls.Add(Me.TabWatch)
        Me.TabSetting.Controls.Add(Me.TabFs)
        Me.TabSetting.Controls.Add(Me.TabMail)
        Me.TabSetting.Controls.Add(Me.TabFtp)
        Me.TabSetting.Controls.Add(Me.TabDav)
        Me.TabSetting.Controls.Add(Me.TabHttp)
        Me.TabSetting.Controls.Add(Me.TabUser)
        Me.TabSetting.Controls.Add(Me.TabOther)
        Me.TabSetting.Location = New System.Drawing.Point(16, 110)
        Me.TabSetting.Name = "TabSetting"
        Me.TabSetting.SelectedIndex = 0
        Me.TabSetting.Size = New System.Drawing.Size(518, 350)
        Me.TabSetting.TabIndex = 41
        'TabWatch
        Me.TabWatch.Controls.Add(Me.GroupBox5)
        Me.TabWatch.Controls.Add(Me.GroupBox2)
        Me.TabWatch.Controls.Add(Me.GroupBox3)
        Me.TabWatch.Controls.Add(Me.BtnRefWatchDir)
        Me.TabWatch.Controls.Add(Me.Label4)
        Me.TabWatch.Controls.Add(Me.TxtWatchDir)
        Me.TabWatch.Controls.Add(Me.ChkEnableWatchSubDir)
        Me.TabWatch.Location = New System.Drawing.Point(4, 21)
        Me.TabWatch.Name = "TabWatch"
        Me.TabWatch.Padding = New System.Windows.Forms.Padding(3)
        Me.TabWatch.Size = New System.Drawing.Size(510, 325)
        Me.TabWatch.TabIndex = 3
        Me.TabWatch.Text = "監視設定"
        Me.TabWatch.UseVisualStyleBackColor = True
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.ChkIsLimit)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.RdoLowLimitSize)
        Me.GroupBox5.Controls.Add(Me.RdoUpLimitSize)
        Me.GroupBox5.Controls.Add(Me.TxtLimitSize)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 240)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(481, 78)
        Me.GroupBox5.TabIndex = 44
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "監視ファイルサイズ"
        'ChkIsLimit
        Me.ChkIsLimit.AutoSize = True
        Me.ChkIsLimit.Location = New System.Drawing.Point(6, 22)
        Me.ChkIsLimit.Name = "ChkIsLimit"
        Me.ChkIsLimit.Size = New System.Drawing.Size(140, 16)
        Me.ChkIsLimit.TabIndex = 4
        Me.ChkIsLimit.Text = "ファイルサイズで制限する"
        Me.ChkIsLimit.UseVisualStyleBackColor = True
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(343, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 12)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "kBytes"
        'RdoLowLimitSize
        Me.RdoLowLimitSize.AutoSize = True
        Me.RdoLowLimitSize.Location = New System.Drawing.Point(133, 44)
        Me.RdoLowLimitSize.Name = "RdoLowLimitSize"
        Me.RdoLowLimitSize.Size = New System.Drawing.Size(47, 16)
        Me.RdoLowLimitSize.TabIndex = 2
        Me.RdoLowLimitSize.Text = "下限"
        Me.RdoLowLimitSize.UseVisualStyleBackColor = True
        'RdoUpLimitSize
        Me.RdoUpLimitSize.AutoSize = True
        Me.RdoUpLimitSize.Checked = True
        Me.RdoUpLimitSize.Location = New System.Drawing.Point(80, 43)
        Me.RdoUpLimitSize.Name = "RdoUpLimitSize"
        Me.RdoUpLimitSize.Size = New System.Drawing.Size(47, 16)
        Me.RdoUpLimitSize.TabIndex = 1
        Me.RdoUpLimitSize.TabStop = True
        Me.RdoUpLimitSize.Text = "上限"
        Me.RdoUpLimitSize.UseVisualStyleBackColor = True
        'TxtLimitSize
        Me.TxtLimitSize.Location = New System.Drawing.Point(203, 41)
        Me.TxtLimitSize.Name = "TxtLimitSize"
        Me.TxtLimitSize.Size = New System.Drawing.Size(126, 19)
        Me.TxtLimitSize.TabIndex = 0
        Me.TxtLimitSize.Text = "-1"
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.RdoOutOfWatch)
        Me.GroupBox2.Controls.Add(Me.RdoWatchOnly)
        Me.GroupBox2.Controls.Add(Me.TxtFilter)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 133)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(481, 96)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "フィルタ設定"
        'RdoOutOfWatch
        Me.RdoOutOfWatch.AutoSize = True
        Me.RdoOutOfWatch.Checked = True
        Me.RdoOutOfWatch.Location = New System.Drawing.Point(87, 69)
        Me.RdoOutOfWatch.Name = "RdoOutOfWatch"
        Me.RdoOutOfWatch.Size = New System.Drawing.Size(207, 16)
        Me.RdoOutOfWatch.TabIndex = 17
        Me.RdoOutOfWatch.TabStop = True
        Me.RdoOutOfWatch.Text = "リストにある拡張子を監視対象外とする"
        Me.RdoOutOfWatch.UseVisualStyleBackColor = True
        'RdoWatchOnly
        Me.RdoWatchOnly.AutoSize = True
        Me.RdoWatchOnly.Location = New System.Drawing.Point(87, 48)
        Me.RdoWatchOnly.Name = "RdoWatchOnly"
        Me.RdoWatchOnly.Size = New System.Drawing.Size(207, 16)
        Me.RdoWatchOnly.TabIndex = 16
        Me.RdoWatchOnly.Text = "リストにある拡張子のみ監視対象とする"
        Me.RdoWatchOnly.UseVisualStyleBackColor = True
        'TxtFilter
        Me.TxtFilter.Location = New System.Drawing.Point(89, 22)
        Me.TxtFilter.Name = "TxtFilter"
        Me.TxtFilter.Size = New System.Drawing.Size(341, 19)
        Me.TxtFilter.TabIndex = 15
        Me.TxtFilter.Text = "bak,obj"
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 12)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "拡張子フィルタ"
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.ChkDeleteAndCreate)
        Me.GroupBox3.Controls.Add(Me.ChkWatchDeleteEvent)
        Me.GroupBox3.Controls.Add(Me.ChkWatchRenameEvent)
        Me.GroupBox3.Controls.Add(Me.ChkWatchChangeEvent)
        Me.GroupBox3.Controls.Add(Me.ChkWatchCreateEvent)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 63)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(478, 64)
        Me.GroupBox3.TabIndex = 41
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "監視イベント"
        'ChkDeleteAndCreate
        Me.ChkDeleteAndCreate.AutoSize = True
        Me.ChkDeleteAndCreate.Location = New System.Drawing.Point(159, 41)
        Me.ChkDeleteAndCreate.Name = "ChkDeleteAndCreate"
        Me.ChkDeleteAndCreate.Size = New System.Drawing.Size(289, 16)
        Me.ChkDeleteAndCreate.TabIndex = 4
        Me.ChkDeleteAndCreate.Text = "ファイル名変更を削除と作成イベントに分割して処理する"
        Me.ChkDeleteAndCreate.UseVisualStyleBackColor = True
        'ChkWatchDeleteEvent
        Me.ChkWatchDeleteEvent.AutoSize = True
        Me.ChkWatchDeleteEvent.Location = New System.Drawing.Point(289, 19)
        Me.ChkWatchDeleteEvent.Name = "ChkWatchDeleteEvent"
        Me.ChkWatchDeleteEvent.Size = New System.Drawing.Size(129, 16)
        Me.ChkWatchDeleteEvent.TabIndex = 3
        Me.ChkWatchDeleteEvent.Text = "ファイル削除(Deleted)"
        Me.ChkWatchDeleteEvent.UseVisualStyleBackColor = True
        'ChkWatchRenameEvent
        Me.ChkWatchRenameEvent.AutoSize = True
        Me.ChkWatchRenameEvent.Location = New System.Drawing.Point(8, 42)
        Me.ChkWatchRenameEvent.Name = "ChkWatchRenameEvent"
        Me.ChkWatchRenameEvent.Size = New System.Drawing.Size(149, 16)
        Me.ChkWatchRenameEvent.TabIndex = 2
        Me.ChkWatchRenameEvent.Text = "ファイル名変更(Renamed)"
        Me.ChkWatchRenameEvent.UseVisualStyleBackColor = True
        'ChkWatchChangeEvent
        Me.ChkWatchChangeEvent.AutoSize = True
        Me.ChkWatchChangeEvent.Checked = True
        Me.ChkWatchChangeEvent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkWatchChangeEvent.Location = New System.Drawing.Point(147, 19)
        Me.ChkWatchChangeEvent.Name = "ChkWatchChangeEvent"
        Me.ChkWatchChangeEvent.Size = New System.Drawing.Size(134, 16)
        Me.ChkWatchChangeEvent.TabIndex = 1
        Me.ChkWatchChangeEvent.Text = "ファイル更新(Changed)"
        Me.ChkWatchChangeEvent.UseVisualStyleBackColor = True
        'ChkWatchCreateEvent
        Me.ChkWatchCreateEvent.AutoSize = True
        Me.ChkWatchCreateEvent.Checked = True
        Me.ChkWatchCreateEvent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkWatchCreateEvent.Location = New System.Drawing.Point(8, 20)
        Me.ChkWatchCreateEvent.Name = "ChkWatchCreateEvent"
        Me.ChkWatchCreateEvent.Size = New System.Drawing.Size(130, 16)
        Me.ChkWatchCreateEvent.TabIndex = 0
        Me.ChkWatchCreateEvent.Text = "ファイル作成(Created)"
        Me.ChkWatchCreateEvent.UseVisualStyleBackColor = True
        'BtnRefWatchDir
        Me.BtnRefWatchDir.Location = New System.Drawing.Point(450, 15)
        Me.BtnRefWatchDir.Name = "BtnRefWatchDir"
        Me.BtnRefWatchDir.Size = New System.Drawing.Size(40, 23)
        Me.BtnRefWatchDir.TabIndex = 9
        Me.BtnRefWatchDir.Text = "..."
        Me.BtnRefWatchDir.UseVisualStyleBackColor = True
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label4.Location = New System.Drawing.Point(11, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "監視ディレクトリ"
        'TxtWatchDir
        Me.TxtWatchDir.Location = New System.Drawing.Point(101, 16)
        Me.TxtWatchDir.Name = "TxtWatchDir"
        Me.TxtWatchDir.Size = New System.Drawing.Size(341, 19)
        Me.TxtWatchDir.TabIndex = 7
        'ChkEnableWatchSubDir
        Me.ChkEnableWatchSubDir.AutoSize = True
        Me.ChkEnableWatchSubDir.Location = New System.Drawing.Point(101, 44)
        Me.ChkEnableWatchSubDir.Name = "ChkEnableWatchSubDir"
        Me.ChkEnableWatchSubDir.Size = New System.Drawing.Size(144, 16)
        Me.ChkEnableWatchSubDir.TabIndex = 9
        Me.ChkEnableWatchSubDir.Text = "サブディレクトリも監視する"
        Me.ChkEnableWatchSubDir.UseVisualStyleBackColor = True
        'TabFs
        Me.TabFs.Controls.Add(Me.GroupBox6)
        Me.TabFs.Controls.Add(Me.TxtTargetDir)
        Me.TabFs.Controls.Add(Me.BtnRefDstDir)
        Me.TabFs.Controls.Add(Me.Label16)
        Me.TabFs.Location = New System.Drawing.Point(4, 21)
        Me.TabFs.Name = "TabFs"
        Me.TabFs.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFs.Size = New System.Drawing.Size(510, 325)
        Me.TabFs.TabIndex = 1
        Me.TabFs.Text = "ファイルシステム転送設定"
        Me.TabFs.UseVisualStyleBackColor = True
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.BtnFsConfirmConnect)
        Me.GroupBox6.Controls.Add(Me.ChkEnableFsAuth)
        Me.GroupBox6.Controls.Add(Me.TxtFsPasswd)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.TxtFsUserId)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Location = New System.Drawing.Point(16, 66)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(477, 97)
        Me.GroupBox6.TabIndex = 15
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "ユーザー認証"
        'BtnFsConfirmConnect
        Me.BtnFsConfirmConnect.Location = New System.Drawing.Point(384, 41)
        Me.BtnFsConfirmConnect.Name = "BtnFsConfirmConnect"
        Me.BtnFsConfirmConnect.Size = New System.Drawing.Size(75, 49)
        Me.BtnFsConfirmConnect.TabIndex = 9
        Me.BtnFsConfirmConnect.Text = "接続確認"
        Me.BtnFsConfirmConnect.UseVisualStyleBackColor = True
        'ChkEnableFsAuth
        Me.ChkEnableFsAuth.AutoSize = True
        Me.ChkEnableFsAuth.Location = New System.Drawing.Point(11, 19)
        Me.ChkEnableFsAuth.Name = "ChkEnableFsAuth"
        Me.ChkEnableFsAuth.Size = New System.Drawing.Size(149, 16)
        Me.ChkEnableFsAuth.TabIndex = 8
        Me.ChkEnableFsAuth.Text = "ユーザー認証を有効にする"
        Me.ChkEnableFsAuth.UseVisualStyleBackColor = True
        'TxtFsPasswd
        Me.TxtFsPasswd.Location = New System.Drawing.Point(102, 69)
        Me.TxtFsPasswd.Name = "TxtFsPasswd"
        Me.TxtFsPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtFsPasswd.Size = New System.Drawing.Size(263, 19)
        Me.TxtFsPasswd.TabIndex = 5
        Me.TxtFsPasswd.UseSystemPasswordChar = True
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(35, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 12)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "パスワード"
        'TxtFsUserId
        Me.TxtFsUserId.Location = New System.Drawing.Point(102, 41)
        Me.TxtFsUserId.Name = "TxtFsUserId"
        Me.TxtFsUserId.Size = New System.Drawing.Size(263, 19)
        Me.TxtFsUserId.TabIndex = 3
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(35, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 12)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "ユーザー"
        'TxtTargetDir
        Me.TxtTargetDir.Location = New System.Drawing.Point(96, 24)
        Me.TxtTargetDir.Name = "TxtTargetDir"
        Me.TxtTargetDir.Size = New System.Drawing.Size(350, 19)
        Me.TxtTargetDir.TabIndex = 7
        'BtnRefDstDir
        Me.BtnRefDstDir.Location = New System.Drawing.Point(454, 22)
        Me.BtnRefDstDir.Name = "BtnRefDstDir"
        Me.BtnRefDstDir.Size = New System.Drawing.Size(40, 23)
        Me.BtnRefDstDir.TabIndex = 8
        Me.BtnRefDstDir.Text = "..."
        Me.BtnRefDstDir.UseVisualStyleBackColor = True
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(14, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 12)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "転送先パス"
        'TabMail
        Me.TabMail.Controls.Add(Me.TxtFrom)
        Me.TabMail.Controls.Add(Me.Label10)
        Me.TabMail.Controls.Add(Me.認証)
        Me.TabMail.Controls.Add(Me.GroupBox4)
        Me.TabMail.Controls.Add(Me.TxtSmtpPortNum)
        Me.TabMail.Controls.Add(Me.Label6)
        Me.TabMail.Controls.Add(Me.TxtMailServer)
        Me.TabMail.Controls.Add(Me.Label5)
        Me.TabMail.Location = New System.Drawing.Point(4, 21)
        Me.TabMail.Name = "TabMail"
        Me.TabMail.Padding = New System.Windows.Forms.Padding(3)
        Me.TabMail.Size = New System.Drawing.Size(510, 325)
        Me.TabMail.TabIndex = 4
        Me.TabMail.Text = "メール転送設定"
        Me.TabMail.UseVisualStyleBackColor = True
        'TxtFrom
        Me.TxtFrom.Location = New System.Drawing.Point(124, 41)
        Me.TxtFrom.Name = "TxtFrom"
        Me.TxtFrom.Size = New System.Drawing.Size(215, 19)
        Me.TxtFrom.TabIndex = 16
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(14, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(105, 12)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "送信元メールアドレス"
        '認証
        Me.認証.Controls.Add(Me.ChkUseMailAuth)
        Me.認証.Controls.Add(Me.CmbMailSslLevel)
        Me.認証.Controls.Add(Me.ChkMailEnableSsl)
        Me.認証.Controls.Add(Me.TxtMailAuthPasswd)
        Me.認証.Controls.Add(Me.Label12)
        Me.認証.Controls.Add(Me.TxtMailAuthId)
        Me.認証.Controls.Add(Me.Label13)
        Me.認証.Location = New System.Drawing.Point(16, 236)
        Me.認証.Name = "認証"
        Me.認証.Size = New System.Drawing.Size(477, 79)
        Me.認証.TabIndex = 14
        Me.認証.TabStop = False
        Me.認証.Text = "セキュリティ"
        'ChkUseMailAuth
        Me.ChkUseMailAuth.AutoSize = True
        Me.ChkUseMailAuth.Location = New System.Drawing.Point(11, 19)
        Me.ChkUseMailAuth.Name = "ChkUseMailAuth"
        Me.ChkUseMailAuth.Size = New System.Drawing.Size(109, 16)
        Me.ChkUseMailAuth.TabIndex = 8
        Me.ChkUseMailAuth.Text = "認証を有効にする"
        Me.ChkUseMailAuth.UseVisualStyleBackColor = True
        'CmbMailSslLevel
        Me.CmbMailSslLevel.FormattingEnabled = True
        Me.CmbMailSslLevel.Items.AddRange(New Object() {"信頼されている証明書の場合にのみ接続を許可する", "自己署名証明書でも接続を許可する"})
        Me.CmbMailSslLevel.Location = New System.Drawing.Point(123, 44)
        Me.CmbMailSslLevel.Name = "CmbMailSslLevel"
        Me.CmbMailSslLevel.Size = New System.Drawing.Size(337, 20)
        Me.CmbMailSslLevel.TabIndex = 7
        'ChkMailEnableSsl
        Me.ChkMailEnableSsl.AutoSize = True
        Me.ChkMailEnableSsl.Location = New System.Drawing.Point(11, 46)
        Me.ChkMailEnableSsl.Name = "ChkMailEnableSsl"
        Me.ChkMailEnableSsl.Size = New System.Drawing.Size(105, 16)
        Me.ChkMailEnableSsl.TabIndex = 6
        Me.ChkMailEnableSsl.Text = "SSLを有効にする"
        Me.ChkMailEnableSsl.UseVisualStyleBackColor = True
        'TxtMailAuthPasswd
        Me.TxtMailAuthPasswd.Location = New System.Drawing.Point(328, 20)
        Me.TxtMailAuthPasswd.Name = "TxtMailAuthPasswd"
        Me.TxtMailAuthPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtMailAuthPasswd.Size = New System.Drawing.Size(132, 19)
        Me.TxtMailAuthPasswd.TabIndex = 5
        Me.TxtMailAuthPasswd.UseSystemPasswordChar = True
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(271, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 12)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "パスワード"
        'TxtMailAuthId
        Me.TxtMailAuthId.Location = New System.Drawing.Point(148, 17)
        Me.TxtMailAuthId.Name = "TxtMailAuthId"
        Me.TxtMailAuthId.Size = New System.Drawing.Size(115, 19)
        Me.TxtMailAuthId.TabIndex = 3
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(126, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "ID"
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.TxtMailBody)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.TxtMailSubject)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.TxtBcc)
        Me.GroupBox4.Controls.Add(Me.TxtCc)
        Me.GroupBox4.Controls.Add(Me.TxtTo)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Location = New System.Drawing.Point(15, 66)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(478, 164)
        Me.GroupBox4.TabIndex = 13
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "宛先"
        'TxtMailBody
        Me.TxtMailBody.Location = New System.Drawing.Point(86, 88)
        Me.TxtMailBody.Multiline = True
        Me.TxtMailBody.Name = "TxtMailBody"
        Me.TxtMailBody.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtMailBody.Size = New System.Drawing.Size(376, 70)
        Me.TxtMailBody.TabIndex = 9
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 95)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(29, 12)
        Me.Label23.TabIndex = 8
        Me.Label23.Text = "本文"
        'TxtMailSubject
        Me.TxtMailSubject.Location = New System.Drawing.Point(85, 66)
        Me.TxtMailSubject.Name = "TxtMailSubject"
        Me.TxtMailSubject.Size = New System.Drawing.Size(376, 19)
        Me.TxtMailSubject.TabIndex = 7
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 70)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(68, 12)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "メールタイトル"
        'TxtBcc
        Me.TxtBcc.Location = New System.Drawing.Point(270, 37)
        Me.TxtBcc.Name = "TxtBcc"
        Me.TxtBcc.Size = New System.Drawing.Size(191, 19)
        Me.TxtBcc.TabIndex = 5
        'TxtCc
        Me.TxtCc.Location = New System.Drawing.Point(55, 37)
        Me.TxtCc.Name = "TxtCc"
        Me.TxtCc.Size = New System.Drawing.Size(174, 19)
        Me.TxtCc.TabIndex = 4
        'TxtTo
        Me.TxtTo.Location = New System.Drawing.Point(55, 13)
        Me.TxtTo.Name = "TxtTo"
        Me.TxtTo.Size = New System.Drawing.Size(407, 19)
        Me.TxtTo.TabIndex = 3
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(235, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "BCC"
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(21, 12)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "CC"
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "TO"
        'TxtSmtpPortNum
        Me.TxtSmtpPortNum.Location = New System.Drawing.Point(414, 17)
        Me.TxtSmtpPortNum.Name = "TxtSmtpPortNum"
        Me.TxtSmtpPortNum.Size = New System.Drawing.Size(79, 19)
        Me.TxtSmtpPortNum.TabIndex = 12
        Me.TxtSmtpPortNum.Text = "25"
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(350, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 12)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "ポート番号"
        'TxtMailServer
        Me.TxtMailServer.Location = New System.Drawing.Point(123, 17)
        Me.TxtMailServer.Name = "TxtMailServer"
        Me.TxtMailServer.Size = New System.Drawing.Size(215, 19)
        Me.TxtMailServer.TabIndex = 10
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(13, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "サーバーアドレス"
        'TabFtp
        Me.TabFtp.Controls.Add(Me.GroupBox10)
        Me.TabFtp.Controls.Add(Me.GroupBox11)
        Me.TabFtp.Controls.Add(Me.GroupBox12)
        Me.TabFtp.Location = New System.Drawing.Point(4, 21)
        Me.TabFtp.Name = "TabFtp"
        Me.TabFtp.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFtp.Size = New System.Drawing.Size(510, 325)
        Me.TabFtp.TabIndex = 6
        Me.TabFtp.Text = "FTP転送設定"
        Me.TabFtp.UseVisualStyleBackColor = True
        'GroupBox10
        Me.GroupBox10.Controls.Add(Me.TxtFtpDir)
        Me.GroupBox10.Controls.Add(Me.Label32)
        Me.GroupBox10.Controls.Add(Me.RdoActive)
        Me.GroupBox10.Controls.Add(Me.RdoPassive)
        Me.GroupBox10.Controls.Add(Me.Label24)
        Me.GroupBox10.Controls.Add(Me.TxtFtpPasswd)
        Me.GroupBox10.Controls.Add(Me.TxtFtpUser)
        Me.GroupBox10.Controls.Add(Me.TxtFtpPortNum)
        Me.GroupBox10.Controls.Add(Me.TxtFtpHostAddr)
        Me.GroupBox10.Controls.Add(Me.Label25)
        Me.GroupBox10.Controls.Add(Me.Label26)
        Me.GroupBox10.Controls.Add(Me.Label27)
        Me.GroupBox10.Controls.Add(Me.Label28)
        Me.GroupBox10.Location = New System.Drawing.Point(15, 8)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(470, 137)
        Me.GroupBox10.TabIndex = 32
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "FTP接続設定"
        'TxtFtpDir
        Me.TxtFtpDir.Location = New System.Drawing.Point(102, 103)
        Me.TxtFtpDir.Name = "TxtFtpDir"
        Me.TxtFtpDir.Size = New System.Drawing.Size(346, 19)
        Me.TxtFtpDir.TabIndex = 15
        'Label32
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 104)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(60, 12)
        Me.Label32.TabIndex = 14
        Me.Label32.Text = "転送先パス"
        'RdoActive
        Me.RdoActive.AutoSize = True
        Me.RdoActive.Location = New System.Drawing.Point(166, 78)
        Me.RdoActive.Name = "RdoActive"
        Me.RdoActive.Size = New System.Drawing.Size(65, 16)
        Me.RdoActive.TabIndex = 13
        Me.RdoActive.Text = "アクティブ"
        Me.RdoActive.UseVisualStyleBackColor = True
        'RdoPassive
        Me.RdoPassive.AutoSize = True
        Me.RdoPassive.Checked = True
        Me.RdoPassive.Location = New System.Drawing.Point(101, 77)
        Me.RdoPassive.Name = "RdoPassive"
        Me.RdoPassive.Size = New System.Drawing.Size(59, 16)
        Me.RdoPassive.TabIndex = 12
        Me.RdoPassive.TabStop = True
        Me.RdoPassive.Text = "パッシブ"
        Me.RdoPassive.UseVisualStyleBackColor = True
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 77)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 12)
        Me.Label24.TabIndex = 11
        Me.Label24.Text = "動作モード"
        'TxtFtpPasswd
        Me.TxtFtpPasswd.Location = New System.Drawing.Point(333, 42)
        Me.TxtFtpPasswd.Name = "TxtFtpPasswd"
        Me.TxtFtpPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtFtpPasswd.Size = New System.Drawing.Size(115, 19)
        Me.TxtFtpPasswd.TabIndex = 10
        Me.TxtFtpPasswd.UseSystemPasswordChar = True
        'TxtFtpUser
        Me.TxtFtpUser.Location = New System.Drawing.Point(102, 45)
        Me.TxtFtpUser.Name = "TxtFtpUser"
        Me.TxtFtpUser.Size = New System.Drawing.Size(137, 19)
        Me.TxtFtpUser.TabIndex = 9
        'TxtFtpPortNum
        Me.TxtFtpPortNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtFtpPortNum.Location = New System.Drawing.Point(333, 70)
        Me.TxtFtpPortNum.Name = "TxtFtpPortNum"
        Me.TxtFtpPortNum.Size = New System.Drawing.Size(68, 19)
        Me.TxtFtpPortNum.TabIndex = 8
        Me.TxtFtpPortNum.Text = "21"
        'TxtFtpHostAddr
        Me.TxtFtpHostAddr.Location = New System.Drawing.Point(102, 18)
        Me.TxtFtpHostAddr.Name = "TxtFtpHostAddr"
        Me.TxtFtpHostAddr.Size = New System.Drawing.Size(346, 19)
        Me.TxtFtpHostAddr.TabIndex = 7
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(250, 75)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(57, 12)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "ポート番号"
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(250, 48)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(76, 12)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "接続パスワード"
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(8, 48)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(69, 12)
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "接続ユーザー"
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(32, 12)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "ホスト"
        'GroupBox11
        Me.GroupBox11.Controls.Add(Me.CmbFtpEnc)
        Me.GroupBox11.Controls.Add(Me.Label33)
        Me.GroupBox11.Controls.Add(Me.RdoAscii)
        Me.GroupBox11.Controls.Add(Me.Label29)
        Me.GroupBox11.Controls.Add(Me.RdoBinary)
        Me.GroupBox11.Location = New System.Drawing.Point(15, 154)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(470, 46)
        Me.GroupBox11.TabIndex = 33
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "転送設定"
        'CmbFtpEnc
        Me.CmbFtpEnc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFtpEnc.FormattingEnabled = True
        Me.CmbFtpEnc.Items.AddRange(New Object() {"UTF-8", "UTF-16", "Shift_JIS", "EUC-JP", "ISO-2022-JP", "ISO-8859-1"})
        Me.CmbFtpEnc.Location = New System.Drawing.Point(331, 16)
        Me.CmbFtpEnc.Name = "CmbFtpEnc"
        Me.CmbFtpEnc.Size = New System.Drawing.Size(117, 20)
        Me.CmbFtpEnc.TabIndex = 17
        'Label33
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(270, 20)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(56, 12)
        Me.Label33.TabIndex = 16
        Me.Label33.Text = "文字コード"
        'RdoAscii
        Me.RdoAscii.AutoSize = True
        Me.RdoAscii.Location = New System.Drawing.Point(170, 18)
        Me.RdoAscii.Name = "RdoAscii"
        Me.RdoAscii.Size = New System.Drawing.Size(61, 16)
        Me.RdoAscii.TabIndex = 15
        Me.RdoAscii.Text = "アスキー"
        Me.RdoAscii.UseVisualStyleBackColor = True
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(8, 21)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 12)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "転送モード"
        'RdoBinary
        Me.RdoBinary.AutoSize = True
        Me.RdoBinary.Checked = True
        Me.RdoBinary.Location = New System.Drawing.Point(105, 17)
        Me.RdoBinary.Name = "RdoBinary"
        Me.RdoBinary.Size = New System.Drawing.Size(59, 16)
        Me.RdoBinary.TabIndex = 14
        Me.RdoBinary.TabStop = True
        Me.RdoBinary.Text = "バイナリ"
        Me.RdoBinary.UseVisualStyleBackColor = True
        'GroupBox12
        Me.GroupBox12.Controls.Add(Me.Label30)
        Me.GroupBox12.Controls.Add(Me.Label31)
        Me.GroupBox12.Controls.Add(Me.RdoFtpUseSsl)
        Me.GroupBox12.Controls.Add(Me.RdoFtpNoSsl)
        Me.GroupBox12.Controls.Add(Me.CmbFtpsLevel)
        Me.GroupBox12.Location = New System.Drawing.Point(15, 208)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(470, 78)
        Me.GroupBox12.TabIndex = 34
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "セキュリティ設定"
        'Label30
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(8, 49)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(85, 12)
        Me.Label30.TabIndex = 13
        Me.Label30.Text = "セキュリティレベル"
        'Label31
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(8, 23)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(67, 12)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "FTPSの使用"
        'RdoFtpUseSsl
        Me.RdoFtpUseSsl.AutoSize = True
        Me.RdoFtpUseSsl.Location = New System.Drawing.Point(187, 21)
        Me.RdoFtpUseSsl.Name = "RdoFtpUseSsl"
        Me.RdoFtpUseSsl.Size = New System.Drawing.Size(125, 16)
        Me.RdoFtpUseSsl.TabIndex = 3
        Me.RdoFtpUseSsl.TabStop = True
        Me.RdoFtpUseSsl.Text = "FTPS(Explicitモード)"
        Me.RdoFtpUseSsl.UseVisualStyleBackColor = True
        'RdoFtpNoSsl
        Me.RdoFtpNoSsl.AutoSize = True
        Me.RdoFtpNoSsl.Checked = True
        Me.RdoFtpNoSsl.Location = New System.Drawing.Point(105, 21)
        Me.RdoFtpNoSsl.Name = "RdoFtpNoSsl"
        Me.RdoFtpNoSsl.Size = New System.Drawing.Size(76, 16)
        Me.RdoFtpNoSsl.TabIndex = 2
        Me.RdoFtpNoSsl.TabStop = True
        Me.RdoFtpNoSsl.Text = "使用しない"
        Me.RdoFtpNoSsl.UseVisualStyleBackColor = True
        'CmbFtpsLevel
        Me.CmbFtpsLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFtpsLevel.FormattingEnabled = True
        Me.CmbFtpsLevel.Items.AddRange(New Object() {"信頼されている証明書の場合にのみ接続を許可する", "自己署名証明書でも接続を許可する"})
        Me.CmbFtpsLevel.Location = New System.Drawing.Point(102, 46)
        Me.CmbFtpsLevel.Name = "CmbFtpsLevel"
        Me.CmbFtpsLevel.Size = New System.Drawing.Size(346, 20)
        Me.CmbFtpsLevel.TabIndex = 1
        'TabDav
        Me.TabDav.Controls.Add(Me.GroupBox15)
        Me.TabDav.Controls.Add(Me.GroupBox17)
        Me.TabDav.Location = New System.Drawing.Point(4, 21)
        Me.TabDav.Name = "TabDav"
        Me.TabDav.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDav.Size = New System.Drawing.Size(510, 325)
        Me.TabDav.TabIndex = 7
        Me.TabDav.Text = "WebDAV転送設定"
        Me.TabDav.UseVisualStyleBackColor = True
        'GroupBox15
        Me.GroupBox15.Controls.Add(Me.CmbDavEncoding)
        Me.GroupBox15.Controls.Add(Me.Label43)
        Me.GroupBox15.Controls.Add(Me.TxtDavPasswd)
        Me.GroupBox15.Controls.Add(Me.TxtDavUserId)
        Me.GroupBox15.Controls.Add(Me.TxtDavUploadUrl)
        Me.GroupBox15.Controls.Add(Me.Label40)
        Me.GroupBox15.Controls.Add(Me.Label41)
        Me.GroupBox15.Controls.Add(Me.Label42)
        Me.GroupBox15.Location = New System.Drawing.Point(11, 15)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(474, 110)
        Me.GroupBox15.TabIndex = 35
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "WebDAV接続設定"
        'CmbDavEncoding
        Me.CmbDavEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDavEncoding.FormattingEnabled = True
        Me.CmbDavEncoding.Items.AddRange(New Object() {"UTF-8", "UTF-16", "Shift_JIS", "EUC-JP", "ISO-2022-JP", "ISO-8859-1"})
        Me.CmbDavEncoding.Location = New System.Drawing.Point(102, 75)
        Me.CmbDavEncoding.Name = "CmbDavEncoding"
        Me.CmbDavEncoding.Size = New System.Drawing.Size(137, 20)
        Me.CmbDavEncoding.TabIndex = 17
        'Label43
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(9, 77)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(76, 12)
        Me.Label43.TabIndex = 16
        Me.Label43.Text = "URL エンコード"
        'TxtDavPasswd
        Me.TxtDavPasswd.Location = New System.Drawing.Point(333, 42)
        Me.TxtDavPasswd.Name = "TxtDavPasswd"
        Me.TxtDavPasswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtDavPasswd.Size = New System.Drawing.Size(131, 19)
        Me.TxtDavPasswd.TabIndex = 10
        Me.TxtDavPasswd.UseSystemPasswordChar = True
        'TxtDavUserId
        Me.TxtDavUserId.Location = New System.Drawing.Point(102, 45)
        Me.TxtDavUserId.Name = "TxtDavUserId"
        Me.TxtDavUserId.Size = New System.Drawing.Size(137, 19)
        Me.TxtDavUserId.TabIndex = 9
        'TxtDavUploadUrl
        Me.TxtDavUploadUrl.Location = New System.Drawing.Point(102, 18)
        Me.TxtDavUploadUrl.Name = "TxtDavUploadUrl"
        Me.TxtDavUploadUrl.Size = New System.Drawing.Size(362, 19)
        Me.TxtDavUploadUrl.TabIndex = 7
        'Label40
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(250, 48)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(76, 12)
        Me.Label40.TabIndex = 5
        Me.Label40.Text = "接続パスワード"
        'Label41
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(8, 48)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(69, 12)
        Me.Label41.TabIndex = 4
        Me.Label41.Text = "接続ユーザー"
        'Label42
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(8, 19)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(80, 12)
        Me.Label42.TabIndex = 3
        Me.Label42.Text = "アップロードURL"
        'GroupBox17
        Me.GroupBox17.Controls.Add(Me.CmbDavSslLevel)
        Me.GroupBox17.Location = New System.Drawing.Point(11, 138)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(470, 58)
        Me.GroupBox17.TabIndex = 37
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "HTTPS接続時のセキュリティ設定"
        'CmbDavSslLevel
        Me.CmbDavSslLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDavSslLevel.FormattingEnabled = True
        Me.CmbDavSslLevel.Items.AddRange(New Object() {"信頼されている証明書の場合にのみ接続を許可する", "自己署名証明書でも接続を許可する"})
        Me.CmbDavSslLevel.Location = New System.Drawing.Point(11, 24)
        Me.CmbDavSslLevel.Name = "CmbDavSslLevel"
        Me.CmbDavSslLevel.Size = New System.Drawing.Size(453, 20)
        Me.CmbDavSslLevel.TabIndex = 1
        'TabHttp
        Me.TabHttp.Controls.Add(Me.GroupBox14)
        Me.TabHttp.Controls.Add(Me.GroupBox13)
        Me.TabHttp.Controls.Add(Me.GroupBox9)
        Me.TabHttp.Controls.Add(Me.Label19)
        Me.TabHttp.Controls.Add(Me.CmbHttpEnc)
        Me.TabHttp.Controls.Add(Me.TxtUploadUrl)
        Me.TabHttp.Controls.Add(Me.Label18)
        Me.TabHttp.Location = New System.Drawing.Point(4, 21)
        Me.TabHttp.Name = "TabHttp"
        Me.TabHttp.Padding = New System.Windows.Forms.Padding(3)
        Me.TabHttp.Size = New System.Drawing.Size(510, 325)
        Me.TabHttp.TabIndex = 8
        Me.TabHttp.Text = "HTTP転送設定"
        Me.TabHttp.UseVisualStyleBackColor = True
        'GroupBox14
        Me.GroupBox14.Controls.Add(Me.TxtUrlForClient)
        Me.GroupBox14.Location = New System.Drawing.Point(15, 274)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(476, 45)
        Me.GroupBox14.TabIndex = 17
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "クライアント接続時のURL"
        'TxtUrlForClient
        Me.TxtUrlForClient.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtUrlForClient.Location = New System.Drawing.Point(14, 18)
        Me.TxtUrlForClient.Name = "TxtUrlForClient"
        Me.TxtUrlForClient.Size = New System.Drawing.Size(454, 19)
        Me.TxtUrlForClient.TabIndex = 0
        'GroupBox13
        Me.GroupBox13.Controls.Add(Me.TxtHttpAttrUploadFile)
        Me.GroupBox13.Controls.Add(Me.Label36)
        Me.GroupBox13.Controls.Add(Me.TxtHttpAttrFullPath)
        Me.GroupBox13.Controls.Add(Me.Label35)
        Me.GroupBox13.Controls.Add(Me.TxtHttpAttrWatchDir)
        Me.GroupBox13.Controls.Add(Me.Label34)
        Me.GroupBox13.Controls.Add(Me.TxtHttpAttrEventType)
        Me.GroupBox13.Controls.Add(Me.Label1)
        Me.GroupBox13.Location = New System.Drawing.Point(14, 129)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(477, 139)
        Me.GroupBox13.TabIndex = 16
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "POST送信データのname属性設定"
        'TxtHttpAttrUploadFile
        Me.TxtHttpAttrUploadFile.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtHttpAttrUploadFile.Location = New System.Drawing.Point(133, 112)
        Me.TxtHttpAttrUploadFile.Name = "TxtHttpAttrUploadFile"
        Me.TxtHttpAttrUploadFile.Size = New System.Drawing.Size(187, 19)
        Me.TxtHttpAttrUploadFile.TabIndex = 7
        Me.TxtHttpAttrUploadFile.Text = "uploadfile"
        'Label36
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(16, 116)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(87, 12)
        Me.Label36.TabIndex = 6
        Me.Label36.Text = "送信ファイル本体"
        'TxtHttpAttrFullPath
        Me.TxtHttpAttrFullPath.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtHttpAttrFullPath.Location = New System.Drawing.Point(133, 81)
        Me.TxtHttpAttrFullPath.Name = "TxtHttpAttrFullPath"
        Me.TxtHttpAttrFullPath.Size = New System.Drawing.Size(187, 19)
        Me.TxtHttpAttrFullPath.TabIndex = 5
        Me.TxtHttpAttrFullPath.Text = "fullpath"
        'Label35
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(16, 85)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 12)
        Me.Label35.TabIndex = 4
        Me.Label35.Text = "送信ファイルのフルパス"
        'TxtHttpAttrWatchDir
        Me.TxtHttpAttrWatchDir.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtHttpAttrWatchDir.Location = New System.Drawing.Point(133, 51)
        Me.TxtHttpAttrWatchDir.Name = "TxtHttpAttrWatchDir"
        Me.TxtHttpAttrWatchDir.Size = New System.Drawing.Size(187, 19)
        Me.TxtHttpAttrWatchDir.TabIndex = 3
        Me.TxtHttpAttrWatchDir.Text = "watchdir"
        'Label34
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(16, 55)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(78, 12)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "監視ディレクトリ"
        'TxtHttpAttrEventType
        Me.TxtHttpAttrEventType.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtHttpAttrEventType.Location = New System.Drawing.Point(133, 21)
        Me.TxtHttpAttrEventType.Name = "TxtHttpAttrEventType"
        Me.TxtHttpAttrEventType.Size = New System.Drawing.Size(187, 19)
        Me.TxtHttpAttrEventType.TabIndex = 1
        Me.TxtHttpAttrEventType.Text = "eventtype"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "監視イベントタイプ"
        'GroupBox9
        Me.GroupBox9.Controls.Add(Me.CmbHttpSslLevel)
        Me.GroupBox9.Location = New System.Drawing.Point(14, 70)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(477, 52)
        Me.GroupBox9.TabIndex = 15
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "HTTPSへの接続時のセキュリティ"
        'CmbHttpSslLevel
        Me.CmbHttpSslLevel.FormattingEnabled = True
        Me.CmbHttpSslLevel.Items.AddRange(New Object() {"信頼されている証明書の場合にのみ接続を許可する", "自己署名証明書でも接続を許可する"})
        Me.CmbHttpSslLevel.Location = New System.Drawing.Point(15, 21)
        Me.CmbHttpSslLevel.Name = "CmbHttpSslLevel"
        Me.CmbHttpSslLevel.Size = New System.Drawing.Size(454, 20)
        Me.CmbHttpSslLevel.TabIndex = 7
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 47)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 12)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "文字コード"
        'CmbHttpEnc
        Me.CmbHttpEnc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbHttpEnc.FormattingEnabled = True
        Me.CmbHttpEnc.Items.AddRange(New Object() {"UTF-8", "UTF-16", "Shift_JIS", "EUC-JP", "ISO-2022-JP", "ISO-8859-1"})
        Me.CmbHttpEnc.Location = New System.Drawing.Point(114, 42)
        Me.CmbHttpEnc.Name = "CmbHttpEnc"
        Me.CmbHttpEnc.Size = New System.Drawing.Size(159, 20)
        Me.CmbHttpEnc.TabIndex = 2
        'TxtUploadUrl
        Me.TxtUploadUrl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtUploadUrl.Location = New System.Drawing.Point(114, 13)
        Me.TxtUploadUrl.Name = "TxtUploadUrl"
        Me.TxtUploadUrl.Size = New System.Drawing.Size(369, 19)
        Me.TxtUploadUrl.TabIndex = 1
        Me.TxtUploadUrl.Text = "http://localhost/upload.php"
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 12)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "アップロード先URL"
        'TabUser
        Me.TabUser.Controls.Add(Me.GroupBox16)
        Me.TabUser.Location = New System.Drawing.Point(4, 21)
        Me.TabUser.Name = "TabUser"
        Me.TabUser.Padding = New System.Windows.Forms.Padding(3)
        Me.TabUser.Size = New System.Drawing.Size(510, 325)
        Me.TabUser.TabIndex = 9
        Me.TabUser.Text = "起動ファイル設定"
        Me.TabUser.UseVisualStyleBackColor = True
        'GroupBox16
        Me.GroupBox16.Controls.Add(Me.ChkSyncExecMode)
        Me.GroupBox16.Controls.Add(Me.Label49)
        Me.GroupBox16.Controls.Add(Me.BtnCreateFile)
        Me.GroupBox16.Controls.Add(Me.TxtUserFile)
        Me.GroupBox16.Location = New System.Drawing.Point(11, 13)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(482, 235)
        Me.GroupBox16.TabIndex = 2
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "起動ファイル設定（イベント）"
        'ChkSyncExecMode
        Me.ChkSyncExecMode.AutoSize = True
        Me.ChkSyncExecMode.Location = New System.Drawing.Point(17, 61)
        Me.ChkSyncExecMode.Name = "ChkSyncExecMode"
        Me.ChkSyncExecMode.Size = New System.Drawing.Size(247, 16)
        Me.ChkSyncExecMode.TabIndex = 20
        Me.ChkSyncExecMode.Text = "毎回、プログラム終了まで待機する（同期実行）"
        Me.ChkSyncExecMode.UseVisualStyleBackColor = True
        'Label49
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(15, 105)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(296, 108)
        Me.Label49.TabIndex = 19
        Me.Label49.Text = resources.GetString("Label49.Text")
        'BtnCreateFile
        Me.BtnCreateFile.Location = New System.Drawing.Point(430, 26)
        Me.BtnCreateFile.Name = "BtnCreateFile"
        Me.BtnCreateFile.Size = New System.Drawing.Size(40, 23)
        Me.BtnCreateFile.TabIndex = 9
        Me.BtnCreateFile.Text = "..."
        Me.BtnCreateFile.UseVisualStyleBackColor = True
        'TxtUserFile
        Me.TxtUserFile.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtUserFile.Location = New System.Drawing.Point(17, 28)
        Me.TxtUserFile.Name = "TxtUserFile"
        Me.TxtUserFile.Size = New System.Drawing.Size(407, 19)
        Me.TxtUserFile.TabIndex = 2
        'TabOther
        Me.TabOther.Controls.Add(Me.GrpSync)
        Me.TabOther.Controls.Add(Me.GroupBox8)
        Me.TabOther.Controls.Add(Me.GroupBox7)
        Me.TabOther.Location = New System.Drawing.Point(4, 21)
        Me.TabOther.Name = "TabOther"
        Me.TabOther.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOther.Size = New System.Drawing.Size(510, 325)
        Me.TabOther.TabIndex = 2
        Me.TabOther.Text = "その他設定"
        Me.TabOther.UseVisualStyleBackColor = True
        'GrpSync
        Me.GrpSync.Controls.Add(Me.ChkExecInStopping)
        Me.GrpSync.Controls.Add(Me.ChkSun)
        Me.GrpSync.Controls.Add(Me.ChkSat)
        Me.GrpSync.Controls.Add(Me.ChkFri)
        Me.GrpSync.Controls.Add(Me.ChkThu)
        Me.GrpSync.Controls.Add(Me.ChkWed)
        Me.GrpSync.Controls.Add(Me.ChkTue)
        Me.GrpSync.Controls.Add(Me.ChkMon)
        Me.GrpSync.Controls.Add(Me.Label44)
        Me.GrpSync.Controls.Add(Me.Label39)
        Me.GrpSync.Controls.Add(Me.Label38)
        Me.GrpSync.Controls.Add(Me.CmbMin)
        Me.GrpSync.Controls.Add(Me.Label37)
        Me.GrpSync.Controls.Add(Me.CmbHour)
        Me.GrpSync.Controls.Add(Me.EnableDirSync)
        Me.GrpSync.Location = New System.Drawing.Point(12, 122)
        Me.GrpSync.Name = "GrpSync"
        Me.GrpSync.Size = New System.Drawing.Size(482, 104)
        Me.GrpSync.TabIndex = 3
        Me.GrpSync.TabStop = False
        Me.GrpSync.Text = "バックアップ設定"
        Me.GrpSync.Visible = False
        'ChkExecInStopping
        Me.ChkExecInStopping.AutoSize = True
        Me.ChkExecInStopping.Location = New System.Drawing.Point(253, 75)
        Me.ChkExecInStopping.Name = "ChkExecInStopping"
        Me.ChkExecInStopping.Size = New System.Drawing.Size(196, 16)
        Me.ChkExecInStopping.TabIndex = 17
        Me.ChkExecInStopping.Text = "ルーターが停止中でもバックアップする"
        Me.ChkExecInStopping.UseVisualStyleBackColor = True
        Me.ChkExecInStopping.Visible = False
        'ChkSun
        Me.ChkSun.AutoSize = True
        Me.ChkSun.Location = New System.Drawing.Point(379, 47)
        Me.ChkSun.Name = "ChkSun"
        Me.ChkSun.Size = New System.Drawing.Size(36, 16)
        Me.ChkSun.TabIndex = 16
        Me.ChkSun.Text = "日"
        Me.ChkSun.UseVisualStyleBackColor = True
        'ChkSat
        Me.ChkSat.AutoSize = True
        Me.ChkSat.Location = New System.Drawing.Point(328, 47)
        Me.ChkSat.Name = "ChkSat"
        Me.ChkSat.Size = New System.Drawing.Size(36, 16)
        Me.ChkSat.TabIndex = 15
        Me.ChkSat.Text = "土"
        Me.ChkSat.UseVisualStyleBackColor = True
        'ChkFri
        Me.ChkFri.AutoSize = True
        Me.ChkFri.Location = New System.Drawing.Point(277, 47)
        Me.ChkFri.Name = "ChkFri"
        Me.ChkFri.Size = New System.Drawing.Size(36, 16)
        Me.ChkFri.TabIndex = 14
        Me.ChkFri.Text = "金"
        Me.ChkFri.UseVisualStyleBackColor = True
        'ChkThu
        Me.ChkThu.AutoSize = True
        Me.ChkThu.Location = New System.Drawing.Point(226, 47)
        Me.ChkThu.Name = "ChkThu"
        Me.ChkThu.Size = New System.Drawing.Size(36, 16)
        Me.ChkThu.TabIndex = 13
        Me.ChkThu.Text = "木"
        Me.ChkThu.UseVisualStyleBackColor = True
        'ChkWed
        Me.ChkWed.AutoSize = True
        Me.ChkWed.Location = New System.Drawing.Point(175, 47)
        Me.ChkWed.Name = "ChkWed"
        Me.ChkWed.Size = New System.Drawing.Size(36, 16)
        Me.ChkWed.TabIndex = 12
        Me.ChkWed.Text = "水"
        Me.ChkWed.UseVisualStyleBackColor = True
        'ChkTue
        Me.ChkTue.AutoSize = True
        Me.ChkTue.Location = New System.Drawing.Point(124, 47)
        Me.ChkTue.Name = "ChkTue"
        Me.ChkTue.Size = New System.Drawing.Size(36, 16)
        Me.ChkTue.TabIndex = 11
        Me.ChkTue.Text = "火"
        Me.ChkTue.UseVisualStyleBackColor = True
        'ChkMon
        Me.ChkMon.AutoSize = True
        Me.ChkMon.Location = New System.Drawing.Point(73, 47)
        Me.ChkMon.Name = "ChkMon"
        Me.ChkMon.Size = New System.Drawing.Size(36, 16)
        Me.ChkMon.TabIndex = 10
        Me.ChkMon.Text = "月"
        Me.ChkMon.UseVisualStyleBackColor = True
        'Label44
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(13, 76)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 12)
        Me.Label44.TabIndex = 9
        Me.Label44.Text = "時間指定"
        'Label39
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(14, 48)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(53, 12)
        Me.Label39.TabIndex = 8
        Me.Label39.Text = "曜日指定"
        'Label38
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(220, 77)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(17, 12)
        Me.Label38.TabIndex = 7
        Me.Label38.Text = "分"
        'CmbMin
        Me.CmbMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMin.FormattingEnabled = True
        Me.CmbMin.Items.AddRange(New Object() {"0", "10", "20", "30", "40", "50"})
        Me.CmbMin.Location = New System.Drawing.Point(162, 74)
        Me.CmbMin.Name = "CmbMin"
        Me.CmbMin.Size = New System.Drawing.Size(49, 20)
        Me.CmbMin.TabIndex = 6
        'Label37
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(135, 77)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(17, 12)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "時"
        'CmbHour
        Me.CmbHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbHour.FormattingEnabled = True
        Me.CmbHour.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.CmbHour.Location = New System.Drawing.Point(77, 73)
        Me.CmbHour.Name = "CmbHour"
        Me.CmbHour.Size = New System.Drawing.Size(50, 20)
        Me.CmbHour.TabIndex = 4
        'EnableDirSync
        Me.EnableDirSync.AutoSize = True
        Me.EnableDirSync.Location = New System.Drawing.Point(16, 18)
        Me.EnableDirSync.Name = "EnableDirSync"
        Me.EnableDirSync.Size = New System.Drawing.Size(257, 16)
        Me.EnableDirSync.TabIndex = 0
        Me.EnableDirSync.Text = "監視ディレクトリ内のファイルをすべて転送先に送る"
        Me.EnableDirSync.UseVisualStyleBackColor = True
        'GroupBox8
        Me.GroupBox8.Controls.Add(Me.Label21)
        Me.GroupBox8.Controls.Add(Me.Label20)
        Me.GroupBox8.Controls.Add(Me.TkbProcessPriority)
        Me.GroupBox8.Location = New System.Drawing.Point(11, 64)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(482, 51)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "ルータープロセスの優先度"
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(386, 20)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(27, 12)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "低い"
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(45, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(27, 12)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "高い"
        'TkbProcessPriority
        Me.TkbProcessPriority.AutoSize = False
        Me.TkbProcessPriority.LargeChange = 1
        Me.TkbProcessPriority.Location = New System.Drawing.Point(95, 17)
        Me.TkbProcessPriority.Maximum = 5
        Me.TkbProcessPriority.Name = "TkbProcessPriority"
        Me.TkbProcessPriority.Size = New System.Drawing.Size(270, 22)
        Me.TkbProcessPriority.TabIndex = 0
        Me.TkbProcessPriority.TickFrequency = 5
        Me.TkbProcessPriority.Value = 3
        'GroupBox7
        Me.GroupBox7.Controls.Add(Me.RdoErrStop)
        Me.GroupBox7.Controls.Add(Me.RdoErrContinue)
        Me.GroupBox7.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(482, 46)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "転送エラー時の動作"
        'RdoErrStop
        Me.RdoErrStop.AutoSize = True
        Me.RdoErrStop.Location = New System.Drawing.Point(156, 18)
        Me.RdoErrStop.Name = "RdoErrStop"
        Me.RdoErrStop.Size = New System.Drawing.Size(123, 16)
        Me.RdoErrStop.TabIndex = 1
        Me.RdoErrStop.Text = "転送処理を停止する"
        Me.RdoErrStop.UseVisualStyleBackColor = True
        'RdoErrContinue
        Me.RdoErrContinue.AutoSize = True
        Me.RdoErrContinue.Checked = True
        Me.RdoErrContinue.Location = New System.Drawing.Point(17, 19)
        Me.RdoErrContinue.Name = "RdoErrContinue"
        Me.RdoErrContinue.Size = New System.Drawing.Size(123, 16)
        Me.RdoErrContinue.TabIndex = 0
        Me.RdoErrContinue.TabStop = True
        Me.RdoErrContinue.Text = "転送処理を継続する"
        Me.RdoErrContinue.UseVisualStyleBackColor = True
        'BtnCancel
        Me.BtnCancel.Location = New System.Drawing.Point(462, 466)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 40
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        'BtnSave
        Me.BtnSave.Location = New System.Drawing.Point(382, 466)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 23)
        Me.BtnSave.TabIndex = 39
        Me.BtnSave.Text = "保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        'RouterSettingsToF
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(550, 496)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TabSetting)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "RouterSettingsToF"
        Me.Text = "ルーター設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabSetting.ResumeLayout(False)
        Me.TabWatch.ResumeLayout(False)
        Me.TabWatch.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabFs.ResumeLayout(False)
        Me.TabFs.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabMail.ResumeLayout(False)
        Me.TabMail.PerformLayout()
        Me.認証.ResumeLayout(False)
        Me.認証.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabFtp.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.TabDav.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.TabHttp.ResumeLayout(False)
        Me.TabHttp.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.TabUser.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.TabOther.ResumeLayout(False)
        Me.GrpSync.ResumeLayout(False)
        Me.GrpSync.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.TkbProcessPriority, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
