' Turns a code whose first eight characters pass a GsGetNumeric check into an address looked up
' over HTTP, keeping any trailing characters. GsGetComNoToIpNo splits the code and calls
' GsGetMyComputerIP, which sends the eight-character part as a query parameter and takes the
' address from the first response line marked with ~>.
Option Strict Off
Option Explicit On
Module basMyIP
	
	Function GsGetComNoToIpNo(ByVal sComNo As String) As String
		Dim sResult As String
		Dim MyComNo As String
		Dim DbComNo As String
		Dim DbZipNo As String
		
		MyComNo = Trim(sComNo)
		DbComNo = Trim(Left(MyComNo, 8))
		DbZipNo = Trim(Mid(MyComNo, 9))
		' The lookup runs only when the first part is unchanged by GsGetNumeric; if it returns
		' empty, the trimmed input is returned as is.
		If DbComNo = GsGetNumeric(DbComNo, 0) Then
			sResult = GsGetMyComputerIP(DbComNo)
			If sResult <> "" Then
				MyComNo = sResult & DbZipNo
			End If
		End If
		
		GsGetComNoToIpNo = MyComNo
	End Function
	
	Function GsGetMyComputerIP(ByVal sComNo As String) As String
		Dim Result As String
		
		Dim I As Long
		Dim AddVal As String
		Dim HTMLstr As String
		Dim SplitData() As String
		
		Dim objReq As System.Net.HttpWebRequest
		Dim objRes As System.Net.HttpWebResponse
		Dim objStm As System.IO.Stream
		Dim objReader As System.IO.StreamReader
		Dim strReader As String
		Dim chrCount As Integer
		Dim Encoding As System.Text.Encoding
		Dim strReturnUrl As String
		
		Result = ""
		
		strReturnUrl = "http://ip-lookup.example/lookup.php?Tna=" & sComNo
		
		objReq = System.Net.WebRequest.Create(strReturnUrl)
		objRes = objReq.GetResponse
		objStm = objRes.GetResponseStream
		
		Encoding = System.Text.Encoding.GetEncoding("euc-kr")
		objReader = New System.IO.StreamReader(objStm, Encoding)
		strReader = ""
		
		' Errors from creating the request or getting the response happen before this handler is
		' set and reach the caller.
		On Error GoTo ExitGetHostAddress
		
		Dim chrBuffer(256) As Char
		chrCount = objReader.Read(chrBuffer, 0, 256)
		Do While chrCount > 0
			Dim strBuffer As New String(chrBuffer, 0, chrCount)
			strReader = strReader & strBuffer
			chrCount = objReader.Read(chrBuffer, 0, 256)
		Loop
		objReader.Close()
		objRes.Close()
		
		HTMLstr = strReader
		
		' Line breaks are normalized to CrLf and <P> tags become breaks; a body with no break at
		' all is not split and yields an empty result.
		HTMLstr = Replace(HTMLstr, vbCr, "")
		HTMLstr = Replace(HTMLstr, vbLf, vbCrLf)
		HTMLstr = Replace(HTMLstr, "<P>", vbCrLf)
		
		If Trim(HTMLstr) = "" Then
			GoTo ExitGetHostAddress
		End If
		
		If InStr(1, HTMLstr, vbCrLf) >= 1 Then
			SplitData = Split(HTMLstr, vbCrLf)
			For I = LBound(SplitData) To UBound(SplitData)
				AddVal = Trim(SplitData(I))
				' Example: a line ~> abc yields abc; only the first marked line is used.
				If Left(AddVal, 2) = "~>" Then
					Result = Trim(Mid(AddVal, 3))
					Exit For
				End If
			Next I
		End If
		
ExitGetHostAddress: 
		objReader.Close()
		objRes.Close()
		GsGetMyComputerIP = Result
	End Function
End Module
