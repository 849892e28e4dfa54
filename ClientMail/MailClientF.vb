Imports FileRouter.Lib

Public Class MailClientF

    ''' <summary>
    ''' Setting loaded at startup; the send handler writes the text boxes back into it before
    ''' sending, so edits made in the form reach SendMail.
    ''' </summary>
    Private _MailObj As ToMailSetting

    Private Sub MailClientF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' GetCommandLineArgs puts the program path at index 0, so the setting file path is at
            ' index 1; with no argument the form opens with empty fields and no setting loaded.
            Dim commands() As String = System.Environment.GetCommandLineArgs

            If commands.Length < 2 Then
                Exit Sub
            End If

            ' The cast throws if the file holds a different setting type; the catch then shows the
            ' message and disposes the form.
            _MailObj = CType(ToBaseSetting.LoadFromBinaryFile(commands(1)), ToMailSetting)
            Me.Text = _MailObj.Name
            Me.TxtTo.Text = _MailObj.ToAddr
            Me.TxtCc.Text = _MailObj.CcAddr
            Me.TxtBcc.Text = _MailObj.BccAddr
            Me.TxtSubject.Text = _MailObj.Subject
            Me.TxtBody.Text = _MailObj.Body
        Catch ex As Exception
            MessageBox.Show(ex.Message, "メールクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Dispose()
        End Try
    End Sub

    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click
        Try
            _MailObj.ToAddr = Me.TxtTo.Text
            _MailObj.CcAddr = Me.TxtCc.Text
            _MailObj.BccAddr = Me.TxtBcc.Text
            _MailObj.Subject = Me.TxtSubject.Text
            _MailObj.Body = Me.TxtBody.Text

            Dim filelist As New List(Of String)
            ' SendMail receives full paths, while the list itself shows only the file names
            ' produced by MailListItem.ToString.
            For Each item As MailListItem In Me.LstFiles.Items
                filelist.Add(item.FileName)
            Next

            _MailObj.SendMail(filelist)
            MessageBox.Show("送信しました。")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "メールクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LstFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _
    LstFiles.DragEnter

        Try
            ' Returning without setting Effect leaves it at None, which refuses the drop.
            If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then
                Exit Sub
            End If
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            ' One path that is neither a file nor a folder rejects the whole drag, but folders are
            ' accepted here.
            For Each file As String In files
                If System.IO.File.Exists(file) = False And System.IO.Directory.Exists(file) = False Then
                    Exit Sub
                End If
            Next

            e.Effect = DragDropEffects.Copy
        Catch ex As Exception
            MessageBox.Show(ex.Message, "メールクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LstFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _
    LstFiles.DragDrop

        Try
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For Each file As String In files
                ' Folders pass DragEnter but are skipped here, so only existing files are
                ' attached.
                If System.IO.File.Exists(file) = False Then
                    Continue For
                End If

                Dim exist As Boolean = False
                ' Duplicates are detected by exact, case-sensitive string comparison of full
                ' paths, so dropping the same path again adds nothing.
                For Each item As MailListItem In Me.LstFiles.Items
                    If file = item.FileName Then
                        exist = True
                        Exit For
                    End If
                Next
                If exist = True Then
                    Continue For
                End If
                Dim mitem As New MailListItem
                mitem.FileName = file
                Me.LstFiles.Items.Add(mitem)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "メールクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LstFiles_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    LstFiles.KeyDown

        Try
            If e.KeyCode <> Keys.Delete Then
                Exit Sub
            End If
            ' Only the first selected item is removed, even when several are selected.
            If Me.LstFiles.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Me.LstFiles.Items.Remove(Me.LstFiles.SelectedItems(0))

        Catch ex As Exception
            MessageBox.Show(ex.Message, "メールクライアント", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the full path for sending while the list displays the result of ToString.
    ''' </summary>
    Public Class MailListItem
        Public FileName As String

        Public Overrides Function ToString() As String
            ' For example, C:\data\report.pdf is shown as report.pdf.
            Return System.IO.Path.GetFileName(Me.FileName)
        End Function
    End Class
End Class
