Imports RouterManager

''' <summary>
''' The routing table's jobs, through RoutingTableToF and RouterSettingsToF as the manager joins them.
''' </summary>
Public Class ManagerTests
    Implements IDisposable

    ''' <summary>
    ''' Every Answer call in this test records into this list; each test gets a new instance, so it
    ''' starts empty.
    ''' </summary>
    Private ReadOnly _Shown As New List(Of String)
    ''' <summary>
    ''' Made during field initialization; Show in the constructor then raises its Load.
    ''' </summary>
    Private ReadOnly _Table As New RoutingTableToF()

    Public Sub New()
        _Table.Show()
    End Sub

    ' Removes the routes that the test made.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only rows whose name column starts with "test-" are treated as this suite's. Each is
        ' stopped, then its setting file (column 5) is deleted.
        For Each item As ListViewItem In _Table.LvRoutingList.Items
            If item.SubItems(2).Text.StartsWith("test-") Then
                _Table.LvRoutingList.SelectedItems.Clear()
                item.Selected = True
                ' The stop handler acts on the selection, hence clearing it and selecting just
                ' this row first.
                CallPrivate(_Table, "RoutingStop_Click", Nothing, EventArgs.Empty)
                File.Delete(item.SubItems(5).Text)
            End If
        Next
        _Table.Dispose()
    End Sub

    ''' <summary>Makes a route through 作成, filling the dialog as a person would.</summary>
    Private Function Create(ByVal index As Integer, ByVal fill As Action(Of RouterSettingsToF)) As ListViewItem
        ' The combo index picks the protocol: 0 FileSystem, 1 FTP, 2 WebDAV, 3 MAIL, 4 HTTP, 5
        ' USERFILE, as CreatesARouteOfEachProtocol checks.
        _Table.CmbDest.SelectedIndex = index
        ' The row count before the dialog lets the result tell a refused save (Nothing) from a
        ' saved route.
        Dim before As Integer = _Table.LvRoutingList.Items.Count
        Using Answer(_Shown, Sub(f)
                                 Dim dlg As RouterSettingsToF = CType(f, RouterSettingsToF)
                                 dlg.TxtName.Text = "test-" & index
                                 dlg.TxtMemo.Text = "memo"
                                 dlg.TxtWatchDir.Text = Path.GetTempPath()
                                 fill(dlg)
                                 ' If Save refused, its error box is closed by Answer's default
                                 ' action and the dialog stays open. It is then closed here so the
                                 ' create handler can return.
                                 CallPrivate(dlg, "BtnSave_Click", Nothing, EventArgs.Empty)
                                 If Not dlg.IsDisposed Then dlg.Close()
                             End Sub)
            CallPrivate(_Table, "BtnCreateRouting_Click", Nothing, EventArgs.Empty)
        End Using
        ' Finds the new row by its name "test-" & index; two routes made with the same index in
        ' one test would both match.
        Return If(_Table.LvRoutingList.Items.Count > before, _Table.LvRoutingList.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = "test-" & index), Nothing)
    End Function

    Private Sub SelectItem(ByVal item As ListViewItem)
        _Table.LvRoutingList.SelectedItems.Clear()
        item.Selected = True
    End Sub

    <Fact>
    Public Sub CreatesARouteOfEachProtocol()
        Dim protos As String() = {"FileSystem", "FTP", "WebDAV", "MAIL", "HTTP", "USERFILE"}
        For i As Integer = 0 To 5
            ' The same upload URL is filled in for all six protocols.
            Dim item As ListViewItem = Create(i, Sub(d) d.TxtUploadUrl.Text = "http://127.0.0.1:8082/")
            Assert.Equal(protos(i), item.SubItems(1).Text)
            Assert.Equal({"test-" & i, Path.GetTempPath(), "memo"}, {item.SubItems(2).Text, item.SubItems(3).Text, item.SubItems(4).Text})
            Assert.True(File.Exists(item.SubItems(5).Text))
            Assert.NotEqual("", item.SubItems(6).Text)
            ' Reading the saved file back must give the protocol that the combo chose.
            Assert.Equal(protos(i), CType(ToBaseSetting.LoadFromBinaryFile(item.SubItems(5).Text), ToCommonSetting).Proto.ToString())
        Next
    End Sub

    <Fact>
    Public Sub RefusesABadPortOrSizeAndWritesNothing()
        ' The file count is taken before the three attempts, so the test also proves that a
        ' refused save writes no file.
        Dim files As Integer = Directory.GetFiles(RouterEnviron.GetConfRouteToDirPath()).Length
        Assert.Null(Create(1, Sub(d) d.TxtFtpPortNum.Text = "abc"))
        Assert.Null(Create(3, Sub(d) d.TxtSmtpPortNum.Text = "x25"))
        Assert.Null(Create(0, Sub(d) d.TxtLimitSize.Text = "big"))
        ' Shown records "TypeName:caption|texts", so ":設定エラー" matches a box whose caption begins
        ' with 設定エラー; exactly three are expected.
        Assert.Equal(3, _Shown.Where(Function(s) s.Contains(":設定エラー")).Count())
        Assert.Equal(files, Directory.GetFiles(RouterEnviron.GetConfRouteToDirPath()).Length)
    End Sub

    <Fact>
    Public Sub EditsARouteInItsOwnFile()
        ' Port 2121 is set at creation and must show in the edit dialog.
        Dim item As ListViewItem = Create(1, Sub(d) d.TxtFtpPortNum.Text = "2121")
        Dim trs As String = item.SubItems(5).Text
        SelectItem(item)
        Using Answer(_Shown, Sub(f)
                                 Dim dlg As RouterSettingsToF = CType(f, RouterSettingsToF)
                                 Assert.Equal("2121", dlg.TxtFtpPortNum.Text)
                                 dlg.TxtMemo.Text = "edited"
                                 CallPrivate(dlg, "BtnSave_Click", Nothing, EventArgs.Empty)
                             End Sub)
            CallPrivate(_Table, "LvRoutingList_Edit", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal("edited", item.SubItems(4).Text)
        ' The edit keeps the row's setting file path and rewrites that same file.
        Assert.Equal(trs, item.SubItems(5).Text)
        ' Assigning the loaded setting to ToFtpSetting requires the file to hold an FTP setting.
        Dim saved As ToFtpSetting = ToBaseSetting.LoadFromBinaryFile(trs)
        Assert.Equal({"edited", "2121"}, {saved.Memo, saved.PortNum.ToString()})
    End Sub

    <Fact>
    Public Sub DeletesARouteAndItsFile()
        Dim item As ListViewItem = Create(0, Sub(d) Return)
        SelectItem(item)
        Using Answer(_Shown, Reply(DialogResult.Yes))
            CallPrivate(_Table, "RoutingDelete_Click", Nothing, EventArgs.Empty)
        End Using
        ' After the Yes answer, both the setting file and the row must be gone.
        Assert.False(File.Exists(item.SubItems(5).Text))
        Assert.False(_Table.LvRoutingList.Items.Contains(item))
    End Sub

    <Fact>
    Public Sub ShowsSavedRoutesAfterARestart()
        Dim item As ListViewItem = Create(5, Sub(d) d.TxtUserFile.Text = "/bin/true")
        Using again As New RoutingTableToF()
            ' A second table whose Load is called directly, without showing it, so the routes come
            ' back only from their saved files.
            CallPrivate(again, "RoutingTableToF_Load", Nothing, EventArgs.Empty)
            ' Rows are keyed by Name in both tables. 停止 in the first column shows a reloaded route
            ' is not running.
            Dim found As ListViewItem = again.LvRoutingList.Items(item.Name)
            Assert.Equal({"停止", "USERFILE", "test-5", "memo", item.SubItems(6).Text}, {found.Text, found.SubItems(1).Text, found.SubItems(2).Text, found.SubItems(4).Text, found.SubItems(6).Text})
        End Using
    End Sub

    ''' <summary>Two auto-start routes whose start throws (a priority that the dialog never saved) around one that starts.</summary>
    <Fact>
    Public Sub AutoStartsEachRouteEvenWhenOneFailsToStart()
        Dim files As New List(Of String)
        ' Priority 0 is cast to ProcessPriorityClass even though the enum has no member for it.
        ' Per the summary, the first and third routes fail to start and the middle one starts.
        For Each prio As ProcessPriorityClass In {0, ProcessPriorityClass.Normal, 0}
            Dim s As ToFsSetting = RouterTests.Common(Of ToFsSetting)(NewDir("awatch"))
            s.TargetDir = NewDir("atarget")
            s.AutoStart = True
            s.RouterPriority = prio
            ' A GUID file in the routes folder; the table keys each row by the file name without
            ' its extension.
            s.SettingFile = Path.Combine(RouterEnviron.GetConfRouteToDirPath(), Guid.NewGuid().ToString() & ".trs")
            s.SaveToBinaryFile()
            files.Add(s.SettingFile)
        Next
        Try
            Using again As New RoutingTableToF()
                Using Answer(_Shown)
                    ' Load starts each AutoStart route, and Answer closes any error box so Load is
                    ' not held up.
                    CallPrivate(again, "RoutingTableToF_Load", Nothing, EventArgs.Empty)
                End Using
                Assert.Equal({"エラー", "自動開始", "エラー"}, files.Select(Function(f) again.LvRoutingList.Items(Path.GetFileNameWithoutExtension(f)).Text).ToArray())
            End Using
        Finally
            For Each f As String In files
                ' pkill -f matches the whole command line, so any process started with this
                ' setting file's path is ended, even if an assertion failed.
                Process.Start("pkill", "-f " & f).WaitForExit()
                File.Delete(f)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ShowsTheVersion()
        Using Answer(_Shown)
            CallPrivate(_Table, "MenuAbout_Click", Nothing, EventArgs.Empty)
        End Using
        ' The AboutBox is the first dialog recorded, and its texts include the entry assembly's
        ' version.
        Assert.StartsWith("AboutBox:", _Shown(0))
        Assert.Contains(Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString(), _Shown(0))
    End Sub

    <Fact>
    Public Sub ShowsAndClearsARoutesLog()
        Dim item As ListViewItem = Create(0, Sub(d) Return)
        SelectItem(item)
        ' The route's log lives in the logs folder under the row's Name with ".log".
        Dim log As String = Path.Combine(RouterEnviron.GetLogsDir(), item.Name & ".log")
        RouterLog.Open(item.Name)
        RouterLog.Write(RouterLogLevel.Warning, "line one")
        ' While LogShow runs, another stream holds the log open for reading with ReadWrite
        ' sharing.
        Using reading As New FileStream(log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            CallPrivate(_Table, "LogShow_Click", Nothing, EventArgs.Empty)
        End Using
        Dim logF As RouterLogF = Application.OpenForms.OfType(Of RouterLogF)().Last()
        ' The log window's title is the route name followed by " のログ".
        Assert.Equal("test-0 のログ", logF.Text)
        Assert.Contains("[Warning] line one", logF.TxtLog.Text)
        logF.Close()

        CallPrivate(_Table, "LogClear_Click", Nothing, EventArgs.Empty)
        ' Clearing must leave the file at zero length; reading FileInfo.Length on a missing file
        ' would throw.
        Assert.Equal(0, New FileInfo(log).Length)
    End Sub

    <Fact>
    Public Sub StartsARouterThatCopiesRenamesAndDeletesThenStopsIt()
        Dim watch As String = NewDir("mwatch"), target As String = NewDir("mtarget")
        Dim item As ListViewItem = Create(0, Sub(d)
                                                 d.TxtWatchDir.Text = watch
                                                 d.TxtTargetDir.Text = target
                                                 ' Delete and rename events are turned on, so the
                                                 ' target folder follows them as well as new files.
                                                 d.ChkWatchDeleteEvent.Checked = True
                                                 d.ChkWatchRenameEvent.Checked = True
                                             End Sub)
        SelectItem(item)
        CallPrivate(_Table, "RoutingStart_Click", Nothing, EventArgs.Empty)
        Assert.Equal("開始", item.Text)
        ' A fixed pause after starting, before the first write into the watched folder.
        Threading.Thread.Sleep(3000)
        File.WriteAllText(Path.Combine(watch, "a.txt"), "routed")
        Assert.True(WaitFor(Function() File.Exists(Path.Combine(target, "a.txt"))))
        File.Move(Path.Combine(watch, "a.txt"), Path.Combine(watch, "b.txt"))
        ' A rename in the watched folder must show in the target as b.txt, with a.txt gone.
        Assert.True(WaitFor(Function() File.Exists(Path.Combine(target, "b.txt")) AndAlso Not File.Exists(Path.Combine(target, "a.txt"))))
        File.Delete(Path.Combine(watch, "b.txt"))
        Assert.True(WaitFor(Function() Not File.Exists(Path.Combine(target, "b.txt"))))

        CallPrivate(_Table, "RoutingStop_Click", Nothing, EventArgs.Empty)
        Assert.Equal("停止", item.Text)
        Dim log As String = File.ReadAllText(Path.Combine(RouterEnviron.GetLogsDir(), item.Name & ".log"))
        ' Mono's watcher reports a rename as a create and a delete.
        Assert.Matches("(Created|Renamed) : " & Text.RegularExpressions.Regex.Escape(Path.Combine(watch, "b.txt")), log)
        Assert.Contains("Deleted : " & Path.Combine(watch, "b.txt"), log)
    End Sub

    <Fact>
    Public Sub StopsOneRouterWhileAnotherRunsWithoutAnError()
        ' A FileSystem route and an HTTP route are both started; stopping the first must not touch
        ' the second.
        Dim items As ListViewItem() = {Create(0, Sub(d) d.TxtTargetDir.Text = NewDir("one")), Create(4, Sub(d) d.TxtUploadUrl.Text = "http://127.0.0.1:8082/")}
        For Each item As ListViewItem In items
            SelectItem(item)
            CallPrivate(_Table, "RoutingStart_Click", Nothing, EventArgs.Empty)
        Next
        SelectItem(items(0))
        _Shown.Clear()
        Using Answer(_Shown)
            CallPrivate(_Table, "RoutingStop_Click", Nothing, EventArgs.Empty)
            ' Waits up to 15 s for any dialog. None is expected, so this normally runs to its
            ' limit.
            WaitFor(Function() _Shown.Count > 0)
        End Using
        Assert.Empty(_Shown)
        Assert.Equal({"停止", "開始"}, {items(0).Text, items(1).Text})
    End Sub

    <Fact>
    Public Sub ShowsAnErrorWhenTheRouterStopsOnAFailedTransfer()
        Dim watch As String = NewDir("mwatch")
        Dim item As ListViewItem = Create(1, Sub(d)
                                                 d.TxtWatchDir.Text = watch
                                                 d.TxtFtpHostAddr.Text = "127.0.0.1"
                                                 d.TxtFtpPortNum.Text = "1"
                                                 d.RdoErrStop.Checked = True
                                             End Sub)
        SelectItem(item)
        CallPrivate(_Table, "RoutingStart_Click", Nothing, EventArgs.Empty)
        Threading.Thread.Sleep(3000)
        File.WriteAllText(Path.Combine(watch, "a.txt"), "fails")
        Assert.True(WaitFor(Function() item.Text = "エラー"))
    End Sub

    <Fact>
    Public Sub StartsEachRoutesClientAndTheHelp()
        ' The FileSystem route with an account goes through net use and explorer on target, and
        ' the HTTP route opens its URL; both are seen in the stub log.
        Dim target As String = NewDir("explore")
        Dim items As ListViewItem() = {
            Create(0, Sub(d)
                          d.TxtTargetDir.Text = target
                          d.ChkEnableFsAuth.Checked = True
                          d.TxtFsUserId.Text = "someone"
                      End Sub),
            Create(4, Sub(d) d.TxtUploadUrl.Text = "http://127.0.0.1:8082/up"),
            Create(1, Sub(d)
                          d.TxtFtpHostAddr.Text = "127.0.0.1"
                          d.TxtFtpPortNum.Text = "2121"
                          d.TxtFtpUser.Text = "user"
                          d.TxtFtpPasswd.Text = "pass"
                      End Sub),
            Create(2, Sub(d)
                          d.TxtDavUploadUrl.Text = "http://127.0.0.1:8081/"
                          d.TxtDavUserId.Text = "user"
                          d.TxtDavPasswd.Text = "pass"
                      End Sub),
            Create(3, Sub(d) Return)}
        For Each item As ListViewItem In items
            SelectItem(item)
            CallPrivate(_Table, "ExecClient_Click", Nothing, EventArgs.Empty)
        Next
        CallPrivate(_Table, "MenuHelp_Click", Nothing, EventArgs.Empty)

        ' Help is also sent through a stub; its call contains help.php.
        Assert.True(WaitFor(Function() StubCalls().Contains("help.php")))
        Assert.Contains("net use " & target & " ", StubCalls())
        Assert.Contains("explorer /e, " & target, StubCalls())
        Assert.Contains("open http://127.0.0.1:8082/up", StubCalls())
        ' Each client opens on the route's file: its window is titled after the route.
        For Each title As String In {"test-1 \[127.0.0.1:2121 \]", "test-2 \[http://127.0.0.1:8081/ \]", "^test-3$"}
            ' xdotool searches window names by pattern, so the brackets in the titles are escaped;
            ' any output means such a window exists.
            Assert.True(WaitFor(Function() Process.Start(New ProcessStartInfo("xdotool", "search --name """ & title & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd() <> ""), title)
        Next
        ' Skip(2) leaves the FTP, WebDAV and MAIL clients; each is ended by matching its setting
        ' file's path.
        For Each item As ListViewItem In items.Skip(2)
            Process.Start("pkill", "-f " & item.SubItems(5).Text).WaitForExit()
        Next
    End Sub

End Class
