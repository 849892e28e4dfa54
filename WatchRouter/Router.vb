Imports System.IO
Imports FileRouter.Lib

''' <summary>
''' 監視ディレクトリのファイルイベントを転送先に送る.
''' </summary>
Public Class Router

    ''' <summary>
    ''' Kept by reference and read on every call, so later changes to the setting object affect
    ''' routing.
    ''' </summary>
    Private ReadOnly _Setting As ToCommonSetting
    ''' <summary>
    ''' Makes watcher events and Backup send one at a time.
    ''' </summary>
    Private ReadOnly _Lock As New Object
    ''' <summary>
    ''' Held in a field so the watcher stays referenced while it raises events.
    ''' </summary>
    Private _Watcher As FileSystemWatcher

    Public Sub New(ByVal setting As ToCommonSetting)
        _Setting = setting
        Dim fs As ToFsSetting = TryCast(setting, ToFsSetting)
        ' For a file system route with authentication, connects to the target before anything is
        ' copied.
        If fs IsNot Nothing AndAlso fs.EnableFsAuth Then
            ToFsSetting.ConnectRemoteDir(fs.TargetDir, fs.FsAuthUserId, fs.FsAuthPasswd)
        End If
    End Sub

    ''' <summary>
    ''' 監視を開始する. 転送に失敗し OnErrorStop のときはプロセスを終了する.
    ''' </summary>
    Public Sub Watch()
        _Watcher = New FileSystemWatcher(_Setting.WatchDir)
        _Watcher.IncludeSubdirectories = _Setting.IsWatchSubDir
        _Watcher.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.DirectoryName Or NotifyFilters.LastWrite Or NotifyFilters.Size
        ' Only the enabled event kinds get a handler. Raising starts last, after all handlers are
        ' attached.
        If _Setting.EnableCreateEvent Then AddHandler _Watcher.Created, AddressOf OnWatcherEvent
        If _Setting.EnableChangeEvent Then AddHandler _Watcher.Changed, AddressOf OnWatcherEvent
        If _Setting.EnableDeleteEvent Then AddHandler _Watcher.Deleted, AddressOf OnWatcherEvent
        If _Setting.EnableRenameEvent Then AddHandler _Watcher.Renamed, AddressOf OnWatcherEvent
        _Watcher.EnableRaisingEvents = True
    End Sub

    Private Sub OnWatcherEvent(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        ' Only rename events carry an old path; other events pass Nothing.
        Dim oldPath As String = If(TypeOf e Is RenamedEventArgs, CType(e, RenamedEventArgs).OldFullPath, Nothing)
        If Not Me.Route(e.ChangeType, e.FullPath, oldPath) AndAlso _Setting.OnErrorStop Then
            RouterLog.Write(RouterLogLevel.Error, _Setting.Name & " のルーターを転送エラーで停止します。")
            ' Mono's Environment.Exit can hang while it suspends the other threads, so the process kills itself.
            Process.GetCurrentProcess().Kill()
        End If
    End Sub

    ''' <summary>
    ''' 1件のイベントを転送する.
    ''' </summary>
    ''' <returns>転送に失敗したとき False</returns>
    Public Function Route(ByVal eventType As WatcherChangeTypes, ByVal fpath As String, Optional ByVal oldPath As String = Nothing) As Boolean
        If eventType = WatcherChangeTypes.Renamed AndAlso _Setting.SplitDeleteAndCreate Then
            ' Uses And, not AndAlso, so the create is still sent when the delete fails. The result
            ' is False if either half fails. Each half is filtered on its own path.
            Return Me.Route(WatcherChangeTypes.Deleted, oldPath) And Me.Route(WatcherChangeTypes.Created, fpath)
        End If
        If Not Me.IsTarget(fpath) Then
            ' A filtered-out file counts as success, so it never triggers OnErrorStop.
            Return True
        End If

        SyncLock _Lock
            Try
                ' Logs, for example, "Renamed : /w/b.txt <- /w/a.txt".
                RouterLog.Write(RouterLogLevel.Info, eventType.ToString() & " : " & fpath & If(oldPath Is Nothing, "", " <- " & oldPath))
                Me.Send(eventType, fpath, oldPath)
                Return True
            Catch ex As Exception
                RouterLog.WriteException(ex)
                Return False
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 拡張子フィルタとファイルサイズの転送条件を満たすか.
    ''' </summary>
    Private Function IsTarget(ByVal fpath As String) As Boolean
        ' For example, "i.BAK" gives "bak", and a name without an extension gives "".
        Dim ext As String = Path.GetExtension(fpath).TrimStart("."c).ToLower()
        ' Splits on commas and spaces and drops empty entries, so "bak, obj" gives {bak, obj}.
        Dim exts As String() = If(_Setting.ExtFilter, "").ToLower().Split(New Char() {","c, " "c}, StringSplitOptions.RemoveEmptyEntries)
        ' With WatchExtOnly, only listed extensions pass. Without it, every extension except the
        ' listed ones passes.
        If exts.Contains(ext) <> _Setting.WatchExtOnly Then
            Return False
        End If

        ' LimitSize is in KB. A file of exactly LimitSize*1024 bytes passes either way. Missing
        ' files, such as deleted ones, skip this check.
        If _Setting.IsLimitFileSize AndAlso _Setting.LimitSize <> -1 AndAlso File.Exists(fpath) Then
            Dim size As Long = New FileInfo(fpath).Length
            If _Setting.IsUpLimit AndAlso size > _Setting.LimitSize * 1024 Then
                Return False
            End If
            If Not _Setting.IsUpLimit AndAlso size < _Setting.LimitSize * 1024 Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>監視ディレクトリからの相対パス</summary>
    Private Function RelPath(ByVal fpath As String) As String
        ' With WatchDir "/w/" and path "/w/sub/a.txt", the trimmed "/w" has length 2, and +1 skips
        ' the separator, giving "sub/a.txt". fpath must start with WatchDir.
        Return fpath.Substring(_Setting.WatchDir.TrimEnd("/"c, "\"c).Length + 1)
    End Function

    Private Sub Send(ByVal eventType As WatcherChangeTypes, ByVal fpath As String, ByVal oldPath As String)
        ' Checked on the new path, so it is False for deletes.
        Dim isDir As Boolean = Directory.Exists(fpath)
        Dim rel As String = Me.RelPath(fpath).Replace("\", "/")
        Dim oldRel As String = If(oldPath Is Nothing, Nothing, Me.RelPath(oldPath).Replace("\", "/"))
        ' Changed counts as a new file; only the mail case uses this.
        Dim created As Boolean = eventType = WatcherChangeTypes.Created OrElse eventType = WatcherChangeTypes.Changed

        Select Case _Setting.Proto
            Case RoutingProtoType.FileSystem
                Dim fs As ToFsSetting = CType(_Setting, ToFsSetting)
                Dim dest As String = Path.Combine(fs.TargetDir, rel)
                Dim oldDest As String = If(oldRel Is Nothing, Nothing, Path.Combine(fs.TargetDir, oldRel))
                ' A delete removes whatever sits at the target: a file, or a folder with its
                ' contents.
                If eventType = WatcherChangeTypes.Deleted Then
                    If File.Exists(dest) Then File.Delete(dest)
                    If Directory.Exists(dest) Then Directory.Delete(dest, True)
                ElseIf eventType = WatcherChangeTypes.Renamed AndAlso File.Exists(oldDest) Then
                    File.Move(oldDest, dest)
                ElseIf eventType = WatcherChangeTypes.Renamed AndAlso Directory.Exists(oldDest) Then
                    Directory.Move(oldDest, dest)
                ElseIf isDir Then
                    Directory.CreateDirectory(dest)
                Else
                    Directory.CreateDirectory(Path.GetDirectoryName(dest))
                    ' Overwrites, so a Changed event replaces the earlier copy.
                    File.Copy(fpath, dest, True)
                End If

            Case RoutingProtoType.FTP
                Dim ftp As ToFtpSetting = CType(_Setting, ToFtpSetting)
                If eventType = WatcherChangeTypes.Deleted Then
                    ftp.DeleteFile(rel)
                ElseIf eventType = WatcherChangeTypes.Renamed Then
                    ' Passes the old relative path with just the new file name.
                    ftp.Rename(oldRel, Path.GetFileName(fpath))
                Else
                    ' Creates the missing parent folders before the item itself.
                    Me.MakeParents(rel, AddressOf ftp.MakeDirectory)
                    If isDir Then
                        ftp.MakeDirectory(rel)
                    Else
                        ftp.UploadFile(fpath, rel)
                    End If
                End If

            Case RoutingProtoType.WebDAV
                Dim dav As ToWebDavSetting = CType(_Setting, ToWebDavSetting)
                If eventType = WatcherChangeTypes.Deleted Then
                    dav.DeleteFile(rel)
                ElseIf eventType = WatcherChangeTypes.Renamed Then
                    ' Passes both relative paths.
                    dav.RenameFile(oldRel, rel)
                Else
                    Me.MakeParents(rel, AddressOf dav.MakeCollection)
                    If isDir Then
                        dav.MakeCollection(rel)
                    Else
                        dav.UploadFile(fpath, rel)
                    End If
                End If

            Case RoutingProtoType.MAIL
                ' Deletes, renames and folders send no mail and still count as success.
                If created AndAlso Not isDir Then
                    CType(_Setting, ToMailSetting).SendMail(New List(Of String) From {fpath})
                End If

            Case RoutingProtoType.HTTP
                ' HTTP and the user program receive every event kind with its paths.
                CType(_Setting, ToHttpSetting).PostFile(eventType, fpath)

            Case RoutingProtoType.USERFILE
                CType(_Setting, ToUserFileSetting).ExecUserFile(eventType, fpath, oldPath)
        End Select
    End Sub

    ''' <summary>
    ''' 転送先にない親フォルダを作る（既にあるときのエラーは無視する）.
    ''' </summary>
    Private Sub MakeParents(ByVal rel As String, ByVal makeDir As Action(Of String))
        ' For "a/b/c.txt", creates "a" and then "a/b"; the last part is left to the caller. Only
        ' WebException is ignored, so other errors reach Route.
        Dim parts As String() = rel.Split("/"c)
        For i As Integer = 1 To parts.Length - 1
            Try
                makeDir(String.Join("/", parts, 0, i))
            Catch ex As System.Net.WebException
            End Try
        Next
    End Sub

    ''' <summary>
    ''' 監視ディレクトリの全ファイルを作成イベントとして転送する.
    ''' </summary>
    ''' <returns>すべて転送できたとき True</returns>
    Public Function Backup() As Boolean
        RouterLog.Write(RouterLogLevel.Info, _Setting.Name & " のバックアップを開始します。")
        Dim ok As Boolean = True
        Dim opt As SearchOption = If(_Setting.IsWatchSubDir, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
        ' Every file is routed as Created. Route comes before "And ok", so the remaining files are
        ' still tried after a failure.
        For Each f As String In Directory.GetFiles(_Setting.WatchDir, "*", opt)
            ok = Me.Route(WatcherChangeTypes.Created, f) And ok
        Next
        Return ok
    End Function

End Class
