Imports System.IO

''' <summary>
''' ルーターのログ（ログフォルダの &lt;name&gt;.log に追記する）
''' </summary>
Public Class RouterLog

    ''' <summary>
    ''' Stays Nothing until Open is called; Write drops every message before then.
    ''' </summary>
    Private Shared _LogPath As String
    Private Shared ReadOnly _Lock As New Object

    ''' <summary>
    ''' ログを開く.
    ''' </summary>
    ''' <param name="name">ログ名（拡張子なし）</param>
    Public Shared Sub Open(ByVal name As String)
        SyncLock _Lock
            ' Only the path is set here; the file itself is created by the first Write.
            _LogPath = Path.Combine(RouterEnviron.GetLogsDir(), name & ".log")
        End SyncLock
    End Sub

    Public Shared Sub Write(ByVal level As RouterLogLevel, ByVal text As String)
        SyncLock _Lock
            If _LogPath Is Nothing Then
                Return
            End If
            ' The file is reopened and closed for each line. Sharing ReadWrite and Delete lets a
            ' viewer read it meanwhile, and the lock serializes writers within this process.
            Using fs As New FileStream(_LogPath, FileMode.Append, FileAccess.Write, FileShare.ReadWrite Or FileShare.Delete)
                Using sw As New StreamWriter(fs)
                    ' Each line is a timestamp, the level name in brackets, then the text.
                    sw.WriteLine(Now.ToString("yyyy/MM/dd HH:mm:ss") & " [" & level.ToString() & "] " & text)
                End Using
            End Using
        End SyncLock
    End Sub

    Public Shared Sub WriteException(ByVal ex As Exception)
        Write(RouterLogLevel.Exception, ex.ToString())
    End Sub

End Class
