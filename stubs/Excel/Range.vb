' Stand-in for Microsoft Excel's interop assembly (Microsoft.Office.Interop.Excel) over ClosedXML:
' a range of cells, with its font, fill and borders.

Imports System.Globalization
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Range

        Private ReadOnly Book As Workbook
        Friend ReadOnly Xl As IXLRange
        Private ReadOnly Part As String ' "", "Columns" or "Rows": what AutoFit adjusts

        Friend Sub New(book As Workbook, xl As IXLRange, Optional part As String = "")
            Me.Book = book
            Me.Xl = xl
            Me.Part = part
        End Sub

        ' The cell at (row, column) counted from the range's first cell.
        Default Public ReadOnly Property Item(RowIndex As Integer, ColumnIndex As Integer) As Range
            Get
                Return New Range(Book, Xl.Cell(RowIndex, ColumnIndex).AsRange())
            End Get
        End Property

        ''' <summary>
        ''' Through Put, a string starting with = is stored as text in this stub, whereas Excel's
        ''' Formula enters it as a formula.
        ''' </summary>
        Public WriteOnly Property Formula As Object
            Set(value As Object)
                Put(value)
            End Set
        End Property

        Public WriteOnly Property FormulaLocal As Object
            Set(value As Object)
                Put(value)
            End Set
        End Property

        ' Nothing for an empty cell, else a Double, String, Boolean or Date.
        Public Property Value As Object
            Get
                Dim v = Xl.FirstCell().Value
                Select Case v.Type
                    Case XLDataType.Blank : Return Nothing
                    Case XLDataType.Boolean : Return v.GetBoolean()
                    Case XLDataType.Number : Return v.GetNumber()
                    Case XLDataType.Text : Return v.GetText()
                    Case XLDataType.DateTime : Return v.GetDateTime()
                    Case Else : Return v.ToString()
                End Select
            End Get
            Set(value As Object)
                Put(value)
            End Set
        End Property

        ' The first cell as shown: Russian Excel shows booleans as ИСТИНА and ЛОЖЬ.
        Public ReadOnly Property Text As String
            Get
                Dim c = Xl.FirstCell()
                If c.DataType = XLDataType.Boolean AndAlso Workbook.Ru Then Return If(c.GetBoolean(), "ИСТИНА", "ЛОЖЬ")
                Return c.GetFormattedString()
            End Get
        End Property

        Public WriteOnly Property NumberFormat As Object
            Set(value As Object)
                Xl.Style.NumberFormat.Format = CStr(value)
                Book.Changed()
            End Set
        End Property

        ' Excel's built-in cell styles carry their number format: Currency is format 44
        ' (shown in the reader's currency), Percent is format 9 (0%).
        Public WriteOnly Property Style As Object
            Set(value As Object)
                Select Case CStr(value)
                    Case "Currency" : Xl.Style.NumberFormat.NumberFormatId = 44
                    Case "Percent" : Xl.Style.NumberFormat.NumberFormatId = 9
                    Case Else : Throw New ArgumentException("No cell style " & CStr(value))
                End Select
                Book.Changed()
            End Set
        End Property

        Public WriteOnly Property HorizontalAlignment As Object
            Set(value As Object)
                ' Any other constant leaves the alignment as it was in this stub, while Excel
                ' applies every horizontal alignment value it is given.
                Select Case CType(CInt(value), Constants)
                    Case Constants.xlLeft : Xl.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                    Case Constants.xlCenter : Xl.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                    Case Constants.xlRight : Xl.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
                End Select
                Book.Changed()
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        ''' <summary>
        ''' The index is not used here: every Border draws the bottom edge of the range's last row,
        ''' whereas Excel picks the edge the index names.
        ''' </summary>
        Public ReadOnly Property Borders(Index As XlBordersIndex) As Border
            Get
                Return New Border(Me, Index)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Book, Xl, "Columns")
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Book, Xl, "Rows")
            End Get
        End Property

        Public Sub Merge()
            Xl.Merge()
            Book.Changed()
        End Sub

        ''' <summary>
        ''' LineStyle is ignored, so the line is always thin or hairline here, while Excel draws the
        ''' style it is passed.
        ''' </summary>
        Public Sub BorderAround(Optional LineStyle As Object = Nothing, Optional Weight As XlBorderWeight = XlBorderWeight.xlThin)
            Xl.Style.Border.OutsideBorder = Line(Weight)
            Book.Changed()
        End Sub

        Public Sub InsertIndent(InsertAmount As Integer)
            With Xl.Style.Alignment
                If .Horizontal = XLAlignmentHorizontalValues.General Then .Horizontal = XLAlignmentHorizontalValues.Left
                .Indent += InsertAmount
            End With
            Book.Changed()
        End Sub

        ' Fits the widths of Columns or the heights of Rows, as far as the sheet is used.
        Public Sub AutoFit()
            Dim ws = Xl.Worksheet
            Dim a = Xl.RangeAddress
            Select Case Part
                Case "Columns"
                    Dim used = ws.LastColumnUsed()
                    If used Is Nothing Then Return
                    For c = a.FirstAddress.ColumnNumber To Math.Min(a.LastAddress.ColumnNumber, used.ColumnNumber())
                        ws.Column(c).AdjustToContents()
                    Next
                Case "Rows"
                    Dim used = ws.LastRowUsed()
                    If used Is Nothing Then Return
                    For r = a.FirstAddress.RowNumber To Math.Min(a.LastAddress.RowNumber, used.RowNumber())
                        ws.Row(r).AdjustToContents()
                    Next
                Case Else
                    Throw New InvalidOperationException("AutoFit needs Columns or Rows")
            End Select
            Book.Changed()
        End Sub

        Friend Sub Changed()
            Book.Changed()
        End Sub

        Friend Shared Function Line(w As XlBorderWeight) As XLBorderStyleValues
            Return If(w = XlBorderWeight.xlHairline, XLBorderStyleValues.Hair, XLBorderStyleValues.Thin)
        End Function

        ' As Excel takes a value: a string that reads as a number (" 12.5", or "92,5" in the
        ' current culture) lands as a number, unless the cell's format is text ("@").
        Private Sub Put(value As Object)
            For Each c In Xl.Cells()
                c.Value = CellValue(value, c.Style.NumberFormat.Format = "@" OrElse c.Style.NumberFormat.NumberFormatId = 49)
            Next
            Book.Changed()
        End Sub

        Private Shared Function CellValue(v As Object, asText As Boolean) As XLCellValue
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Blank.Value
            If TypeOf v Is Boolean Then Return CBool(v)
            If TypeOf v Is Date Then Return CDate(v)
            If Not TypeOf v Is String Then Return Convert.ToDouble(v)
            Dim s = CStr(v), d As Double
            If s = "" Then Return Blank.Value
            If Not asText AndAlso
               (Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) OrElse
                Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, d)) AndAlso
               Not Double.IsNaN(d) AndAlso Not Double.IsInfinity(d) Then Return d
            Return s
        End Function

    End Class

    Public Class Font

        Private ReadOnly Rng As Range

        Friend Sub New(rng As Range)
            Me.Rng = rng
        End Sub

        Public WriteOnly Property Bold As Object
            Set(value As Object)
                Rng.Xl.Style.Font.Bold = CBool(value)
                Rng.Changed()
            End Set
        End Property

        Public WriteOnly Property Size As Object
            Set(value As Object)
                Rng.Xl.Style.Font.FontSize = CDbl(value)
                Rng.Changed()
            End Set
        End Property

    End Class

    Public Class Interior

        Private ReadOnly Rng As Range

        Friend Sub New(rng As Range)
            Me.Rng = rng
        End Sub

        ' Excel's ColorIndex n is entry n + 7 of the file's indexed colours.
        Public WriteOnly Property ColorIndex As Object
            Set(value As Object)
                Rng.Xl.Style.Fill.BackgroundColor = XLColor.FromIndex(CInt(value) + 7)
                Rng.Changed()
            End Set
        End Property

    End Class

    Public Class Border

        Private ReadOnly Rng As Range

        Friend Sub New(rng As Range, index As XlBordersIndex)
            Me.Rng = rng ' index: only xlEdgeBottom exists here
        End Sub

        Public WriteOnly Property Weight As XlBorderWeight
            Set(value As XlBorderWeight)
                Rng.Xl.LastRow().Style.Border.BottomBorder = Range.Line(value)
                Rng.Changed()
            End Set
        End Property

    End Class

End Namespace
