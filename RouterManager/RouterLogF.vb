Imports System.IO

''' <summary>
''' ルーティングのログ参照
''' </summary>
Public Class RouterLogF
    Inherits System.Windows.Forms.Form

    Friend TxtLog As TextBox

    ''' <summary>
    ''' The log is read once, at construction. Lines appended later appear only in a newly opened
    ''' form.
    ''' </summary>
    Public Sub New(ByVal title As String, ByVal logPath As String)
        Me.TxtLog = New TextBox() With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill}
        Me.Controls.Add(Me.TxtLog)
        Me.ClientSize = New Size(640, 400)
        Me.Text = title & " のログ"

        ' ルーターが書き込み中でも読めるように共有で開く
        If File.Exists(logPath) Then
            ' These share flags match RouterLog.Write, so the viewer and the writer do not block
            ' each other. A missing file leaves the box empty.
            Using fs As New FileStream(logPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                Using sr As New StreamReader(fs)
                    Me.TxtLog.Text = sr.ReadToEnd()
                End Using
            End Using
        End If
    End Sub

End Class
