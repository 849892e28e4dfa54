Imports System.IO

''' <summary>
''' ファイルルーターの実行環境（フォルダとプログラムのパス）
''' </summary>
Public Class RouterEnviron

    ''' <summary>実行中のプログラムのフォルダ（プログラムはこのライブラリと同じフォルダにある）</summary>
    Public Shared Function GetAppDir() As String
        ' Paths resolve next to this library's assembly file, not the process's working directory.
        Return Path.GetDirectoryName(GetType(RouterEnviron).Assembly.Location)
    End Function

    ''' <summary>ルーティング設定ファイル(.trs)のフォルダ</summary>
    Public Shared Function GetConfRouteToDirPath() As String
        ' CreateDirectory creates the folder if it is missing and otherwise returns the existing
        ' one, so each call both ensures the folder and yields its full path.
        Return Directory.CreateDirectory(Path.Combine(GetAppDir(), "RouteTo")).FullName
    End Function

    ''' <summary>ログのフォルダ</summary>
    Public Shared Function GetLogsDir() As String
        Return Directory.CreateDirectory(Path.Combine(GetAppDir(), "Logs")).FullName
    End Function

    ''' <summary>
    ''' These executable paths are only combined; nothing checks that the file exists.
    ''' </summary>
    Public Shared Function GetWatchRouterPath() As String
        Return Path.Combine(GetAppDir(), "WatchRouter.exe")
    End Function

    Public Shared Function GetFtpClientPath() As String
        Return Path.Combine(GetAppDir(), "ClientFtp.exe")
    End Function

    Public Shared Function GetWebDavClientPath() As String
        Return Path.Combine(GetAppDir(), "ClientWebDAV.exe")
    End Function

    Public Shared Function GetMailClientPath() As String
        Return Path.Combine(GetAppDir(), "ClientMail.exe")
    End Function

    ''' <summary>開くとシェルが実行するスクリプトなどの拡張子（クライアントはダウンロードしても開かない）</summary>
    Public Shared ReadOnly ScriptExts As String() = {"cmd", "scr", "pif", "cpl", "msi", "msp", "hta", "js", "jse", "vbs", "vbe", "wsf", "wsh", "ws", "wsc", "ps1", "reg", "lnk", "url", "scf", "msc", "jar", "sct", "shs", "application", "gadget"}

    ''' <summary>
    ''' URL や文書を既定のアプリケーションで開く（Mono のシェル実行は開けないため xdg-open に渡す）.
    ''' </summary>
    Public Shared Sub OpenDocument(ByVal target As String)
        ' On Unix the target is handed to xdg-open without shell execution. Elsewhere
        ' Process.Start(target) lets the shell choose the handler for the URL or document.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The added quotes keep a target that contains spaces as a single argument.
            Process.Start(New ProcessStartInfo("xdg-open", """" & target & """") With {.UseShellExecute = False})
        Else
            Process.Start(target)
        End If
    End Sub

End Class
