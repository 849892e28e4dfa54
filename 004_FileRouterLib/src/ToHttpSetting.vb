<Serializable()>
Public Class ToHttpSetting
    Inherits ToCommonSetting

#Region "Constractor"

    ' コンストラクタ
    Public Sub New()
        Me._Proto = RoutingProtoType.HTTP
    End Sub

#End Region

    ''' <summary>
    ''' パラメータをログ出力する.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PrintParam()
        MyBase.PrintParam()
        RouterLog.Write(RouterLogLevel.Info, "アップロードURL   = [" & Me._UpUrl & "]")
        RouterLog.Write(RouterLogLevel.Info, "エンコーディング  = [" & Me._Encoding.ToString() & "]")
    End Sub

#Region "Properties"
    Public Property UrlForClient() As String
        Get
            Return Me._UrlForClient
        End Get
        Set(ByVal value As String)
            Me._UrlForClient = value.Trim()
        End Set
    End Property


    Public Property AttrEventType() As String
        Get
            Return Me._AttrEventType
        End Get
        Set(ByVal value As String)
            Me._AttrEventType = value
        End Set
    End Property

    Public Property AttrWatchDir() As String
        Get
            Return Me._AttrWatchDir
        End Get
        Set(ByVal value As String)
            Me._AttrWatchDir = value
        End Set
    End Property

    Public Property AttrFullPath() As String
        Get
            Return Me._AttrFullPath
        End Get
        Set(ByVal value As String)
            Me._AttrFullPath = value
        End Set
    End Property

    Public Property AttrUploadFile() As String
        Get
            Return Me._AttrUploadFile
        End Get
        Set(ByVal value As String)
            Me._AttrUploadFile = value
        End Set
    End Property

    Public Property SslLevel() As Integer
        Get
            Return Me._SslLevel
        End Get
        Set(ByVal value As Integer)
            Me._SslLevel = value
        End Set
    End Property


    Public Property UpUrl() As String
        Get
            Return Me._UpUrl
        End Get
        Set(ByVal value As String)
            Me._UpUrl = value
        End Set
    End Property

    Public Property Encoding() As String
        Get
            Return Me._Encoding
        End Get
        Set(ByVal value As String)
            Me._Encoding = value
        End Set
    End Property
#End Region

#Region "Implementation"
    Private _UpUrl As String
    Private _Encoding As String
    Private _SslLevel As Integer

    Private _AttrEventType As String
    Private _AttrWatchDir As String
    Private _AttrFullPath As String
    Private _AttrUploadFile As String
    Private _UrlForClient As String
#End Region

End Class
