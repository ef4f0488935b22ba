' Reads and writes keyed setting rows through the shared connection GAdoCon, in table MdoRegistry
' when Sel is 0 and in MdoKorea for any other Sel. Each row holds RegInt, RegChar, RegText and
' five integer columns RegSss1 to RegSss5. The getters open a read-only keyset recordset and
' return 0 or an empty string when the query fails or no row matches. Each update sub opens a
' transaction, reads the existing row and rebuilds every column with only one value replaced. It
' then runs an UPDATE, or an INSERT if no row exists, and commits only when that statement raised
' no error.
Option Strict Off
Option Explicit On

Module basRegistry

	''' <summary>
	''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example
	''' O'Neil becomes O''Neil, which the database stores as O'Neil.
	''' </summary>
	Private Function SqlText(ByVal Value As String) As String
		SqlText = Replace(Value, "'", "''")
	End Function

	''' <summary>
	''' Returns RegInt for the key. The result stays 0 when the query fails, when no row matches, or
	''' when the conversion raises an error.
	''' </summary>
	Public Function GiGetRegistry(ByVal RegKey As String, Optional ByVal Sel As Integer = 0) As Long
		Dim ORc1 As New ADODB.Recordset
		Dim stQuery1 As String
		' Errors do not stop the function, so success is judged from Err.Number. Close and
		' GtDestroyRecordSet still run after a failed Open, and any error they raise is ignored.
		On Error Resume Next

		GiGetRegistry = 0

		If Sel = 0 Then
			stQuery1 = "Select * from MdoRegistry Where RegKey='" & SqlText(RegKey) & "'"
		Else
			stQuery1 = "Select * from MdoKorea Where RegKey='" & SqlText(RegKey) & "'"
		End If

		' Clears any earlier error so the check after Open reflects only the Open call.
		Err.Number = 0

		' A keyset cursor is used so that RecordCount returns a real count; a forward-only cursor
		' can report -1.
		ORc1.Open(stQuery1, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

		If Err.Number = 0 Then
			' Only the current record, the first match, is read, so any further rows with the same
			' key are ignored.
			If ORc1.RecordCount <> 0 Then
				GiGetRegistry = CLng(GcGetValue(ORc1.Fields("RegInt").Value))
			End If
		End If

		ORc1.Close()
		Call GtDestroyRecordSet(ORc1)
	End Function

	''' <summary>
	''' Same lookup as GiGetRegistry, but returns RegChar passed through GsGetStringTrim with 0 as
	''' its second argument.
	''' </summary>
	Public Function GsGetRegistry(ByVal RegKey As String, Optional ByVal Sel As Integer = 0) As String
		Dim ORc1 As New ADODB.Recordset
		Dim stQuery1 As String
		On Error Resume Next

		GsGetRegistry = ""

		If Sel = 0 Then
			stQuery1 = "Select * from MdoRegistry Where RegKey='" & SqlText(RegKey) & "'"
		Else
			stQuery1 = "Select * from MdoKorea Where RegKey='" & SqlText(RegKey) & "'"
		End If

		Err.Number = 0

		ORc1.Open(stQuery1, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

		If Err.Number = 0 Then
			If ORc1.RecordCount <> 0 Then
				' If RegChar is a database Null, CStr raises an error, the assignment is skipped,
				' and the result stays empty.
				GsGetRegistry = GsGetStringTrim(CStr(ORc1.Fields("RegChar").Value), 0)
			End If
		End If

		ORc1.Close()
		Call GtDestroyRecordSet(ORc1)
	End Function

	''' <summary>
	''' Same lookup again, but returns RegText.
	''' </summary>
	Public Function GtGetRegistry(ByVal RegKey As String, Optional ByVal Sel As Integer = 0) As String
		Dim ORc1 As New ADODB.Recordset
		Dim stQuery1 As String
		On Error Resume Next

		GtGetRegistry = ""

		If Sel = 0 Then
			stQuery1 = "Select * from MdoRegistry Where RegKey='" & SqlText(RegKey) & "'"
		Else
			stQuery1 = "Select * from MdoKorea Where RegKey='" & SqlText(RegKey) & "'"
		End If

		Err.Number = 0

		ORc1.Open(stQuery1, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

		If Err.Number = 0 Then
			If ORc1.RecordCount <> 0 Then
				GtGetRegistry = GsGetStringTrim(CStr(ORc1.Fields("RegText").Value), 0)
			End If
		End If

		ORc1.Close()
		Call GtDestroyRecordSet(ORc1)
	End Function

	''' <summary>
	''' Stores RegValue in RegInt and keeps every other column of an existing row. A missing key
	''' gets a new row with empty strings and zeros.
	''' </summary>
	Public Sub GiUpdateRegistry(ByVal RegKey As String, ByVal RegValue As Long, Optional ByVal Sel As Integer = 0)
		Dim ORc1 As New ADODB.Recordset
		Dim stQuery1 As String
		Dim stKey As String
		Dim iiVal As Long
		Dim isVal As String
		Dim itVal As String
		Dim iiSss1 As Integer
		Dim iiSss2 As Integer
		Dim iiSss3 As Integer
		Dim iiSss4 As Integer
		Dim iiSss5 As Integer

		' Every local is reset here, so on the insert path all columns except RegKey and RegInt go
		' in as empty or 0.
		On Error Resume Next
		stKey = ""
		iiVal = 0
		isVal = ""
		itVal = ""
		iiSss1 = 0
		iiSss2 = 0
		iiSss3 = 0
		iiSss4 = 0
		iiSss5 = 0

		' The transaction starts before the read so the read and the write share it. Each branch
		' below ends in CommitTrans or RollbackTrans.
		GAdoCon.BeginTrans()

		If Sel = 0 Then
			stQuery1 = "Select * from MdoRegistry Where RegKey='" & SqlText(RegKey) & "'"
		Else
			stQuery1 = "Select * from MdoKorea Where RegKey='" & SqlText(RegKey) & "'"
		End If

		Err.Number = 0

		ORc1.Open(stQuery1, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

		If Err.Number = 0 Then
			If ORc1.RecordCount <> 0 Then
				' The written key is trimmed, while the SELECT above used RegKey as given.
				stKey = Trim(RegKey)
				iiVal = RegValue
				' The UPDATE sets all columns, so each one is re-read and written back unchanged
				' and only RegInt differs. ToString on a Null field gives an empty string, which
				' keeps these reads from raising.
				isVal = GsGetStringTrim(ORc1.Fields.Item("RegChar").Value.ToString(), 0)
				itVal = GsGetStringTrim(ORc1.Fields.Item("RegText").Value.ToString(), 0)
				iiSss1 = CInt(GcGetValue(ORc1.Fields.Item("RegSss1").Value.ToString()))
				iiSss2 = CInt(GcGetValue(ORc1.Fields.Item("RegSss2").Value.ToString()))
				iiSss3 = CInt(GcGetValue(ORc1.Fields.Item("RegSss3").Value.ToString()))
				iiSss4 = CInt(GcGetValue(ORc1.Fields.Item("RegSss4").Value.ToString()))
				iiSss5 = CInt(GcGetValue(ORc1.Fields.Item("RegSss5").Value.ToString()))

				If Sel = 0 Then
					' Numbers are concatenated bare and strings through SqlText. For example, key
					' Size, value 5 and RegChar ab give "Update MdoRegistry Set RegInt=5,
					' RegChar='ab', RegText='', RegSss1=0, …, RegSss5=0 Where RegKey='Size'".
					stQuery1 = "Update MdoRegistry Set RegInt=" & iiVal & ", RegChar='" & SqlText(isVal) & "', RegText='" & SqlText(itVal) & "', RegSss1=" & iiSss1 & ", RegSss2=" & iiSss2 & ", RegSss3=" & iiSss3 & ", RegSss4=" & iiSss4 & ", RegSss5=" & iiSss5 & " Where RegKey='" & SqlText(stKey) & "'"
				Else
					stQuery1 = "Update MdoKorea Set RegInt=" & iiVal & ", RegChar='" & SqlText(isVal) & "', RegText='" & SqlText(itVal) & "', RegSss1=" & iiSss1 & ", RegSss2=" & iiSss2 & ", RegSss3=" & iiSss3 & ", RegSss4=" & iiSss4 & ", RegSss5=" & iiSss5 & " Where RegKey='" & SqlText(stKey) & "'"
				End If
			Else
				' No row exists, so the insert uses RegValue plus the empty and zero defaults set
				' at the top.
				stKey = Trim(RegKey)
				iiVal = RegValue

				If Sel = 0 Then
					stQuery1 = "Insert into MdoRegistry(RegKey, RegInt, RegChar, RegText, RegSss1, RegSss2, RegSss3, RegSss4, RegSss5) " & "Values('" & SqlText(stKey) & "', " & iiVal & ", '" & SqlText(isVal) & "', '" & SqlText(itVal) & "', " & iiSss1 & ", " & iiSss2 & ", " & iiSss3 & ", " & iiSss4 & ", " & iiSss5 & ")"
				Else
					stQuery1 = "Insert into MdoKorea(RegKey, RegInt, RegChar, RegText, RegSss1, RegSss2, RegSss3, RegSss4, RegSss5) " & "Values('" & SqlText(stKey) & "', " & iiVal & ", '" & SqlText(isVal) & "', '" & SqlText(itVal) & "', " & iiSss1 & ", " & iiSss2 & ", " & iiSss3 & ", " & iiSss4 & ", " & iiSss5 & ")"
				End If
			End If

			' Clears the error flag so the commit test reflects only this Execute.
			Err.Number = 0
			GAdoCon.Execute(stQuery1)

			If Err.Number = 0 Then
				GAdoCon.CommitTrans()
			Else
				GAdoCon.RollbackTrans()
			End If
		Else
			' The SELECT failed, so nothing was written and the open transaction is released.
			GAdoCon.RollbackTrans()
		End If

		' Cleanup runs on every path. On Error Resume Next covers a Close on a recordset that
		' never opened.
		ORc1.Close()
		Call GtDestroyRecordSet(ORc1)
	End Sub

	''' <summary>
	''' Stores RegString in RegChar through GsGetStringTrim with 50 as the second argument, not the
	''' 0 used on reads. Every other column of an existing row is kept.
	''' </summary>
	Public Sub GsUpdateRegistry(ByVal RegKey As String, ByVal RegString As String, Optional ByVal Sel As Integer = 0)
		Dim ORc1 As New ADODB.Recordset
		Dim stQuery1 As String
		Dim stKey As String
		Dim iiVal As Long
		Dim isVal As String
		Dim itVal As String
		Dim iiSss1 As Integer
		Dim iiSss2 As Integer
		Dim iiSss3 As Integer
		Dim iiSss4 As Integer
		Dim iiSss5 As Integer

		On Error Resume Next
		stKey = ""
		iiVal = 0
		isVal = ""
		itVal = ""
		iiSss1 = 0
		iiSss2 = 0
		iiSss3 = 0
		iiSss4 = 0
		iiSss5 = 0

		GAdoCon.BeginTrans()

		If Sel = 0 Then
			stQuery1 = "Select * from MdoRegistry Where RegKey='" & SqlText(RegKey) & "'"
		Else
			stQuery1 = "Select * from MdoKorea Where RegKey='" & SqlText(RegKey) & "'"
		End If

		Err.Number = 0

		ORc1.Open(stQuery1, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

		If Err.Number = 0 Then
			If ORc1.RecordCount <> 0 Then
				stKey = Trim(RegKey)
				' RegInt is carried over from the row this time, since this sub replaces RegChar
				' instead.
				iiVal = CLng(GcGetValue(ORc1.Fields.Item("RegInt").Value.ToString()))
				isVal = GsGetStringTrim(RegString, 50)
				itVal = GsGetStringTrim(ORc1.Fields.Item("RegText").Value.ToString(), 0)
				iiSss1 = CInt(GcGetValue(ORc1.Fields.Item("RegSss1").Value.ToString()))
				iiSss2 = CInt(GcGetValue(ORc1.Fields.Item("RegSss2").Value.ToString()))
				iiSss3 = CInt(GcGetValue(ORc1.Fields.Item("RegSss3").Value.ToString()))
				iiSss4 = CInt(GcGetValue(ORc1.Fields.Item("RegSss4").Value.ToString()))
				iiSss5 = CInt(GcGetValue(ORc1.Fields.Item("RegSss5").Value.ToString()))

				If Sel = 0 Then
					stQuery1 = "Update MdoRegistry Set RegInt=" & iiVal & ", RegChar='" & SqlText(isVal) & "', RegText='" & SqlText(itVal) & "', RegSss1=" & iiSss1 & ", RegSss2=" & iiSss2 & ", RegSss3=" & iiSss3 & ", RegSss4=" & iiSss4 & ", RegSss5=" & iiSss5 & " Where RegKey='" & SqlText(stKey) & "'"
				Else
					stQuery1 = "Update MdoKorea Set RegInt=" & iiVal & ", RegChar='" & SqlText(isVal) & "', RegText='" & SqlText(itVal) & "', RegSss1=" & iiSss1 & ", RegSss2=" & iiSss2 & ", RegSss3=" & iiSss3 & ", RegSss4=" & iiSss4 & ", RegSss5=" & iiSss5 & " Where RegKey='" & SqlText(stKey) & "'"
				End If
			Else
				' For a new key, RegInt, RegText and the five integer columns keep their initial 0
				' or empty values.
				stKey = Trim(RegKey)
				isVal = GsGetStringTrim(RegString, 50)

				If Sel = 0 Then
					stQuery1 = "Insert into MdoRegistry(RegKey, RegInt, RegChar, RegText, RegSss1, RegSss2, RegSss3, RegSss4, RegSss5) " & "Values('" & SqlText(stKey) & "', " & iiVal & ", '" & SqlText(isVal) & "', '" & SqlText(itVal) & "', " & iiSss1 & ", " & iiSss2 & ", " & iiSss3 & ", " & iiSss4 & ", " & iiSss5 & ")"
				Else
					stQuery1 = "Insert into MdoKorea(RegKey, RegInt, RegChar, RegText, RegSss1, RegSss2, RegSss3, RegSss4, RegSss5) " & "Values('" & SqlText(stKey) & "', " & iiVal & ", '" & SqlText(isVal) & "', '" & SqlText(itVal) & "', " & iiSss1 & ", " & iiSss2 & ", " & iiSss3 & ", " & iiSss4 & ", " & iiSss5 & ")"
				End If
			End If

			' A failed UPDATE or INSERT rolls back; callers get no signal of success or failure.
			Err.Number = 0
			GAdoCon.Execute(stQuery1)

			If Err.Number = 0 Then
				GAdoCon.CommitTrans()
			Else
				GAdoCon.RollbackTrans()
			End If
		Else
			' The SELECT failed, so the transaction is rolled back without writing.
			GAdoCon.RollbackTrans()
		End If

		ORc1.Close()
		Call GtDestroyRecordSet(ORc1)
	End Sub

	''' <summary>
	''' Stores RegString in RegText using plain Trim, not GsGetStringTrim, and keeps every other
	''' column of an existing row.
	''' </summary>
	Public Sub GtUpdateRegistry(ByVal RegKey As String, ByVal RegString As String, Optional ByVal Sel As Integer = 0)
		Dim ORc1 As New ADODB.Recordset
		Dim stQuery1 As String
		Dim stKey As String
		Dim iiVal As Long
		Dim isVal As String
		Dim itVal As String
		Dim iiSss1 As Integer
		Dim iiSss2 As Integer
		Dim iiSss3 As Integer
		Dim iiSss4 As Integer
		Dim iiSss5 As Integer

		On Error Resume Next
		stKey = ""
		iiVal = 0
		isVal = ""
		itVal = ""
		iiSss1 = 0
		iiSss2 = 0
		iiSss3 = 0
		iiSss4 = 0
		iiSss5 = 0

		GAdoCon.BeginTrans()

		If Sel = 0 Then
			stQuery1 = "Select * from MdoRegistry Where RegKey='" & SqlText(RegKey) & "'"
		Else
			stQuery1 = "Select * from MdoKorea Where RegKey='" & SqlText(RegKey) & "'"
		End If

		Err.Number = 0

		ORc1.Open(stQuery1, GAdoCon, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

		If Err.Number = 0 Then
			If ORc1.RecordCount <> 0 Then
				stKey = Trim(RegKey)
				' RegInt and RegChar come from the stored row; only RegText takes the new value.
				iiVal = CLng(GcGetValue(ORc1.Fields.Item("RegInt").Value.ToString()))
				isVal = GsGetStringTrim(ORc1.Fields.Item("RegChar").Value.ToString(), 0)
				itVal = Trim(RegString)
				iiSss1 = CInt(GcGetValue(ORc1.Fields.Item("RegSss1").Value.ToString()))
				iiSss2 = CInt(GcGetValue(ORc1.Fields.Item("RegSss2").Value.ToString()))
				iiSss3 = CInt(GcGetValue(ORc1.Fields.Item("RegSss3").Value.ToString()))
				iiSss4 = CInt(GcGetValue(ORc1.Fields.Item("RegSss4").Value.ToString()))
				iiSss5 = CInt(GcGetValue(ORc1.Fields.Item("RegSss5").Value.ToString()))

				If Sel = 0 Then
					stQuery1 = "Update MdoRegistry Set RegInt=" & iiVal & ", RegChar='" & SqlText(isVal) & "', RegText='" & SqlText(itVal) & "', RegSss1=" & iiSss1 & ", RegSss2=" & iiSss2 & ", RegSss3=" & iiSss3 & ", RegSss4=" & iiSss4 & ", RegSss5=" & iiSss5 & " Where RegKey='" & SqlText(stKey) & "'"
				Else
					stQuery1 = "Update MdoKorea Set RegInt=" & iiVal & ", RegChar='" & SqlText(isVal) & "', RegText='" & SqlText(itVal) & "', RegSss1=" & iiSss1 & ", RegSss2=" & iiSss2 & ", RegSss3=" & iiSss3 & ", RegSss4=" & iiSss4 & ", RegSss5=" & iiSss5 & " Where RegKey='" & SqlText(stKey) & "'"
				End If
			Else
				' For a new key, only RegKey and RegText get values; the rest stay 0 or empty.
				stKey = Trim(RegKey)
				itVal = Trim(RegString)

				If Sel = 0 Then
					stQuery1 = "Insert into MdoRegistry(RegKey, RegInt, RegChar, RegText, RegSss1, RegSss2, RegSss3, RegSss4, RegSss5) " & "Values('" & SqlText(stKey) & "', " & iiVal & ", '" & SqlText(isVal) & "', '" & SqlText(itVal) & "', " & iiSss1 & ", " & iiSss2 & ", " & iiSss3 & ", " & iiSss4 & ", " & iiSss5 & ")"
				Else
					stQuery1 = "Insert into MdoKorea(RegKey, RegInt, RegChar, RegText, RegSss1, RegSss2, RegSss3, RegSss4, RegSss5) " & "Values('" & SqlText(stKey) & "', " & iiVal & ", '" & SqlText(isVal) & "', '" & SqlText(itVal) & "', " & iiSss1 & ", " & iiSss2 & ", " & iiSss3 & ", " & iiSss4 & ", " & iiSss5 & ")"
				End If
			End If

			' The commit depends only on this Execute, because the error flag was cleared just
			' before it.
			Err.Number = 0
			GAdoCon.Execute(stQuery1)

			If Err.Number = 0 Then
				GAdoCon.CommitTrans()
			Else
				GAdoCon.RollbackTrans()
			End If
		Else
			GAdoCon.RollbackTrans()
		End If

		' Runs on every path, whether the transaction committed or rolled back.
		ORc1.Close()
		Call GtDestroyRecordSet(ORc1)
	End Sub
End Module
