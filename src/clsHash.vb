''' <summary>
''' Hashes a string or a file's contents with MD5 or one of four SHA variants and returns the digest
''' as uppercase hex, two characters per byte. Strings are encoded as ASCII before hashing; files
''' are streamed through a read-only FileStream that is closed in Finally. Both methods share the
''' same hex loop, e.g. a SHA256 digest of 32 bytes gives 64 characters.
''' </summary>
Public Class clsHash
	Public Enum HASH
		MD5
		SHA1
		SHA256
		SHA384
		SHA512
	End Enum

	Public Shared Function HashString(ByVal Value As String, Hash As HASH) As String

		Dim arr1(0) As Byte
		Dim arr2(0) As Byte
		Dim Ueberg As String = ""
		Dim myret As String = ""

		Select Case Hash
			Case HASH.MD5
				Dim objMD5 As New Security.Cryptography.MD5CryptoServiceProvider
				' ASCII encoding turns every non-ASCII character into "?", so "ä" and "?" give the
				' same hash.
				arr1 = System.Text.Encoding.ASCII.GetBytes(Value)
				arr2 = objMD5.ComputeHash(arr1)
			Case HASH.SHA1
				Dim objSHA As New Security.Cryptography.SHA1Managed
				arr1 = System.Text.Encoding.ASCII.GetBytes(Value)
				arr2 = objSHA.ComputeHash(arr1)
			Case HASH.SHA256
				Dim objSHA As New Security.Cryptography.SHA256Managed
				arr1 = System.Text.Encoding.ASCII.GetBytes(Value)
				arr2 = objSHA.ComputeHash(arr1)
			Case HASH.SHA384
				Dim objSHA As New Security.Cryptography.SHA384Managed
				arr1 = System.Text.Encoding.ASCII.GetBytes(Value)
				arr2 = objSHA.ComputeHash(arr1)
            Case HASH.SHA512
                Dim objSHA As New Security.Cryptography.SHA512Managed
                arr1 = System.Text.Encoding.ASCII.GetBytes(Value)
                arr2 = objSHA.ComputeHash(arr1)
            Case Else

		End Select

		For n As Integer = 0 To arr2.Length - 1
			' Hex drops leading zeros and uses uppercase, so byte 10 gives "A", padded to "0A",
			' and 255 gives "FF".
			Ueberg = Hex(arr2(n))
			If Len(Ueberg) = 1 Then
				Ueberg = "0" & Ueberg
			End If
			myret = myret & Ueberg
		Next

		Return myret
	End Function
	Public Shared Function HashFile(File As String, Hash As HASH) As String

		' Opened before the Try, so a missing or locked file throws to the caller; FileShare.Read
		' lets others read it meanwhile.
		Dim fs As New IO.FileStream(File, System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.Read, 8192)
		Dim arr2(0) As Byte
		Dim Ueberg As String = ""
		Dim myret As String = ""

		Try
			Select Case Hash
				Case HASH.MD5
					Dim objMD5 As New Security.Cryptography.MD5CryptoServiceProvider
					' ComputeHash reads the stream to its end; the digest is then taken from the
					' Hash property.
					objMD5.ComputeHash(fs)
					arr2 = objMD5.Hash
				Case HASH.SHA1
					Dim objSHA As New Security.Cryptography.SHA1Managed
					objSHA.ComputeHash(fs)
					arr2 = objSHA.Hash
				Case HASH.SHA256
					Dim objSHA As New Security.Cryptography.SHA256Managed
					objSHA.ComputeHash(fs)
					arr2 = objSHA.Hash
				Case HASH.SHA384
					Dim objSHA As New Security.Cryptography.SHA384Managed
					objSHA.ComputeHash(fs)
					arr2 = objSHA.Hash
                Case HASH.SHA512
                    Dim objSHA As New Security.Cryptography.SHA512Managed
                    objSHA.ComputeHash(fs)
                    arr2 = objSHA.Hash
                Case Else

			End Select
		Finally
			' Runs even when hashing throws, so the file handle is released.
			fs.Close()
		End Try
		For n As Integer = 0 To arr2.Length - 1
			Ueberg = Hex(arr2(n))
			If Len(Ueberg) = 1 Then
				Ueberg = "0" & Ueberg
			End If
			myret = myret & Ueberg
		Next

		Return myret
	End Function
End Class
