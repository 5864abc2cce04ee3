' Stand-in for Microsoft Excel's interop assembly (Microsoft.Office.Interop.Excel) over ClosedXML:
' the Excel application. There is no Excel window here: making the application visible
' saves each workbook it created as BookN.xlsx in the current folder and prints the path;
' while visible, every later change to such a workbook is saved again.

Imports System.Collections.Generic

Namespace Microsoft.Office.Interop.Excel

    Public Class Application

        Friend ReadOnly Books As New List(Of Workbook)
        Private _visible As Boolean

        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public ReadOnly Property ActiveWindow As New Window
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                For Each b In Books.ToArray()
                    b.Changed()
                Next
            End Set
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return Me
            End Get
        End Property

        ' Closes every workbook without saving.
        Public Sub Quit()
            For Each b In Books.ToArray()
                b.Close()
            Next
        End Sub

    End Class

    Public Class Window
        Public Property Visible As Boolean = True
    End Class

    Public Class Workbooks

        Private ReadOnly App As Application

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        ' A new workbook with one sheet, named as Russian Excel names it.
        Public Function Add() As Workbook
            Dim xl As New ClosedXML.Excel.XLWorkbook()
            xl.Worksheets.Add(If(Workbook.Ru, "Лист1", "Sheet1"))
            Dim b As New Workbook(App, xl, True)
            App.Books.Add(b)
            b.Changed()
            Return b
        End Function

        ' Reads an .xlsx; a missing or unreadable file throws.
        Public Function Open(Filename As String) As Workbook
            Dim b As New Workbook(App, New ClosedXML.Excel.XLWorkbook(Filename), False)
            App.Books.Add(b)
            Return b
        End Function

    End Class

End Namespace
