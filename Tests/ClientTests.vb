Imports System.Reflection
Imports ClientFtp
Imports ClientMail
Imports ClientWebDAV

''' <summary>
''' The seven jobs of a file client, through the form's own handlers against the real server;
''' run once for FtpClientF and once for WebDavClientF.
''' </summary>
Public MustInherit Class FileClientTests
    Implements IDisposable

    ''' <summary>
    ''' Records every dialog that Answer sees in this instance's tests as "TypeName:texts". It is
    ''' passed to Answer in the delete and rename tests.
    ''' </summary>
    Protected ReadOnly Shown As New List(Of String)
    ''' <summary>
    ''' "c-" plus eight hex digits names this test's folder under Root and several files in it.
    ''' Tests sharing the one server folder therefore never collide, and the stub log can be
    ''' searched for lines about this test.
    ''' </summary>
    Protected ReadOnly Id As String = "c-" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Protected Form As Form
    ''' <summary>
    ''' Lv and Cur are looked up by control name once Open has returned, so each derived form must
    ''' have controls named LvFileList and TxtCurrentDir; Find(...)(0) throws if one is missing.
    ''' </summary>
    Protected ReadOnly Lv As ListView
    Private ReadOnly Cur As TextBox

    ''' <summary>The server's folder on this machine.</summary>
    Protected MustOverride ReadOnly Property Root As String
    ''' <summary>Makes the form on the route's setting, as its Load does, and raises Shown.</summary>
    Protected MustOverride Function Open() As Form
    ''' <summary>What the path box shows for a folder below the server's root.</summary>
    Protected MustOverride Function DirText(ByVal rel As String) As String

    ''' <summary>
    ''' Runs before each test, because xUnit makes a new instance per test. Root/Id holds Id-a.txt
    ''' ("A") and sub/b.txt ("B") before Open, so the form's first listing already shows the Id
    ''' folder. Root is read here in the base constructor, so an override must not rely on anything
    ''' its own constructor sets.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Root, Id, "sub"))
        File.WriteAllText(Path.Combine(Root, Id, Id & "-a.txt"), "A")
        File.WriteAllText(Path.Combine(Root, Id, "sub", "b.txt"), "B")
        Form = Open()
        Lv = CType(Form.Controls.Find("LvFileList", True)(0), ListView)
        Cur = CType(Form.Controls.Find("TxtCurrentDir", True)(0), TextBox)
        ' The handles a shown form has: the transfer threads read the path box through the form.
        Dim h As IntPtr = Lv.Handle, fh As IntPtr = Form.Handle
    End Sub

    ''' <summary>
    ''' Only the form is disposed; the files written under Root/Id and in temp stay behind.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    ''' <summary>
    ''' Sorting makes the assertions independent of the order the form lists items in; a folder
    ''' holding sub and Id-a.txt compares equal to {Id &amp; "-a.txt", "sub"}.
    ''' </summary>
    Private Function Names() As String()
        Return Lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' Selects exactly the items whose text is in names, and quietly ignores names that are not
    ''' listed. Each match is also given focus, so the last match listed ends up focused.
    ''' </summary>
    Private Sub Pick(ParamArray names As String())
        Lv.SelectedItems.Clear()
        For Each i As ListViewItem In Lv.Items
            i.Selected = names.Contains(i.Text)
            If i.Selected Then i.Focused = True
        Next
    End Sub

    ''' <summary>
    ''' Jumps to a folder as a user would, by typing its path and pressing Enter; the form's handler
    ''' then reads the path box and re-lists.
    ''' </summary>
    Private Sub Visit(ByVal rel As String)
        Cur.Text = DirText(rel)
        CallPrivate(Form, "TxtCurrentDir_KeyDown", Cur, New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' Goes down by double-click, down again by Enter, up by the button, then re-lists in place
    ''' once a file appears on disk. It is overridable so the FTP tests can wrap it with date
    ''' checks.
    ''' </summary>
    <Fact>
    Public Overridable Sub OpensFoldersGoesUpAndListsAgain()
        Assert.Contains(Id, Names())
        Pick(Id)
        CallPrivate(Form, "LvFileList_DoubleClick", Lv, EventArgs.Empty)
        Assert.Equal(DirText(Id), Cur.Text)
        Assert.Equal({Id & "-a.txt", "sub"}, Names())
        Pick("sub")
        CallPrivate(Form, "LvFileList_KeyDown", Lv, New KeyEventArgs(Keys.Enter))
        Assert.Equal({"b.txt"}, Names())
        CallPrivate(Form, "BtnUpDir_Click", Nothing, EventArgs.Empty)
        Assert.Equal(DirText(Id).TrimEnd("/"c), Cur.Text.TrimEnd("/"c))
        File.WriteAllText(Path.Combine(Root, Id, "new.txt"), "N")
        ' Enter with the path box unchanged must re-read the current folder and pick up new.txt,
        ' which was written straight to disk.
        CallPrivate(Form, "TxtCurrentDir_KeyDown", Cur, New KeyEventArgs(Keys.Enter))
        Assert.Equal({Id & "-a.txt", "new.txt", "sub"}, Names())
    End Sub

    ''' <summary>
    ''' Two programs are double-clicked first and must never reach the opener; then the text file
    ''' must. The opener stub writes each call to StubLog.
    ''' </summary>
    <Fact>
    Public Sub OpensAFileThroughTheOpenerButNoProgram()
        File.WriteAllText(Path.Combine(Root, Id, "tool.exe"), "X")
        File.WriteAllText(Path.Combine(Root, Id, Id & "-saver.scr"), "X")
        Visit(Id)
        For Each program As String In {"tool.exe", Id & "-saver.scr"}
            Pick(program)
            CallPrivate(Form, "LvFileList_DoubleClick", Lv, EventArgs.Empty)
        Next
        Pick(Id & "-a.txt")
        CallPrivate(Form, "LvFileList_DoubleClick", Lv, EventArgs.Empty)
        ' The open happens off the test thread, so WaitFor pumps messages until the stub has
        ' logged a line with "_" followed by the file name.
        Assert.True(WaitFor(Function() StubCalls().Contains("_" & Id & "-a.txt")))
        ' Takes the last log line naming Id and drops a five-character prefix. What remains is the
        ' local path the opener got, and that downloaded copy must hold the server's "A".
        Dim opened As String = StubCalls().Split({vbLf}, StringSplitOptions.None).Last(Function(l) l.Contains(Id)).Substring(5)
        Assert.Equal("A", File.ReadAllText(opened))
        Assert.DoesNotContain("tool.exe", StubCalls())
        Assert.DoesNotContain(Id & "-saver.scr", StubCalls())
    End Sub

    <Fact>
    Public Sub UploadsDroppedFilesAndFolders()
        ' A local tree with u.txt and d/e/v.txt, so the drop holds one file and one folder two
        ' levels deep.
        Dim local As String = NewDir("up")
        File.WriteAllText(Path.Combine(local, "u.txt"), "U")
        Directory.CreateDirectory(Path.Combine(local, "d", "e"))
        File.WriteAllText(Path.Combine(local, "d", "e", "v.txt"), "V")
        Visit(Id)
        Dim drop As New DataObject(DataFormats.FileDrop, {Path.Combine(local, "u.txt"), Path.Combine(local, "d")})
        ' Allowed effect Copy and current effect None; DragEnter must switch Effect to Copy, which
        ' is how the form accepts a file drop.
        Dim e As New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        CallPrivate(Form, "LvFileList_DragEnter", Lv, e)
        Assert.Equal(DragDropEffects.Copy, e.Effect)
        ' DragDrop gets the same arguments. By the time it returns, the file and the nested folder
        ' must be on the server and u.txt must be listed.
        CallPrivate(Form, "LvFileList_DragDrop", Lv, e)
        Assert.Equal("U", File.ReadAllText(Path.Combine(Root, Id, "u.txt")))
        Assert.Equal("V", File.ReadAllText(Path.Combine(Root, Id, "d", "e", "v.txt")))
        Assert.Contains("u.txt", Names())
    End Sub

    <Fact>
    Public Sub DownloadsDraggedFilesAndFolders()
        ' Where the dragged file should land locally; Id in its name keeps runs apart.
        Dim tempA As String = Path.Combine(Path.GetTempPath(), Id & "-a.txt")
        Visit(Id)
        ' sub is renamed to Id-sub so the downloaded folder's temp path is unique too. The second
        ' Visit re-lists after the rename so the new name can be picked.
        Directory.Move(Path.Combine(Root, Id, "sub"), Path.Combine(Root, Id, Id & "-sub"))
        Visit(Id)
        Pick(Id & "-a.txt", Id & "-sub")
        ' The cursor is put at a fixed screen point before the feedback and drop events are
        ' raised.
        Cursor.Position = New Point(1270, 790)
        Dim feedback As New GiveFeedbackEventArgs(DragDropEffects.Move, False)
        CallPrivate(Form, "LvFileList_GiveFeedback", Lv, feedback)
        ' A QueryContinueDrag that reports Drop ends the drag. Both copies are checked right after
        ' it returns, so the download must finish inside this call.
        CallPrivate(Form, "LvFileList_QueryContinueDrag", Lv, New QueryContinueDragEventArgs(0, False, DragAction.Drop))
        Assert.Equal("A", File.ReadAllText(tempA))
        Assert.Equal("B", File.ReadAllText(Path.Combine(Path.GetTempPath(), Id & "-sub", "b.txt")))
    End Sub

    ''' <summary>
    ''' Delete key with a file and a non-empty folder selected, with the prompt answered Yes; FTP
    ''' overrides it to add a symbolic link.
    ''' </summary>
    <Fact>
    Public Overridable Sub DeletesFilesAndFoldersAfterThePrompt()
        Visit(Id)
        Pick(Id & "-a.txt", "sub")
        ' The timer must already be running while the handler's modal prompt is open. Leaving the
        ' Using stops it, so later dialogs are not answered.
        Using Answer(Shown, Reply(DialogResult.Yes))
            CallPrivate(Form, "LvFileList_KeyDown", Lv, New KeyEventArgs(Keys.Delete))
        End Using
        ' The server folder must be empty afterwards, so sub was removed together with b.txt.
        Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(Root, Id)))
        Assert.Empty(Names())
    End Sub

    <Fact>
    Public Sub RenamesUnlessTheNameIsTaken()
        Visit(Id)
        Pick(Id & "-a.txt")
        ' Both LabelEditEventArgs refer to the item by index, taken while it is selected.
        Dim index As Integer = Lv.SelectedItems(0).Index
        CallPrivate(Form, "LvFileList_BeforeLabelEdit", Lv, New LabelEditEventArgs(index))
        ' "sub" already exists in the same folder, so this rename collides and must be cancelled.
        Dim taken As New LabelEditEventArgs(index, "sub")
        ' With no actions, Answer closes whatever message the handler shows and records it in
        ' Shown.
        Using Answer(Shown)
            CallPrivate(Form, "LvFileList_AfterLabelEdit", Lv, taken)
        End Using
        Assert.True(taken.CancelEdit)
        ' A non-ASCII name must reach the server intact, and the file must be moved rather than
        ' copied.
        CallPrivate(Form, "LvFileList_AfterLabelEdit", Lv, New LabelEditEventArgs(index, "名前.txt"))
        Assert.Equal("A", File.ReadAllText(Path.Combine(Root, Id, "名前.txt")))
        Assert.False(File.Exists(Path.Combine(Root, Id, Id & "-a.txt")))
    End Sub

