Imports System.Net
Imports System.IO

''' <summary>
''' Stores the settings for one FTP destination and runs FTP commands through FtpWebRequest. Each
''' command builds a new request from GetConnectUri plus a relative path, passes it through
''' CreateRequestObject and sends one FTP verb. As a result, all commands share the server, port,
''' directory, credential, passive, binary and SSL fields set through the properties.
''' </summary>
<Serializable()>
Public Class ToFtpSetting
    Inherits ToCommonSetting
    ' 加工設定情報
    ''' <summary>FTPホスト</summary>
    Private _ServerAddr As String
    ''' <summary>FTPパス</summary>
    Private _DirPath As String
    ''' <summary>FTPポート番号</summary>
    Private _PortNum As Integer
    ''' <summary>FTPユーザID</summary>
    Private _UserId As String
    ''' <summary>FTPパスワード</summary>
    Private _Passwd As String
    ''' <summary>パッシブモード使用フラグ</summary>
    Private _IsPassive As Boolean
    ''' <summary>バイナリモードフラグ</summary>
    Private _IsBinary As Boolean

    ' プライベートSSL使用フラグ
    Private _EnableSsl As Boolean
    ' プライベートSSLレベル
    Private _SslLevel As Integer
    ''' <summary>FTPホストの文字コード</summary>
    Private _HostEncoding As String

    ' コンストラクタ
    Public Sub New()
        ' Tags the instance as an FTP route in the protocol field inherited from ToCommonSetting.
        Me._Proto = RoutingProtoType.FTP
    End Sub

    ''' <summary>
    ''' パラメータをログ出力する.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PrintParam()
        MyBase.PrintParam()
        RouterLog.Write(RouterLogLevel.Info, "----------------------------------------------------------")
        RouterLog.Write(RouterLogLevel.Info, "Server Address   = " & Me._ServerAddr)
        RouterLog.Write(RouterLogLevel.Info, "Port Number   = " & Me._PortNum.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Dir. Path        = " & Me._DirPath)
        RouterLog.Write(RouterLogLevel.Info, "User Id        = " & Me._UserId)
        ' Only a fixed mask is logged here, so the stored password does not reach the log from
        ' this method.
        RouterLog.Write(RouterLogLevel.Info, "Password        = " & "********")
        RouterLog.Write(RouterLogLevel.Info, "Binary Mode       = " & Me._IsBinary.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Passive Mode         = " & Me._IsPassive.ToString())
        RouterLog.Write(RouterLogLevel.Info, "Enable SSL        = " & Me._EnableSsl.ToString())
        RouterLog.Write(RouterLogLevel.Info, "SSL Level        = " & Me._SslLevel.ToString())
    End Sub

    ''' <summary>
    ''' カレントディレクトリを取得する.
    ''' </summary>
    ''' <returns>カレントディレクトリ</returns>
    Public Function PwdCmd() As String

        'まずリクエストオブジェクトの作成
        Dim curUri As String = Me.GetConnectUri()
        ' No path is appended here, so PWD runs against the DirPath directory, or the login
        ' directory when DirPath is empty.
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)

        'メソッドにPWDコマンドをセット
        request.Method = "PWD"

        'メソッドの実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            'msgstr合成 (257 "/" is current directory.)
            Dim pwd As String() = response.StatusDescription.Trim().Split(New String() {""""}, StringSplitOptions.None)

            response.Close()

            ' Splitting on the double quote turns 257 "/" is current directory. into 257 , / and
            ' is current directory., so element 1 is the quoted path. A reply with no quote has no
            ' element 1 and raises IndexOutOfRangeException.
            Return pwd(1)
        End Using

    End Function

    ''' <summary>
    ''' ディレクトリ内のファイル一覧およびそのプロパティをファイル名順に取得する.
    ''' </summary>
    ''' <param name="dirPath">一覧取得するディレクトリ</param>
    ''' <returns>一覧情報</returns>
    Public Function ListCmd(ByVal dirPath As String) As List(Of NListResponse)

        ' Backslashes become slashes so a relative path such as sub\in becomes sub/in in the URI.
        ' GetConnectUri already ends in a slash whenever DirPath is set, so the path is appended
        ' without a separator.
        dirPath = dirPath.Replace("\", "/")

        'まずリクエストオブジェクトの作成
        Dim curUri As String = Me.GetConnectUri() & dirPath
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)

        'メソッドにLISTコマンドをセット
        request.Method = "LIST"

        'メソッドの実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)

            ' HostEncoding must be a name that Encoding.GetEncoding accepts; it decodes the raw
            ' listing bytes, so file names in the server's character set become .NET strings.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(Me._HostEncoding)
            Dim files As List(Of NListResponse)

            Using rd As StreamReader = New StreamReader(response.GetResponseStream(), enc)
                ' The whole LIST reply is read into one string before parsing, so a large
                ' directory is held in memory at once.
                files = Me.AnalyzeNListResponse(rd.ReadToEnd)
            End Using

            response.Close()

            Return files
        End Using

    End Function
    ''' <summary>
    ''' リスト文字列を解析し、NListResponseにする.
    ''' </summary>
    ''' <param name="respStr">リスト文字列</param>
    ''' <returns></returns>
    Private Function AnalyzeNListResponse(ByVal respStr As String) As List(Of NListResponse)

        ' CRLF, lone CR and lone LF all end a line. RemoveEmptyEntries drops blank lines, so each
        ' parsed line has at least one character.
        Dim sep As String() = {vbCrLf, vbCr, vbLf}
        Dim s As String() = respStr.Split(sep, StringSplitOptions.RemoveEmptyEntries)

        Dim ret As List(Of NListResponse) = New List(Of NListResponse)
        For Each line As String In s

            Dim sp As String() = {" ", vbTab}
            ' Columns are split on runs of spaces and tabs. A Unix summary line such as total 12
            ' has fields(0) equal to total and is skipped just below.
            Dim fields As String() = line.Split(sp, StringSplitOptions.RemoveEmptyEntries)
            ' Unixの合計行は除き、シンボリックリンクは " -> リンク先" を除く
            If fields(0) = "total" Then
                Continue For
            End If
            ' For lrwxrwxrwx 1 u g 7 Jan 5 12:34 link -> target, the index of -> is 9, so the
            ' array is cut to fields(0..8) and link becomes the last field. The > 0 test ignores
            ' an arrow in column 0.
            If fields(0).StartsWith("l") AndAlso Array.IndexOf(fields, "->") > 0 Then
                ReDim Preserve fields(Array.IndexOf(fields, "->") - 1)
            End If

            ' The name is taken as the last token only, so a name containing spaces yields just
            ' its final word.
            Dim fname As String = fields(fields.Length - 1)
            ' カレントと親ディレクトリは除く
            If fname = "." Or fname = ".." Then
                ' Dropping . and .. here also keeps DeleteDirectory from recursing into the same
                ' or the parent directory.
                Continue For
            End If

            Dim attr As String = ""
            Dim ts As String = ""
            Dim sz As String = ""
            Dim ftype As FtpFileType

            ' The first character of the first column picks the format: d, - or l means a Unix
            ' listing. Anything else, such as the leading digit of a Windows date, falls to the
            ' Windows branch.
            Dim h As String = fields(0).Substring(0, 1).ToLower()
            If h = "d" Or h = "-" Or h = "l" Then
                ' Unix
                attr = fields(0)

                If h = "d" Then
                    ftype = FtpFileType.Directory
                Else
                    ftype = FtpFileType.File
                End If

                ' For -rw-r--r-- 1 user group 1234 Jan 5 12:34 a.txt (nine fields), positions 5, 6
                ' and 7 give Jan 5 12:34 and position 4 gives the size 1234. Links count as File.
                Dim mstr As String = fields(fields.Length - 4) & " " & fields(fields.Length - 3) & " " & fields(fields.Length - 2)
                Dim dt As DateTime
                ' Recent entries show a time (MMM d HH:mm) and older ones show a year (MMM d
                ' yyyy). The invariant culture matches English month names. If parsing fails, ts
                ' stays an empty string.
                If DateTime.TryParseExact(mstr, {"MMM d HH:mm", "MMM d yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
                    ts = dt.ToString("yyyy-MM-dd HH:mm:ss")
                End If
                sz = fields(fields.Length - 5)
            Else
                ' Windows
                attr = ""
                ' For 01-05-24 12:34PM <DIR> folder, the second-to-last field is <DIR>, so the
                ' entry is a directory. For 01-05-24 12:34PM 1234 a.txt, that field is the size
                ' 1234.
                If fields(fields.Length - 2).ToUpper().Contains("<DIR>") Then
                    ftype = FtpFileType.Directory
                Else
                    ftype = FtpFileType.File
                End If
                ' The same column is used for the size, so directory entries carry <DIR> as their
                ' Size.
                sz = fields(fields.Length - 2)

                Dim mstr As String = fields(0) & " " & fields(1)
                Dim dt As DateTime
                ' TryParse uses the current culture, so the date column is read according to the
                ' machine's regional settings.
                If DateTime.TryParse(mstr, dt) Then
                    ts = dt.ToString("yyyy-MM-dd HH:mm:ss")
                End If
            End If

            Dim nr As NListResponse = New NListResponse
            nr.FileName = fname
            nr.FileType = ftype
            nr.Size = sz
            nr.TimeStamp = ts
            nr.Attr = attr

            ret.Add(nr)
        Next

        Return ret
    End Function


    ''' <summary>
    ''' FTP UPLOAD
    ''' </summary>
    ''' <param name="localFile">ローカルファイル</param>
    ''' <param name="uploadFile">リモートのアップロード先ファイル</param>
    Public Sub UploadFile(ByVal localFile As String, ByVal uploadFile As String)

        ' The same slash conversion as in ListCmd. The remote name is relative to GetConnectUri.
        uploadFile = uploadFile.Replace("\", "/")

        'リクエスト作成
        Dim curUri As String = Me.GetConnectUri() & uploadFile
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)
        'メソッドとしてstorを指定してるわよ
        request.Method = "STOR"

        'リクエストストリームを取得（upload)
        Using requestStream As Stream = request.GetRequestStream
            'ローカルファイルの読み込み(ファイルストリームを取得)
            Using fileStream As FileStream = New FileStream(localFile, FileMode.Open, FileAccess.Read)

                '2キロバイトずつ書き込む
                Dim bbuffer(2048) As Byte
                ' bbuffer(2048) declares 2049 bytes. Read returns 0 only at end of file, and only
                ' readSize bytes are written, so the last partial chunk is not padded.
                Dim readSize As Integer
                While True
                    readSize = fileStream.Read(bbuffer, 0, bbuffer.Length)
                    If readSize = 0 Then
                        Exit While
                    Else
                        requestStream.Write(bbuffer, 0, readSize)
                    End If
                End While
                fileStream.Close()

            End Using
            ' Closing the request stream ends the data transfer. GetResponse below then collects
            ' the server's final reply, and a failed STOR surfaces there as a WebException.
            requestStream.Close()

        End Using

        'メソッドを実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            response.Close()
        End Using

    End Sub


    ''' <summary>
    ''' FTP DOWNLOAD
    ''' </summary>
    ''' <param name="localFile">ローカルファイル</param>
    ''' <param name="downloadFile">リモートのダウンロード対象ファイル</param>
    Public Sub DownloadFile(ByVal localFile As String, ByVal downloadFile As String)

        downloadFile = downloadFile.Replace("\", "/")

        ' コネクション作成
        Dim curUri As String = Me.GetConnectUri() & downloadFile
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)
        ' メソッドとしてretrを指定する
        request.Method = "RETR"

        ' メソッドを実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)

            ' レスポンスストリーム取得
            Using responseStream As Stream = response.GetResponseStream()

                ' ダウンロードしたファイルを書き込むストリームを作成
                Using fileStream As FileStream = New FileStream(localFile, FileMode.Create, FileAccess.Write)

                    '8キロバイトずつ書き込む
                    Dim fbuf(8192) As Byte
                    ' FileMode.Create overwrites any existing local file. fbuf(8192) holds 8193
                    ' bytes, and the loop writes only the tsize bytes actually read until Read
                    ' returns 0.
                    Dim tsize As Integer

                    While True
                        tsize = responseStream.Read(fbuf, 0, fbuf.Length)
                        If tsize = 0 Then
                            Exit While
                        Else
                            fileStream.Write(fbuf, 0, tsize)
                        End If
                    End While

                    ' 閉じる
                    fileStream.Close()
                End Using
                responseStream.Close()
            End Using
            response.Close()
        End Using

    End Sub


    ''' <summary>
    ''' FTP RENAME
    ''' </summary>
    ''' <param name="renameFile">リネームするファイル</param>
    ''' <param name="newName">新しいファイルパス</param>
    Public Sub Rename(ByVal renameFile As String, ByVal newName As String)

        renameFile = renameFile.Replace("\", "/")

        'リクエスト作成
        Dim curUri As String = Me.GetConnectUri() & renameFile
        ' Only renameFile goes through the backslash replacement; newName is sent to the server as
        ' given.
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)
        'renameToプロパティでリネーム後の名前
        request.RenameTo = newName
        'メソッドとしてrenameを指定してるわよ
        request.Method = "RENAME"

        'メソッドを実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            response.Close()
        End Using

    End Sub

    ''' <summary>
    ''' FTP File Size
    ''' </summary>
    ''' <param name="fileUri">ファイル</param>
    Public Function SizeCmd(ByVal fileUri As String) As Long

        fileUri = fileUri.Replace("\", "/")

        'リクエスト作成
        Dim curUri As String = Me.GetConnectUri() & fileUri
        'newしてrequrest作ってー
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)
        'メソッドとしてSIZEを指定してる
        request.Method = "SIZE"

        'メソッドを実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            ' For a SIZE request, FtpWebResponse.ContentLength holds the size parsed from the
            ' server's reply.
            Dim sz As Long = response.ContentLength
            response.Close()

            Return sz
        End Using
    End Function

    ''' <summary>
    ''' FTP Modify Time
    ''' </summary>
    ''' <param name="fileUri">ファイル</param>
    Public Function ModifyTimeCmd(ByVal fileUri As String) As DateTime

        fileUri = fileUri.Replace("\", "/")

        'リクエスト作成
        Dim curUri As String = Me.GetConnectUri() & fileUri
        'newしてrequrest作ってー
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)
        'メソッドとしてMDTMを指定してる
        request.Method = "MDTM"

        'メソッドを実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            ' For an MDTM request, LastModified holds the time parsed from the server's reply.
            Dim ts As DateTime = response.LastModified()
            response.Close()
            Return ts
        End Using

    End Function

    ''' <summary>
    ''' FTP MKDIR
    ''' </summary>
    ''' <param name="dirName">ディレクトリ</param>
    Public Sub MakeDirectory(ByVal dirName As String)

        dirName = dirName.Replace("\", "/")

        'リクエスト作成
        Dim curUri As String = Me.GetConnectUri() & dirName
        'newしてrequrest作ってー
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)
        'メソッドとしてMKDを指定してる
        request.Method = "MKD"

        'メソッドを実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            response.Close()
        End Using

    End Sub

    ''' <summary>
    ''' FTP FILE DELETE
    ''' </summary>
    ''' <param name="fileUri">ファイル</param>
    Public Sub DeleteFile(ByVal fileUri As String)

        fileUri = fileUri.Replace("\", "/")

        'リクエスト作成
        Dim curUri As String = Me.GetConnectUri() & fileUri
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)
        'メソッドとしてDELEを指定してる
        request.Method = "DELE"

        'メソッドを実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            response.Close()
        End Using

    End Sub

    ''' <summary>
    ''' FTP DIRECTORY DELETE
    ''' </summary>
    ''' <param name="dirName">ディレクトリ</param>
    Public Sub DeleteDirectory(ByVal dirName As String)

        dirName = dirName.Replace("\", "/")

        'ディレクトリ内を削除
        Dim entries As List(Of NListResponse) = Me.ListCmd(dirName)
        ' Every entry is removed before RMD is sent for this directory, and subdirectories take
        ' the same route, so the tree is emptied bottom-up. Only entries typed Directory recurse;
        ' links are typed File by AnalyzeNListResponse and are removed with DELE rather than
        ' followed.
        For Each ent As NListResponse In entries
            ' Child paths stay relative to GetConnectUri. For example, dirName old plus entry
            ' a.txt gives old/a.txt.
            Dim fp As String = dirName & "/" & ent.FileName
            If ent.FileType = FtpFileType.File Then
                Me.DeleteFile(fp)
            Else
                Me.DeleteDirectory(fp)
            End If
        Next

        'リクエスト作成
        Dim curUri As String = Me.GetConnectUri() & dirName
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)
        'メソッドとしてRMDを指定してる
        request.Method = "RMD"

        'メソッドを実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            response.Close()
        End Using

    End Sub

    ''' <summary>
    ''' FTP Reconnect Dummy
    ''' </summary>
    Public Sub ByeCmd()

        'pwdコマンで死ぬときがある
        'まずリクエストオブジェクトの作成
        Dim curUri As String = Me.GetConnectUri()
        Dim request As FtpWebRequest = Me.CreateRequestObject(curUri)

        'メソッドにPWDコマンドをセット
        request.Method = "PWD"
        ' This overrides the False set in CreateRequestObject, so unlike the other commands this
        ' PWD leaves its control connection open after it completes.
        request.KeepAlive = True

        'メソッドの実行
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            response.Close()
        End Using
    End Sub


    ''' <summary>
    ''' Uriを取得
    ''' </summary>
    ''' <returns>Uri文字列</returns>
    ''' <remarks></remarks>
    Private Function GetTopUri() As String

        Return "ftp://" & Me._ServerAddr & ":" & Me._PortNum.ToString() & "/"
    End Function

    ''' <summary>
    ''' Uriを取得
    ''' </summary>
    ''' <returns>Uri文字列</returns>
    ''' <remarks></remarks>
    Private Function GetConnectUri() As String

        Dim ret As String = "ftp://" & Me._ServerAddr & ":" & Me._PortNum.ToString() & "/"
        ' In VB, a Nothing string compares equal to an empty string, so an unset DirPath also
        ' yields the bare root URI.
        If (Me._DirPath = "") Then
            Return ret
        End If
        If (Me._DirPath.Substring(0, 1)) = "/" Then
            ret = ret & "%2f" & Me._DirPath
        Else
            ret = ret & Me._DirPath
        End If
        Return ret
    End Function

    ''' <summary>
    ''' リクエストオブジェクトを作成
    ''' </summary>
    ''' <param name="uri">転送先のURI</param>
    ''' <returns>リクエストオブジェクト</returns>
    ''' <remarks></remarks>
    Private Function CreateRequestObject(ByVal uri As String) As FtpWebRequest

        'Uri作成
        Dim tempUri As New Uri(uri)

        'リクエスト作成
        Dim request As FtpWebRequest = CType(WebRequest.Create(tempUri), FtpWebRequest)

        'credential 設定
        request.Credentials = New NetworkCredential(Me._UserId, Me._Passwd)

        'キープアライブしない
        request.KeepAlive = False

        ' Each request gets its own Uri, which throws UriFormatException on a malformed string.
        ' With KeepAlive off, the connection closes after the command. SSL applies only when
        ' EnableSsl is set. SslLevel 1 adds the relaxed certificate check; any other level leaves
        ' default validation.
        If Me._EnableSsl Then
            request.EnableSsl = True
            If Me._SslLevel = 1 Then
                ' ServicePointManager.ServerCertificateValidationCallback is process-wide. It
                ' stays set after this request and is consulted for other SSL connections in the
                ' same process.
                System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf Me.OnRemoteCertificateValidationCallback
            End If
        End If

        'キャッシュ不使用
        request.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
        ' Passive and binary modes come straight from the settings, so every command of this
        ' instance uses the same transfer modes.
        request.UsePassive = Me._IsPassive

        'バイナリモード設定
        request.UseBinary = Me._IsBinary

        Return request
    End Function
    ''' <summary>
    ''' Accepts a certificate with no policy errors. It also accepts one whose only error is
    ''' RemoteCertificateChainErrors, but only when the connection's host equals ServerAddr without
    ''' regard to case. A chain error combined with a name mismatch is not equal to
    ''' RemoteCertificateChainErrors alone and is rejected.
    ''' </summary>
    Private Function OnRemoteCertificateValidationCallback(sender As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' SSLレベル1: このFTPホストへの接続に限り、自己署名証明書（証明書チェーンのエラー）を許可する
        ' (sender は .NET Framework ではリクエスト、Mono では接続先のホスト名)
        Dim host As String = If(TypeOf sender Is WebRequest, CType(sender, WebRequest).RequestUri.Host, TryCast(sender, String))
        ' The host is read from the request when sender is a WebRequest, or taken as the string
        ' itself. Any other sender gives Nothing, which does not equal ServerAddr, so chain errors
        ' are rejected.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None OrElse
            (sslPolicyErrors = System.Net.Security.SslPolicyErrors.RemoteCertificateChainErrors AndAlso String.Equals(host, Me._ServerAddr, StringComparison.OrdinalIgnoreCase))
    End Function

#Region "Properties"
    ''' <summary>
    ''' The encoding name used by ListCmd to decode listings.
    ''' </summary>
    Public Property HostEncoding() As String
        Get
            Return Me._HostEncoding
        End Get
        Set(ByVal value As String)
            Me._HostEncoding = value
        End Set
    End Property

    ''' <summary>
    ''' The trimmed value goes into every URI and is the host that the level-1 certificate callback
    ''' compares against.
    ''' </summary>
    Public Property ServerAddr() As String
        Get
            Return Me._ServerAddr
        End Get
        Set(ByVal value As String)
            Me._ServerAddr = value.Trim()
        End Set
    End Property
    Public Property DirPath() As String
        Get
            Return Me._DirPath
        End Get
        Set(ByVal value As String)
            ' The value must not be Nothing, because Trim is called on it. An empty value is
            ' stored as is; anything else gets a trailing slash, so " /data " becomes /data/. This
            ' lets methods append relative names directly.
            Me._DirPath = value.Trim()
            If Me._DirPath = "" Then
                Return
            End If
            If Not (Me._DirPath.Substring(Me._DirPath.Length - 1, 1) = "/") Then
                Me._DirPath = Me._DirPath & "/"
            End If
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
    Public Property UserId() As String
        Get
            Return Me._UserId
        End Get
        Set(ByVal value As String)
            Me._UserId = value
        End Set
    End Property
    Public Property Passwd() As String
        Get
            Return Me._Passwd
        End Get
        Set(ByVal value As String)
            Me._Passwd = value
        End Set
    End Property
    Public Property IsPassive() As Boolean
        Get
            Return Me._IsPassive
        End Get
        Set(ByVal value As Boolean)
            Me._IsPassive = value
        End Set
    End Property
    Public Property IsBinary() As Boolean
        Get
            Return Me._IsBinary
        End Get
        Set(ByVal value As Boolean)
            Me._IsBinary = value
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
    ''' <summary>
    ''' Only the value 1 changes behaviour, in CreateRequestObject, and only when EnableSsl is on.
    ''' </summary>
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
