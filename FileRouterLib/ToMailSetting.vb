Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Sends one mail to the configured recipients with the given files attached, over SMTP with
''' optional authentication and SSL.
''' </summary>
<Serializable()>
Public Class ToMailSetting
    Inherits ToCommonSetting
    ' 加工設定情報
    ''' <summary>メールサーバー</summary>
    Private _ServerAddr As String
    ''' <summary>ポート番号</summary>
    Private _PortNum As Integer
    ''' <summary>送信元メールアドレス</summary>
    Private _FromAddr As String
    ''' <summary>送信先メールアドレス</summary>
    Private _ToAddr As String
    ''' <summary>CCアドレス</summary>
    Private _CcAddr As String
    ''' <summary>BCCアドレス</summary>
    Private _BccAddr As String
    ''' <summary>認証使用フラグ</summary>
    Private _UseAuth As Boolean
    ''' <summary>認証ID</summary>
    Private _AuthId As String
    ''' <summary>認証パスワード</summary>
    Private _AuthPasswd As String

    ' プライベートSSL使用フラグ
    Private _EnableSsl As Boolean
    ' プライベートSSLレベル
    Private _SslLevel As Integer
    ''' <summary>件名</summary>
    Private _Subject As String
    ''' <summary>本文</summary>
    Private _Body As String

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me._Proto = RoutingProtoType.MAIL
    End Sub

    ''' <summary>
    ''' メール送信.
    ''' </summary>
    ''' <param name="pFiles">添付するファイル</param>
    ''' <remarks></remarks>
    Public Sub SendMail(ByVal pFiles As List(Of String))
        ' 送信先アドレス
        Dim sep As String() = {",", ":", ";", " ", "　", vbTab}
        ' Addresses may be separated by comma, colon, semicolon, space, full-width space or tab.
        ' For example, a@x; b@x gives two recipients. ToAddr, CcAddr and BccAddr must not be
        ' Nothing, because Split is called on each.
        Dim destAddr As String() = _ToAddr.Split(sep, StringSplitOptions.RemoveEmptyEntries)
        ' Cc
        Dim ccAddr As String() = _CcAddr.Split(sep, StringSplitOptions.RemoveEmptyEntries)
        'Bcc
        Dim bccAddr As String() = _BccAddr.Split(sep, StringSplitOptions.RemoveEmptyEntries)

        ' メールの準備
        Dim msg As MailMessage = New MailMessage()
        msg.Subject = _Subject              ' 件名
        msg.Body = _Body                    ' 本文
        ' MailAddress throws FormatException when the sender address cannot be parsed, before
        ' anything is sent.
        msg.From = New MailAddress(_FromAddr) ' 送信元アドレス
        For Each pAddr As String In destAddr ' 送信先アドレス
            msg.[To].Add(pAddr)
        Next

        For Each pAddr As String In ccAddr ' Cc
            msg.CC.Add(pAddr)
        Next
        For Each pAddr As String In bccAddr ' Bcc
            msg.Bcc.Add(pAddr)
        Next
        ' ファイル添付
        For Each pFile As String In pFiles
            ' Each Attachment opens the file by path, so a missing file throws here.
            Dim attach As Attachment = New System.Net.Mail.Attachment(pFile)
            msg.Attachments.Add(attach)
        Next

        ' メール送信
        Dim s As SmtpClient = New SmtpClient(_ServerAddr, _PortNum)
        ' 認証あるかい
        If _UseAuth Then
            s.Credentials = New NetworkCredential(_AuthId, _AuthPasswd)
        End If
        ' SSLあるかい（証明書の確認を緩めるのはこの送信の間だけ）
        Dim prevCallback As System.Net.Security.RemoteCertificateValidationCallback = System.Net.ServicePointManager.ServerCertificateValidationCallback
        ' The current process-wide callback was saved above and is put back in the Finally, so the
        ' relaxed check lasts only for this Send.
        If _EnableSsl = True Then
            s.EnableSsl = True
            ' Any non-zero SslLevel installs the relaxed check, matching PrintParam, which shows
            ' Low for every non-zero level.
            If Not _SslLevel = 0 Then
                System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf Me.OnRemoteCertificateValidationCallback
            End If
        End If


        Try
            s.Send(msg)
        Finally
            System.Net.ServicePointManager.ServerCertificateValidationCallback = prevCallback
            ' 添付ファイルを閉じる（Mono の MailMessage.Dispose は添付ファイルを閉じない）
            msg.Attachments.Dispose()
            ' Attachments are disposed first to release their file streams, then the message and
            ' the client.
            msg.Dispose()
            s.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Accepts no errors or chain errors only, with no host check. This applies to every SSL
    ''' connection in the process while it is installed.
    ''' </summary>
    Private Function OnRemoteCertificateValidationCallback(sender As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' 自己署名証明書（証明書チェーンのエラー）のみ許可する
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None OrElse sslPolicyErrors = System.Net.Security.SslPolicyErrors.RemoteCertificateChainErrors
    End Function

    ''' <summary>
    ''' 設定情報をログに出力する.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PrintParam()

        MyBase.PrintParam()

        Dim levelStr As String
        RouterLog.Write(RouterLogLevel.Info, "----------------------------------------------------------")
        RouterLog.Write(RouterLogLevel.Info, "Mail Server   = " & Me._ServerAddr)
        RouterLog.Write(RouterLogLevel.Info, "Port Number   = " & Me._PortNum.ToString())
        RouterLog.Write(RouterLogLevel.Info, "From Addr     = " & Me._FromAddr)
        RouterLog.Write(RouterLogLevel.Info, "To Addr       = " & Me._ToAddr)
        RouterLog.Write(RouterLogLevel.Info, "Cc Addr       = " & Me._CcAddr)
        RouterLog.Write(RouterLogLevel.Info, "Bcc Addr      = " & Me._BccAddr)
        RouterLog.Write(RouterLogLevel.Info, "Use Auth      = " & Me._UseAuth.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Auth Id       = " & Me._AuthId)
        RouterLog.Write(RouterLogLevel.Info, "Auth Password = " & "********")
        RouterLog.Write(RouterLogLevel.Info, "Enable Ssl    = " & Me._EnableSsl.ToString())
        ' 0 is reported as High and any other value as Low, matching the zero test in SendMail.
        If Me._SslLevel = 0 Then
            levelStr = "High"
        Else
            levelStr = "Low"
        End If
        RouterLog.Write(RouterLogLevel.Info, "Ssl Level     = " & levelStr)
    End Sub

#Region "Properties"
    Public Property Subject() As String
        Get
            Return Me._Subject
        End Get
        Set(ByVal value As String)
            Me._Subject = value
        End Set
    End Property

    Public Property Body() As String
        Get
            Return Me._Body
        End Get
        Set(ByVal value As String)
            Me._Body = value
        End Set
    End Property

    Public Property ServerAddr() As String
        Get
            Return Me._ServerAddr
        End Get
        Set(ByVal value As String)
            Me._ServerAddr = value
        End Set
    End Property
    Public Property PortNum() As Integer
        Get
            Return Me._PortNum
        End Get
        Set(ByVal value As Integer)
            Me._PortNum = value
        End Set
    End Property
    Public Property FromAddr() As String
        Get
            Return Me._FromAddr
        End Get
        Set(ByVal value As String)
            Me._FromAddr = value
        End Set
    End Property
    Public Property ToAddr() As String
        Get
            Return Me._ToAddr
        End Get
        Set(ByVal value As String)
            Me._ToAddr = value
        End Set
    End Property
    Public Property CcAddr() As String
        Get
            Return Me._CcAddr
        End Get
        Set(ByVal value As String)
            Me._CcAddr = value
        End Set
    End Property
    Public Property BccAddr() As String
        Get
            Return Me._BccAddr
        End Get
        Set(ByVal value As String)
            Me._BccAddr = value
        End Set
    End Property

    Public Property UseAuth() As Boolean
        Get
            Return Me._UseAuth
        End Get
        Set(ByVal value As Boolean)
            Me._UseAuth = value
        End Set
    End Property
    Public Property AuthId() As String
        Get
            Return Me._AuthId
        End Get
        Set(ByVal value As String)
            Me._AuthId = value
        End Set
    End Property
    Public Property AuthPasswd() As String
        Get
            Return Me._AuthPasswd
        End Get
        Set(ByVal value As String)
            Me._AuthPasswd = value
        End Set
    End Property

    Public Property EnableSsl() As Boolean
        Get
            Return Me._EnableSsl
        End Get
        Set(ByVal value As Boolean)
            Me._EnableSsl = value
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

#End Region

End Class
