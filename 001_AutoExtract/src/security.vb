''' <summary>
''' The licence check. An installed licence is the file licence.key in the program's folder: the
''' licensee's name, company and serial, one to a line. It is accepted only when the serial is the
''' one derived from the name; otherwise the copy is an evaluation copy.
''' </summary>
Public Class security
	Dim username = ""
	Dim companyName = ""

	''' <summary>
	''' Answers "Eval" for an evaluation copy and "Licenced" when a valid licence is installed.
	''' </summary>
	Public Function checkLicence()
		checkLicence = "Eval"
		Dim licenceFile = Application.StartupPath & "\licence.key"
		If System.IO.File.Exists(licenceFile) = False Then
			Exit Function
		End If
		Dim srIn As New System.IO.StreamReader(licenceFile)
		Dim name = srIn.ReadLine()
		Dim companyLine = srIn.ReadLine()
		Dim serial = srIn.ReadLine()
		srIn.Close()
		If name <> "" AndAlso serial = serialFor(name) Then
			username = name
			companyName = companyLine
			checkLicence = "Licenced"
		End If
	End Function

	Public Function getUsername()
		getUsername = username
	End Function

	Public Function getCompany()
		getCompany = companyName
	End Function

	' The serial is the product tag and the first 16 hex digits of an MD5 hash of the upper-cased
	' name, mixed with the scramble constants and key.
	Private Function serialFor(ByVal name)
		Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider
		Dim hash = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(scramble1 & UCase(name) & scramble2 & scrambleKey & scramble3 & scramble4 & scramble5))
		serialFor = productTag & "-" & Mid(Replace(BitConverter.ToString(hash), "-", ""), 1, 16)
	End Function
End Class
