Option Strict Off
Option Explicit On
Module basMenuRun
	' Global
	Public GsWelderixSpecialID As String
	Public GiPwrkAutority As Integer
	Public GiWelderixChgDate As Integer
	Public GsWelderixViewDate As String
	
	''' <summary>
	''' Loads the special ID, the change-date setting and the view date (yyyymmdd) from the registry.
	''' The functions below read these globals, so this must run first, on an open connection.
	''' </summary>
	Sub GtMenuFrmActive()
		GsWelderixSpecialID = GsStringDecoding(Trim(GtGetRegistry("WelderixSpecialID", 0)))
		GiWelderixChgDate = GiGetRegistry("WelderixChgDate", 0)
		GsWelderixViewDate = GsGetRegistry("WelderixViewDate", 0)
	End Sub
	
	''' <summary>
	''' Returns the configured change-date value, and always 0 for the special user.
	''' </summary>
	Function GiWelderixChangeDate() As Integer
		Dim Result As Integer
		Result = GiWelderixChgDate
		If Trim(GsUserID) = Trim(GsWelderixSpecialID) Then
			Result = 0
		End If
		GiWelderixChangeDate = Result
	End Function
	
	Function GiWelderixViewDate(ByVal iYear, ByVal iMon, ByVal iDay) As Integer
		Dim Result As Integer
		
		Dim SelYear As Integer
		Dim SelMon As Integer
		Dim SelDay As Integer
		Dim StrDate1 As String
		Dim StrDate2 As String
		
		Result = 0
		
		SelYear = Val(Mid(GsWelderixViewDate, 1, 4))
		SelMon = Val(Mid(GsWelderixViewDate, 5, 2))
		SelDay = Val(Mid(GsWelderixViewDate, 7, 2))
		' Both sides are zero-padded to yyyymmdd, e.g. month 3 becomes "03", so string comparison
		' follows date order. Parts Val cannot read count as 0.
		StrDate1 = Right("0000" & SelYear, 4) & Right("00" & SelMon, 2) & Right("00" & SelDay, 2)
		
		SelYear = iYear
		SelMon = iMon
		SelDay = iDay
		StrDate2 = Right("0000" & SelYear, 4) & Right("00" & SelMon, 2) & Right("00" & SelDay, 2)
		
		' Returns 1 when the given date is on or before the stored view date. The special user
		' always gets 0.
		If StrDate2 <= StrDate1 Then
			Result = 1
		End If
		If Trim(GsUserID) = Trim(GsWelderixSpecialID) Then
			Result = 0
		End If
		
		GiWelderixViewDate = Result
	End Function
End Module
