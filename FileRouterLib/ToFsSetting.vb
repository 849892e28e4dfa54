''' <summary>
''' ファイルシステム（共有フォルダ）への転送設定
''' </summary>
<Serializable()>
Public Class ToFsSetting
    Inherits ToCommonSetting

    ''' <summary>転送先ディレクトリ</summary>
    Public Property TargetDir As String
    ''' <summary>共有フォルダ認証の使用</summary>
    Public Property EnableFsAuth As Boolean
    Public Property FsAuthUserId As String
    Public Property FsAuthPasswd As String

    ' コンストラクタ
    Public Sub New()
        ' Fixes Proto as FileSystem for this type, since Proto has no setter.
        Me._Proto = RoutingProtoType.FileSystem
    End Sub

    Public Overrides Sub PrintParam()
        MyBase.PrintParam()
        RouterLog.Write(RouterLogLevel.Info, "----------------------------------------------------------")
        RouterLog.Write(RouterLogLevel.Info, "Target Dir.   = " & Me.TargetDir)
        RouterLog.Write(RouterLogLevel.Info, "Enable Auth   = " & Me.EnableFsAuth.ToString())
        RouterLog.Write(RouterLogLevel.Info, "User Id       = " & Me.FsAuthUserId)
        ' The password is masked in the log; the user id is printed as stored.
        RouterLog.Write(RouterLogLevel.Info, "Password      = " & "********")
    End Sub

    ''' <summary>
    ''' 共有フォルダに認証情報で接続する（net use）.
    ''' </summary>
    ''' <returns>接続できたとき True</returns>
    Public Shared Function ConnectRemoteDir(ByVal dir As String, ByVal user As String, ByVal passwd As String) As Boolean
        Try
            ' Builds net use "dir" "passwd" /user:"user". Each value is quoted so that values with
            ' spaces stay single arguments.
            Dim psi As New ProcessStartInfo("net", "use """ & dir & """ """ & passwd & """ /user:""" & user & """")
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            Using p As Process = Process.Start(psi)
                ' Blocks the caller until net exits, with no timeout.
                p.WaitForExit()
                ' Exit code 0 counts as connected; any other code returns False without a log
                ' entry.
                Return p.ExitCode = 0
            End Using
        Catch ex As Exception
            ' Only a failure to start or run the process reaches here. It is logged and reported
            ' as False.
            RouterLog.WriteException(ex)
            Return False
        End Try
    End Function

End Class
