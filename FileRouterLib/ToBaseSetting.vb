Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' 設定ファイル(.trs)に保存される設定の基底クラス
''' </summary>
<Serializable()>
Public Class ToBaseSetting

    ''' <summary>設定ファイルのパス</summary>
    Public Property SettingFile As String

    ''' <summary>最終更新日時（ルーティングテーブルの更新日）</summary>
    Public Property LastModifyTime As String

    ''' <summary>
    ''' 設定を SettingFile に保存する.
    ''' </summary>
    Public Sub SaveToBinaryFile()
        ' The timestamp is set first, so the saved file carries it.
        Me.LastModifyTime = Now.ToString("yyyy/MM/dd HH:mm:ss")
        ' FileMode.Create truncates an existing file, and the folder must already exist.
        Using fs As New FileStream(Me.SettingFile, FileMode.Create, FileAccess.Write)
            Dim bf As New BinaryFormatter()
            ' The whole object is serialized, including subclass fields, so every subclass needs
            ' Serializable.
            bf.Serialize(fs, Me)
        End Using
    End Sub

    ''' <summary>
    ''' 設定ファイルを読み込む.
    ''' </summary>
    ''' <param name="path">設定ファイルのパス</param>
    Public Shared Function LoadFromBinaryFile(ByVal path As String) As Object
        Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim bf As New BinaryFormatter()
            ' The result is returned as Object; the caller casts it to the concrete setting type.
            Return bf.Deserialize(fs)
        End Using
    End Function

End Class
