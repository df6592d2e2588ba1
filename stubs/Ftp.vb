' Stand-in for the DevPower FTP component, which no package registry serves. It hands the FTP work
' on to the framework's FtpWebRequest. Where the WEBUPDATER_FTP_SERVER environment variable is set,
' it connects to that host in place of Server.
Imports System.IO
Imports System.Net

Namespace DevPower.Net

	Public Class Ftp
		Inherits Component

		Public Property Server As String
		Public Property Username As String
		Public Property Password As String
		Public Property Port As Integer = 21
		Public Property Passive As Boolean = True
		Public Property ConnectTimeOutMS As Integer = 30000
		''' <summary>Held only: here GetFile always returns once its transfer has ended.</summary>
		Public Property BackgroundTransfer As Boolean
		''' <summary>The remote folder that the next transfers use.</summary>
		Public Property CD As String = ""

		Public Event TransferProgress(ByVal sender As Object, ByVal e As TransferProgressEventArgs)

		Public Class TransferProgressEventArgs
			Inherits EventArgs

			Public ReadOnly TotalBytes As Long
			Public ReadOnly TransferredBytes As Long
			Public Cancel As Boolean

			Public Sub New(ByVal total As Long, ByVal transferred As Long)
				TotalBytes = total
				TransferredBytes = transferred
			End Sub
		End Class

		Public Sub New(ByVal container As IContainer)
			container.Add(Me)
		End Sub

		Private Function Request(ByVal remotePath As String, ByVal method As String) As FtpWebRequest
			Dim host = Environment.GetEnvironmentVariable("WEBUPDATER_FTP_SERVER")
			If String.IsNullOrEmpty(host) Then host = Server
			Dim ftpRequest = CType(WebRequest.Create("ftp://" & host & ":" & Port & "/" & remotePath), FtpWebRequest)
			ftpRequest.Method = method
			ftpRequest.Credentials = New NetworkCredential(Username, Password)
			ftpRequest.UsePassive = Passive
			ftpRequest.KeepAlive = False
			ftpRequest.Timeout = ConnectTimeOutMS
			Return ftpRequest
		End Function

		''' <summary>Logs in at the server's root; throws when the server cannot be reached or refuses the login.</summary>
		Public Sub Connect()
			CD = ""
			Request("", WebRequestMethods.Ftp.ListDirectory).GetResponse().Close()
		End Sub

		''' <summary>Each request opens and closes its own connection, so nothing is left open here.</summary>
		Public Sub Disconnect()
		End Sub

		''' <summary>
		''' Downloads remoteName from the current folder into localFolder as localName, raising
		''' TransferProgress as bytes arrive; a handler that sets Cancel stops the transfer. Throws
		''' when the file is missing.
		''' </summary>
		Public Sub GetFile(ByVal remoteName As String, ByVal localFolder As String, ByVal localName As String)
			Dim remotePath = remoteName
			If CD <> "" Then remotePath = CD & "/" & remoteName
			Dim total As Long
			Using sizeResponse = Request(remotePath, WebRequestMethods.Ftp.GetFileSize).GetResponse()
				total = sizeResponse.ContentLength
			End Using
			Dim download = Request(remotePath, WebRequestMethods.Ftp.DownloadFile)
			Using response = download.GetResponse(), input = response.GetResponseStream(), output = New FileStream(Path.Combine(localFolder, localName), FileMode.Create)
				Dim buffer(8191) As Byte
				Dim transferred As Long = 0
				Do
					Dim count = input.Read(buffer, 0, buffer.Length)
					If count <= 0 Then Exit Do
					output.Write(buffer, 0, count)
					transferred += count
					Dim progress As New TransferProgressEventArgs(total, transferred)
					RaiseEvent TransferProgress(Me, progress)
					If progress.Cancel Then
						download.Abort()
						Exit Do
					End If
				Loop
			End Using
		End Sub
	End Class

End Namespace