End Class

Public Class FtpClientTests
    Inherits FileClientTests

    Protected Overrides ReadOnly Property Root As String
        Get
            Return Path.Combine(Srv, "ftp")
        End Get
    End Property

    Protected Overrides Function Open() As Form
        Dim f As New FtpClientF()
        ' Sets the private _FtpObj field with the route from RouterTests.Ftp and then raises
        ' Shown; the form's Load is never run.
        f.GetType().GetField("_FtpObj", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, RouterTests.Ftp("/tmp"))
        CallPrivate(f, "FtpClientF_Shown", f, EventArgs.Empty)
        Return f
    End Function

    Protected Overrides Function DirText(ByVal rel As String) As String
        ' FTP folders are rooted at "/" with no trailing slash, e.g. "/c-1a2b3c4d".
        Return "/" & rel
    End Function

    ''' <summary>Also reads the 更新日時 of LIST's two date forms: "Dec 05 15:07" for a recent file, "Jan 02  2025" for an older one.</summary>
    <Fact>
    Public Overrides Sub OpensFoldersGoesUpAndListsAgain()
        ' recent is today at 15:07 UTC and older is January 2 of the previous year, matching the
        ' two LIST date forms in the summary.
        Dim recent As DateTime = DateTime.UtcNow.Date.AddHours(15).AddMinutes(7)
        Dim older As New DateTime(recent.Year - 1, 1, 2, 0, 0, 0, DateTimeKind.Utc)
        File.SetLastWriteTimeUtc(Path.Combine(Root, Id, Id & "-a.txt"), recent)
        Directory.SetLastWriteTimeUtc(Path.Combine(Root, Id, "sub"), older)
        MyBase.OpensFoldersGoesUpAndListsAgain()
        ' Keeps all items but new.txt, ordered by name (Id-a.txt, then sub), and reads the date
        ' column, SubItems(2).
        Dim stamps As String() = Lv.Items.Cast(Of ListViewItem)().Where(Function(i) i.Text <> "new.txt").OrderBy(Function(i) i.Text).Select(Function(i) i.SubItems(2).Text).ToArray()
        ' Both forms must become "yyyy-MM-dd HH:mm:ss"; the year-only form has no time, so it
        ' reads 00:00:00.
        Assert.Equal({recent.ToString("yyyy-MM-dd") & " 15:07:00", older.ToString("yyyy-MM-dd") & " 00:00:00"}, stamps)
    End Sub

    ''' <summary>Also a symbolic link in the folder, which LIST shows as "link -> b.txt".</summary>
    <Fact>
    Public Overrides Sub DeletesFilesAndFoldersAfterThePrompt()
        ' The system ln makes sub/link point at the relative name b.txt, so the recursive delete
        ' meets a link entry inside the folder.
        Process.Start("ln", "-s b.txt " & Path.Combine(Root, Id, "sub", "link")).WaitForExit()
        MyBase.DeletesFilesAndFoldersAfterThePrompt()
    End Sub
