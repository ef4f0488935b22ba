' Stand-in for ADODB, the ActiveX Data Objects COM library, which cannot run here: only the members
' that TELDAFEN calls, handing on to Npgsql against the PostgreSQL that stands in for SQL Server.
' The program's SQL is SQL Server 2000 dialect; Rewrite turns the two forms PostgreSQL lacks
' ("a.x*=b.y" outer joins and "Name=expr" select items) into standard SQL and changes nothing else.
Imports System.Data
Imports System.Text.RegularExpressions
Imports Npgsql

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenKeyset = 1
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockReadOnly = 1
        adLockOptimistic = 3
    End Enum

    Public Enum CursorLocationEnum
        adUseClientBatch = 3
    End Enum

    Public Class Connection
        Public ConnectionTimeout As Integer = 15
        Public CommandTimeout As Integer = 30
        ''' <summary>
        ''' Never read; rows are always fetched into a client-side DataTable, whatever location is
        ''' set.
        ''' </summary>
        Public CursorLocation As CursorLocationEnum
        Public ConnectionString As String = ""
        Friend Db As NpgsqlConnection
        Friend Transaction As NpgsqlTransaction

        ''' <summary>
        ''' Reads Server, Uid, Pwd and Database from the program's ODBC form
        ''' "Server=..;Driver={SQL Server};Uid=..;Pwd=..;Database=..;".
        ''' </summary>
        Public Sub Open()
            Dim Builder As New NpgsqlConnectionStringBuilder
            For Each Part As String In ConnectionString.Split(";"c)
                Dim Pos As Integer = Part.IndexOf("="c)
                If Pos < 0 Then Continue For
                Dim Value As String = Part.Substring(Pos + 1).Trim()
                Select Case Part.Substring(0, Pos).Trim().ToLowerInvariant()
                    Case "server" : Builder.Host = Value
                    Case "uid" : Builder.Username = Value
                    Case "pwd" : Builder.Password = Value
                    Case "database" : Builder.Database = Value
                End Select
            Next
            Builder.Timeout = ConnectionTimeout
            Builder.CommandTimeout = CommandTimeout
            Db = New NpgsqlConnection(Builder.ConnectionString)
            Db.Open()
        End Sub

        Public Sub Close()
            Db.Close()
            Db = Nothing
        End Sub

        ''' <summary>
        ''' A Sub here, while ADO's BeginTrans returns the new nesting level.
        ''' </summary>
        Public Sub BeginTrans()
            Transaction = Db.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            Transaction.Commit()
            Transaction = Nothing
        End Sub

        Public Sub RollbackTrans()
            Transaction.Rollback()
            Transaction = Nothing
        End Sub

        ''' <summary>
        ''' Returns nothing, while ADO's Execute returns a Recordset and can report the rows
        ''' affected.
        ''' </summary>
        Public Sub Execute(ByVal Sql As String)
            Using Cmd As NpgsqlCommand = NewCommand(Sql)
                Cmd.ExecuteNonQuery()
            End Using
        End Sub

        Friend Function NewCommand(ByVal Sql As String) As NpgsqlCommand
            ' Every statement goes through SqlDialect.Rewrite before it reaches Npgsql, while ADO
            ' hands the text to the provider unchanged.
            Return New NpgsqlCommand(SqlDialect.Rewrite(Sql), Db, Transaction)
        End Function
    End Class

    ''' <summary>
    ''' A client-side recordset: Open reads every row, so RecordCount is the real row count.
    ''' </summary>
    Public Class Recordset
        Private Table As DataTable
        Private Position As Integer

        ''' <summary>
        ''' CursorType and LockType are ignored and every row is read into memory at once. In ADO
        ''' they choose the cursor and locking, and the default CursorType there is forward-only,
        ''' not adOpenKeyset.
        ''' </summary>
        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection,
                        Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenKeyset,
                        Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly)
            Dim Result As New DataTable
            Using Cmd As NpgsqlCommand = ActiveConnection.NewCommand(Source), Reader As NpgsqlDataReader = Cmd.ExecuteReader()
                Result.Load(Reader)
            End Using
            Table = Result
            Position = 0
        End Sub

        Public ReadOnly Property RecordCount As Integer
            Get
                Return Table.Rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Table.Rows(Position))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Name As String) As Field
            Get
                Return Fields(Name)
            End Get
        End Property

        ''' <summary>
        ''' There is no EOF or BOF as ADO has. Stepping past the last row raises nothing until
        ''' Fields is read, and that read then fails on the missing row.
        ''' </summary>
        Public Sub MoveNext()
            Position += 1
        End Sub

        Public Sub Close()
            Table = Nothing
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly Row As DataRow

        Friend Sub New(ByVal Row As DataRow)
            Me.Row = Row
        End Sub

        ''' <summary>Column names match without regard to case, as PostgreSQL folds them to lower case.</summary>
        Default Public ReadOnly Property Item(ByVal Name As String) As Field
            Get
                Return New Field(Row(Name))
            End Get
        End Property
    End Class

    Public Class Field
        ''' <summary>A database Null is DBNull, whose ToString is "".</summary>
        Public ReadOnly Value As Object

        Friend Sub New(ByVal Value As Object)
            Me.Value = Value
        End Sub

        ''' <summary>
        ''' A Null field converts to "" here. With ADO, the Value is DBNull and CStr of it throws.
        ''' </summary>
        Public Shared Widening Operator CType(ByVal Field As Field) As String
            Return Field.Value.ToString()
        End Operator
    End Class

    ''' <summary>
    ''' Empty, unlike ADO's Command and Parameter, which carry a command text and its parameters.
    ''' </summary>
    Public Class Command
    End Class

    Public Class Parameter
    End Class

    ''' <summary>
    ''' Rewrites the two SQL Server 2000 forms that PostgreSQL lacks, leaving quoted text alone.
    ''' </summary>
    Friend Module SqlDialect
        Private Const Ident As String = "[A-Za-z_][A-Za-z0-9_]*"

        Public Function Rewrite(ByVal Sql As String) As String
            ' Subqueries first, each parenthesised part on its own.
            Dim Out As New Text.StringBuilder
            Dim I As Integer = 0
            While I < Sql.Length
                If Sql(I) = "'"c Then
                    Dim J As Integer = QuoteEnd(Sql, I)
                    Out.Append(Sql, I, J - I + 1)
                    I = J + 1
                ElseIf Sql(I) = "("c Then
                    Dim J As Integer = ParenEnd(Sql, I)
                    Out.Append("(").Append(Rewrite(Sql.Substring(I + 1, J - I - 1))).Append(")")
                    I = J + 1
                Else
                    Out.Append(Sql(I))
                    I += 1
                End If
            End While
            Sql = Out.ToString()
            ' Then each select of a union at this level.
            Dim Parts As New List(Of String)
            Dim Start As Integer = 0
            For Each M As Match In Regex.Matches(Mask(Sql, True), "\bunion(\s+all)?\b", RegexOptions.IgnoreCase)
                Parts.Add(RewriteSelect(Sql.Substring(Start, M.Index - Start)))
                Parts.Add(M.Value)
                Start = M.Index + M.Length
            Next
            Parts.Add(RewriteSelect(Sql.Substring(Start)))
            Return String.Concat(Parts)
        End Function

        Private Function RewriteSelect(ByVal Sql As String) As String
            Dim Flat As String = Mask(Sql, True)
            Dim SelectWord As Match = Regex.Match(Flat, "^\s*select\b", RegexOptions.IgnoreCase)
            Dim FromWord As Match = Regex.Match(Flat, "\bfrom\b", RegexOptions.IgnoreCase)
            If Not SelectWord.Success OrElse Not FromWord.Success Then Return Sql

            ' "Name=expr" in the select list becomes "expr As Name".
            Dim Items As List(Of String) = SplitTop(Sql, SelectWord.Length, FromWord.Index, ",")
            For K As Integer = 0 To Items.Count - 1
                Dim M As Match = Regex.Match(Mask(Items(K), True), "^(\s*)(" & Ident & ")\s*=(?![=*])")
                If M.Success Then Items(K) = M.Groups(1).Value & Items(K).Substring(M.Length).Trim() & " As " & M.Groups(2).Value & " "
            Next
            Dim Head As String = Sql.Substring(0, SelectWord.Length) & String.Join(",", Items)

            Dim WhereWord As Match = Regex.Match(Flat, "\bwhere\b", RegexOptions.IgnoreCase)
            If Not WhereWord.Success Then Return Head & Sql.Substring(FromWord.Index)
            Dim EndWord As Match = Regex.Match(Flat.Substring(WhereWord.Index), "\b(group\s+by|order\s+by|having)\b", RegexOptions.IgnoreCase)
            Dim WhereEnd As Integer = If(EndWord.Success, WhereWord.Index + EndWord.Index, Sql.Length)
            If Not Flat.Substring(WhereWord.Index, WhereEnd - WhereWord.Index).Contains("*=") Then
                Return Head & Sql.Substring(FromWord.Index)
            End If

            ' "a.x*=b.y": b's table leaves the From list for "Left Join <table> b On a.x=b.y", with
            ' every other condition that names b alone. Joins follow the remaining tables, left to right.
            Dim Tables As List(Of String) = SplitTop(Sql, FromWord.Index + FromWord.Length, WhereWord.Index, ",")
            Dim Conditions As List(Of String) = SplitTop(Sql, WhereWord.Index + WhereWord.Length, WhereEnd, "and")
            Dim IsOuter As Predicate(Of String) = Function(C) Mask(C, True).Contains("*=")
            Dim Joins As New Text.StringBuilder
            For Each Outer As String In Conditions.FindAll(IsOuter)
                Dim Pos As Integer = Mask(Outer, True).IndexOf("*=")
                Dim Right As String = Outer.Substring(Pos + 2).Trim()
                Dim JoinAlias As String = Right.Substring(0, Right.IndexOf("."c))
                Dim Table As String = Tables.Find(Function(T) LastWord(T).Equals(JoinAlias, StringComparison.OrdinalIgnoreCase))
                Dim OnPart As New List(Of String) From {Outer.Substring(0, Pos).Trim() & "=" & Right}
                For Each C As String In Conditions.FindAll(Function(X) Not IsOuter(X) AndAlso NamesOnly(X, JoinAlias))
                    OnPart.Add(C.Trim())
                    Conditions.Remove(C)
                Next
                Tables.Remove(Table)
                Joins.Append(" Left Join ").Append(Table.Trim()).Append(" On ").Append(String.Join(" And ", OnPart))
            Next
            Conditions.RemoveAll(IsOuter)
            Dim Result As String = Head & "From " & String.Join(" Cross Join ", Tables.ConvertAll(Function(T) T.Trim())) & Joins.ToString() & " "
            If Conditions.Count > 0 Then Result &= "Where " & String.Join(" And ", Conditions.ConvertAll(Function(C) C.Trim())) & " "
            Return Result & Sql.Substring(WhereEnd)
        End Function

        ''' <summary>True when every alias that Condition names (alias.column) is JoinAlias.</summary>
        Private Function NamesOnly(ByVal Condition As String, ByVal JoinAlias As String) As Boolean
            Dim Names As MatchCollection = Regex.Matches(Mask(Condition, False), "\b(" & Ident & ")\.[A-Za-z_]")
            If Names.Count = 0 Then Return False
            For Each M As Match In Names
                If Not M.Groups(1).Value.Equals(JoinAlias, StringComparison.OrdinalIgnoreCase) Then Return False
            Next
            Return True
        End Function

        Private Function LastWord(ByVal Text As String) As String
            Dim Words As String() = Text.Trim().Split({" "c, vbTab(0), vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
            Return Words(Words.Length - 1)
        End Function

        ''' <summary>Splits Sql between From and Upto at top-level separators ("," or the word "and").</summary>
        Private Function SplitTop(ByVal Sql As String, ByVal From As Integer, ByVal Upto As Integer, ByVal Separator As String) As List(Of String)
            Dim Parts As New List(Of String)
            Dim Flat As String = Mask(Sql, True)
            Dim Pattern As String = If(Separator = ",", ",", "\band\b")
            Dim Start As Integer = From
            For Each M As Match In Regex.Matches(Flat.Substring(From, Upto - From), Pattern, RegexOptions.IgnoreCase)
                Parts.Add(Sql.Substring(Start, From + M.Index - Start))
                Start = From + M.Index + M.Length
            Next
            Parts.Add(Sql.Substring(Start, Upto - Start))
            Return Parts
        End Function

        ''' <summary>Blanks quoted text, and with Parens also what stands inside parentheses, keeping positions.</summary>
        Private Function Mask(ByVal Sql As String, ByVal Parens As Boolean) As String
            Dim Chars As Char() = Sql.ToCharArray()
            Dim I As Integer = 0
            While I < Chars.Length
                Dim J As Integer = -1
                If Chars(I) = "'"c Then J = QuoteEnd(Sql, I)
                If Parens AndAlso Chars(I) = "("c Then J = ParenEnd(Sql, I)
                If J > I Then
                    For K As Integer = I + 1 To J - 1
                        Chars(K) = " "c
                    Next
                    I = J
                End If
                I += 1
            End While
            Return New String(Chars)
        End Function

        Private Function QuoteEnd(ByVal Sql As String, ByVal Start As Integer) As Integer
            Dim I As Integer = Start + 1
            While I < Sql.Length
                If Sql(I) = "'"c Then
                    If I + 1 < Sql.Length AndAlso Sql(I + 1) = "'"c Then
                        I += 2
                        Continue While
                    End If
                    Return I
                End If
                I += 1
            End While
            Return Sql.Length - 1
        End Function

        Private Function ParenEnd(ByVal Sql As String, ByVal Start As Integer) As Integer
            Dim Depth As Integer = 0
            Dim I As Integer = Start
            While I < Sql.Length
                If Sql(I) = "'"c Then
                    I = QuoteEnd(Sql, I)
                ElseIf Sql(I) = "("c Then
                    Depth += 1
                ElseIf Sql(I) = ")"c Then
                    Depth -= 1
                    If Depth = 0 Then Return I
                End If
                I += 1
            End While
            Return Sql.Length - 1
        End Function
    End Module

End Namespace
