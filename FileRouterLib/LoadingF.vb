''' <summary>
''' アップロード・ダウンロード中の進捗ダイアログ（FTP・WebDAVクライアント共通）
''' 転送スレッドから Stop, SetFileName, AddProgress が呼ばれる.
''' </summary>
Public Class LoadingF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disabled, so the button serves only as an image indicator and cannot be pressed.
    ''' </summary>
    Public WithEvents BtnNavi As Button
    Private LblFileName As Label
    Private PrgTransfer As ProgressBar
    ''' <summary>
    ''' Set by Stop and cleared by Start. The Shown handler reads it, so a Stop that arrives before
    ''' the window handle exists still closes the dialog once it appears.
    ''' </summary>
    Private _Stopped As Boolean

    Public Sub New()
        Dim navi As New ImageList()
        ' 0:アップロード 1:ダウンロード（空のプレースホルダー画像）
        navi.Images.Add(New Bitmap(16, 16))
        navi.Images.Add(New Bitmap(16, 16))
        Me.BtnNavi = New Button() With {.ImageList = navi, .Location = New Point(12, 12), .Size = New Size(40, 40), .Enabled = False}
        Me.LblFileName = New Label() With {.Location = New Point(60, 12), .Size = New Size(320, 36), .AutoEllipsis = True}
        Me.PrgTransfer = New ProgressBar() With {.Location = New Point(12, 60), .Size = New Size(368, 20)}
        Me.Controls.AddRange(New Control() {Me.BtnNavi, Me.LblFileName, Me.PrgTransfer})
        Me.ClientSize = New Size(392, 92)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Start must run before each transfer. A _Stopped flag left True by an earlier run would
    ''' otherwise close the dialog as soon as it is shown.
    ''' </summary>
    Public Sub Start()
        _Stopped = False
        Me.PrgTransfer.Value = 0
        Me.LblFileName.Text = ""
    End Sub

    ''' <summary>ダイアログを閉じる（ShowDialog前に呼ばれたときは表示直後に閉じる）</summary>
    Public Sub [Stop]()
        _Stopped = True
        ' Without a handle, BeginInvoke cannot be used, so only the flag is recorded and
        ' LoadingF_Shown performs the close.
        If Me.IsHandleCreated Then
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If
    End Sub

    Public Sub SetFileName(ByVal name As String)
        Me.RunOnForm(Sub() Me.LblFileName.Text = name)
    End Sub

    Public Sub AddProgress(ByVal percent As Integer)
        ' Progress accumulates: each call adds percent to the current Value, capped at Maximum.
        ' For example, 95 plus 10 gives 100 with the default maximum.
        Me.RunOnForm(Sub() Me.PrgTransfer.Value = Math.Min(Me.PrgTransfer.Maximum, Me.PrgTransfer.Value + percent))
    End Sub

    Private Sub RunOnForm(ByVal act As MethodInvoker)
        ' From another thread after the handle exists, the update is queued to the UI thread
        ' without waiting. Before the handle exists, or on the UI thread, it runs directly on the
        ' caller.
        If Me.IsHandleCreated AndAlso Me.InvokeRequired Then
            Me.BeginInvoke(act)
        Else
            act()
        End If
    End Sub

    Private Sub LoadingF_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _Stopped Then
            Me.Close()
        End If
    End Sub

End Class