End Class

Public Class WebDavClientTests
    Inherits FileClientTests

    Protected Overrides ReadOnly Property Root As String
        Get
            Return Path.Combine(Srv, "dav")
        End Get
    End Property

    Protected Overrides Function Open() As Form
        Dim f As New WebDavClientF()
        Dim s As ToWebDavSetting = RouterTests.Dav("/tmp")
        ' The route's UploadUrl goes into the path box and is then blanked in the setting object
        ' the form receives.
        f.TxtCurrentDir.Text = s.UploadUrl
        s.UploadUrl = ""
        f.GetType().GetField("_DavObj", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, s)
        CallPrivate(f, "WebDavClientF_Shown", f, EventArgs.Empty)
        Return f
    End Function

    Protected Overrides Function DirText(ByVal rel As String) As String
        Return "http://127.0.0.1:8081/" & rel & "/"
    End Function
End Class

Public Class MailClientTests

    <Fact>
    Public Sub AttachesDroppedFilesRemovesOneAndSends()
        Dim f As New MailClientF()
        Dim s As ToMailSetting = RouterTests.Mail("/tmp")
        f.GetType().GetField("_MailObj", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, s)
        ' as its Load fills the form from the route
        f.TxtTo.Text = s.ToAddr
        f.TxtCc.Text = s.CcAddr
        f.TxtBcc.Text = s.BccAddr
        f.TxtBody.Text = s.Body
        Dim dir As String = NewDir("mail")
        ' keep's name includes the random folder name, so the sent message can be told apart by
        ' it.
        Dim keep As String = Path.Combine(dir, "keep-" & Path.GetFileName(dir) & ".txt"), drop As String = Path.Combine(dir, "drop.txt")
        File.WriteAllText(keep, "K")
        File.WriteAllText(drop, "D")
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {keep, drop, keep}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        CallPrivate(f, "LstFiles_DragEnter", f.LstFiles, e)
        Assert.Equal(DragDropEffects.Copy, e.Effect)
        CallPrivate(f, "LstFiles_DragDrop", f.LstFiles, e)
        ' Three paths dropped but two listed: the repeated keep is added only once.
        Assert.Equal(2, f.LstFiles.Items.Count)
        ' Index 1 is drop.txt, the second distinct file; Delete must remove only it.
        f.LstFiles.SelectedIndex = 1
        CallPrivate(f, "LstFiles_KeyDown", f.LstFiles, New KeyEventArgs(Keys.Delete))
        Assert.Equal({Path.GetFileName(keep)}, f.LstFiles.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())

        ' The subject also carries the unique folder name, so the message can be found among
        ' earlier mails in the same server folder.
        f.TxtSubject.Text = "subject " & Path.GetFileName(dir)
        Dim shown As New List(Of String)
        Using Answer(shown)
            CallPrivate(f, "BtnSend_Click", Nothing, EventArgs.Empty)
        End Using
        ' The dialogs recorded during the send become the failure message, so a send error shows
        ' up in the test output.
        Assert.True(WaitFor(Function() Directory.GetFiles(Path.Combine(Srv, "mail", "new")).Any(Function(m) File.ReadAllText(m).Contains(f.TxtSubject.Text))), String.Join(" / ", shown))
        Dim mail As String = Directory.GetFiles(Path.Combine(Srv, "mail", "new")).Select(Function(m) File.ReadAllText(m)).First(Function(m) m.Contains(f.TxtSubject.Text))
        Assert.Contains(Path.GetFileName(keep), mail)
        Assert.DoesNotContain("drop.txt", mail)
        ' Cc must appear as a header, while Bcc is checked only through the server's X-RcptTo
        ' line.
        Assert.Contains("Cc: cc@example.com", mail)
        Assert.Matches("X-RcptTo: .*bcc@example.com", mail)
    End Sub

End Class
