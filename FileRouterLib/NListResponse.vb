''' <summary>
''' FTP LIST の1行分の情報
''' </summary>
Public Class NListResponse
    Public FileName As String
    Public FileType As FtpFileType
    Public Size As String
    Public TimeStamp As String
    Public Attr As String
End Class
