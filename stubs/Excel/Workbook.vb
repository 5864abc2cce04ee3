' Stand-in for Microsoft Excel's interop assembly (Microsoft.Office.Interop.Excel) over ClosedXML:
' workbooks, worksheets and pictures.

Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbook

        Friend Shared ReadOnly Property Ru As Boolean
            Get
                Return CultureInfo.CurrentCulture.TwoLetterISOLanguageName = "ru"
            End Get
        End Property

        Private ReadOnly App As Application
        Friend ReadOnly Xl As XLWorkbook
        Private ReadOnly Created As Boolean
        Private Path As String

        Friend Sub New(app As Application, xl As XLWorkbook, created As Boolean)
            Me.App = app
            Me.Xl = xl
            Me.Created = created
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return New Worksheet(Me, If(Xl.Worksheets.FirstOrDefault(Function(w) w.TabActive), Xl.Worksheet(1)))
            End Get
        End Property

        ' By name or by position (from 1).
        Public ReadOnly Property Sheets(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return New Worksheet(Me, Xl.Worksheet(CStr(Index)))
                Return New Worksheet(Me, Xl.Worksheet(CInt(Index)))
            End Get
        End Property

        ' Saves nothing.
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing)
            ' SaveChanges and Filename are ignored here, while Excel writes the book first when
            ' SaveChanges is True.
            If App.Books.Remove(Me) Then Xl.Dispose()
        End Sub

        ' Called after each change: a workbook this application created is written
        ' to its BookN.xlsx while the application is visible.
        Friend Sub Changed()
            If Not (App.Visible AndAlso Created AndAlso App.Books.Contains(Me)) Then Return
            If Path Is Nothing Then
                Dim n = 1
                Do While File.Exists("Book" & n & ".xlsx")
                    n += 1
                Loop
                Path = IO.Path.GetFullPath("Book" & n & ".xlsx")
                Xl.SaveAs(Path)
                Console.WriteLine(Path)
            Else
                Xl.SaveAs(Path)
            End If
        End Sub

    End Class

    Public Class Worksheet

        Friend ReadOnly Book As Workbook
        Friend ReadOnly Xl As IXLWorksheet
        Private ReadOnly AllCells As Range

        Friend Sub New(book As Workbook, xl As IXLWorksheet)
            Me.Book = book
            Me.Xl = xl
            AllCells = New Range(book, xl.Range(1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber))
        End Sub

        Public Sub Activate()
            Xl.SetTabActive()
        End Sub

        ' All cells of the sheet; Cells(row, column) is one cell.
        Public ReadOnly Property Cells As Range
            Get
                Return AllCells
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As Range, Cell2 As Range) As Range
            Get
                Return New Range(Book, Xl.Range(Cell1.Xl.FirstCell(), Cell2.Xl.LastCell()))
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me)
            End Get
        End Property

    End Class

    Public Class Shapes

        Private ReadOnly Sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            Me.Sheet = sheet
        End Sub

        ' Embeds the picture file (a missing one throws). Position and size are in points;
        ' a size of -1 keeps the picture's own.
        Public Sub AddPicture(Filename As String, LinkToFile As Core.MsoTriState, SaveWithDocument As Core.MsoTriState,
                              Left As Single, Top As Single, Width As Single, Height As Single)
            ' LinkToFile and SaveWithDocument are ignored here, so the picture is embedded even
            ' where Excel would only link to the file.
            Dim p = Sheet.Xl.AddPicture(Filename).MoveTo(Px(Left), Px(Top))
            If Width >= 0 OrElse Height >= 0 Then
                p.WithSize(If(Width >= 0, Px(Width), p.Width), If(Height >= 0, Px(Height), p.Height))
            End If
            Sheet.Book.Changed()
        End Sub

        Private Shared Function Px(points As Single) As Integer
            Return CInt(points * 96 / 72)
        End Function

    End Class

End Namespace
