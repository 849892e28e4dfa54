Imports System.IO
Imports System.Net

''' <summary>
''' Posts a file event to UpUrl as one multipart/form-data request. The form field names come from
''' the Attr properties, and all header and text parts are encoded with Encoding.
''' </summary>
<Serializable()>
Public Class ToHttpSetting
    Inherits ToCommonSetting

#Region "Constructor"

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

    ''' <summary>
    ''' ファイルイベントを UpUrl に multipart/form-data で POST する.
    ''' </summary>
    ''' <param name="eventType">イベント種別</param>
    ''' <param name="fpath">ファイルのフルパス</param>
    Public Sub PostFile(ByVal eventType As WatcherChangeTypes, ByVal fpath As String)
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(Me._Encoding)
        ' The boundary is the prefix plus the current tick count in hex, which separates the parts
        ' of this one request.
        Dim boundary As String = "----FileRouter" & DateTime.Now.Ticks.ToString("x")
        Dim req As HttpWebRequest = CType(WebRequest.Create(Me._UpUrl), HttpWebRequest)
        req.Method = "POST"
        req.ContentType = "multipart/form-data; boundary=" & boundary
        req.KeepAlive = False
        ' 1: 自己署名証明書でも接続を許可する
        If Me._SslLevel = 1 Then
            ' This callback is set on this request only. It accepts certificates with no errors,
            ' or whose only error is RemoteCertificateChainErrors, without any host check. Other
            ' levels keep default validation.
            req.ServerCertificateValidationCallback = Function(s, c, ch, err) err = Net.Security.SslPolicyErrors.None OrElse err = Net.Security.SslPolicyErrors.RemoteCertificateChainErrors
        End If

        Using body As New MemoryStream()
            ' Three text parts are always sent: the event type name (for example Changed),
            ' WatchDir from the base class, and the full path, each under its configured field
            ' name.
            Dim fields As String(,) = {{Me._AttrEventType, eventType.ToString()}, {Me._AttrWatchDir, Me.WatchDir}, {Me._AttrFullPath, fpath}}
            For i As Integer = 0 To fields.GetLength(0) - 1
                WriteText(body, enc, "--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & fields(i, 0) & """" & vbCrLf & vbCrLf & fields(i, 1) & vbCrLf)
            Next
            ' The file part is added only when the path still exists, so for a Deleted event only
            ' the three text parts are posted. The whole file is read into memory at once.
            If File.Exists(fpath) Then
                WriteText(body, enc, "--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & Me._AttrUploadFile & """; filename=""" & Path.GetFileName(fpath) & """" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf & vbCrLf)
                Dim data As Byte() = File.ReadAllBytes(fpath)
                body.Write(data, 0, data.Length)
                WriteText(body, enc, vbCrLf)
            End If
            WriteText(body, enc, "--" & boundary & "--" & vbCrLf)

            ' The whole body is built in memory first, so its exact length can be set before
            ' GetRequestStream.
            req.ContentLength = body.Length
            Using rs As Stream = req.GetRequestStream()
                body.WriteTo(rs)
            End Using
        End Using

        ' GetResponse raises a WebException for an error status, so a rejected post reaches the
        ' caller as an exception.
        Using res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            res.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Encodes text with the given encoding and appends the bytes to the stream.
    ''' </summary>
    Private Shared Sub WriteText(ByVal stm As Stream, ByVal enc As System.Text.Encoding, ByVal text As String)
        Dim b As Byte() = enc.GetBytes(text)
        stm.Write(b, 0, b.Length)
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
    ''' <summary>
    ''' An encoding name passed to Encoding.GetEncoding by PostFile.
    ''' </summary>
    Private _Encoding As String
    Private _SslLevel As Integer

    Private _AttrEventType As String
    Private _AttrWatchDir As String
    Private _AttrFullPath As String
    Private _AttrUploadFile As String
    Private _UrlForClient As String
#End Region

End Class
