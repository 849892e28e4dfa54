Imports WatchRouter

''' <summary>
''' The router's destinations and rules, through its Router class and, where the process matters, WatchRouter.exe.
''' </summary>
Public Class RouterTests

    ''' <summary>
    ''' Each test builds its own watch folder through NewDir, and every file, filter and backup
    ''' check in that test works on it.
    ''' </summary>
    Private ReadOnly _Watch As String = NewDir("watch")

    ''' <summary>
    ''' Sets the parts every destination shares. The extension filter is empty, so IsTarget's list
    ''' holds no extension and its extension check passes while WatchExtOnly is False. LimitSize is
    ''' -1, which turns the size check off, and all four event kinds are enabled, so the watcher
    ''' attaches every handler. Each test then narrows only what it checks.
    ''' </summary>
    Friend Shared Function Common(Of T As {ToCommonSetting, New})(ByVal watch As String) As T
        Dim s As New T()
        s.Name = "test-router"
        s.WatchDir = watch
        s.ExtFilter = ""
        s.LimitSize = -1
        s.EnableCreateEvent = True
        s.EnableChangeEvent = True
        s.EnableDeleteEvent = True
        s.EnableRenameEvent = True
        Return s
    End Function

    ''' <summary>
    ''' An FTP destination on a local port, in passive and binary mode with UTF-8 names.
    ''' </summary>
    Friend Shared Function Ftp(ByVal watch As String) As ToFtpSetting
        Dim s As ToFtpSetting = Common(Of ToFtpSetting)(watch)
        s.ServerAddr = "127.0.0.1"
        s.PortNum = 2121
        s.UserId = "user"
        s.Passwd = "pass"
        s.IsPassive = True
        s.IsBinary = True
        s.HostEncoding = "UTF-8"
        s.DirPath = ""
        Return s
    End Function

    ''' <summary>
    ''' A WebDAV destination; the WebDAV test later replaces UploadUrl to point at a base
    ''' collection.
    ''' </summary>
    Friend Shared Function Dav(ByVal watch As String) As ToWebDavSetting
        Dim s As ToWebDavSetting = Common(Of ToWebDavSetting)(watch)
        s.UploadUrl = "http://127.0.0.1:8081/"
        s.UserId = "user"
        s.Passwd = "pass"
        s.HostEncoding = "UTF-8"
        Return s
    End Function

    ''' <summary>
    ''' A mail destination on a local port, with To, Cc and Bcc all set.
    ''' </summary>
    Friend Shared Function Mail(ByVal watch As String) As ToMailSetting
        Dim s As ToMailSetting = Common(Of ToMailSetting)(watch)
        s.ServerAddr = "127.0.0.1"
        s.PortNum = 2525
        s.FromAddr = "router@example.com"
        s.ToAddr = "to@example.com"
        s.CcAddr = "cc@example.com"
        s.BccAddr = "bcc@example.com"
        s.Subject = "routed"
        s.Body = "body"
        Return s
    End Function

    ''' <summary>
    ''' The target folder is separate from the watch folder, so copies can be checked apart from the
    ''' originals.
    ''' </summary>
    Private Function Fs() As ToFsSetting
        Dim s As ToFsSetting = Common(Of ToFsSetting)(_Watch)
        s.TargetDir = NewDir("target")
        Return s
    End Function

    ''' <summary>A user program that appends its arguments to a file; returns that file.</summary>
    Private Function UserProgram(ByVal s As ToUserFileSetting) As String
        ' The record and the script share one new folder.
        Dim record As String = Path.Combine(NewDir("user"), "args.txt")
        s.UserFilePath = Path.Combine(Path.GetDirectoryName(record), "prog.sh")
        ' The script appends all its arguments as one space-separated line, so each sent event
        ' adds exactly one line to the record, and the tests compare those lines.
        File.WriteAllText(s.UserFilePath, "#!/bin/sh" & vbLf & "echo ""$@"" >> " & record & vbLf)
        ' The script must be executable before the router can run it.
        Process.Start("chmod", "+x " & s.UserFilePath).WaitForExit()
        ' The tests read the record as soon as Route returns, so they rely on this mode.
        s.SyncExecMode = True
        Return record
    End Function

    ''' <summary>
    ''' Fills the file with byte 65 ('A'), so the default 10-byte file reads "AAAAAAAAAA" in the
    ''' content assertions.
    ''' </summary>
    Private Function NewFile(ByVal name As String, Optional ByVal size As Integer = 10) As String
        Dim p As String = Path.Combine(_Watch, name)
        ' Creates any missing parent folders, so names like "sub/a.txt" work.
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllBytes(p, Enumerable.Repeat(CByte(65), size).ToArray())
        Return p
    End Function

    <Fact>
    Public Sub FileSystemCopiesFollowsARenameAndADelete()
        ' Created copies to the same relative path under TargetDir and creates "sub" there first.
        ' Renamed is routed with the new path first and the old path second, which matches Route's
        ' parameters. Send then moves the existing copy instead of copying again.
        Dim s As ToFsSetting = Fs()
        Dim r As New Router(s)
        Dim f As String = NewFile("sub/a.txt")
        Assert.True(r.Route(WatcherChangeTypes.Created, f))
        Assert.Equal("AAAAAAAAAA", File.ReadAllText(Path.Combine(s.TargetDir, "sub/a.txt")))

        File.Move(f, Path.Combine(_Watch, "sub/b.txt"))
        Assert.True(r.Route(WatcherChangeTypes.Renamed, Path.Combine(_Watch, "sub/b.txt"), f))
        Assert.False(File.Exists(Path.Combine(s.TargetDir, "sub/a.txt")))
        Assert.True(File.Exists(Path.Combine(s.TargetDir, "sub/b.txt")))

        Assert.True(r.Route(WatcherChangeTypes.Deleted, Path.Combine(_Watch, "sub/b.txt")))
        Assert.False(File.Exists(Path.Combine(s.TargetDir, "sub/b.txt")))
    End Sub

    <Fact>
    Public Sub FtpUploadsIntoANewSubfolderRenamesAndDeletes()
        ' Names the subfolder after the watch folder, so the relative path is "<name>/c.txt".
        ' MakeParents must create that folder on the server before the upload.
        Dim r As New Router(Ftp(_Watch))
        Dim sub1 As String = Path.GetFileName(_Watch)
        Dim f As String = NewFile(sub1 & "/c.txt")
        Assert.True(r.Route(WatcherChangeTypes.Created, f))
        Assert.Equal("AAAAAAAAAA", File.ReadAllText(Path.Combine(Srv, "ftp", sub1, "c.txt")))
        File.Move(f, Path.Combine(_Watch, sub1, "d.txt"))
        ' For the rename, the router gives the FTP side the old relative path and only the new
        ' file name.
        Assert.True(r.Route(WatcherChangeTypes.Renamed, Path.Combine(_Watch, sub1, "d.txt"), f))
        Assert.True(File.Exists(Path.Combine(Srv, "ftp", sub1, "d.txt")))
        Assert.True(r.Route(WatcherChangeTypes.Deleted, Path.Combine(_Watch, sub1, "d.txt")))
        Assert.False(File.Exists(Path.Combine(Srv, "ftp", sub1, "d.txt")))
    End Sub

    ''' <summary>Into a base folder whose name has capitals, as the server's names are case-sensitive.</summary>
    <Fact>
    Public Sub WebDavUploadsIntoANewCollectionRenamesAndDeletes()
        Dim s As ToWebDavSetting = Dav(_Watch)
        ' Creates the base collection directly on disk under Srv before the router runs, so only
        ' the subfolder is new to the server.
        Dim baseDir As String = Directory.CreateDirectory(Path.Combine(Srv, "dav", "Base-" & Path.GetFileName(_Watch))).FullName
        ' The URL ends with the base name and has no trailing slash.
        s.UploadUrl = "http://127.0.0.1:8081/" & Path.GetFileName(baseDir)
        Dim r As New Router(s)
        Dim sub1 As String = Path.GetFileName(_Watch)
        Dim f As String = NewFile(sub1 & "/e.txt")
        Assert.True(r.Route(WatcherChangeTypes.Created, f))
        Assert.Equal("AAAAAAAAAA", File.ReadAllText(Path.Combine(baseDir, sub1, "e.txt")))
        File.Move(f, Path.Combine(_Watch, sub1, "f.txt"))
        Assert.True(r.Route(WatcherChangeTypes.Renamed, Path.Combine(_Watch, sub1, "f.txt"), f))
        Assert.True(File.Exists(Path.Combine(baseDir, sub1, "f.txt")))
        Assert.True(r.Route(WatcherChangeTypes.Deleted, Path.Combine(_Watch, sub1, "f.txt")))
        Assert.False(File.Exists(Path.Combine(baseDir, sub1, "f.txt")))
    End Sub

    ''' <summary>SSL level 1 lets a self-signed certificate (a chain error) through for the route's own FTP host only.</summary>
    <Fact>
    Public Sub FtpSslLevelOneTrustsOnlyItsOwnHostsSelfSignedCertificate()
        ' Only the certificate callback that this route installs is checked. The route itself is
        ' expected to fail.
        Dim s As ToFtpSetting = Ftp(_Watch)
        s.EnableSsl = True
        s.SslLevel = 1
        Assert.False(New Router(s).Route(WatcherChangeTypes.Created, NewFile("ssl.txt")))
        Dim check As Net.Security.RemoteCertificateValidationCallback = Net.ServicePointManager.ServerCertificateValidationCallback
        ' Takes the global callback and clears it, so later tests do not inherit it.
        Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
        ' A chain error is accepted for the route's own host but refused for any other host. A
        ' name mismatch is refused even for the own host.
        Assert.True(check("127.0.0.1", Nothing, Nothing, Net.Security.SslPolicyErrors.RemoteCertificateChainErrors))
        Assert.False(check("other.example", Nothing, Nothing, Net.Security.SslPolicyErrors.RemoteCertificateChainErrors))
        Assert.False(check("127.0.0.1", Nothing, Nothing, Net.Security.SslPolicyErrors.RemoteCertificateNameMismatch))
    End Sub

    <Fact>
    Public Sub MailSendsTheFileAttached()
        ' The GUID makes the name unique, so the match cannot hit a message left by an earlier
        ' run.
        Dim name As String = "mail-" & Guid.NewGuid().ToString("N") & ".txt"
        Assert.True(New Router(Mail(_Watch)).Route(WatcherChangeTypes.Created, NewFile(name)))
        ' Polls with WaitFor until some message in Srv/mail/new contains the file name.
        Assert.True(WaitFor(Function() Directory.GetFiles(Path.Combine(Srv, "mail", "new")).Any(Function(m) File.ReadAllText(m).Contains(name))))
    End Sub

    ''' <summary>A send that fails frees the attached file and puts back the certificate check it had loosened.</summary>
    <Fact>
    Public Sub AFailedMailSendReleasesTheFileAndTheCertificateCheck()
        Dim s As ToMailSetting = Mail(_Watch)
        ' Port 1 makes the send fail, while SSL level 1 still loosens the certificate check first.
        s.PortNum = 1
        s.EnableSsl = True
        s.SslLevel = 1
        ' Captured before the send, so Assert.Same can show that the original callback is back.
        Dim check As Net.Security.RemoteCertificateValidationCallback = Net.ServicePointManager.ServerCertificateValidationCallback
        Dim f As String = NewFile("unsent.txt")
        Assert.False(New Router(s).Route(WatcherChangeTypes.Created, f))
        Assert.Same(check, Net.ServicePointManager.ServerCertificateValidationCallback)
        ' Opening with FileShare.None throws if the failed send still holds the attachment open.
        File.Open(f, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
    End Sub

    <Fact>
    Public Sub HttpPostsTheFourFields()
        ' The Attr settings are the form field names that carry the event, watch folder, full path
        ' and file.
        Dim s As ToHttpSetting = Common(Of ToHttpSetting)(_Watch)
        s.UpUrl = "http://127.0.0.1:8082/upload"
        s.Encoding = "UTF-8"
        s.AttrEventType = "ev"
        s.AttrWatchDir = "dir"
        s.AttrFullPath = "full"
        s.AttrUploadFile = "file"
        ' The Japanese file name checks that names go through the UTF-8 setting unchanged.
        Dim f As String = NewFile("ファイル.txt")
        Assert.True(New Router(s).Route(WatcherChangeTypes.Created, f))
        ' Only the last line is compared: the four fields in order, and the bare file name for the
        ' file field.
        Dim line As String = File.ReadAllLines(Path.Combine(Srv, "http", "fields.jsonl")).Last()
        Assert.Equal("{""ev"": ""Created"", ""dir"": """ & _Watch & """, ""full"": """ & f & """, ""file"": ""ファイル.txt""}", line)
        Assert.Equal("AAAAAAAAAA", File.ReadAllText(Path.Combine(Srv, "http", "ファイル.txt")))
    End Sub

    <Fact>
    Public Sub UserProgramGetsPathEventAndOldPath()
        Dim s As ToUserFileSetting = Common(Of ToUserFileSetting)(_Watch)
        Dim record As String = UserProgram(s)
        Dim r As New Router(s)
        Dim f As String = NewFile("g.txt")
        Assert.True(r.Route(WatcherChangeTypes.Created, f))
        ' The renamed path "g.txt2" does not exist. IsTarget skips the size check for missing
        ' files, and "txt2" passes the empty filter, so the event is still sent.
        Assert.True(r.Route(WatcherChangeTypes.Renamed, f & "2", f))
        Assert.Equal({f & " Created", f & "2 Renamed " & f}, File.ReadAllLines(record))
    End Sub

    <Fact>
    Public Sub SplitRenameIsADeleteAndACreate()
        Dim s As ToUserFileSetting = Common(Of ToUserFileSetting)(_Watch)
        Dim record As String = UserProgram(s)
        ' With this flag, Route calls itself with Deleted for the old path and then Created for
        ' the new path. The record therefore shows the delete first.
        s.SplitDeleteAndCreate = True
        Dim f As String = NewFile("h.txt")
        Assert.True(New Router(s).Route(WatcherChangeTypes.Renamed, f, f & ".old"))
        Assert.Equal({f & ".old Deleted", f & " Created"}, File.ReadAllLines(record))
    End Sub

    <Fact>
    Public Sub ExtensionFilterRoutesOnlyOrAllBut()
        Dim s As ToUserFileSetting = Common(Of ToUserFileSetting)(_Watch)
        Dim record As String = UserProgram(s)
        ' The router reads the setting object on every call, so changing WatchExtOnly after the
        ' router is built takes effect. With only False, "i.BAK" becomes "bak", which is listed,
        ' and is skipped while "i.txt" is sent. With only True, the reverse happens. The record is
        ' therefore i.txt then i.BAK.
        s.ExtFilter = "bak,obj"
        Dim r As New Router(s)
        For Each only As Boolean In {False, True}
            s.WatchExtOnly = only
            r.Route(WatcherChangeTypes.Created, NewFile("i.BAK"))
            r.Route(WatcherChangeTypes.Created, NewFile("i.txt"))
        Next
        Assert.Equal({Path.Combine(_Watch, "i.txt") & " Created", Path.Combine(_Watch, "i.BAK") & " Created"}, File.ReadAllLines(record))
    End Sub

    <Fact>
    Public Sub SizeLimitSkipsFilesAboveOrBelow()
        Dim s As ToUserFileSetting = Common(Of ToUserFileSetting)(_Watch)
        Dim record As String = UserProgram(s)
        s.IsLimitFileSize = True
        ' LimitSize 1 means 1024 bytes. As an upper limit, 1025 is skipped and 1024 is sent. As a
        ' lower limit, neither file is below 1024, so both are sent. That gives small, big, small.
        s.LimitSize = 1
        Dim r As New Router(s)
        For Each up As Boolean In {True, False}
            s.IsUpLimit = up
            r.Route(WatcherChangeTypes.Created, NewFile("big.txt", 1025))
            r.Route(WatcherChangeTypes.Created, NewFile("small.txt", 1024))
        Next
        Assert.Equal({Path.Combine(_Watch, "small.txt") & " Created", Path.Combine(_Watch, "big.txt") & " Created", Path.Combine(_Watch, "small.txt") & " Created"}, File.ReadAllLines(record))
    End Sub

    <Fact>
    Public Sub BackupTimeIsATickedWeekdayAtItsHourAndMinute()
        Dim s As ToFsSetting = Fs()
        s.SyncTue = True
        s.SyncHour = 13
        s.SyncMin = 20
        Dim tue As New DateTime(2026, 12, 15, 13, 20, 0)
        ' IsSyncTime stays False until EnableSync is set. After that, only the ticked weekday at
        ' 13:20 exactly matches, so one minute later or one day later does not.
        Assert.False(s.IsSyncTime(tue))
        s.EnableSync = True
        Assert.True(s.IsSyncTime(tue))
        Assert.False(s.IsSyncTime(tue.AddMinutes(1)))
        Assert.False(s.IsSyncTime(tue.AddDays(1)))
    End Sub

    <Fact>
    Public Sub BackupSendsEveryFileOfTheFolder()
        Dim s As ToFsSetting = Fs()
        NewFile("j.txt")
        NewFile("sub/k.txt")
        ' Without IsWatchSubDir, Backup lists only the top folder, so sub/k.txt is not sent.
        Assert.True(New Router(s).Backup())
        Assert.True(File.Exists(Path.Combine(s.TargetDir, "j.txt")))
        Assert.False(File.Exists(Path.Combine(s.TargetDir, "sub/k.txt")))
        s.IsWatchSubDir = True
        Assert.True(New Router(s).Backup())
        Assert.True(File.Exists(Path.Combine(s.TargetDir, "sub/k.txt")))
    End Sub

    <Fact>
    Public Sub AFailedTransferStopsTheRouterOnlyWithStopOnError()
        For Each stopOnError As Boolean In {True, False}
            Dim s As ToFtpSetting = Ftp(_Watch)
            s.PortNum = 1
            s.OnErrorStop = stopOnError
            ' The router process loads these settings from the saved file. The log is named after
            ' the file, which is why the last assertion reads test-stop.log.
            s.SettingFile = Path.Combine(NewDir("trs"), "test-stop.trs")
            s.SaveToBinaryFile()
            Dim psi As New ProcessStartInfo(RouterEnviron.GetWatchRouterPath(), """" & s.SettingFile & """") With {.UseShellExecute = False}
            Using p As Process = Process.Start(psi)
                ' Gives the process time to start watching, since a file made before the watcher
                ' starts raises no event.
                Threading.Thread.Sleep(3000)
                NewFile("fail-" & stopOnError.ToString() & ".txt")
                ' WaitForExit is True only if the process ended within 15 seconds. That must
                ' happen exactly when OnErrorStop is set, and the self-kill leaves a non-zero exit
                ' code.
                Assert.Equal(stopOnError, p.WaitForExit(15000))
                If stopOnError Then Assert.NotEqual(0, p.ExitCode) Else p.Kill()
            End Using
        Next
        ' Both runs write to the same log, and the failed transfer logs its exception there.
        Assert.Contains("Exception", File.ReadAllText(Path.Combine(RouterEnviron.GetLogsDir(), "test-stop.log")))
    End Sub

End Class
