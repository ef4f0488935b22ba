' Stand-in for the Spread grid, an ActiveX control that cannot run here: a WinForms DataGridView with
' the members that frmMain and its designer use. Row and Col (1-based) choose the cell that Value,
' BackColor, ForeColor and Action work on; cells are read-only text.
Imports System.Drawing
Imports System.Windows.Forms

Namespace FPSpreadADO

    Public Enum ActionConstants
        ActionActiveCell = 0
    End Enum

End Namespace

Namespace AxFPSpreadADO

    Public Class _DSpreadEvents_DblClickEvent
    End Class

    Public Class _DSpreadEvents_KeyDownEvent
        Public keyCode As Short

        Public Sub New(ByVal keyCode As Short)
            Me.keyCode = keyCode
        End Sub
    End Class

    Public Class AxfpSpread
        Inherits DataGridView

        Public Event DblClick(ByVal sender As Object, ByVal e As _DSpreadEvents_DblClickEvent)
        Public Event KeyDownEvent(ByVal sender As Object, ByVal e As _DSpreadEvents_KeyDownEvent)

        Public Row As Integer
        Public Col As Integer

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            [ReadOnly] = True
        End Sub

        ''' <summary>The ActiveX layout is gone with the control, so Nothing is all this takes.</summary>
        Public Property OcxState As AxHost.State

        Public Property MaxRows As Integer
            Get
                Return Rows.Count
            End Get
            Set(ByVal Value As Integer)
                If Value = 0 Then Rows.Clear()
                If Value > Rows.Count AndAlso Columns.Count = 0 Then MaxCols = 1
                If Value > Rows.Count Then Rows.Add(Value - Rows.Count)
                While Rows.Count > Value
                    Rows.RemoveAt(Rows.Count - 1)
                End While
            End Set
        End Property

        Public Property MaxCols As Integer
            Get
                Return Columns.Count
            End Get
            Set(ByVal Value As Integer)
                While Columns.Count < Value
                    Columns.Add("C" & (Columns.Count + 1), "")
                End While
                While Columns.Count > Value
                    Columns.RemoveAt(Columns.Count - 1)
                End While
            End Set
        End Property

        ''' <summary>The text of the cell at Row, Col; writing past the last column adds columns.</summary>
        Public Property Value As String
            Get
                Return "" & Cell.Value
            End Get
            Set(ByVal Text As String)
                If Col > MaxCols Then MaxCols = Col
                Cell.Value = Text
            End Set
        End Property

        Public Shadows Property BackColor As Color
            Get
                Return Cell.Style.BackColor
            End Get
            Set(ByVal Value As Color)
                Cell.Style.BackColor = Value
            End Set
        End Property

        Public Shadows Property ForeColor As Color
            Get
                Return Cell.Style.ForeColor
            End Get
            Set(ByVal Value As Color)
                Cell.Style.ForeColor = Value
            End Set
        End Property

        ''' <summary>ActionActiveCell makes the cell at Row, Col the active one.</summary>
        Public WriteOnly Property Action As FPSpreadADO.ActionConstants
            Set(ByVal Value As FPSpreadADO.ActionConstants)
                If Value = FPSpreadADO.ActionConstants.ActionActiveCell Then CurrentCell = Cell
            End Set
        End Property

        ''' <summary>The 1-based row of the active cell, 0 when there is none.</summary>
        Public ReadOnly Property ActiveRow As Integer
            Get
                Return If(CurrentCell Is Nothing, 0, CurrentCell.RowIndex + 1)
            End Get
        End Property

        Private ReadOnly Property Cell As DataGridViewCell
            Get
                Return Rows(Row - 1).Cells(Col - 1)
            End Get
        End Property

        ' The clicked cell is already active when DblClick is raised.
        Protected Overrides Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            RaiseEvent DblClick(Me, New _DSpreadEvents_DblClickEvent)
        End Sub

        ' The grid would move down a row on Enter; it stays, so the event sees the row Enter was pressed on.
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            RaiseEvent KeyDownEvent(Me, New _DSpreadEvents_KeyDownEvent(CShort(e.KeyCode)))
            If e.KeyCode <> Keys.Enter Then MyBase.OnKeyDown(e)
        End Sub

    End Class

End Namespace
