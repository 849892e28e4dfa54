Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Threading
Imports FileRouter.Lib

''' <summary>
''' Windows Forms browser for a single WebDAV location, driven by a settings file passed on the
''' command line. It lists folders, navigates, opens and deletes entries, renames entries in place,
''' uploads dropped local files and downloads items dragged out to other windows.
''' </summary>
Public Class WebDavClientF

    ''' <summary>
    ''' Settings object loaded in Load; every WebDAV request (PropFind, upload, download, delete,
    ''' rename, MkCol) goes through it, with URLs built from TxtCurrentDir.
    ''' </summary>
    Private _DavObj As ToWebDavSetting
    ''' <summary>
    ''' Progress dialog shared by the UI thread and the current transfer thread; each worker sets it
    ''' back to Nothing when it finishes, so every use checks it first.
    ''' </summary>
    Private _LoadFrm As LoadingF = Nothing
    ''' <summary>
    ''' Name of the item as it was before a label edit, saved by BeforeLabelEdit because
    ''' AfterLabelEdit only carries the new text.
    ''' </summary>
    Private _RenameFileName As String
    Private _RenameFileIndex As Integer
    ''' <summary>
    ''' Last drop effect reported by the drag target during an outgoing drag, read by
    ''' QueryContinueDrag to decide whether to download.
    ''' </summary>
    Private _FeedBackEffect As DragDropEffects = DragDropEffects.None

    ''' <summary>
    ''' ドラッグするファイル情報クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private Class DownloadFile
        ''' <summary>
        ''' Name and type of a dragged item, copied on the UI thread so DownloadThread never has to
        ''' read the ListView.
        ''' </summary>
        Public FileName As String
        Public FileType As WebDavFileType
    End Class

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
    End Sub

    ' #########################################################
    ' フォームのロード
    ' #########################################################
    Private Sub WebDavClientF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Element 0 is the program path, so the settings file path must be element 1.
            Dim cmds As String() = System.Environment.GetCommandLineArgs

            ' With no argument the form opens without loading any settings.
            If cmds.Length < 2 Then
                Exit Sub
            End If

            _DavObj = CType(ToBaseSetting.LoadFromBinaryFile(cmds(1)), ToWebDavSetting)

            ' The title shows the start URL, and the text box becomes the single source of the
            ' current directory URL for all later requests.
            Me.Text = _DavObj.Name & _
                " [" & _DavObj.UploadUrl & " ]"

            Me.TxtCurrentDir.Text = _DavObj.UploadUrl

            ' From here on, requests are built only from TxtCurrentDir, not from the setting's own
            ' URL.
            _DavObj.UploadUrl = ""

        Catch ex As Exception
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A settings file that cannot be loaded closes the form instead of leaving an unusable
            ' window.
            Me.Dispose()
        End Try
    End Sub

    Private Sub WebDavClientF_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' The first listing runs in Shown rather than Load, so the window is already visible
            ' when a slow or failing request shows its error.
            ShowFileList()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Dispose()
        End Try
    End Sub

    ' #########################################################
    ' ファイル一覧を作成
    ' #########################################################
    Private Sub ShowFileList()
        Dim puri As String = Me.TxtCurrentDir.Text
        ' Fetches the entries under the URL in the text box; a failure throws to the caller, and
        ' the old list stays on screen because Clear has not run yet.
        Dim flist As List(Of PropInfo) = _DavObj.PropFind(puri)

        Me.LvFileList.Items.Clear()

        For Each info As PropInfo In flist

            Dim li As New ListViewItem

            ' Sub-items fill the size and last-modified columns; the first column comes from
            ' li.Text, set below.
            li.SubItems.Add(info.Size)
            li.SubItems.Add(info.LastModify)

            ' The enum value doubles as the image index, and the handlers below read it back with
            ' CType(li.ImageIndex, WebDavFileType) to learn the item type.
            li.ImageIndex = info.FileType

            If info.FileType = WebDavFileType.Collection Then
                ' Collection names end in "/", so it is dropped before taking the last segment:
                ' ".../dav/docs/" becomes ".../dav/docs", then "docs".
                info.FileName = info.FileName.Substring(0, info.FileName.Length - 1)
            End If

            li.Text = info.FileName.Substring(info.FileName.LastIndexOf("/") + 1)

            Me.LvFileList.Items.Add(li)

        Next
    End Sub

    ' #########################################################
    ' 親フォルダへの移動
    ' #########################################################
    Private Sub BtnUpDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpDir.Click
        Dim currentdir As String = Me.TxtCurrentDir.Text.Trim

        Try
            Dim ddir As String = currentdir
            Dim pos As Integer

            If ddir.EndsWith("/") Then
                ddir = ddir.Substring(0, ddir.Length - 1)
            End If

            pos = ddir.LastIndexOf("/")
            ' Keeping pos + 1 characters leaves a trailing "/", which the open and navigate
            ' handlers depend on when they append names directly.
            ddir = ddir.Substring(0, pos + 1)

            Me.TxtCurrentDir.Text = ddir
            ShowFileList()

        Catch ex As Exception
            ' Restores the previous URL if the parent listing fails, so the text box still matches
            ' the displayed list.
            Me.TxtCurrentDir.Text = currentdir
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' #########################################################
    ' URL入力後のリターンキーを押下時の処理
    ' #########################################################
    Private Sub TxtCurrentDir_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurrentDir.KeyDown
        ' Only Enter triggers a reload, so the URL can be edited freely before it is requested.
        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If

        Try
            ShowFileList()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' #########################################################
    ' ファイルオープン（ダブルクリック）
    ' #########################################################
    Private Sub LvFileList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvFileList.DoubleClick
        Dim orguri As String = Me.TxtCurrentDir.Text.Trim

        Try
            ' Only a single selection opens or enters an item; zero or several selected items are
            ' ignored.
            If Me.LvFileList.SelectedItems.Count <> 1 Then
                Exit Sub
            End If

            Dim li As ListViewItem = Me.LvFileList.SelectedItems(0)
            Dim fname As String = li.Text
            Dim ftype As WebDavFileType = CType(li.ImageIndex, WebDavFileType)

            If ftype = WebDavFileType.Collection Then
                ' Appends the folder name plus "/", so the current directory URL keeps its
                ' trailing slash invariant.
                Me.TxtCurrentDir.Text = Me.TxtCurrentDir.Text & fname & "/"
                ShowFileList()
                Exit Sub
            End If


            ' Extension without the dot and lower-cased, e.g. "Setup.EXE" gives "exe".
            Dim ext As String = Path.GetExtension(fname).ToLower.Replace(".", "")

            ' Executables, drivers, batch files and any extension listed in
            ' RouterEnviron.ScriptExts are never downloaded or opened; the handler just returns.
            If ext = "exe" Or _
                ext = "dll" Or _
                ext = "com" Or _
                ext = "inf" Or _
                ext = "sys" Or _
                ext = "vxd" Or _
                ext = "bat" Or _
                RouterEnviron.ScriptExts.Contains(ext) Then
                Exit Sub
            End If

            ' A fourteen-digit timestamp prefix keeps repeated opens of the same name from
            ' colliding in the temp folder; CombineUnder throws if the name would leave it.
            Dim ltempfile As String = CombineUnder(Path.GetTempPath, Now.ToString("yyyyMMddHHmmss") & "_" & fname)
            Dim rtempfile As String = _
                Me.TxtCurrentDir.Text & fname

            ' The download must finish before OpenDocument runs, because the opened file is the
            ' local copy.
            _DavObj.DownloadFile(ltempfile, rtempfile)

            RouterEnviron.OpenDocument(ltempfile)
        Catch ex As Exception
            Me.TxtCurrentDir.Text = orguri
            MessageBox.Show(ex.Message, "WebDAVPクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' #########################################################
    ' キーダウン
    ' #########################################################
    Private Sub LvFileList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LvFileList.KeyDown
        Dim orguri As String = Me.TxtCurrentDir.Text.Trim()

        Try
            ' エンター
            If e.KeyCode = Keys.Enter Then
                If Me.LvFileList.SelectedItems.Count <> 1 Then
                    Exit Sub
                End If

                Dim li As ListViewItem = Me.LvFileList.SelectedItems(0)
                Dim fname As String = li.Text
                Dim ftype As WebDavFileType = CType(li.ImageIndex, WebDavFileType)

                If ftype = WebDavFileType.Collection Then
                    Me.TxtCurrentDir.Text = Me.TxtCurrentDir.Text & fname & "/"
                    ShowFileList()
                    Exit Sub
                End If


                Dim ext As String = Path.GetExtension(fname).ToLower.Replace(".", "")

                If ext = "exe" Or _
                    ext = "dll" Or _
                    ext = "com" Or _
                    ext = "inf" Or _
                    ext = "sys" Or _
                    ext = "vxd" Or _
                    ext = "bat" Or _
                    RouterEnviron.ScriptExts.Contains(ext) Then
                    Exit Sub
                End If

                Dim ltempfile As String = CombineUnder(Path.GetTempPath, Now.ToString("yyyyMMddHHmmss") & "_" & fname)
                Dim rtempfile As String = _
                    Me.TxtCurrentDir.Text & fname

                _DavObj.DownloadFile(ltempfile, rtempfile)

                RouterEnviron.OpenDocument(ltempfile)

                Exit Sub
            ElseIf e.KeyCode = Keys.Delete Then
                If Me.LvFileList.SelectedItems.Count = 0 Then
                    Exit Sub
                End If

                If MessageBox.Show("削除してよろしいですか？", "ファイル削除", _
                    MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If

                ' Files and collections need different delete requests; an exception midway leaves
                ' earlier deletions in place and skips the refresh below.
                For Each li As ListViewItem In Me.LvFileList.SelectedItems
                    Dim fname As String = li.Text
                    Dim ftype As WebDavFileType = CType(li.ImageIndex, WebDavFileType)

                    fname = Me.TxtCurrentDir.Text & fname

                    If ftype = WebDavFileType.File Then
                        _DavObj.DeleteFile(fname)
                    Else
                        _DavObj.DeleteCollection(fname)
                    End If
                Next

                ' The list is reloaded only after every selected item has been deleted.
                ShowFileList()

                Exit Sub
            End If

        Catch ex As Exception
            Me.TxtCurrentDir.Text = orguri

            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ' #########################################################
    ' キーアップ
    ' #########################################################
    Private Sub LvFileList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LvFileList.KeyUp

        ' Label editing starts on F2 for the focused item, which then raises BeforeLabelEdit and
        ' AfterLabelEdit.
        If e.KeyCode = Keys.F2 And Not IsNothing(Me.LvFileList.FocusedItem) Then
            ' F2でファイル名編集モード
            Me.LvFileList.FocusedItem.BeginEdit()
        End If

    End Sub

    Private Sub LvFileList_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles LvFileList.BeforeLabelEdit
        ' Renaming works on exactly one selected item; otherwise the edit is cancelled before it
        ' starts.
        If Me.LvFileList.SelectedItems.Count <> 1 Then
            e.CancelEdit = True
            Exit Sub
        End If

        _RenameFileName = Me.LvFileList.SelectedItems(0).Text
        _RenameFileIndex = Me.LvFileList.SelectedItems(0).Index
    End Sub

    Private Sub LvFileList_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles LvFileList.AfterLabelEdit
        Try
            ' Label is Nothing when the user leaves the edit without changing the text, so there
            ' is nothing to rename.
            If IsNothing(e.Label) Then
                e.CancelEdit = True
                Exit Sub
            End If

            Dim list As ListView = CType(sender, ListView)
            Dim li As ListViewItem

            ' The new name is compared with every displayed name in the current folder; a match
            ' cancels the edit and keeps the old text.
            For Each li In list.Items
                If li.Text = e.Label Then
                    MessageBox.Show("同名のファイルが存在します。", "WebDAVクライアント", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.CancelEdit = True
                    Exit Sub
                End If
            Next

            Dim enc = Encoding.GetEncoding(_DavObj.HostEncoding)
            ' Only the new name is URL-encoded, using the host's configured encoding; the old name
            ' is appended from the list text as it stands.
            Dim rname As String = HttpUtility.UrlEncode(e.Label, enc)

            Dim rnameto As String = Me.TxtCurrentDir.Text & rname
            Dim namefrom As String = Me.TxtCurrentDir.Text & _RenameFileName

            ' On success the edit is not cancelled, so the ListView keeps the new label without
            ' reloading the list.
            _DavObj.RenameFile(namefrom, rnameto)
        Catch ex As Exception
            e.CancelEdit = True
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' #########################################################
    ' ドラックエンター
    ' #########################################################
    Private Sub LvFileList_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LvFileList.DragEnter
        Try
            ' Only Explorer-style file drops are accepted; anything else leaves Effect at None and
            ' the drop is refused.
            If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Exit Sub
            End If

            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For Each dropfile As String In files
                ' If any dropped path is neither an existing file nor an existing folder, the
                ' handler returns before setting Copy, so the whole drop is refused.
                If Not File.Exists(dropfile) And Not Directory.Exists(dropfile) Then
                    Exit Sub
                End If
            Next

            e.Effect = DragDropEffects.Copy

        Catch ex As Exception
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' #########################################################
    ' ドラックドロップ
    ' #########################################################
    Private Sub LvFileList_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LvFileList.DragDrop
        Try
            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Me._LoadFrm = New LoadingF
            Me._LoadFrm.Text = "アップロード中..."
            Me._LoadFrm.BtnNavi.ImageIndex = 0

            ' The worker reads _LoadFrm, so it is created and started before the thread begins.
            Me._LoadFrm.Start()

            ' 転送スレッドは終了時に_LoadFrmをNothingにするため、ローカルに持って表示する
            Dim loadFrm As LoadingF = Me._LoadFrm
            Dim t As Thread = New Thread(AddressOf UploadThread)
            t.Start(files)

            ' ShowDialog blocks this handler while the upload runs in the background thread.
            loadFrm.ShowDialog()

            If t.IsAlive Then
                ' If the dialog closes while the worker is still busy, the thread is aborted.
                t.Abort()
                t = Nothing
            End If

            Me._LoadFrm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Try
                ' In Finally, the list is reloaded whether the upload succeeded or failed, so
                ' partial uploads still show up.
                ShowFileList()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "WebDAVクライアント", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try
    End Sub

    ' #########################################################
    ' アップロードスレッド
    ' #########################################################
    Private Sub UploadThread(ByVal param As Object)
        Try
            Dim files As String() = CType(param, String())

            If files.Count = 0 Then
                Exit Sub
            End If

            ' Progress step per file, rounded to an integer: 3 files give 33, 7 give 14; 200 give
            ' 0.5, which rounds to 0 and is raised to 1.
            Dim per As Integer = CType((100 / files.Count), Integer)
            If per < 1 Then
                per = 1
            End If

            For Each lfile As String In files
                ' The current URL is read through Invoke because this runs on a worker thread and
                ' the text box belongs to the UI thread.
                Dim dfile As String = Me.Invoke(New Func(Of String)(Function() Me.TxtCurrentDir.Text)) & Path.GetFileName(lfile)

                If Not IsNothing(Me._LoadFrm) Then
                    Me._LoadFrm.SetFileName(lfile)
                End If

                ' A dropped path is a file or a folder, so only one of these two branches runs for
                ' it.
                If File.Exists(lfile) Then
                    _DavObj.UploadFile(lfile, dfile)
                End If

                If Directory.Exists(lfile) Then
                    UploadDir(lfile, dfile)
                End If

                If Not IsNothing(Me._LoadFrm) Then
                    Me._LoadFrm.AddProgress(per)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' In Finally, the dialog is stopped and the shared reference cleared even after an
            ' error.
            If Not IsNothing(Me._LoadFrm) Then
                Me._LoadFrm.Stop()
            End If
            Me._LoadFrm = Nothing
        End Try
    End Sub

    ' 
    ' フォルダアップロード
    ' 
    Private Sub UploadDir(ByVal lpath As String, ByVal rpath As String)

        ' Splits the target URL into parent and folder name: ".../dav/photos" gives parent
        ' ".../dav" and name "photos".
        Dim presc As String = rpath.Substring(0, rpath.LastIndexOf("/"))
        Dim pdname As String = Path.GetFileName(rpath)
        Dim pexists As Boolean = False

        ' Lists the parent to see whether something with that name already exists.
        Dim flist = _DavObj.PropFind(presc)

        For Each fi As PropInfo In flist

            If fi.FileType = WebDavFileType.Collection Then
                fi.FileName = fi.FileName.Substring(0, fi.FileName.Length - 1)
            End If

            Dim lname As String = fi.FileName.Substring(fi.FileName.LastIndexOf("/") + 1)

            If lname = pdname Then
                ' If a file already has the folder's name, the whole folder is skipped without a
                ' message.
                If fi.FileType = WebDavFileType.File Then
                    Exit Sub
                End If

                If fi.FileType = WebDavFileType.Collection Then
                    pexists = True
                End If
            End If
        Next

        ' MkCol is sent only when no collection of that name exists; an existing one is reused.
        If Not pexists Then
            _DavObj.MakeCollection(rpath)
        End If

        ' フォルダのファイルをアップロード
        For Each file As String In Directory.GetFiles(lpath, "*")
            Dim fname As String = Path.GetFileName(file)
            ' Remote child paths are built with "/" and no trailing slash; files are uploaded
            ' before subfolders.
            _DavObj.UploadFile(file, rpath & "/" & fname)
        Next

        ' フォルダのフォルダをアップロード
        For Each dir As String In Directory.GetDirectories(lpath)
            Dim rdname As String = Path.GetFileName(dir)
            ' Recursion uploads subfolders to any depth, each making its own existence check
            ' first.
            UploadDir(dir, rpath & "/" & rdname)
        Next
    End Sub

    ' #########################################################
    ' アイテムドラッグ
    ' #########################################################
    Private Sub LvFileList_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles LvFileList.ItemDrag
        Try
            If Me.LvFileList.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            ' The drag carries temp-folder paths that do not exist yet; QueryContinueDrag
            ' downloads into them when the drop happens.
            Dim dataobj As New DataObject(DataFormats.FileDrop, GetDownloadFiles)

            ' Only Move is offered, which QueryContinueDrag uses to tell whether the target
            ' accepted the drop.
            Me.LvFileList.DoDragDrop(dataobj, DragDropEffects.Move)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' #########################################################
    ' ドラッグするファイルをダウンロード
    ' #########################################################
    Private Function GetDownloadFiles() As String()
        Dim ret As New List(Of String)
        Dim tmppath As String = Path.GetTempPath
        Dim tempfile As String

        For Each li As ListViewItem In Me.LvFileList.SelectedItems
            ' These paths must match those DownloadThread builds with CombineUnder(tmppath,
            ' item.FileName), or the target would receive paths that were never filled.
            tempfile = CombineUnder(tmppath, li.Text)
            ret.Add(tempfile)
        Next

        Return ret.ToArray
    End Function

    ' 
    ' フォルダ配下に収まるパスを作成
    ' 
    Private Shared Function CombineUnder(ByVal basePath As String, ByVal name As String) As String
        ' Joins a remote-supplied name onto a local folder and rejects any result that would fall
        ' outside that folder.
        Dim combined As String = Path.Combine(basePath, name)
        Dim root As String = Path.GetFullPath(basePath)
        ' Adding the separator keeps a sibling such as "C:\TempX\a" from passing a prefix check
        ' against "C:\Temp".
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            root &= Path.DirectorySeparatorChar
        End If
        ' GetFullPath resolves ".." segments, so a name like "..\x" fails the check and raises an
        ' IOException.
        If Not Path.GetFullPath(combined).StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("不正なファイル名です: " & name)
        End If
        Return combined
    End Function

    Private Sub LvFileList_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles LvFileList.GiveFeedback
        ' Records the effect the current drop target reports, for use when the drop happens.
        _FeedBackEffect = e.Effect
    End Sub

    ' #########################################################
    ' ドラッグ後処理
    ' #########################################################
    Private Sub LvFileList_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles LvFileList.QueryContinueDrag
        Try
            ' This event fires repeatedly during a drag; only the final drop is acted on.
            If e.Action <> DragAction.Drop Then
                Exit Sub
            End If

            ' If the target did not accept a Move, the drop is cancelled and nothing is
            ' downloaded.
            If _FeedBackEffect <> DragDropEffects.Move Then
                e.Action = DragAction.Cancel
                Exit Sub
            End If

            ' A drop whose cursor lies within the form's own bounds is cancelled, so dragging
            ' inside the window never starts a download.
            If Me.PointToClient(Cursor.Position).X > 0 And _
                Me.PointToClient(Cursor.Position).X < Me.Size.Width And _
                Me.PointToClient(Cursor.Position).Y > 0 And _
                Me.PointToClient(Cursor.Position).Y < Me.Size.Height Then
                e.Action = DragAction.Cancel
                Exit Sub
            End If


            ' Item names and types are captured here on the UI thread for DownloadThread.
            Dim selected As New List(Of DownloadFile)
            Dim df As DownloadFile

            For Each li As ListViewItem In Me.LvFileList.SelectedItems
                df = New DownloadFile
                df.FileName = li.Text()
                df.FileType = CType(li.ImageIndex, WebDavFileType)
                selected.Add(df)
            Next

            Me._LoadFrm = New LoadingF
            Me._LoadFrm.Text = "ダウンロード中..."
            Me._LoadFrm.BtnNavi.ImageIndex = 1

            Me._LoadFrm.Start()

            ' 転送スレッドは終了時に_LoadFrmをNothingにするため、ローカルに持って表示する
            Dim loadFrm As LoadingF = Me._LoadFrm
            Dim t As Thread = New Thread(AddressOf DownloadThread)
            t.Start(selected)

            ' While this dialog is open the handler has not returned, so the drop target waits
            ' until the temp files exist before it receives them.
            loadFrm.ShowDialog()

            If t.IsAlive Then
                t.Abort()
                t = Nothing
            End If

            Me._LoadFrm = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, "WevDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' #########################################################
    ' フォルダダウンロード
    ' #########################################################
    Private Sub DownloadDir(ByVal lpath As String, ByVal rpath As String)

        ' Creates the local folder before writing its contents into it.
        If Not Directory.Exists(lpath) Then
            Directory.CreateDirectory(lpath)
        End If

        Dim flist = _DavObj.PropFind(rpath)

        For Each info As PropInfo In flist

            If info.FileType = WebDavFileType.Collection Then
                info.FileName = info.FileName.Substring(0, info.FileName.Length - 1)
            End If

            Dim fname As String = info.FileName.Substring(info.FileName.LastIndexOf("/") + 1)
            ' CombineUnder keeps each remote name inside the local folder being filled.
            Dim lf As String = CombineUnder(lpath, fname)
            Dim rf As String = rpath & "/" & fname

            If info.FileType = WebDavFileType.File Then
                _DavObj.DownloadFile(lf, rf)
            Else
                ' Any entry that is not a File is treated as a collection and downloaded
                ' recursively.
                DownloadDir(lf, rf)
            End If
        Next
    End Sub

    ' #########################################################
    ' ダウンロードスレッド
    ' #########################################################
    Private Sub DownloadThread(ByVal param As Object)
        Try
            Dim flist As List(Of DownloadFile) = CType(param, List(Of DownloadFile))
            Dim tmppath As String = Path.GetTempPath
            ' Same progress step as in UploadThread: 100 divided by the item count, rounded, with
            ' a minimum of 1.
            Dim per As Integer = CType(100 / flist.Count, Integer)

            If per < 1 Then
                per = 1
            End If

            For Each item As DownloadFile In flist
                ' Each item goes to the temp folder under the same path GetDownloadFiles already
                ' handed to the drop target.
                Dim tempfile As String = CombineUnder(tmppath, item.FileName)
                Dim ftype As WebDavFileType = item.FileType

                Dim rtempfile As String = _
                    Me.Invoke(New Func(Of String)(Function() Me.TxtCurrentDir.Text)) & Path.GetFileName(tempfile)

                If Not IsNothing(Me._LoadFrm) Then
                    Me._LoadFrm.SetFileName(rtempfile)
                End If

                If ftype = WebDavFileType.File Then
                    _DavObj.DownloadFile(tempfile, rtempfile)
                Else
                    DownloadDir(tempfile, rtempfile)
                End If

                If Not IsNothing(Me._LoadFrm) Then
                    Me._LoadFrm.AddProgress(per)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WebDAVクライアント", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' In Finally, the dialog is stopped and the shared reference cleared even if a
            ' download failed.
            If Not IsNothing(Me._LoadFrm) Then
                Me._LoadFrm.Stop()
            End If

            Me._LoadFrm = Nothing
        End Try
    End Sub

End Class
