Imports System.IO

''' <summary>
''' Runs a user-configured program for each file event.
''' </summary>
<Serializable()>
Public Class ToUserFileSetting
    Inherits ToCommonSetting


#Region "Constructor"

    ''コンストラクタ
    Public Sub New()
        Me._Proto = RoutingProtoType.USERFILE
    End Sub

#End Region

    Public Sub ExecUserFile(ByVal eventType As WatcherChangeTypes, ByVal fpath As String, ByVal oldfpath As String)

        Dim pinfo As New System.Diagnostics.ProcessStartInfo()
        pinfo.FileName = Me._UserFilePath
        ' Arguments are the quoted path, the event name and, for Renamed only, the quoted old
        ' path. For example: "C:\in\a.txt" Renamed "C:\in\b.txt".
        pinfo.Arguments = """" & fpath & """" & " " & eventType.ToString()
        If eventType = WatcherChangeTypes.Renamed Then
            pinfo.Arguments &= " """ & oldfpath & """"
        End If
        ' UseShellExecute False starts the file directly, without the shell, using the event
        ' file's folder as the working directory.
        pinfo.UseShellExecute = False
        pinfo.ErrorDialog = False
        pinfo.WorkingDirectory = System.IO.Path.GetDirectoryName(fpath)
        pinfo.CreateNoWindow = True

        Using proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(pinfo)

            ' When not waiting, Using only releases the Process handle, and the program keeps
            ' running on its own.
            If Me._SyncExecMode Then
                proc.WaitForExit()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' パラメータをログ出力する.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PrintParam()
        MyBase.PrintParam()
        RouterLog.Write(RouterLogLevel.Info, "----------------------------------------------------------")
        RouterLog.Write(RouterLogLevel.Info, "User File Path   = " & Me._UserFilePath)
        RouterLog.Write(RouterLogLevel.Info, "Sync Exec Mode   = " & Me._SyncExecMode.ToString())
    End Sub

#Region "Properties"

    Public Property UserFilePath() As String
        Get
            Return Me._UserFilePath
        End Get
        Set(ByVal value As String)
            Me._UserFilePath = value
        End Set
    End Property
    Public Property SyncExecMode() As Boolean
        Get
            Return Me._SyncExecMode
        End Get
        Set(ByVal value As Boolean)
            Me._SyncExecMode = value
        End Set
    End Property
#End Region

#Region "Implementation"
    ' ユーザファイル
    Private _UserFilePath As String
    Private _SyncExecMode As Boolean
#End Region

End Class
