' Reads and writes single settings in the WelderixEnvironment table, where each row is keyed by
' EnvID plus EnvKey and holds an integer (EnvInt), a string (EnvChar), a text value (EnvText) and
' five further integers EnvSss1 to EnvSss5. Each Get function selects the matching row over
' GAdoCon and returns one column, falling back to 0 or an empty string when the query fails or
' finds nothing. Each Update sub works inside a transaction on GAdoCon: it reads the row, then
' either rewrites every column with one of them replaced, or inserts a new row whose other columns
' are zero or empty. Errors are suppressed with On Error Resume Next, so callers get no signal
' that a read or write failed.
Option Strict Off
Option Explicit On
Module basEnvironment
	' 1) Common Environment Setting
	' 2) User Environment Setting
	Private Function SqlText(ByVal Value As String) As String
		' Doubles every single quote so the value stays inside a quoted SQL literal, for example
		' it's becomes it''s.
		SqlText = Replace(Value, "'", "''")
	End Function
	
	''' <summary>
	''' Returns the EnvInt column of the matching row as converted by GcGetValue, or 0 when the open
	''' fails or no row matches.
	''' </summary>
	Function GiGetEnvironment(ByVal EnvID As String, ByVal EnvKey As String) As Long
		Dim EnvRs As New ADODB.Recordset
		Dim EnvSQL As String
		Dim Result As Long
		
		On Error Resume Next
		EnvSQL = "Select * from WelderixEnvironment Where EnvID='" & SqlText(EnvID) & "' And EnvKey='" & SqlText(EnvKey) & "'"
		' Err is cleared just before Open so the check below reflects only the Open, because under
		' Resume Next an earlier error would otherwise still be set.
		Err.Number = 0
		' The static cursor gives a real RecordCount, so zero means no matching row.
		EnvRs.Open(EnvSQL, GAdoCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
		If Err.Number = 0 Then
			If EnvRs.RecordCount Then
				Result = GcGetValue(EnvRs.Fields("EnvInt"))
			End If
		End If
		' Close runs even when Open failed; under Resume Next any error from closing an unopened
		' recordset is ignored.
		EnvRs.Close()
		GtDestroyRecordSet(EnvRs)
		GiGetEnvironment = Result
	End Function
	
	''' <summary>
	''' Same lookup as GiGetEnvironment but returns EnvChar passed through GsGetStringTrim with 0,
	''' or an empty string when nothing is found.
	''' </summary>
	Function GsGetEnvironment(ByVal EnvID As String, ByVal EnvKey As String) As String
		Dim EnvRs As New ADODB.Recordset
		Dim EnvSQL As String
		Dim Result As String
		
		On Error Resume Next
		Result = ""
		EnvSQL = "Select * from WelderixEnvironment Where EnvID='" & SqlText(EnvID) & "' And EnvKey='" & SqlText(EnvKey) & "'"
		Err.Number = 0
		EnvRs.Open(EnvSQL, GAdoCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
		If Err.Number = 0 Then
			If EnvRs.RecordCount Then
				Result = GsGetStringTrim(EnvRs.Fields("EnvChar"), 0)
			End If
		End If
		EnvRs.Close()
		GtDestroyRecordSet(EnvRs)
		GsGetEnvironment = Result
	End Function
	
	''' <summary>
	''' Same lookup again, returning EnvText; the field value is turned into a string with ToString
	''' first, which gives an empty string for a database null.
	''' </summary>
	Function GtGetEnvironment(ByVal EnvID As String, ByVal EnvKey As String) As String
		Dim EnvRs As New ADODB.Recordset
		Dim EnvSQL As String
		Dim Result As String
		
		On Error Resume Next
		Result = ""
		EnvSQL = "Select * from WelderixEnvironment Where EnvID='" & SqlText(EnvID) & "' And EnvKey='" & SqlText(EnvKey) & "'"
		Err.Number = 0
		EnvRs.Open(EnvSQL, GAdoCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
		If Err.Number = 0 Then
			If EnvRs.RecordCount Then
				Result = GsGetStringTrim(EnvRs.Fields("EnvText").Value.ToString, 0)
			End If
		End If
		EnvRs.Close()
		GtDestroyRecordSet(EnvRs)
		GtGetEnvironment = Result
	End Function
	
	''' <summary>
	''' Stores EnvValue in EnvInt for the given ID and key, keeping the existing row's other
	''' columns, or inserts a new row when none matches.
	''' </summary>
	Sub GiUpdateEnvironment(ByVal EnvID As String, ByVal EnvKey As String, ByVal EnvValue As Long)
		Dim EnvRs As New ADODB.Recordset
		Dim EnvSQL As String
		Dim EnvID00 As String
		Dim EnvKey00 As String
		Dim EnvInt00 As Long
		Dim EnvChar00 As String
		Dim EnvText00 As String
		Dim EnvSss100 As Integer
		Dim EnvSss200 As Integer
		Dim EnvSss300 As Integer
		Dim EnvSss400 As Integer
		Dim EnvSss500 As Integer
		
		' Every column variable starts at zero or empty so that an insert writes those defaults
		' for all columns except EnvInt.
		On Error Resume Next
		EnvID00 = ""
		EnvKey00 = ""
		EnvInt00 = 0
		EnvChar00 = ""
		EnvText00 = ""
		EnvSss100 = 0
		EnvSss200 = 0
		EnvSss300 = 0
		EnvSss400 = 0
		EnvSss500 = 0
		' The select and the following write share one transaction, so the existence check and the
		' insert or update are committed or rolled back together.
		GAdoCon.BeginTrans()
		EnvSQL = "Select * from WelderixEnvironment Where EnvID='" & SqlText(EnvID) & "' And EnvKey='" & SqlText(EnvKey) & "'"
		Err.Number = 0
		EnvRs.Open(EnvSQL, GAdoCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
		If Err.Number = 0 Then
			If EnvRs.RecordCount Then
				EnvID00 = Trim(EnvID)
				EnvKey00 = Trim(EnvKey)
				EnvInt00 = EnvValue
				' Existing values are read back because the Update below sets every column, so any
				' column not copied here would be overwritten with a default.
				EnvChar00 = GsGetStringTrim(EnvRs.Fields("EnvChar").Value.ToString, 0)
				EnvText00 = GsGetStringTrim(EnvRs.Fields("EnvText").Value.ToString, 0)
				EnvSss100 = GcGetValue(EnvRs.Fields("EnvSss1").Value.ToString)
				EnvSss200 = GcGetValue(EnvRs.Fields("EnvSss2").Value.ToString)
				EnvSss300 = GcGetValue(EnvRs.Fields("EnvSss3").Value.ToString)
				EnvSss400 = GcGetValue(EnvRs.Fields("EnvSss4").Value.ToString)
				EnvSss500 = GcGetValue(EnvRs.Fields("EnvSss5").Value.ToString)
				EnvSQL = "Update WelderixEnvironment Set EnvInt=" & EnvInt00 & ", EnvChar='" & SqlText(EnvChar00) & "', EnvText='" & SqlText(EnvText00) & "', EnvSss1=" & EnvSss100 & ", EnvSss2=" & EnvSss200 & ", EnvSss3=" & EnvSss300 & ", EnvSss4=" & EnvSss400 & ", EnvSss5=" & EnvSss500 & " Where EnvID='" & SqlText(EnvID00) & "' And EnvKey='" & SqlText(EnvKey00) & "'"
			Else
				'   new add
				EnvID00 = Trim(EnvID)
				EnvKey00 = Trim(EnvKey)
				EnvInt00 = EnvValue
				
				' Example: GiUpdateEnvironment("A", "B", 7) with no matching row inserts ('A',
				' 'B', 7, '', '', 0, 0, 0, 0, 0).
				EnvSQL = "Insert into WelderixEnvironment(EnvID, EnvKey, EnvInt, EnvChar, EnvText, EnvSss1, EnvSss2, EnvSss3, EnvSss4, EnvSss5) Values('" & SqlText(EnvID00) & "', '" & SqlText(EnvKey00) & "', " & EnvInt00 & ", '" & SqlText(EnvChar00) & "', '" & SqlText(EnvText00) & "', " & EnvSss100 & ", " & EnvSss200 & ", " & EnvSss300 & ", " & EnvSss400 & ", " & EnvSss500 & ")"
			End If
			
			Err.Number = 0
			' The transaction is committed only when the write itself raised no error; otherwise
			' it is rolled back so no partial change is kept.
			GAdoCon.Execute(EnvSQL)
			If Err.Number = 0 Then
				GAdoCon.CommitTrans()
			Else
				GAdoCon.RollbackTrans()
			End If
		Else
			' The select failed, so nothing was written and the transaction begun above is ended
			' with a rollback.
			GAdoCon.RollbackTrans()
		End If
		EnvRs.Close()
		GtDestroyRecordSet(EnvRs)
	End Sub
	
	''' <summary>
	''' Stores EnvString in EnvChar after passing it through GsGetStringTrim with 50, and keeps or
	''' defaults the other columns the same way GiUpdateEnvironment does.
	''' </summary>
	Sub GsUpdateEnvironment(ByVal EnvID As String, ByVal EnvKey As String, ByVal EnvString As String)
		Dim EnvRs As New ADODB.Recordset
		Dim EnvSQL As String
		Dim EnvID00 As String
		Dim EnvKey00 As String
		Dim EnvInt00 As Long
		Dim EnvChar00 As String
		Dim EnvText00 As String
		Dim EnvSss100 As Integer
		Dim EnvSss200 As Integer
		Dim EnvSss300 As Integer
		Dim EnvSss400 As Integer
		Dim EnvSss500 As Integer
		
		On Error Resume Next
		EnvID00 = ""
		EnvKey00 = ""
		EnvInt00 = 0
		EnvChar00 = ""
		EnvText00 = ""
		EnvSss100 = 0
		EnvSss200 = 0
		EnvSss300 = 0
		EnvSss400 = 0
		EnvSss500 = 0
		GAdoCon.BeginTrans()
		EnvSQL = "Select * from WelderixEnvironment Where EnvID='" & SqlText(EnvID) & "' And EnvKey='" & SqlText(EnvKey) & "'"
		Err.Number = 0
		EnvRs.Open(EnvSQL, GAdoCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
		If Err.Number = 0 Then
			If EnvRs.RecordCount Then
				EnvID00 = Trim(EnvID)
				EnvKey00 = Trim(EnvKey)
				EnvInt00 = GcGetValue(EnvRs.Fields("EnvInt").Value.ToString)
				EnvChar00 = GsGetStringTrim(EnvString, 50)
				EnvText00 = GsGetStringTrim(EnvRs.Fields("EnvText").Value.ToString, 0)
				EnvSss100 = GcGetValue(EnvRs.Fields("EnvSss1").Value.ToString)
				EnvSss200 = GcGetValue(EnvRs.Fields("EnvSss2").Value.ToString)
				EnvSss300 = GcGetValue(EnvRs.Fields("EnvSss3").Value.ToString)
				EnvSss400 = GcGetValue(EnvRs.Fields("EnvSss4").Value.ToString)
				EnvSss500 = GcGetValue(EnvRs.Fields("EnvSss5").Value.ToString)
				EnvSQL = "Update WelderixEnvironment Set EnvInt=" & EnvInt00 & ", EnvChar='" & SqlText(EnvChar00) & "', EnvText='" & SqlText(EnvText00) & "', EnvSss1=" & EnvSss100 & ", EnvSss2=" & EnvSss200 & ", EnvSss3=" & EnvSss300 & ", EnvSss4=" & EnvSss400 & ", EnvSss5=" & EnvSss500 & " Where EnvID='" & SqlText(EnvID00) & "' And EnvKey='" & SqlText(EnvKey00) & "'"
			Else
				'   new add
				EnvID00 = Trim(EnvID)
				EnvKey00 = Trim(EnvKey)
				EnvChar00 = GsGetStringTrim(EnvString, 50)
				
				' A new row gets EnvInt 0 and an empty EnvText here, because only EnvChar00 was
				' taken from the argument.
				EnvSQL = "Insert into WelderixEnvironment(EnvID, EnvKey, EnvInt, EnvChar, EnvText, EnvSss1, EnvSss2, EnvSss3, EnvSss4, EnvSss5) Values('" & SqlText(EnvID00) & "', '" & SqlText(EnvKey00) & "', " & EnvInt00 & ", '" & SqlText(EnvChar00) & "', '" & SqlText(EnvText00) & "', " & EnvSss100 & ", " & EnvSss200 & ", " & EnvSss300 & ", " & EnvSss400 & ", " & EnvSss500 & ")"
			End If
			
			Err.Number = 0
			GAdoCon.Execute(EnvSQL)
			If Err.Number = 0 Then
				GAdoCon.CommitTrans()
			Else
				GAdoCon.RollbackTrans()
			End If
		Else
			GAdoCon.RollbackTrans()
		End If
		EnvRs.Close()
		GtDestroyRecordSet(EnvRs)
	End Sub
	
	''' <summary>
	''' Stores EnvString in EnvText after a plain Trim rather than GsGetStringTrim, keeping the
	''' other columns of an existing row.
	''' </summary>
	Sub GtUpdateEnvironment(ByVal EnvID As String, ByVal EnvKey As String, ByVal EnvString As String)
		Dim EnvRs As New ADODB.Recordset
		Dim EnvSQL As String
		Dim EnvID00 As String
		Dim EnvKey00 As String
		Dim EnvInt00 As Long
		Dim EnvChar00 As String
		Dim EnvText00 As String
		Dim EnvSss100 As Integer
		Dim EnvSss200 As Integer
		Dim EnvSss300 As Integer
		Dim EnvSss400 As Integer
		Dim EnvSss500 As Integer
		
		On Error Resume Next
		EnvID00 = ""
		EnvKey00 = ""
		EnvInt00 = 0
		EnvChar00 = ""
		EnvText00 = ""
		EnvSss100 = 0
		EnvSss200 = 0
		EnvSss300 = 0
		EnvSss400 = 0
		EnvSss500 = 0
		GAdoCon.BeginTrans()
		EnvSQL = "Select * from WelderixEnvironment Where EnvID='" & SqlText(EnvID) & "' And EnvKey='" & SqlText(EnvKey) & "'"
		Err.Number = 0
		EnvRs.Open(EnvSQL, GAdoCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
		If Err.Number = 0 Then
			If EnvRs.RecordCount Then
				EnvID00 = Trim(EnvID)
				EnvKey00 = Trim(EnvKey)
				EnvInt00 = GcGetValue(EnvRs.Fields("EnvInt").Value.ToString)
				EnvChar00 = GsGetStringTrim(EnvRs.Fields("EnvChar").Value.ToString, 0)
				EnvText00 = Trim(EnvString)
				EnvSss100 = GcGetValue(EnvRs.Fields("EnvSss1").Value.ToString)
				EnvSss200 = GcGetValue(EnvRs.Fields("EnvSss2").Value.ToString)
				EnvSss300 = GcGetValue(EnvRs.Fields("EnvSss3").Value.ToString)
				EnvSss400 = GcGetValue(EnvRs.Fields("EnvSss4").Value.ToString)
				EnvSss500 = GcGetValue(EnvRs.Fields("EnvSss5").Value.ToString)
				EnvSQL = "Update WelderixEnvironment Set EnvInt=" & EnvInt00 & ", EnvChar='" & SqlText(EnvChar00) & "', EnvText='" & SqlText(EnvText00) & "', EnvSss1=" & EnvSss100 & ", EnvSss2=" & EnvSss200 & ", EnvSss3=" & EnvSss300 & ", EnvSss4=" & EnvSss400 & ", EnvSss5=" & EnvSss500 & " Where EnvID='" & SqlText(EnvID00) & "' And EnvKey='" & SqlText(EnvKey00) & "'"
			Else
				'   new add
				EnvID00 = Trim(EnvID)
				EnvKey00 = Trim(EnvKey)
				EnvText00 = Trim(EnvString)
				
				' Example: GtUpdateEnvironment("A", "B", " note ") with no matching row inserts
				' EnvText 'note' and zero or empty for every other column.
				EnvSQL = "Insert into WelderixEnvironment(EnvID, EnvKey, EnvInt, EnvChar, EnvText, EnvSss1, EnvSss2, EnvSss3, EnvSss4, EnvSss5) Values('" & SqlText(EnvID00) & "', '" & SqlText(EnvKey00) & "', " & EnvInt00 & ", '" & SqlText(EnvChar00) & "', '" & SqlText(EnvText00) & "', " & EnvSss100 & ", " & EnvSss200 & ", " & EnvSss300 & ", " & EnvSss400 & ", " & EnvSss500 & ")"
			End If
			
			Err.Number = 0
			GAdoCon.Execute(EnvSQL)
			If Err.Number = 0 Then
				GAdoCon.CommitTrans()
			Else
				GAdoCon.RollbackTrans()
			End If
		Else
			GAdoCon.RollbackTrans()
		End If
		EnvRs.Close()
		GtDestroyRecordSet(EnvRs)
	End Sub
End Module
