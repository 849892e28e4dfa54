Imports System.IO
Imports FileRouter.Lib

Public Class FtpClientF
    ''' <summary>
    ''' Connection settings read from the file named on the command line; every listing, transfer,
    ''' rename and delete goes through this object, and it stays Nothing when no argument is given.
    ''' </summary>
    Private _FtpObj As ToFtpSetting
    ''' <summary>
    ''' Progress dialog for the transfer in progress, shared between the UI thread and the worker
    ''' thread; the worker sets it back to Nothing when it finishes.
    ''' </summary>
    Private _LoadFrm As LoadingF = Nothing
    ''' <summary>
    ''' Item text captured in BeforeLabelEdit, so that AfterLabelEdit can build the old remote path
    ''' once the label already shows the new text.
    ''' </summary>
    Private _RenameFileName As String
    Private _RenameFileIndex As Integer

    Private Sub FtpClientF_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Element 0 is the program itself, so args(1) is the first real argument, the path of
            ' the saved settings file.
            Dim args As String() = System.Environment.GetCommandLineArgs()
            If args.Length < 2 Then
                Return
            End If
            _FtpObj = ToBaseSetting.LoadFromBinaryFile(args(1))
            Me.Text = _FtpObj.Name & " [" & _FtpObj.ServerAddr & ":" & _FtpObj.PortNum.ToString() & " ]"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Dispose()
        End Try
    End Sub

    Private Sub FtpClientF_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Try
            _FtpObj.DirPath = ""
            ' DirPath is cleared before the server is asked for its working directory; the reply
            ' fills the path box, and every other handler builds remote paths from that box.
            TxtCurrentDir.Text = _FtpObj.PwdCmd()

            ShowFileList()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the directory shown in the path box and rebuilds the list view from it. A leading
    ''' slash is stripped first, so the root "/" is sent as "". The text must not be empty, because
    ''' Substring(0, 1) is read before anything else.
    ''' </summary>
    Private Sub ShowFileList()
        Dim DirName As String = TxtCurrentDir.Text
        If DirName.Substring(0, 1) = "/" Then
            DirName = DirName.Substring(1)
        End If
        Dim lst = _FtpObj.ListCmd(DirName)
        LvFileList.Items().Clear()
        Dim i As ListViewItem
        For Each rec As NListResponse In lst
            i = New ListViewItem()
            i.Text = rec.FileName
            ' The entry type is stored as the image index, and later handlers cast ImageIndex back
            ' to FtpFileType to decide whether an item is a file or a directory. The image list
            ' order must therefore match the enum values.
            i.ImageIndex = rec.FileType
            i.SubItems.Add(rec.Size)
            i.SubItems.Add(rec.TimeStamp)
            i.SubItems.Add(rec.Attr)
            LvFileList.Items.Add(i)
        Next
    End Sub

    Private Sub BtnUpDir_Click(sender As System.Object, e As System.EventArgs) Handles BtnUpDir.Click
        ' Saved before the path is changed, so the Catch can put the box back if the listing
        ' fails.
        Dim CurPath As String = TxtCurrentDir.Text.Trim()
        Try
            If CurPath = "/" Then
                Return
            End If
            Dim NewPath As String = CurPath
            ' A trailing slash is removed before searching for the parent, e.g. "/a/b/" becomes
            ' "/a/b", its last slash is at index 2, and the result is "/a".
            If NewPath.EndsWith("/") Then
                NewPath = NewPath.Substring(0, NewPath.Length - 1)
            End If
            Dim n As Integer = NewPath.LastIndexOf("/")
            ' A last slash at index 0 means a top-level directory such as "/a", whose parent is
            ' the root "/".
            If n = 0 Then
                NewPath = "/"
            Else
                NewPath = NewPath.Substring(0, n)
            End If
            TxtCurrentDir.Text = NewPath

            'パスが存在せず、失敗したらカレントディレクトリを戻します
            ShowFileList()
        Catch ex As Exception
            TxtCurrentDir.Text = CurPath
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TxtCurrentDir_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurrentDir.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                ShowFileList()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub LvFileList_DoubleClick(sender As System.Object, e As System.EventArgs) Handles LvFileList.DoubleClick
        Dim CurPath As String = TxtCurrentDir.Text.Trim()
        Try
            ' Double-click only acts on exactly one selected item; multiple selections are
            ' ignored.
            If LvFileList.SelectedItems.Count <> 1 Then
                Return
            End If
            Dim Item As ListViewItem = LvFileList.SelectedItems(0)
            Dim Name As String = Item.Text
            Dim Type As FtpFileType = Item.ImageIndex

            'ディレクトリ選択時はリストを表示します
            If Type = FtpFileType.Directory Then
                If TxtCurrentDir.Text.Trim() = "/" Then
                    TxtCurrentDir.Text &= Name
                Else
                    TxtCurrentDir.Text &= "/" & Name
                End If

                'パスが存在せず、失敗したらカレントディレクトリを戻します
                ShowFileList()
                Return
            End If

            '実行ファイルの場合は起動しません
            Dim ext As String = Path.GetExtension(Name).ToLower().Replace(".", "")
            If ext = "exe" Or ext = "dll" Or ext = "com" Or ext = "inf" Or ext = "sys" Or ext = "vxd" Or ext = "bat" Or RouterEnviron.ScriptExts.Contains(ext) Then
                Return
            End If

            ' The local copy is named with a 14-digit second-resolution timestamp prefix plus the
            ' remote name, so opening the same file again a second or more later does not
            ' overwrite the earlier copy. CombineUnder throws if the name would resolve outside
            ' the temp directory.
            Dim LocalPath As String = CombineUnder(Path.GetTempPath(), Now.ToString("yyyyMMddHHmmss") & "_" & Name)
            Dim RemotePath As String = TxtCurrentDir.Text & "/" & Name
            _FtpObj.DownloadFile(LocalPath, RemotePath)
            RouterEnviron.OpenDocument(LocalPath)
        Catch ex As Exception
            TxtCurrentDir.Text = CurPath
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Enter repeats the double-click behaviour. Delete removes every selected entry after one
    ''' confirmation, then relists once.
    ''' </summary>
    Private Sub LvFileList_KeyDown(sender As Object, e As KeyEventArgs) Handles LvFileList.KeyDown
        Dim CurPath As String = TxtCurrentDir.Text.Trim()
        Try
            If e.KeyCode = Keys.Enter Then
                If LvFileList.SelectedItems.Count <> 1 Then
                    Return
                End If
                Dim Item As ListViewItem = LvFileList.SelectedItems(0)
                Dim Name As String = Item.Text
                Dim Type As FtpFileType = Item.ImageIndex

                'ディレクトリ選択時はリストを表示します
                If Type = FtpFileType.Directory Then
                    If TxtCurrentDir.Text.Trim() = "/" Then
                        TxtCurrentDir.Text &= Name
                    Else
                        TxtCurrentDir.Text &= "/" & Name
                    End If

                    'パスが存在せず、失敗したらカレントディレクトリを戻します
                    ShowFileList()
                    Return
                End If

                '実行ファイルの場合は起動しません
                Dim ext As String = Path.GetExtension(Name).ToLower().Replace(".", "")
                If ext = "exe" Or ext = "dll" Or ext = "com" Or ext = "inf" Or ext = "sys" Or ext = "vxd" Or ext = "bat" Or RouterEnviron.ScriptExts.Contains(ext) Then
                    Return
                End If

                Dim LocalPath As String = CombineUnder(Path.GetTempPath(), Now.ToString("yyyyMMddHHmmss") & "_" & Name)
                Dim RemotePath As String = TxtCurrentDir.Text & "/" & Name
                _FtpObj.DownloadFile(LocalPath, RemotePath)
                RouterEnviron.OpenDocument(LocalPath)
            ElseIf e.KeyCode = Keys.Delete Then
                If LvFileList.SelectedItems.Count = 0 Then
                    Return
                End If
                If MessageBox.Show("削除してよろしいですか？", "ファイル削除", MessageBoxButtons.YesNo) <> DialogResult.Yes Then
                    Return
                End If

                ' Each entry's full remote path is built from the path box. Entries typed File use
                ' DeleteFile, and every other type goes to DeleteDirectory.
                For Each Item As ListViewItem In LvFileList.SelectedItems
                    Dim Name As String = Item.Text
                    Dim Type As FtpFileType = Item.ImageIndex
                    If TxtCurrentDir.Text.Trim() = "/" Then
                        Name = TxtCurrentDir.Text & Name
                    Else
                        Name = TxtCurrentDir.Text & "/" & Name
                    End If

                    If Type = FtpFileType.File Then
                        _FtpObj.DeleteFile(Name)
                    Else
                        _FtpObj.DeleteDirectory(Name)
                    End If
                Next
                ' Refreshes only after the whole loop. If a delete throws part way, the Catch
                ' skips this refresh, so entries already deleted stay in the list view until the
                ' next listing.
                ShowFileList()
            End If
        Catch ex As Exception
            TxtCurrentDir.Text = CurPath
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LvFileList_KeyUp(sender As Object, e As KeyEventArgs) Handles LvFileList.KeyUp
        ' F2 starts in-place editing of the focused item; the rename itself happens in the
        ' label-edit handlers below.
        If e.KeyCode = Keys.F2 And Not IsNothing(LvFileList.FocusedItem) Then
            LvFileList.FocusedItem.BeginEdit()
        End If
    End Sub

    Private Sub LvFileList_BeforeLabelEdit(sender As Object, e As LabelEditEventArgs) Handles LvFileList.BeforeLabelEdit
        ' Renaming is allowed only with a single selection, so the cached name below is
        ' unambiguous.
        If LvFileList.SelectedItems.Count <> 1 Then
            e.CancelEdit = True
            Return
        End If
        _RenameFileName = LvFileList.SelectedItems(0).Text
        _RenameFileIndex = LvFileList.SelectedItems(0).Index
    End Sub

    Private Sub LvFileList_AfterLabelEdit(sender As Object, e As LabelEditEventArgs) Handles LvFileList.AfterLabelEdit
        Try
            ' Label is Nothing when the edit ends without a change, so there is nothing to send to
            ' the server.
            If IsNothing(e.Label) Then
                e.CancelEdit = True
                Return
            End If

            Dim ls As ListView = sender
            ' The new name is compared exactly (case-sensitive) against every item currently
            ' listed, and a match cancels the edit before the server is contacted.
            For Each it As ListViewItem In ls.Items
                If it.Text = e.Label Then
                    MessageBox.Show("同名のファイルが存在します。", "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.CancelEdit = True
                    Return
                End If
            Next

            Dim NewName As String = e.Label
            Dim OldName As String
            If TxtCurrentDir.Text = "/" Then
                OldName = TxtCurrentDir.Text & _RenameFileName
            Else
                OldName = TxtCurrentDir.Text & "/" & _RenameFileName
            End If
            ' The old name is sent as a full path built from the path box, and the new name as
            ' typed.
            _FtpObj.Rename(OldName, NewName)
        Catch ex As Exception
            ' Cancelling the edit puts the item's previous text back in the list after the server
            ' rejects the rename.
            e.CancelEdit = True
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LvFileList_DragEnter(sender As Object, e As DragEventArgs) Handles LvFileList.DragEnter
        Try
            'ドラッグするデータがファイルのときのみ受付する
            If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Return
            End If

            '単一ファイル、複数ファイルの有無に関係なくファイルオープンする
            Dim FileList As String() = e.Data.GetData(DataFormats.FileDrop)
            For Each FileName As String In FileList
                ' If any dropped path is neither an existing file nor an existing directory, the
                ' effect stays at its default and the drop is refused.
                If Not File.Exists(FileName) And Not Directory.Exists(FileName) Then
                    Return
                End If
            Next
            e.Effect = DragDropEffects.Copy
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LvFileList_DragDrop(sender As Object, e As DragEventArgs) Handles LvFileList.DragDrop
        Try
            ' Uploads run on a worker thread while a modal progress dialog blocks this handler;
            ' the Finally relists the directory whatever the outcome.
            Dim FileList As String() = e.Data.GetData(DataFormats.FileDrop)

            _LoadFrm = New LoadingF()
            _LoadFrm.Text = "アップロード中..."
            _LoadFrm.BtnNavi.ImageIndex = 0
            _LoadFrm.Start()

            '転送スレッドは終了時に_LoadFrmをNothingにするため、ローカルに持って表示する
            Dim LoadFrm As LoadingF = _LoadFrm
            Dim t As New System.Threading.Thread(AddressOf UploadThread)
            ' The dropped paths go to the worker as its single Object parameter.
            t.Start(FileList)
            LoadFrm.ShowDialog()
            'LoadFrmをCloseしてもThreadが動いている限り、ShowDialogは終了しないため、ここでThreadを終了させる
            If t.IsAlive Then
                t.Abort()
                t = Nothing
            End If
            _LoadFrm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'リモートを更新
            Try
                ShowFileList()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try
    End Sub

    Private Sub UploadThread(ByVal param As Object)
        Try
            ' The Object parameter is cast back to the array passed by LvFileList_DragDrop.
            Dim FileList As String() = param
            If FileList.Count = 0 Then
                Return
            End If
            ' Each item's share of a 100-point progress bar, converted to Integer by rounding. For
            ' example, 3 items gives 33, and 200 items gives 0.5, which rounds to 0 and is raised
            ' to the minimum of 1.
            Dim PerRatio As Integer = 100 / FileList.Count
            If PerRatio < 1 Then
                PerRatio = 1
            End If

            'カレントディレクトリはフォームのスレッドで読む
            Dim CurDir As String = Me.Invoke(New Func(Of String)(Function() TxtCurrentDir.Text))
            For Each Src As String In FileList
                Dim Dest As String
                ' Remote targets go into the directory shown in the path box under the local file
                ' or folder name, e.g. "C:\x\a.txt" into "/pub" becomes "/pub/a.txt".
                If CurDir = "/" Then
                    Dest = CurDir & Path.GetFileName(Src)
                Else
                    Dest = CurDir & "/" & Path.GetFileName(Src)
                End If

                ' The dialog is rechecked before each use because the field can already be
                ' Nothing.
                If Not IsNothing(_LoadFrm) Then
                    _LoadFrm.SetFileName(Src)
                End If

                'ファイル
                If File.Exists(Src) Then
                    _FtpObj.UploadFile(Src, Dest)
                End If

                'ディレクトリ
                If Directory.Exists(Src) Then
                    UploadDir(Src, Dest)
                End If

                If Not IsNothing(_LoadFrm) Then
                    _LoadFrm.AddProgress(PerRatio)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_LoadFrm) Then
                _LoadFrm.Stop()
            End If
            ' Clearing the field tells the UI-thread handler that the worker has finished with the
            ' dialog.
            _LoadFrm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Recursively uploads a local folder to the remote path rpath, creating the remote directory
    ''' unless a directory of that name already exists in the parent listing.
    ''' </summary>
    Private Sub UploadDir(ByVal lpath As String, ByVal rpath As String)
        ' Splits rpath at its last slash into parent and leaf, e.g. "/pub/docs" gives parent
        ' "/pub" and leaf "docs", and "/docs" gives parent "" (the same form ShowFileList sends
        ' for the root).
        Dim RemoteDirName As String = rpath.Substring(0, rpath.LastIndexOf("/"))
        Dim LocalDirName As String = rpath.Substring(rpath.LastIndexOf("/") + 1)
        Dim IsExists As Boolean = False
        Dim lst = _FtpObj.ListCmd(RemoteDirName)
        For Each rec As NListResponse In lst
            If rec.FileName = LocalDirName Then
                'ローカルとリモートでファイルとフォルダが相反する時は中断
                If rec.FileType = FtpFileType.File Then
                    ' If the leaf exists remotely as a file, the whole folder and its subtree are
                    ' skipped silently.
                    Return
                ElseIf rec.FileType = FtpFileType.Directory Then
                    IsExists = True
                End If
            End If
        Next

        'リモートにディレクトリが存在しない時に作る
        If Not IsExists Then
            _FtpObj.MakeDirectory(rpath)
        End If

        'ファイルをアップロード
        For Each fn As String In Directory.GetFiles(lpath, "*")
            Dim nam As String = Path.GetFileName(fn)
            _FtpObj.UploadFile(fn, rpath & "/" & nam)
        Next

        '子フォルダ
        For Each dn As String In Directory.GetDirectories(lpath)
            Dim nam As String = Path.GetFileName(dn)
            UploadDir(dn, rpath & "/" & nam)
        Next
    End Sub

    Private Sub LvFileList_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles LvFileList.ItemDrag
        Try
            If LvFileList.SelectedItems.Count = 0 Then
                Return
            End If
            ' Offers the selected items to the drop target as temp-directory paths that do not
            ' exist yet. They are downloaded in LvFileList_QueryContinueDrag at the moment of the
            ' drop, before the target reads them.
            Dim obj As DataObject = New DataObject(DataFormats.FileDrop, GetDownloadFiles())
            LvFileList.DoDragDrop(obj, DragDropEffects.Move)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same temp paths that DownloadThread later writes to, both via CombineUnder on the
    ''' item text; if the two calculations diverged, the drop target would find no files.
    ''' </summary>
    Private Function GetDownloadFiles() As String()
        Dim lst As List(Of String) = New List(Of String)()
        Dim Dest As String = Path.GetTempPath()
        For Each line As ListViewItem In LvFileList.SelectedItems
            Dim LocalPath = CombineUnder(Dest, line.Text)
            lst.Add(LocalPath)
        Next
        Return lst.ToArray
    End Function

    ''' <summary>
    ''' Resolves name under baseDir and throws unless the result lies strictly inside it. A trailing
    ''' separator is added so "C:\Temp" cannot be matched by "C:\TempX". For example, "..\a.txt"
    ''' resolves outside the base and throws, and a name of "" or "." resolves to the base itself
    ''' and throws too.
    ''' </summary>
    Private Shared Function CombineUnder(ByVal baseDir As String, ByVal name As String) As String
        Dim root As String = Path.GetFullPath(baseDir)
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            root &= Path.DirectorySeparatorChar
        End If
        Dim full As String = Path.GetFullPath(Path.Combine(root, name))
        If Not full.StartsWith(root, StringComparison.OrdinalIgnoreCase) OrElse full.Length = root.Length Then
            Throw New IOException("不正なファイル名です: " & name)
        End If
        Return full
    End Function

    ''' <summary>
    ''' Last drag effect reported during the drag, read when the drop happens.
    ''' </summary>
    Private _FeedBackEffect As DragDropEffects = DragDropEffects.None
    Private Sub LvFileList_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles LvFileList.GiveFeedback
        _FeedBackEffect = e.Effect
    End Sub

    Private Sub LvFileList_QueryContinueDrag(sender As Object, e As QueryContinueDragEventArgs) Handles LvFileList.QueryContinueDrag
        Try
            ' Only the final drop is handled here; continuing and cancelled drags pass through
            ' unchanged.
            If e.Action <> DragAction.Drop Then
                Return
            End If

            ' Only a Move drag is accepted, which is the effect LvFileList_ItemDrag offers.
            If _FeedBackEffect <> DragDropEffects.Move Then
                e.Action = DragAction.Cancel
                Return
            End If

            ' A drop while the cursor is still within the form's bounds is cancelled, so dragging
            ' an item inside this window triggers no download.
            If Me.PointToClient(Cursor.Position).X > 0 And Me.PointToClient(Cursor.Position).X < Me.Size.Width And Me.PointToClient(Cursor.Position).Y > 0 And Me.PointToClient(Cursor.Position).Y < Me.Size.Height Then
                e.Action = DragAction.Cancel
                Return
            End If

            ' Name and type are copied from the list view on the UI thread, so the worker never
            ' touches the control.
            Dim FList As List(Of DownloadFile) = New List(Of DownloadFile)()
            For Each line As ListViewItem In LvFileList.SelectedItems
                Dim fl As DownloadFile = New DownloadFile()
                fl.FileName = line.Text
                fl.FileType = line.ImageIndex
                FList.Add(fl)
            Next

            _LoadFrm = New LoadingF()
            _LoadFrm.Text = "ダウンロード中..."
            _LoadFrm.BtnNavi.ImageIndex = 1
            _LoadFrm.Start()

            '転送スレッドは終了時に_LoadFrmをNothingにするため、ローカルに持って表示する
            Dim LoadFrm As LoadingF = _LoadFrm
            Dim t As New System.Threading.Thread(AddressOf DownloadThread)
            t.Start(FList)
            ' The modal dialog keeps this handler from returning until the downloads end, so the
            ' drop completes only after the temp files exist.
            LoadFrm.ShowDialog()
            'LoadFrmをCloseしてもThreadが動いている限り、ShowDialogは終了しないため、ここでThreadを終了させる
            If t.IsAlive Then
                t.Abort()
                t = Nothing
            End If
            _LoadFrm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Recursively copies the remote directory rpath into the local folder lpath, creating the
    ''' folder first. Entries not typed File are treated as directories and recursed into.
    ''' </summary>
    Private Sub DownloadDir(ByVal lpath As String, ByVal rpath As String)
        If Not Directory.Exists(lpath) Then
            Directory.CreateDirectory(lpath)
        End If
        Dim lst = _FtpObj.ListCmd(rpath)
        For Each rec As NListResponse In lst
            ' Names taken from the server listing pass through CombineUnder, so a listed name that
            ' resolves outside lpath throws instead of being written there.
            Dim LocalName As String = CombineUnder(lpath, rec.FileName)
            Dim RemoteName As String = rpath & "/" & rec.FileName
            If rec.FileType = FtpFileType.File Then
                _FtpObj.DownloadFile(LocalName, RemoteName)
            Else
                DownloadDir(LocalName, RemoteName)
            End If
        Next
    End Sub

    Private Sub DownloadThread(ByVal param As Object)
        Try
            Dim FileList As List(Of DownloadFile) = param
            Dim Dest As String = Path.GetTempPath()
            ' Uses the same progress share rule as UploadThread, e.g. 4 items gives 25 points
            ' each.
            Dim PerRatio As Integer = 100 / FileList.Count
            If PerRatio < 1 Then
                PerRatio = 1
            End If
            'カレントディレクトリはフォームのスレッドで読む
            Dim CurDir As String = Me.Invoke(New Func(Of String)(Function() TxtCurrentDir.Text))

            For Each obj As DownloadFile In FileList
                ' The local target is temp path plus item name, matching the paths
                ' GetDownloadFiles handed to the drop target.
                Dim LocalName As String = CombineUnder(Dest, obj.FileName)
                Dim FileType As FtpFileType = obj.FileType
                Dim RemoteName As String

                If CurDir = "/" Then
                    ' Path.GetFileName on the validated local path gives back the plain item name
                    ' used to build the remote path.
                    RemoteName = CurDir & Path.GetFileName(LocalName)
                Else
                    RemoteName = CurDir & "/" & Path.GetFileName(LocalName)
                End If

                If Not IsNothing(_LoadFrm) Then
                    _LoadFrm.SetFileName(RemoteName)
                End If

                If FileType = FtpFileType.File Then
                    _FtpObj.DownloadFile(LocalName, RemoteName)
                Else
                    DownloadDir(LocalName, RemoteName)
                End If

                If Not IsNothing(_LoadFrm) Then
                    _LoadFrm.AddProgress(PerRatio)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FTPクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_LoadFrm) Then
                _LoadFrm.Stop()
            End If
            _LoadFrm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Carries one selected entry's name and type from the UI thread to DownloadThread.
    ''' </summary>
    Private Class DownloadFile
        Public FileName As String
        Public FileType As FtpFileType
    End Class
End Class
