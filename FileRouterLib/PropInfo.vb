''' <summary>
''' プロパティ情報クラス
''' </summary>
''' <remarks></remarks>
Public Class PropInfo
    Public FileName As String
    Public LastModify As String
    Public Size As String
    Public FileType As WebDavFileType
End Class
