' Holds the settings for a WebDAV destination and carries out WebDAV operations with them: listing
' a folder, uploading, downloading, creating and removing collections, deleting and moving. Every
' operation except PropFind builds its target by appending a relative path, with backslashes
' turned into slashes, to the UploadUrl base. The resulting URI goes through CreateRequestObject,
' which applies the stored credentials, turns off keep-alive and caching, and may attach a
' certificate callback. Each request is sent synchronously and its response closed. An error
' status comes back as an exception from GetResponse, and only DeleteCollection catches it.
Imports System.IO
Imports System.Xml

''' <summary>
''' The values are implicit from 0 upward, so inserting a member renumbers every member after it.
''' </summary>
Public Enum RoutingProtoType
	FileSystem = 0
	FTP
	WebDAV
	MAIL
	HTTP
	USERFILE

End Enum

<Serializable()>Public Class ToWebDavSetting
	Inherits ToCommonSetting

	Private _UploadUrl As String
	Private _UserId As String
	Private _Passwd As String
	Private _SslLevel As Integer
	Private _HostEncoding As String

	''' <summary>
	''' Stores WebDAV in the protocol field inherited from the base setting.
	''' </summary>
	Public Sub New()
		_Proto = RoutingProtoType.WebDAV
	End Sub

	''' <summary>
	''' Logs the base settings first, then these. The password appears only as a fixed mask, or as
	''' empty when none is set.
	''' </summary>
	Public Overrides Sub PrintParam()
		MyBase.PrintParam()
		RouterLog.Write(RouterLogLevel.Info, "----------------------------------------------------------")
		RouterLog.Write(RouterLogLevel.Info, "Upload URL   = " & _UploadUrl)
		RouterLog.Write(RouterLogLevel.Info, "User Id      = " & _UserId)
		RouterLog.Write(RouterLogLevel.Info, "Password     = " & If(String.IsNullOrEmpty(_Passwd), "", "********"))
		RouterLog.Write(RouterLogLevel.Info, "SSL Level    = " & _SslLevel.ToString)
		RouterLog.Write(RouterLogLevel.Info, "Encoding     = " & _HostEncoding)
	End Sub

	''' <summary>
	''' Takes a full URI, not a path relative to UploadUrl. Depth 1 asks the server for the folder
	''' itself and its direct children, and the folder's own entry is dropped below.
	''' </summary>
	Public Function PropFind(uri As String) As List(Of PropInfo)

		If uri.EndsWith("/") = False Then
			uri = uri & "/"
		End If

		Dim req As Net.HttpWebRequest = CreateRequestObject(uri)

		req.Method = "PROPFIND"

		req.Headers.Add("Depth", "1")

		Dim doc As Xml.XPath.XPathDocument
		Using res As Net.HttpWebResponse = req.GetResponse(), stm As Stream = res.GetResponseStream(), xr As XmlReader = XmlReader.Create(stm)
			doc = New Xml.XPath.XPathDocument(xr)
		End Using

		Dim nav As XPath.XPathNavigator = doc.CreateNavigator()

		Dim nsmgr As New XmlNamespaceManager(nav.NameTable)

		nsmgr.AddNamespace("p", "DAV:")

		Dim iter As XPath.XPathNodeIterator = nav.Evaluate("//p:response", nsmgr)

		Dim li As New List(Of PropInfo)

		For Each resp As XPath.XPathNavigator In iter

			' Takes the first match of each element inside this response entry.
			Dim filename As String = resp.SelectDescendants("href", "DAV:", True)(0).Value

			Dim propstat As XPath.XPathNavigator = resp.SelectDescendants("propstat", "DAV:", True)(0)

			Dim prop As XPath.XPathNavigator = propstat.SelectDescendants("prop", "DAV:", True)(0)

			Dim modify As String = prop.SelectDescendants("getlastmodified", "DAV:", True)(0).Value

			' Collections often lack getcontentlength, so Size stays an empty string for them.
			Dim length As String = ""

			If prop.SelectDescendants("getcontentlength", "DAV:", True).Count > 0 Then
				length = prop.SelectDescendants("getcontentlength", "DAV:", True)(0).Value
			End If

			Dim resourcetype As XPath.XPathNavigator = prop.SelectDescendants("resourcetype", "DAV:", True)(0)

			Dim ft As WebDavFileType = WebDavFileType.File

			If resourcetype.SelectDescendants("collection", "DAV:", True).Count > 0 Then
				ft = WebDavFileType.Collection
			End If

			' The encoding is looked up by name from HostEncoding for every entry. An unknown name
			' makes GetEncoding throw.
			Dim ec As System.Text.Encoding = System.Text.Encoding.GetEncoding(_HostEncoding)

			' Undoes percent-encoding in the returned values, for example "a%20b.txt" becomes "a
			' b.txt".
			filename = System.Web.HttpUtility.UrlDecode(filename, ec)
			length = System.Web.HttpUtility.UrlDecode(length, ec)
			modify = System.Web.HttpUtility.UrlDecode(modify, ec)

			If uri.EndsWith(filename) Then
				Continue For
			End If

			Dim pi As New PropInfo

			pi.FileName = filename
			pi.Size = length
			pi.LastModify = modify
			pi.FileType = ft

			li.Add(pi)
		Next

		Return li
	End Function

	''' <summary>
	''' uploadFile is relative to UploadUrl. ContentLength is set from the local file before the
	''' request stream is opened, because the body is then written in chunks.
	''' </summary>
	Public Sub UploadFile(localFile As String, uploadFile As String)

		uploadFile = uploadFile.Replace("\", "/")

		Dim uri As String = _UploadUrl & uploadFile

		Dim req As Net.HttpWebRequest = CreateRequestObject(uri)

		req.Method = "PUT"

		Using fs As New FileStream(localFile, FileMode.Open, FileAccess.Read)
			req.ContentLength = fs.Length
			Using rstm As Stream = req.GetRequestStream
				' VB treats 4096 as the upper bound, so the buffer holds 4097 bytes.
				Dim bf(4096) As Byte

				While True
					Dim rdCnt As Integer = fs.Read(bf, 0, bf.Length)

					If rdCnt = 0 Then
						Exit While
					End If

					rstm.Write(bf, 0, rdCnt)
				End While

				rstm.Close()
			End Using
			fs.Close()
		End Using

		' The PUT only completes when the response is requested, and an error status throws here.
		Using res As Net.HttpWebResponse = req.GetResponse()
			res.Close()
		End Using
	End Sub

	''' <summary>
	''' The local file is opened with FileMode.Create only after the response succeeds, and it
	''' overwrites any existing file.
	''' </summary>
	Public Sub DownloadFile(localFile As String, downloadFile As String)

		downloadFile = downloadFile.Replace("\", "/")

		Dim uri As String = _UploadUrl & downloadFile

		Dim req As Net.HttpWebRequest = CreateRequestObject(uri)

		req.Method = "GET"

		Using res As Net.HttpWebResponse = req.GetResponse()
			Using resp As Stream = res.GetResponseStream()
				Using fs As New FileStream(localFile, FileMode.Create, FileAccess.Write)
					Dim bf(8192) As Byte

					While True
						Dim rdCnt As Integer = resp.Read(bf, 0, bf.Length)

						If rdCnt = 0 Then
							Exit While
						End If

						fs.Write(bf, 0, rdCnt)
					End While

					fs.Close()
				End Using

				resp.Close()
			End Using

			res.Close()
		End Using
	End Sub

	Public Sub MakeCollection(colName As String)
		colName = colName.Replace("\", "/")

		Dim uri As String = _UploadUrl & colName
		Dim req As Net.HttpWebRequest = CreateRequestObject(uri)
		req.Method = "MKCOL"

		Dim res As Net.HttpWebResponse = req.GetResponse()
		res.Close()
	End Sub

	Public Sub DeleteFile(delName As String)
		delName = delName.Replace("\", "/")

		Dim uri As String = _UploadUrl & delName
		Dim req As Net.HttpWebRequest = CreateRequestObject(uri)
		req.Method = "DELETE"

		Using res As Net.HttpWebResponse = req.GetResponse()
			res.Close()
		End Using
	End Sub

	''' <summary>
	''' Sends RMCOL first. If that throws for any reason, it falls back to a DELETE of the same
	''' path, and a failure of that DELETE propagates to the caller.
	''' </summary>
	Public Sub DeleteCollection(delName As String)
		Try 
			delName = delName.Replace("\", "/")

			Dim uri As String = _UploadUrl & delName
			Dim req As Net.HttpWebRequest = CreateRequestObject(uri)
			req.Method = "RMCOL"

			Using res As Net.HttpWebResponse = req.GetResponse()
				res.Close()
			End Using
		Catch ex As Exception
			DeleteFile(delName)
		End Try
	End Sub

	''' <summary>
	''' Both names are relative to UploadUrl. The Destination header carries the full new URI built
	''' from the same base.
	''' </summary>
	Public Sub RenameFile(renameFile As String, newName As String)
		renameFile = renameFile.Replace("\", "/")
		Dim uri As String = _UploadUrl & renameFile

		Dim req As Net.HttpWebRequest = CreateRequestObject(uri)
		req.Method = "MOVE"
		Dim moveSakiUri As String = _UploadUrl & newName.Replace("\", "/")
		req.Headers.Add("Destination", moveSakiUri)
		Using res As Net.HttpWebResponse = req.GetResponse()
			res.Close()
		End Using
	End Sub

	Private Function CreateRequestObject(uri As String) As Net.HttpWebRequest
		' A malformed URI throws here, before any request is made.
		Dim u As New Uri(uri)

		Dim req As Net.HttpWebRequest = Net.HttpWebRequest.Create(u)
		req.Credentials = New Net.NetworkCredential(_UserId, _Passwd)
		' Without keep-alive, each request opens its own connection.
		req.KeepAlive = False

		' The SSL check looks at the configured base URL, not at the request URI. With SslLevel 1
		' on https, the callback also accepts a self-signed certificate (a chain error).
		If _UploadUrl.ToLower.Trim.StartsWith("https://") AndAlso _SslLevel = 1 Then
			req.ServerCertificateValidationCallback = AddressOf OnRemoteCertificateValidationCallback
		End If

		' NoCacheNoStore makes every listing and download go to the server.
		req.CachePolicy = New Net.Cache.RequestCachePolicy(Net.Cache.RequestCacheLevel.NoCacheNoStore)

		Return req
	End Function

	Private Function OnRemoteCertificateValidationCallback(sender As Object, certificate As Security.Cryptography.X509Certificates.X509Certificate, chain As Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
		' Accepts only no errors or chain errors alone. Because the flags are compared for
		' equality, chain errors combined with a name mismatch are rejected.
		Return sslPolicyErrors = Net.Security.SslPolicyErrors.None OrElse sslPolicyErrors = Net.Security.SslPolicyErrors.RemoteCertificateChainErrors
	End Function

	''' <summary>
	''' Must be a name that Encoding.GetEncoding accepts. It is used only when PropFind decodes
	''' values.
	''' </summary>
	Public Property HostEncoding As String
		Get
			Return _HostEncoding
		End Get
		Set(value As String)
			_HostEncoding = value
		End Set
	End Property

	Public Property UploadUrl() As String
		Get
			Return _UploadUrl
		End Get
		Set(value As String)
			value = value.Trim

			If value = "" Then
				_UploadUrl = value
				Exit Property
			End If

			If value.Substring(value.Length - 1) <> "/" Then
				_UploadUrl = value & "/"
			Else
				_UploadUrl = value
			End If
		End Set
	End Property

	Public Property UserId() As String
		Get
			Return _UserId
		End Get
		Set(value As String)
			_UserId = value
		End Set
	End Property

	Public Property Passwd() As String
		Get
			Return _Passwd
		End Get
		Set(value As String)
			_Passwd = value
		End Set
	End Property

	''' <summary>
	''' Only the value 1 changes behaviour in this code, and only when UploadUrl is https.
	''' </summary>
	Public Property SslLevel As Integer
		Get
			Return _SslLevel
		End Get
		Set(value As Integer)
			_SslLevel = value
		End Set
	End Property


End Class

''' <summary>
''' PropFind produces only Collection or File.
''' </summary>
Public Enum WebDavFileType
	Collection = 0
	File
	NoExists
End Enum

Public Enum FtpFileType
	Directory = 0
	File
	NoExists
End Enum

''' <summary>
''' Ordered by severity, from Debug at 0 to Exception at 4.
''' </summary>
Public Enum RouterLogLevel
	Debug = 0
	Info
	Warning
	[Error]
	Exception
End Enum
