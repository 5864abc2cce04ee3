Option Compare Text

Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

''' <summary>
''' Shared state and routines that turn an estimate into Excel workbooks and move parts and material
''' tables between Excel and the database. Each routine starts its own Excel instance through COM
''' and works on that instance only. The report routines leave Excel open for the user. The import
''' routines close the workbook and quit Excel when they finish.
''' </summary>
Module ModuleExcel

    ''' <summary>
    ''' Identifies the estimate every routine works on. It is concatenated into SQL without quotes
    ''' in almost every query, so it must be set to a value the database accepts in a numeric
    ''' comparison before any routine here is called.
    ''' </summary>
    Public Property sDf As String
    ''' <summary>
    ''' Year half of the estimate key, paired with sDf in every WHERE clause. In most queries it is
    ''' spliced unquoted. The product-parameter query in KPInExcel wraps it in single quotes
    ''' instead.
    ''' </summary>
    Public Property sYr As String
    ''' <summary>
    ''' Value assigned to Interior.ColorIndex for each product heading row in KPInExcel.
    ''' </summary>
    Const cYellow As Short = 36

    ''' <summary>
    ''' Builds the commercial-offer sheet in a new workbook in this order: company and customer
    ''' header, title, then one block per product, then estimate-wide adjustments, optional VAT and
    ''' the grand total. lnRow is the single write cursor; every block writes at lnRow and then
    ''' advances it. Money values come from SUM queries over DefList that multiply quantity, price
    ''' and the K_Part, K_Prod and K_Def coefficients. So the sheet shows coefficient-adjusted
    ''' prices, not raw ones.
    ''' </summary>
    Sub KPInExcel()

        Dim stQuery As String
        Dim dtCompany As New DataTable
        Dim dtCustomer As New DataTable
        Dim dtDefList As New DataTable
        Dim dtProd As New DataTable
        Dim dtPart As New DataTable
        Dim dtPrid As New DataTable
        Dim dtCompl As New DataTable
        Dim dtDefLim As New DataTable

        Dim shProd As UShort, shPart As UShort
        Dim lnRow As UInteger = 0
        Dim lnProd As UShort = 0
        Dim lnPart As UShort = 0
        Dim lnPrid As UInteger = 0

        Dim sCompanyManager As String = ""
        Dim sAdres As String = ""
        Dim sPhone As String = ""
        Dim sSite As String = ""
        Dim sPicture As String = ""

        ' The empty-estimate check runs before Excel is created, so an estimate with no DefList
        ' rows never starts an Excel instance.
        stQuery = "SELECT * FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
        If Not QueryDT(stQuery, dtDefList, False) Then Exit Sub
        If dtDefList.Rows.Count = 0 Then
            MsgBox("Смета пустая!", MsgBoxStyle.Critical) : Exit Sub
        End If

        Dim sPrName, sName As String
        Dim shQnt As UShort
        Dim dC, dM, dL, dTotal As Double
        ' A fresh Excel instance with one new workbook; the active sheet of that workbook receives
        ' all output.
        Dim objXl As New Excel.Application
        Dim wbXl As Excel.Workbook = objXl.Workbooks.Add()
        Dim shXl As Excel.Worksheet = wbXl.ActiveSheet()
        shXl.Activate()

        ' Alerts and screen redraw stay off while hundreds of cells are written. They are switched
        ' back on together with making Excel visible at the end.
        objXl.DisplayAlerts = False
        objXl.ScreenUpdating = False

        ' Company settings are read by row position in ID order, not by key. Rows 0 to 3 give
        ' manager, address, phone and site, and row 11 gives the logo path, so the Company table
        ' must hold at least twelve rows in that order. A NULL value leaves the matching string
        ' empty.
        stQuery = "SELECT * FROM Company ORDER BY [ID] ASC"
        If Not QueryDT(stQuery, dtCompany, False) Then Exit Sub
        If Not IsDBNull(dtCompany.Rows(0).Item("_Value")) Then sCompanyManager = dtCompany.Rows(0).Item("_Value")
        If Not IsDBNull(dtCompany.Rows(1).Item("_Value")) Then sAdres = dtCompany.Rows(1).Item("_Value")
        If Not IsDBNull(dtCompany.Rows(2).Item("_Value")) Then sPhone = dtCompany.Rows(2).Item("_Value")
        If Not IsDBNull(dtCompany.Rows(3).Item("_Value")) Then sSite = dtCompany.Rows(3).Item("_Value")
        If Not IsDBNull(dtCompany.Rows(11).Item("_Value")) Then sPicture = dtCompany.Rows(11).Item("_Value")

        stQuery = "SELECT * FROM Customer WHERE ID_Def=" & sDf & " AND ID_Year=" & sYr
        ' Everything that writes the sheet is inside this branch, so when the customer query fails
        ' nothing is written.
        If QueryDT(stQuery, dtCustomer, False) Then

            ' The header starts at row 1; the logo is placed by points rather than by cell, so it
            ' floats over the top-left area.
            lnRow = 1

            Try
                ' The logo is inserted at 10,10 points. Widths of -1 keep the picture's own size.
                ' msoFalse and msoTrue mean the picture is embedded rather than linked, so the
                ' workbook does not depend on the file afterwards.
                shXl.Shapes.AddPicture(sPicture, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoTrue, 10, 10, -1, -1)
            Catch
                ' A missing or unreadable picture only produces a message; the report continues
                ' without a logo.
                MsgBox("Изображение '" & sPicture & "' не найден!", MsgBoxStyle.Critical)
            End Try

            ' Each header line has the same shape: a bold right-aligned label in column B and a
            ' bold left-aligned value merged across C to E. The following four lines repeat this
            ' pattern.
            shXl.Cells(lnRow, 2).Formula = "Заказчик:"
            shXl.Cells(lnRow, 2).Font.Bold = True
            shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
            shXl.Cells(lnRow, 3).Formula = dtCustomer.Rows(0).Item("_Customer")
            shXl.Cells(lnRow, 3).Font.Bold = True
            shXl.Cells(lnRow, 3).HorizontalAlignment = Excel.Constants.xlLeft
            shXl.Range(shXl.Cells(lnRow, 3), shXl.Cells(lnRow, 5)).Merge()
            lnRow += 1

            shXl.Cells(lnRow, 2).Formula = "Адрес:"
            shXl.Cells(lnRow, 2).Font.Bold = True
            shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
            shXl.Cells(lnRow, 3).Formula = dtCustomer.Rows(0).Item("_Adres")
            shXl.Cells(lnRow, 3).Font.Bold = True
            shXl.Cells(lnRow, 3).HorizontalAlignment = Excel.Constants.xlLeft
            shXl.Range(shXl.Cells(lnRow, 3), shXl.Cells(lnRow, 5)).Merge()
            lnRow += 1

            ' The 30 leading spaces count toward column B's width when AutoFit runs at the end, so
            ' the label column is widened beyond its longest label.
            shXl.Cells(lnRow, 2).Formula = Space(30) & "Исполнитель:"
            shXl.Cells(lnRow, 2).Font.Bold = True
            shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
            shXl.Cells(lnRow, 3).Formula = sCompanyManager
            shXl.Cells(lnRow, 3).Font.Bold = True
            shXl.Cells(lnRow, 3).HorizontalAlignment = Excel.Constants.xlLeft
            shXl.Range(shXl.Cells(lnRow, 3), shXl.Cells(lnRow, 5)).Merge()
            lnRow += 1

            shXl.Cells(lnRow, 2).Formula = "Телефон:"
            shXl.Cells(lnRow, 2).Font.Bold = True
            shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
            shXl.Cells(lnRow, 3).Formula = sPhone
            shXl.Cells(lnRow, 3).Font.Bold = True
            shXl.Cells(lnRow, 3).HorizontalAlignment = Excel.Constants.xlLeft
            shXl.Range(shXl.Cells(lnRow, 3), shXl.Cells(lnRow, 5)).Merge()
            lnRow += 1

            shXl.Cells(lnRow, 2).Formula = "Cайт:"
            shXl.Cells(lnRow, 2).Font.Bold = True
            shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
            shXl.Cells(lnRow, 3).Formula = sSite
            shXl.Cells(lnRow, 3).Font.Bold = True
            shXl.Cells(lnRow, 3).HorizontalAlignment = Excel.Constants.xlLeft
            shXl.Range(shXl.Cells(lnRow, 3), shXl.Cells(lnRow, 5)).Merge()
            ' Advancing by two leaves one empty row between the contact block and the title.
            lnRow += 2

            ' The title is merged across A to E, the same width as every product block below, so
            ' it is centred over the whole table.
            shXl.Cells(lnRow, 1).Formula = "КОММЕРЧЕСКОЕ ПРЕДЛОЖЕНИЕ"
            shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 5)).Merge()
            shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 5)).HorizontalAlignment = Excel.Constants.xlCenter
            shXl.Cells(lnRow, 1).Font.Bold = True
            shXl.Cells(lnRow, 1).Font.Size = 16
            lnRow += 1

            ' The sixth customer column is read by position. When it holds non-blank text, a "к
            ' договору " line is added under the title. A NULL gives an empty string through
            ' ToString, so the line is skipped.
            If Trim(dtCustomer.Rows(0).Item(5).ToString) <> "" Then
                shXl.Cells(lnRow, 1).Formula = "к договору " & dtCustomer.Rows(0).Item(5).ToString
                shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 5)).Merge()
                shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 5)).HorizontalAlignment = Excel.Constants.xlCenter
                shXl.Cells(lnRow, 1).Font.Bold = True
                shXl.Cells(lnRow, 1).Font.Size = 16
                lnRow += 1
            End If
            ' One blank row separates the title from the first product block.
            lnRow += 1

            stQuery = "SELECT * FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
            If Not QueryDT(stQuery, dtProd, False) Then Exit Sub
            ' One block per product row, in the order the Prod query returns them. The block has a
            ' heading, visible parameters, an optional parts table, a components table, then
            ' per-unit cost, quantity and product total.
            For lnProd = 0 To dtProd.Rows.Count - 1
                shProd = CUShort(dtProd.Rows(lnProd)("ID_Prod"))
                sPrName = dtProd.Rows(lnProd)("_Name")
                ' Str puts a leading space before non-negative numbers, so the first product
                ' heading reads " 1.Name". The row is merged across A to E, boxed, centred and
                ' filled.
                shXl.Cells(lnRow, 1).Formula = Str(lnProd + 1) & "." & sPrName
                With shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 5))
                    .Merge()
                    .BorderAround()
                    .HorizontalAlignment = Excel.Constants.xlCenter
                    .Font.Bold = True
                    .Interior.ColorIndex = cYellow
                End With
                lnRow += 1

                'Параметры
                stQuery = "SELECT pp.ID_Param,pp.ID_PrmVal,p._Param,v._Value,p._Visible " &
                          "FROM ProdPrm AS pp " &
                          "INNER JOIN Param as p ON pp.ID_Param=p.ID_Param " &
                          "LEFT JOIN ParamVal as v ON pp.ID_PrmVal=v.ID_Val " &
                          "WHERE [ID_Def]=" & sDf & " AND [ID_Year]='" & sYr & "' AND [ID_Prod]='" & Str(shProd) & "' " &
                          "ORDER BY [_Param] ASC"
                ' Parameters are sorted by name and joined to their values with a LEFT JOIN, so a
                ' parameter without a chosen value still appears. Only rows whose _Visible
                ' converts to True are written, one per row in column B as "Param: Value". A
                ' failing query ends the whole routine.
                If QueryDT(stQuery, dtPrid, False) Then
                    If dtPrid.Rows.Count > 0 Then
                        For lnPrid = 0 To dtPrid.Rows.Count - 1
                            If dtPrid.Rows(lnPrid).Item("_Visible") Then
                                shXl.Cells(lnRow, 2).Formula = dtPrid.Rows(lnPrid).Item("_Param") & ": " & dtPrid.Rows(lnPrid).Item("_Value")
                                lnRow += 1
                            End If
                        Next
                    End If
                Else
                    Exit Sub
                End If

                stQuery = "SELECT [_ByPart] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & Str(shProd)
                Dim yesByPart As Boolean
                ' The _ByPart value comes back as a string and is converted implicitly to Boolean.
                ' A text such as "True" or "False" decides whether the per-part table is printed.
                yesByPart = QuerySclrStr(stQuery, False)

                If yesByPart Then

                    ' Part table header: row number, part name, quantity, price, cost, across
                    ' columns A to E.
                    fHead(shXl, lnRow, 1, "п/п")
                    fHead(shXl, lnRow, 2, "Деталь")
                    fHead(shXl, lnRow, 3, "Кол-во")
                    fHead(shXl, lnRow, 4, "Цена")
                    fHead(shXl, lnRow, 5, "Стоимость")
                    lnRow += 1

                    stQuery = "SELECT * FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & Str(shProd)
                    If Not QueryDT(stQuery, dtPart, False) Then Exit Sub

                    If dtPart.Rows.Count > 0 Then
                        For lnPart = 0 To dtPart.Rows.Count - 1
                            ' ID_Part and _Qnt are narrowed to UShort. A fractional part quantity
                            ' is rounded to even by CUShort, so 2.5 becomes 2.
                            shPart = CUShort(dtPart.Rows(lnPart)("ID_Part"))
                            shQnt = CUShort(dtPart.Rows(lnPart)("_Qnt"))
                            sName = dtPart.Rows(lnPart)("_Name")

                            ' dC sums the coefficient-adjusted price of every non-component line
                            ' of this part. dM multiplies each line additionally by _QntPart. For
                            ' example, one line with _Qnt 2, _Price 100, all K = 1 and _QntPart 3
                            ' gives dC = 200 and dM = 600, shown as the price and cost columns.
                            stQuery = "SELECT SUM([_Qnt]*[_Price]*[K_Part]*[K_Prod]*[K_Def]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & Str(shProd) & " AND [ID_Part]=" & Str(shPart) & " AND [_Tip]<>'c'"
                            dC = QuerySclrVal(stQuery, False)
                            stQuery = "SELECT SUM([_Qnt]*[_Price]*[K_Part]*[K_Prod]*[K_Def]*[_QntPart]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & Str(shProd) & " AND [ID_Part]=" & Str(shPart) & " AND [_Tip]<>'c'"
                            dM = QuerySclrVal(stQuery, False)

                            ' Numbers pass to the cell helpers as Str text. Str always uses "." as
                            ' the decimal separator, which the English-language Formula property
                            ' parses as a number in any Excel locale.
                            fDC(shXl, lnRow, 1, Str(lnPart + 1))
                            fDL(shXl, lnRow, 2, sName)
                            fDC(shXl, lnRow, 3, Str(shQnt))
                            fDM(shXl, lnRow, 4, Str(dC))
                            fDM(shXl, lnRow, 5, Str(dM))

                            lnRow += 1
                        Next
                    End If
                End If

                ' Lines of type 'c' are listed separately under "Комплектующие". They are excluded
                ' from the part prices above but are included in the product sums below.
                stQuery = "SELECT * FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & CStr(shProd) & " AND [_Tip]='c'"
                If Not QueryDT(stQuery, dtCompl, False) Then Exit Sub

                If dtCompl.Rows.Count > 0 Then

                    shXl.Cells(lnRow, 1).Formula = "Комплектующие"
                    shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 5)).Merge()
                    shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 5)).HorizontalAlignment = Excel.Constants.xlCenter
                    shXl.Cells(lnRow, 1).Font.Bold = True
                    lnRow += 1

                    fHead(shXl, lnRow, 1, "п/п")
                    fHead(shXl, lnRow, 2, "Наименование")
                    fHead(shXl, lnRow, 3, "Кол-во")
                    fHead(shXl, lnRow, 4, "Цена")
                    fHead(shXl, lnRow, 5, "Стоимость")
                    lnRow += 1

                    For lnPart = 0 To dtCompl.Rows.Count - 1
                        sName = dtCompl.Rows(lnPart)("_Name")
                        shQnt = CUShort(dtCompl.Rows(lnPart)("_Qnt"))
                        ' Component cost is simply quantity times stored price, without the K
                        ' coefficients or _QntPart used in the other sums. The quantity is again
                        ' narrowed to UShort first, so with _Qnt 3 and _Price 12.5 the row shows
                        ' 3, 12.5 and 37.5.
                        dC = dtCompl.Rows(lnPart)("_Price")
                        fDC(shXl, lnRow, 1, Str(lnPart + 1))
                        fDL(shXl, lnRow, 2, sName)
                        fDC(shXl, lnRow, 3, Str(shQnt))
                        fDM(shXl, lnRow, 4, Str(dC))
                        fDM(shXl, lnRow, 5, Str(shQnt * dC))
                        lnRow += 1
                    Next
                End If

                ' A thin bottom border under the current row closes the product's table area, and
                ' the cursor then moves past it.
                shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 5)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThin
                lnRow += 1

                'Стоимость изделия
                stQuery = "SELECT SUM([_Qnt]*[_Price]*[K_Part]*[K_Prod]*[K_Def]*[_QntPart]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & Str(dtProd.Rows(lnProd)("ID_Prod"))
                ' The per-unit product cost sums every DefList line of this product, components
                ' included, times _QntPart and all three coefficients. The filter uses the
                ' product's ID_Prod the same way shProd does.
                shXl.Cells(lnRow, 2).Formula = "Стоимость изделия:"
                shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                ' The scalar result is assigned as a number, so Currency style formats it. Cells C
                ' and D are merged to give the amount room.
                shXl.Cells(lnRow, 3).Formula = QuerySclrVal(stQuery, False)
                shXl.Cells(lnRow, 3).Style = "Currency"
                shXl.Range(shXl.Cells(lnRow, 3), shXl.Cells(lnRow, 4)).Merge()
                lnRow += 1

                'Количество изделий
                stQuery = "SELECT [_Qnt] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & Str(shProd)
                shXl.Cells(lnRow, 2).Formula = "Количество изделий:"
                shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                ' Trim removes the leading space Str adds. The " шт" suffix makes the quantity
                ' cell plain text, so it is not usable in formulas.
                shXl.Cells(lnRow, 3).Formula = Trim(Str(QuerySclrVal(stQuery, False))) & " шт"
                shXl.Cells(lnRow, 3).HorizontalAlignment = Excel.Constants.xlRight
                lnRow += 1

                'ИТОГО:
                stQuery = "SELECT SUM([_Qnt]*[_Price]*[K_Part]*[K_Prod]*[K_Def]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & Str(dtProd.Rows(lnProd)("ID_Prod"))
                ' The product total is the per-unit sum further multiplied by each line's
                ' _QntProd. For example, a per-unit cost of 600 with _QntProd 4 on every line
                ' gives 2400.
                shXl.Cells(lnRow, 2).Formula = "Итого:"
                shXl.Cells(lnRow, 2).Font.Bold = True
                shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                shXl.Cells(lnRow, 3).FormulaLocal = QuerySclrVal(stQuery, False)
                shXl.Cells(lnRow, 3).Font.Bold = True
                shXl.Cells(lnRow, 3).Style = "Currency"
                shXl.Range(shXl.Cells(lnRow, 3), shXl.Cells(lnRow, 4)).Merge()
                ' Two-row advance leaves a blank row between product blocks.
                lnRow += 2

            Next

            'Общая стоимость
            stQuery = "SELECT SUM([_Qnt]*[_Price]*[K_Part]*[K_Prod]*[K_Def]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
            ' The estimate total repeats the product-total formula without an ID_Prod filter. It
            ' covers every DefList row of the estimate, so it is the base dL for percentage
            ' adjustments below.
            dL = QuerySclrVal(stQuery, False)
            shXl.Cells(lnRow, 2).Formula = "Итого по смете:"
            shXl.Cells(lnRow, 2).Font.Bold = True
            shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
            shXl.Cells(lnRow, 4).FormulaLocal = dL
            shXl.Cells(lnRow, 4).Font.Bold = True
            shXl.Cells(lnRow, 4).HorizontalAlignment = Excel.Constants.xlRight
            shXl.Cells(lnRow, 4).Style = "Currency"
            shXl.Range(shXl.Cells(lnRow, 4), shXl.Cells(lnRow, 5)).Merge()
            lnRow += 1
            ' dTotal starts at dL and accumulates adjustments and VAT. dL itself stays fixed so
            ' each percentage is taken from the same base.
            dTotal = dL

            stQuery = "SELECT * FROM DefLim WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
            If Not QueryDT(stQuery, dtDefLim, False) Then Exit Sub

            If dtDefLim.Rows.Count > 0 Then
                ' Each DefLim row is either a percentage of dL, when _Tip is "%", or a fixed
                ' amount. The displayed figures use Math.Abs, but dTotal adds the signed value.
                ' For example, _Qnt = -10 with "%" and dL = 1000 shows 10% and 100, while dTotal
                ' drops by 100.
                For lnPrid = 0 To dtDefLim.Rows.Count - 1
                    shXl.Cells(lnRow, 2).Formula = dtDefLim.Rows(lnPrid)("_Name") & ":"
                    shXl.Cells(lnRow, 2).Font.Bold = True
                    shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                    If dtDefLim.Rows(lnPrid)("_Tip") = "%" Then
                        shXl.Cells(lnRow, 3).FormulaLocal = Math.Abs(dtDefLim.Rows(lnPrid)("_Qnt") / 100)
                        shXl.Cells(lnRow, 3).Font.Bold = True
                        shXl.Cells(lnRow, 3).Style = "Percent"
                        shXl.Cells(lnRow, 4).Formula = Math.Abs((dtDefLim.Rows(lnPrid)("_Qnt") / 100) * dL)
                        shXl.Cells(lnRow, 4).Font.Bold = True
                        shXl.Cells(lnRow, 4).Style = "Currency"
                        ' The percentage is applied to dL, not to the running dTotal, so several
                        ' percentage rows do not compound. Two rows of 10% on 1000 add 200, not
                        ' 210.
                        dTotal += (dtDefLim.Rows(lnPrid)("_Qnt") / 100) * dL
                    Else
                        shXl.Cells(lnRow, 4).Formula = Math.Abs(dtDefLim.Rows(lnPrid)("_Qnt"))
                        shXl.Cells(lnRow, 4).Font.Bold = True
                        shXl.Cells(lnRow, 4).Style = "Currency"
                        dTotal += dtDefLim.Rows(lnPrid)("_Qnt")
                    End If
                    shXl.Range(shXl.Cells(lnRow, 4), shXl.Cells(lnRow, 5)).Merge()
                    lnRow += 1
                Next
            End If

            stQuery = "SELECT [_VidItog] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
            ' The _VidItog value is converted to Boolean to decide whether a VAT row is added. The
            ' rate _NDS is a percentage applied to dTotal after all adjustments.
            If QuerySclrStr(stQuery, True) Then
                stQuery = "SELECT [_NDS] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
                dC = QuerySclrVal(stQuery, True)
                shXl.Cells(lnRow, 2).Formula = "НДС:"
                shXl.Cells(lnRow, 2).Font.Bold = True
                shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                shXl.Cells(lnRow, 3).Formula = dC / 100
                shXl.Cells(lnRow, 3).Font.Bold = True
                shXl.Cells(lnRow, 3).Style = "Percent"
                shXl.Cells(lnRow, 3).HorizontalAlignment = Excel.Constants.xlRight
                ' VAT is computed on the adjusted total. For example, dTotal 900 with _NDS 20
                ' writes 20% and 180 and raises dTotal to 1080.
                shXl.Cells(lnRow, 4).Formula = (dTotal * dC / 100)
                shXl.Cells(lnRow, 4).Font.Bold = True
                shXl.Cells(lnRow, 4).Style = "Currency"
                shXl.Range(shXl.Cells(lnRow, 4), shXl.Cells(lnRow, 5)).Merge()
                dTotal += (dTotal * dC / 100)
                lnRow += 1
            End If

            ' A blank row is left before the grand total, which is bold, 16-point and boxed across
            ' C to E.
            lnRow += 1
            shXl.Cells(lnRow, 3).Formula = "Итого:"
            shXl.Cells(lnRow, 3).Font.Bold = True
            shXl.Cells(lnRow, 3).HorizontalAlignment = Excel.Constants.xlRight
            shXl.Cells(lnRow, 3).Font.Size = 16
            shXl.Cells(lnRow, 4).FormulaLocal = dTotal
            shXl.Cells(lnRow, 4).Font.Bold = True
            shXl.Cells(lnRow, 4).Style = "Currency"
            shXl.Range(shXl.Cells(lnRow, 4), shXl.Cells(lnRow, 5)).Merge()
            shXl.Range(shXl.Cells(lnRow, 4), shXl.Cells(lnRow, 5)).Font.Size = 16
            shXl.Range(shXl.Cells(lnRow, 3), shXl.Cells(lnRow, 5)).BorderAround()

            Try
                ' Excel is shown before the COM references are released and Quit is never called,
                ' so the workbook stays open for the user. Releasing only drops this program's
                ' hold on the instance.
                objXl.Application.Visible = True
                objXl.DisplayAlerts = True
                objXl.ScreenUpdating = True
                shXl.Cells.Columns.AutoFit()
                shXl.Cells.Rows.AutoFit()
                Marshal.FinalReleaseComObject(shXl)
                shXl = Nothing
                Marshal.FinalReleaseComObject(wbXl)
                wbXl = Nothing
                Marshal.FinalReleaseComObject(objXl)
                objXl = Nothing
            Catch exp As Exception
                MsgBox(exp.Message)
            Finally
                ' The forced collection and wait for finalizers run even after an error. They let
                ' the runtime release COM wrappers for intermediate Cells and Range objects that
                ' were never released explicitly.
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Builds an expense specification in a new workbook with up to three grouped sections, each
    ''' ending in a subtotal row. Materials cover types 'c' and 'm', works type 'w', and other costs
    ''' type 'e'. A grand total follows. Unlike KPInExcel, quantities and costs here use no K
    ''' coefficients. The sections are nested, so a failing query for one section also skips every
    ''' section after it and the grand total.
    ''' </summary>
    Sub SpecInExcel()

        Dim sQuery As String
        Dim dtCustomer As New DataTable
        Dim dtDefList As New DataTable
        Dim dtSpec As New DataTable
        Dim lnRow As UInteger = 0
        Dim nRow As UShort = 0
        Dim sName As String = ""
        Dim sUnit As String = ""

        ' Same empty-estimate guard as KPInExcel, applied before Excel is started.
        sQuery = "SELECT * FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
        If Not QueryDT(sQuery, dtDefList, False) Then Exit Sub
        If dtDefList.Rows.Count = 0 Then
            MsgBox("Смета пустая!", MsgBoxStyle.Critical) : Exit Sub
        End If

        Dim nPrice, dQnt, dL As Double
        Dim objXl As New Excel.Application
        Dim wbXl As Excel.Workbook = objXl.Workbooks.Add()
        Dim shXl As Excel.Worksheet = wbXl.ActiveSheet()
        shXl.Activate()

        objXl.DisplayAlerts = False
        objXl.ScreenUpdating = False

        sQuery = "SELECT * FROM Customer WHERE ID_Def=" & sDf & " AND ID_Year=" & sYr
        If QueryDT(sQuery, dtCustomer, False) Then
            lnRow = 1
            ' Label and value share column B, prefixed with 30 spaces and merged across B to F,
            ' the six-column width of every table in this sheet.
            shXl.Cells(lnRow, 2).Formula = Space(30) + "Заказчик: " + dtCustomer.Rows(0).Item("_Customer")
            shXl.Cells(lnRow, 2).Font.Bold = True
            shXl.Range(shXl.Cells(lnRow, 2), shXl.Cells(lnRow, 6)).Merge()
            lnRow += 1
            shXl.Cells(lnRow, 2).Formula = Space(30) + "Адрес: " + dtCustomer.Rows(0).Item("_Adres")
            shXl.Cells(lnRow, 2).Font.Bold = True
            shXl.Range(shXl.Cells(lnRow, 2), shXl.Cells(lnRow, 6)).Merge()
            lnRow += 1

            shXl.Cells(lnRow, 1).Formula = "Спецификация расходов"
            shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).Merge()
            shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).HorizontalAlignment = Excel.Constants.xlCenter
            shXl.Cells(lnRow, 1).Font.Bold = True
            shXl.Cells(lnRow, 1).Font.Size = 16
            lnRow += 1

            ' The sixth customer column by position again. A non-blank value adds a "к договору "
            ' line under the title.
            If Trim(dtCustomer.Rows(0).Item(5).ToString) <> "" Then
                shXl.Cells(lnRow, 1).Formula = "к договору " & dtCustomer.Rows(0).Item(5).ToString
                shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).Merge()
                shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).HorizontalAlignment = Excel.Constants.xlCenter
                shXl.Cells(lnRow, 1).Font.Bold = True
                shXl.Cells(lnRow, 1).Font.Size = 16
                lnRow += 1
            End If

            ' Lines with the same name, unit and price are merged into one row. Qnt is the sum of
            ' _Qnt*_QntPart*_QntProd. For example, two lines with 2×3×1 and 1×1×4 give one row
            ' with Qnt 10.
            If QueryDT("SELECT _Name,_Unit,SUM(_Qnt*_QntPart*_QntProd) AS Qnt,_Price FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND ([_Tip]='c' OR [_Tip]='m') GROUP BY _Name,_Unit,_Price", dtSpec, False) Then
                If dtSpec.Rows.Count > 0 Then
                    shXl.Cells(lnRow, 1).Formula = "Материалы"
                    shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).Merge()
                    shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).HorizontalAlignment = Excel.Constants.xlCenter
                    shXl.Cells(lnRow, 1).Font.Bold = True
                    lnRow += 1
                    fHead(shXl, lnRow, 1, "п/п")
                    fHead(shXl, lnRow, 2, "Наименование")
                    fHead(shXl, lnRow, 3, "Кол-во")
                    fHead(shXl, lnRow, 4, "Ед.изм.")
                    fHead(shXl, lnRow, 5, "Цена")
                    fHead(shXl, lnRow, 6, "Стоимость")
                    lnRow += 1
                    For nRow = 0 To dtSpec.Rows.Count - 1
                        sName = dtSpec.Rows(nRow)("_Name")
                        dQnt = dtSpec.Rows(nRow)("Qnt")
                        sUnit = dtSpec.Rows(nRow)("_Unit")
                        nPrice = dtSpec.Rows(nRow)("_Price")
                        fDC(shXl, lnRow, 1, Str(nRow + 1))
                        fDL(shXl, lnRow, 2, sName)
                        ' Rounding to three decimals applies to the displayed quantity only. The
                        ' cost column uses the unrounded dQnt, so 1.23456 at price 10 shows 1.235
                        ' but costs 12.3456.
                        fDC(shXl, lnRow, 3, Str(Math.Round(dQnt, 3)))
                        fDC(shXl, lnRow, 4, sUnit)
                        fDM(shXl, lnRow, 5, Str(nPrice))
                        fDM(shXl, lnRow, 6, Str((dQnt * nPrice)))
                        lnRow += 1
                    Next
                End If

                'Общая стоимость материалов
                dL = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND ([_Tip]='c' OR [_Tip]='m') ", False)
                ' The subtotal is a separate SUM with the same factors as the grouped rows, so it
                ' equals the sum of the cost column. It sits in column E merged with F, and is
                ' written even when the section had no rows.
                shXl.Cells(lnRow, 2).Formula = "Итого по материалам:"
                shXl.Cells(lnRow, 2).Font.Bold = True
                shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                shXl.Cells(lnRow, 5).FormulaLocal = dL
                shXl.Cells(lnRow, 5).Font.Bold = True
                shXl.Cells(lnRow, 5).HorizontalAlignment = Excel.Constants.xlRight
                shXl.Cells(lnRow, 5).Style = "Currency"
                shXl.Range(shXl.Cells(lnRow, 5), shXl.Cells(lnRow, 6)).Merge()

                lnRow += 1

                ' The same DataTable is passed again for the works query. Rows are read by the
                ' column names produced by the grouped query.
                If QueryDT("SELECT _Name,_Unit,SUM(_Qnt*_QntPart*_QntProd) AS Qnt,_Price FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='w' GROUP BY _Name,_Unit,_Price", dtSpec, False) Then
                    If dtSpec.Rows.Count > 0 Then
                        shXl.Cells(lnRow, 1).Formula = "Работы"
                        shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).Merge()
                        shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).HorizontalAlignment = Excel.Constants.xlCenter
                        shXl.Cells(lnRow, 1).Font.Bold = True
                        lnRow += 1
                        fHead(shXl, lnRow, 1, "п/п")
                        fHead(shXl, lnRow, 2, "Наименование")
                        fHead(shXl, lnRow, 3, "Кол-во")
                        fHead(shXl, lnRow, 4, "Ед.изм.")
                        fHead(shXl, lnRow, 5, "Цена")
                        fHead(shXl, lnRow, 6, "Стоимость")
                        lnRow += 1
                        For nRow = 0 To dtSpec.Rows.Count - 1
                            sName = dtSpec.Rows(nRow)("_Name")
                            dQnt = dtSpec.Rows(nRow)("Qnt")
                            sUnit = dtSpec.Rows(nRow)("_Unit")
                            nPrice = dtSpec.Rows(nRow)("_Price")
                            fDC(shXl, lnRow, 1, Str(nRow + 1))
                            fDL(shXl, lnRow, 2, sName)
                            fDC(shXl, lnRow, 3, Str(Math.Round(dQnt, 3)))
                            fDC(shXl, lnRow, 4, sUnit)
                            fDM(shXl, lnRow, 5, Str(nPrice))
                            fDM(shXl, lnRow, 6, Str((dQnt * nPrice)))
                            lnRow += 1
                        Next
                    End If

                    'Общая стоимость работ
                    dL = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='w'", False)
                    ' Works subtotal, computed the same way as the materials subtotal but for type
                    ' 'w' only.
                    shXl.Cells(lnRow, 2).Formula = "Итого по работам:"
                    shXl.Cells(lnRow, 2).Font.Bold = True
                    shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                    shXl.Cells(lnRow, 5).FormulaLocal = dL
                    shXl.Cells(lnRow, 5).Font.Bold = True
                    shXl.Cells(lnRow, 5).HorizontalAlignment = Excel.Constants.xlRight
                    shXl.Cells(lnRow, 5).Style = "Currency"
                    shXl.Range(shXl.Cells(lnRow, 5), shXl.Cells(lnRow, 6)).Merge()
                    lnRow += 1

                    ' Other-costs section, reached only when both earlier section queries
                    ' succeeded.
                    If QueryDT("SELECT _Name,_Unit,SUM(_Qnt*_QntPart*_QntProd) AS Qnt,_Price FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='e' GROUP BY _Name,_Unit,_Price", dtSpec, False) Then
                        If dtSpec.Rows.Count > 0 Then
                            shXl.Cells(lnRow, 1).Formula = "Прочие затраты"
                            shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).Merge()
                            shXl.Range(shXl.Cells(lnRow, 1), shXl.Cells(lnRow, 6)).HorizontalAlignment = Excel.Constants.xlCenter
                            shXl.Cells(lnRow, 1).Font.Bold = True
                            lnRow += 1
                            fHead(shXl, lnRow, 1, "п/п")
                            fHead(shXl, lnRow, 2, "Наименование")
                            fHead(shXl, lnRow, 3, "Кол-во")
                            fHead(shXl, lnRow, 4, "Ед.изм.")
                            fHead(shXl, lnRow, 5, "Цена")
                            fHead(shXl, lnRow, 6, "Стоимость")
                            lnRow += 1
                            For nRow = 0 To dtSpec.Rows.Count - 1
                                sName = dtSpec.Rows(nRow)("_Name")
                                dQnt = dtSpec.Rows(nRow)("Qnt")
                                sUnit = dtSpec.Rows(nRow)("_Unit")
                                nPrice = dtSpec.Rows(nRow)("_Price")
                                fDC(shXl, lnRow, 1, Str(nRow + 1))
                                fDL(shXl, lnRow, 2, sName)
                                fDC(shXl, lnRow, 3, Str(Math.Round(dQnt, 3)))
                                fDC(shXl, lnRow, 4, sUnit)
                                fDM(shXl, lnRow, 5, Str(nPrice))
                                fDM(shXl, lnRow, 6, Str((dQnt * nPrice)))
                                lnRow += 1
                            Next
                        End If

                        dL = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='e'", False)
                        ' Subtotal for type 'e' lines.
                        shXl.Cells(lnRow, 2).Formula = "Итого по затратам:"
                        shXl.Cells(lnRow, 2).Font.Bold = True
                        shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                        shXl.Cells(lnRow, 5).FormulaLocal = dL
                        shXl.Cells(lnRow, 5).Font.Bold = True
                        shXl.Cells(lnRow, 5).HorizontalAlignment = Excel.Constants.xlRight
                        shXl.Cells(lnRow, 5).Style = "Currency"
                        shXl.Range(shXl.Cells(lnRow, 5), shXl.Cells(lnRow, 6)).Merge()
                        lnRow += 1

                        ' Extra blank row before the grand total.
                        lnRow += 1

                        'Общая стоимость
                        dL = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, False)
                        ' The grand total sums every DefList line of the estimate with no type
                        ' filter. Lines of any type other than c, m, w and e are counted here but
                        ' appear in no section above.
                        shXl.Cells(lnRow, 2).Formula = "Итого по смете:"
                        shXl.Cells(lnRow, 2).Font.Bold = True
                        shXl.Cells(lnRow, 2).HorizontalAlignment = Excel.Constants.xlRight
                        shXl.Cells(lnRow, 5).FormulaLocal = dL
                        shXl.Cells(lnRow, 5).Font.Bold = True
                        shXl.Cells(lnRow, 5).HorizontalAlignment = Excel.Constants.xlRight
                        shXl.Cells(lnRow, 5).Style = "Currency"
                        shXl.Range(shXl.Cells(lnRow, 5), shXl.Cells(lnRow, 6)).Merge()
                        lnRow += 1

                    End If
                End If

            End If

            Try
                ' Same hand-over as in KPInExcel: Excel is made visible and left open, references
                ' are released, and a collection runs in Finally. Only columns are auto-fitted
                ' here.
                objXl.Application.Visible = True
                objXl.DisplayAlerts = True
                objXl.ScreenUpdating = True
                shXl.Cells.Columns.AutoFit()
                Marshal.FinalReleaseComObject(shXl)
                shXl = Nothing
                Marshal.FinalReleaseComObject(wbXl)
                wbXl = Nothing
                Marshal.FinalReleaseComObject(objXl)
                objXl = Nothing
            Catch exp As Exception
                MsgBox(exp.Message)
            Finally
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Writes a table header cell at row j, column k: bold, thin box, centred. The text goes
    ''' through FormulaLocal, so it is interpreted in Excel's local language.
    ''' </summary>
    Sub fHead(ByRef lstL As Excel.Worksheet, j As Long, k As Long, Txt As String)
        lstL.Cells(j, k).FormulaLocal = Txt
        lstL.Cells(j, k).Font.Bold = True
        lstL.Cells(j, k).BorderAround(Weight:=Excel.XlBorderWeight.xlThin)
        lstL.Cells(j, k).HorizontalAlignment = Excel.Constants.xlCenter
    End Sub

    ''' <summary>
    ''' Writes a money cell. Formula, not FormulaLocal, is used so that Str's "." decimal text is
    ''' read as a number whatever the Excel locale. The Currency style then formats it, and a
    ''' hairline box matches the other data cells.
    ''' </summary>
    Sub fDM(ByRef lstL As Excel.Worksheet, j As Long, k As Long, Txt As String)
        lstL.Cells(j, k).Formula = Txt
        lstL.Cells(j, k).BorderAround(Weight:=Excel.XlBorderWeight.xlHairline)
        lstL.Cells(j, k).HorizontalAlignment = Excel.Constants.xlRight
        lstL.Cells(j, k).Style = "Currency"
    End Sub

    ''' <summary>
    ''' Right-aligned data cell with a hairline box and no number style.
    ''' </summary>
    Sub fDR(ByRef lstL As Excel.Worksheet, j As Long, k As Long, Txt As String)
        lstL.Cells(j, k).Formula = Txt
        lstL.Cells(j, k).BorderAround(Weight:=Excel.XlBorderWeight.xlHairline)
        lstL.Cells(j, k).HorizontalAlignment = Excel.Constants.xlRight
    End Sub

    ''' <summary>
    ''' Left-aligned data cell, used for names, with a hairline box.
    ''' </summary>
    Sub fDL(ByRef lstL As Excel.Worksheet, j As Long, k As Long, Txt As String)
        lstL.Cells(j, k).Formula = Txt
        lstL.Cells(j, k).BorderAround(Weight:=Excel.XlBorderWeight.xlHairline)
        lstL.Cells(j, k).HorizontalAlignment = Excel.Constants.xlLeft
    End Sub

    ''' <summary>
    ''' Centred data cell, used for row numbers, quantities and units.
    ''' </summary>
    Sub fDC(ByRef lstL As Excel.Worksheet, j As Long, k As Long, Txt As String)
        lstL.Cells(j, k).Formula = Txt
        lstL.Cells(j, k).BorderAround(Weight:=Excel.XlBorderWeight.xlHairline)
        lstL.Cells(j, k).HorizontalAlignment = Excel.Constants.xlCenter
    End Sub

    ''' <summary>
    ''' NumberFormat "@" is set before the value is written, so the text is stored as typed instead
    ''' of being converted to a number or date. The cell is indented one level.
    ''' </summary>
    Sub fPP1(ByRef lstL As Excel.Worksheet, j As Long, k As Long, Txt As String)
        lstL.Cells(j, k).InsertIndent(1)
        lstL.Cells(j, k).NumberFormat = "@"
        lstL.Cells(j, k).FormulaLocal = Txt
        lstL.Cells(j, k).BorderAround(Weight:=Excel.XlBorderWeight.xlHairline)
    End Sub

    ''' <summary>
    ''' Same as fPP1 with a two-level indent.
    ''' </summary>
    Sub fPP2(ByRef lstL As Excel.Worksheet, j As Long, k As Long, Txt As String)
        lstL.Cells(j, k).InsertIndent(2)
        lstL.Cells(j, k).NumberFormat = "@"
        lstL.Cells(j, k).FormulaLocal = Txt
        lstL.Cells(j, k).BorderAround(Weight:=Excel.XlBorderWeight.xlHairline)
    End Sub

    ''' <summary>
    ''' Copies the whole Art table into a new sheet, one cell per field, starting at A1 with no
    ''' header row. Columns follow the DataTable's column order and rows follow ID_Art order. Excel
    ''' is then left open and visible for the user.
    ''' </summary>
    Sub ExportArtExcel()

        Dim dtTable As New DataTable
        Dim xlApp As New Excel.Application
        Dim xlSheet As Excel.Worksheet
        Dim nI As Integer = 0
        Dim nJ As Integer = 0

        Try
            ' Only starting the workbook is guarded. When Excel cannot be started or a workbook
            ' cannot be added, a message is shown and nothing is queried.
            xlSheet = xlApp.Workbooks.Add().ActiveSheet()
            xlSheet.Activate()
        Catch exp As Exception
            MsgBox("Не удалось открыть Excel!" & Chr(10) & exp.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        xlApp.DisplayAlerts = False
        xlApp.ScreenUpdating = False

        If Not QueryDT("SELECT * FROM Art ORDER BY [ID_Art] ASC", dtTable, True) Then Exit Sub
        ' On an empty table the hidden Excel instance is quit, so no stray process stays running.
        If dtTable.Rows.Count = 0 Then
            MsgBox("Таблица материалов пуста!", MsgBoxStyle.Critical)
            xlApp.Quit()
            Exit Sub
        End If
        For nI = 0 To dtTable.Rows.Count - 1
            For nJ = 0 To dtTable.Columns.Count - 1
                ' Every cell is switched to text format before its value is written. Values such
                ' as codes with leading zeros therefore keep their exact form. Each value is
                ' trimmed, and a NULL field becomes an empty cell through DBNull's ToString.
                xlSheet.Cells(nI + 1, nJ + 1).NumberFormat = "@"
                xlSheet.Cells(nI + 1, nJ + 1).Formula = Trim(dtTable.Rows(nI).Item(nJ).ToString)
            Next
        Next

        xlApp.Application.Visible = True
        ' The workbook window is made visible as well as the application, so the user sees the
        ' sheet.
        xlApp.Parent.ActiveWindow.Visible = True
        xlApp.DisplayAlerts = True
        xlApp.ScreenUpdating = True

        xlSheet.Cells.Columns.AutoFit()
        ' Only the .NET references are dropped; Excel stays open with the exported data.
        xlApp = Nothing
        xlSheet = Nothing

    End Sub

    ''' <summary>
    ''' Reads parts for product sI from a sheet named "Детали" in a user-chosen workbook. Data
    ''' starts at row 2 and stops at the first empty name in column A. Columns B to E hold quantity,
    ''' H, B and L. A name that matches an existing part of the product updates that part. Any other
    ''' name inserts a new part. The workbook is closed and Excel quit afterwards.
    ''' </summary>
    Sub LoadPartFromExcel(sI As UShort)

        Dim LoadFDlg As New OpenFileDialog
        Dim sFLoad As String
        Dim LoadApp As New Excel.Application
        Dim LoadWb As Excel.Workbook
        Dim LoadSheet As Excel.Worksheet
        Dim lnFstRow As Integer = 0
        Dim i As Integer = 0
        Dim dtTemp As New DataTable
        Dim nID As String
        Dim sName As String
        Dim sQnt As UShort
        Dim sH As UShort
        Dim sB As UShort
        Dim sL As UShort
        Dim flNF As Boolean

        LoadFDlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        LoadFDlg.Filter = "Файлы Excel (*.xls; *.xlsx; *.xlsm) |*.xls; *.xlsx; *.xlsm"
        LoadFDlg.RestoreDirectory = True

        If LoadFDlg.ShowDialog() = DialogResult.OK Then
            sFLoad = LoadFDlg.FileName
            Try
                ' If the file cannot be opened, this hidden Excel instance is quit before the
                ' message, so it does not linger.
                LoadWb = LoadApp.Workbooks.Open(sFLoad)
            Catch exp As Exception
                LoadApp.Quit()
                MsgBox("Не удалось открыть Excel!" & Chr(10) & exp.Message, MsgBoxStyle.Critical)
                Exit Sub
            End Try

            ' The sheet is looked up by its exact name, so the workbook must contain a sheet
            ' called "Детали".
            LoadSheet = LoadWb.Sheets("Детали")
            LoadApp.DisplayAlerts = False
            LoadApp.ScreenUpdating = False

            ' dtTemp holds the product's existing parts and grows as new parts are inserted during
            ' this import.
            If Not QueryDT("SELECT [ID_Part],[_Name] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & CStr(sI), dtTemp, False) Then Exit Sub

            lnFstRow = 2
            Do Until LoadSheet.Cells(lnFstRow, 1).text = ""
                For i = 0 To dtTemp.Rows.Count - 1
                    flNF = False
                    ' Under Option Compare Text this name comparison ignores case, so "Panel" in
                    ' the sheet matches "PANEL" in the database.
                    If dtTemp.Rows(i).Item("_Name") = LoadSheet.Cells(lnFstRow, 1).Text Then
                        nID = dtTemp.Rows(i).Item("ID_Part").ToString
                        ' Cell values convert implicitly to UShort. An empty cell yields 0, and a
                        ' fractional value is rounded to even.
                        sQnt = LoadSheet.Cells(lnFstRow, 2).Value
                        sH = LoadSheet.Cells(lnFstRow, 3).Value
                        sB = LoadSheet.Cells(lnFstRow, 4).Value
                        sL = LoadSheet.Cells(lnFstRow, 5).Value
                        ' A match updates quantity and the three dimensions but keeps the stored
                        ' name. flNF set to True after a successful update means the row is
                        ' handled.
                        If Not QueryEdit("UPDATE Part SET [_Qnt]=" & CStr(sQnt) & ", [_H]=" & CStr(sH) & ", [_B]=" & CStr(sB) & ", [_L]=" & CStr(sL) & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & CStr(sI) & " AND [ID_Part]=" & nID, True) Then Exit For
                        flNF = True
                        Exit For
                    End If
                Next
                If Not flNF Then
                    ' NewID receives dtTemp, so it sees the parts inserted earlier in this same
                    ' import.
                    nID = NewID(dtTemp, "ID_Part")
                    sName = LoadSheet.Cells(lnFstRow, 1).Value
                    sQnt = LoadSheet.Cells(lnFstRow, 2).Value
                    sH = LoadSheet.Cells(lnFstRow, 3).Value
                    sB = LoadSheet.Cells(lnFstRow, 4).Value
                    sL = LoadSheet.Cells(lnFstRow, 5).Value
                    ' The positional INSERT writes estimate, year, product, new ID, name with
                    ' single quotes doubled, three fixed values of 1, then quantity and the three
                    ' dimensions. A failed insert stops reading further rows, but the workbook is
                    ' still closed below.
                    If Not QueryEdit("INSERT INTO Part VALUES (" & sDf & "," & sYr & "," & CStr(sI) & "," & nID & ",'" & Replace(sName, "'", "''") & "',1,1,1," & CStr(sQnt) & "," & Str(sH) & "," & Str(sB) & "," & Str(sL) & ")", True) Then Exit Do
                    ' Adding the new part to dtTemp makes a repeated name later in the file update
                    ' this part instead of inserting it again.
                    dtTemp.Rows.Add(nID, sName)
                End If
                lnFstRow += 1
            Loop

            ' The source workbook is closed and Excel quit, since this instance existed only to
            ' read the file.
            LoadWb.Close()
            LoadApp.DisplayAlerts = True
            LoadApp.ScreenUpdating = True
            LoadApp.Quit()
            LoadApp = Nothing
            LoadSheet = Nothing
            LoadWb = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Replaces the whole Art table with the active sheet of a chosen workbook. Data starts at row
    ''' 1 with no header and stops at the first empty cell in column A. The eleven columns are ID,
    ''' type, name, unit, price, currency, price, two flags and two group IDs. Rows that fail
    ''' validation or insertion prompt the user to continue or abort.
    ''' </summary>
    Sub ImportArtExcelNew()

        Dim xlApp As New Excel.Application
        Dim xlWb As Excel.Workbook
        Dim xlSheet As Excel.Worksheet

        Dim xlColumnCtrl As String
        Dim xlColumnRd As String
        Dim xlColumnGroup As String = "0"
        Dim xlColumnUngrp As String = "0"

        Dim stID As String
        Dim stType As String
        Dim stName As String
        Dim stUnit As String
        Dim stPriceV As String
        Dim stCurr As String
        Dim stPrice As String

        Dim Form As Form
        ' Every MDI child of frmMain is closed first, even if the user then answers No to the
        ' prompt below.
        For Each Form In frmMain.MdiChildren
            Form.Close()
        Next

        ' Only an explicit No cancels; nothing has been opened or changed at that point.
        If MsgBox("Текущие данные таблицы материалов будут удалены?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim FileDlg As New OpenFileDialog

        FileDlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        FileDlg.Filter = "Файлы Excel (*.xls; *.xlsx) |*.xls; *.xlsx"
        FileDlg.RestoreDirectory = True

        If FileDlg.ShowDialog() = DialogResult.OK Then
            Dim sFn As String
            Dim i As Integer
            sFn = FileDlg.FileName
            Try
                xlWb = xlApp.Workbooks.Open(sFn)
            Catch exp As Exception
                xlApp.Quit()
                MsgBox("Не удалось открыть Excel!" & Chr(10) & exp.Message, MsgBoxStyle.Critical)
                Exit Sub
            End Try

            xlSheet = xlWb.ActiveSheet()
            xlSheet.Activate()
            xlApp.DisplayAlerts = False
            xlApp.ScreenUpdating = False

            ' All Art rows are deleted before the first sheet row is read. An import aborted
            ' partway therefore leaves only the rows inserted so far.
            If Not QueryEdit("DELETE FROM Art", False) Then
                xlWb.Close()
                xlApp.DisplayAlerts = True
                xlApp.ScreenUpdating = True
                xlApp.Quit()
                Exit Sub
            End If

            i = 1
            Do Until xlSheet.Cells(i, 1).text = ""
                stID = xlSheet.Cells(i, 1).Text
                stType = xlSheet.Cells(i, 2).Text
                stName = xlSheet.Cells(i, 3).Text
                stUnit = xlSheet.Cells(i, 4).Text
                ' Str formats the numeric cell value with "." as the decimal separator and a
                ' leading space that Trim removes. The result is spliced unquoted into the SQL as
                ' a number.
                stPriceV = Trim(Str(xlSheet.Cells(i, 5).Value))
                stCurr = Trim(xlSheet.Cells(i, 6).Value)
                stPrice = Trim(Str(xlSheet.Cells(i, 7).Value))
                xlColumnCtrl = xlSheet.Cells(i, 8).Text
                ' A flag is stored as "True" only when the cell shows "ИСТИНА", Excel's Russian
                ' display of TRUE, or "True". With Option Compare Text, "TRUE" also matches. Any
                ' other text, including "1", becomes "False".
                If xlColumnCtrl = "ИСТИНА" Or xlColumnCtrl = "True" Then xlColumnCtrl = "True" Else xlColumnCtrl = "False"
                xlColumnRd = xlSheet.Cells(i, 9).Text
                If xlColumnRd = "ИСТИНА" Or xlColumnRd = "True" Then xlColumnRd = "True" Else xlColumnRd = "False"

                xlColumnGroup = xlSheet.Cells(i, 10).Text
                ' An empty group cell means group 0.
                If xlColumnGroup = "" Then xlColumnGroup = "0"
                xlColumnUngrp = xlSheet.Cells(i, 11).Text
                If xlColumnUngrp = "" Then xlColumnUngrp = "0"

                ' AndAlso stops at the first failed check, so the INSERT runs only when both group
                ' values are whole numbers, because they are spliced into the SQL unquoted. For
                ' example, "12" passes, while "1.5" or "abc" skips the insert and goes straight to
                ' the prompt.
                If Not (IsWholeNumber(xlColumnGroup) AndAlso IsWholeNumber(xlColumnUngrp) AndAlso QueryEdit("INSERT INTO Art VALUES ('" & Replace(stID, "'", "''") & "', '" & Replace(stType, "'", "''") & "', '" & Replace(stName, "'", "''") & "', '" & Replace(stUnit, "'", "''") & "', " & stPriceV & ", '" & Replace(stCurr, "'", "''") & "', " & stPrice & ", '" & xlColumnCtrl & "', '" & xlColumnRd & "', " & xlColumnGroup & ", " & xlColumnUngrp & ")", False)) Then
                    If MsgBox("Ошибка в строке " & stName & Chr(10) & "Продолжить операцию?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        ' On abort, CN is closed and the workbook and Excel are shut before
                        ' leaving. Rows inserted earlier stay in the table.
                        CN.Close()
                        xlWb.Close()
                        xlApp.DisplayAlerts = True
                        xlApp.ScreenUpdating = True
                        xlApp.Quit()
                        Exit Sub
                    End If
                End If
                i += 1
            Loop

            ' Normal end: CN is closed and the source workbook and its Excel instance are shut
            ' down before the completion message.
            CN.Close()
            xlWb.Close()
            xlApp.DisplayAlerts = True
            xlApp.ScreenUpdating = True
            xlApp.Quit()

            xlApp = Nothing
            xlSheet = Nothing
            xlWb = Nothing
            MsgBox("Готово!", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Accepts text that parses as a Long under the invariant culture with the Integer style.
    ''' Surrounding whitespace and a leading sign are allowed. For example, "-3" and " 7 " pass,
    ''' while "1,000", "2.0" and "" fail.
    ''' </summary>
    Private Function IsWholeNumber(s As String) As Boolean
        Dim n As Long
        Return Long.TryParse(s, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, n)
    End Function

    ''' <summary>
    ''' Appends Art rows from the active sheet of a chosen workbook without deleting existing ones
    ''' or closing open forms. Only the first seven columns are read, from row 1 until column A is
    ''' empty. Both flags are always stored as "False" and both group IDs as 0.
    ''' </summary>
    Sub ImportArtExcelAdd()

        Dim xlApp As New Excel.Application
        Dim xlWb As Excel.Workbook
        Dim xlSheet As Excel.Worksheet

        Dim xlColumnCtrl As String
        Dim xlColumnRd As String
        Dim xlColumnGroup As String = "0"
        Dim xlColumnUngrp As String = "0"

        Dim stID As String
        Dim stType As String
        Dim stName As String
        Dim stUnit As String
        Dim stPriceV As String
        Dim stCurr As String
        Dim stPrice As String

        Dim FileDlg As New OpenFileDialog

        FileDlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        FileDlg.Filter = "Файлы Excel (*.xls; *.xlsx) |*.xls; *.xlsx"
        FileDlg.RestoreDirectory = True

        If FileDlg.ShowDialog() = DialogResult.OK Then
            Dim sFn As String
            Dim i As Integer
            sFn = FileDlg.FileName
            Try
                xlWb = xlApp.Workbooks.Open(sFn)
            Catch exp As Exception
                xlApp.Quit()
                MsgBox("Не удалось открыть Excel!" & Chr(10) & exp.Message, MsgBoxStyle.Critical)
                Exit Sub
            End Try

            xlSheet = xlWb.ActiveSheet()
            xlSheet.Activate()
            xlApp.DisplayAlerts = False
            xlApp.ScreenUpdating = False

            i = 1
            Do Until xlSheet.Cells(i, 1).text = ""
                stID = xlSheet.Cells(i, 1).Text
                stType = xlSheet.Cells(i, 2).Text
                stName = xlSheet.Cells(i, 3).Text
                stUnit = xlSheet.Cells(i, 4).Text
                stPriceV = Trim(Str(xlSheet.Cells(i, 5).Value))
                stCurr = Trim(xlSheet.Cells(i, 6).Value)
                stPrice = Trim(Str(xlSheet.Cells(i, 7).Value))
                ' Fixed defaults replace columns 8 to 11. The group values are literal digits, so
                ' no whole-number check is needed before the INSERT.
                xlColumnCtrl = "False"
                xlColumnRd = "False"
                xlColumnGroup = "0"
                xlColumnUngrp = "0"
                ' Each failed insert asks whether to continue. No closes CN, the workbook and
                ' Excel, and keeps the rows already added.
                If Not QueryEdit("INSERT INTO Art VALUES ('" & Replace(stID, "'", "''") & "', '" & Replace(stType, "'", "''") & "', '" & Replace(stName, "'", "''") & "', '" & Replace(stUnit, "'", "''") & "', " & stPriceV & ", '" & Replace(stCurr, "'", "''") & "', " & stPrice & ", '" & xlColumnCtrl & "', '" & xlColumnRd & "', " & xlColumnGroup & ", " & xlColumnUngrp & ")", False) Then
                    If MsgBox("Ошибка в строке " & stName & Chr(10) & "Продолжить операцию?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        CN.Close()
                        xlWb.Close()
                        xlApp.DisplayAlerts = True
                        xlApp.ScreenUpdating = True
                        xlApp.Quit()
                        Exit Sub
                    End If
                End If
                i += 1
            Loop

            CN.Close()
            xlWb.Close()
            xlApp.DisplayAlerts = True
            xlApp.ScreenUpdating = True
            xlApp.Quit()

            xlApp = Nothing
            xlSheet = Nothing
            xlWb = Nothing
            MsgBox("Готово!", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Updates existing Art rows from the active sheet of a chosen workbook, matching on the ID in
    ''' column A. The file uses the same eleven-column layout as ImportArtExcelNew and is read from
    ''' row 1 until column A is empty. Open MDI children are closed first, without a confirmation
    ''' prompt.
    ''' </summary>
    Sub ImportArtExcelRepl()

        Dim xlApp As New Excel.Application
        Dim xlWb As Excel.Workbook
        Dim xlSheet As Excel.Worksheet

        Dim xlColumnCtrl As String
        Dim xlColumnRd As String
        Dim xlColumnGroup As String = "0"
        Dim xlColumnUngrp As String = "0"

        Dim stID As String
        Dim stType As String
        Dim stName As String
        Dim stUnit As String
        Dim stPriceV As String
        Dim stCurr As String
        Dim stPrice As String

        Dim Form As Form
        For Each Form In frmMain.MdiChildren
            Form.Close()
        Next

        Dim FileDlg As New OpenFileDialog

        FileDlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        FileDlg.Filter = "Файлы Excel (*.xls; *.xlsx) |*.xls; *.xlsx"
        FileDlg.RestoreDirectory = True

        If FileDlg.ShowDialog() = DialogResult.OK Then
            Dim sFn As String
            Dim i As Integer
            sFn = FileDlg.FileName
            Try
                xlWb = xlApp.Workbooks.Open(sFn)
            Catch exp As Exception
                xlApp.Quit()
                MsgBox("Не удалось открыть Excel!" & Chr(10) & exp.Message, MsgBoxStyle.Critical)
                Exit Sub
            End Try

            xlSheet = xlWb.ActiveSheet()
            xlSheet.Activate()
            xlApp.DisplayAlerts = False
            xlApp.ScreenUpdating = False

            i = 1
            Do Until xlSheet.Cells(i, 1).text = ""
                stID = xlSheet.Cells(i, 1).Text
                stType = xlSheet.Cells(i, 2).Text
                stName = xlSheet.Cells(i, 3).Text
                stUnit = xlSheet.Cells(i, 4).Text
                stPriceV = Trim(Str(xlSheet.Cells(i, 5).Value))
                stCurr = Trim(xlSheet.Cells(i, 6).Value)
                stPrice = Trim(Str(xlSheet.Cells(i, 7).Value))
                xlColumnCtrl = xlSheet.Cells(i, 8).Text
                ' Same flag normalisation as in ImportArtExcelNew: "ИСТИНА" or "True",
                ' case-insensitive, becomes "True" and anything else "False".
                If xlColumnCtrl = "ИСТИНА" Or xlColumnCtrl = "True" Then xlColumnCtrl = "True" Else xlColumnCtrl = "False"
                xlColumnRd = xlSheet.Cells(i, 9).Text
                If xlColumnRd = "ИСТИНА" Or xlColumnRd = "True" Then xlColumnRd = "True" Else xlColumnRd = "False"

                xlColumnGroup = xlSheet.Cells(i, 10).Text
                If xlColumnGroup = "" Then xlColumnGroup = "0"
                xlColumnUngrp = xlSheet.Cells(i, 11).Text
                If xlColumnUngrp = "" Then xlColumnUngrp = "0"

                ' The UPDATE rewrites every column except the ID, and the ID is matched as a
                ' quoted string. As with the insert import, both group values must parse as whole
                ' numbers before the query is built.
                If Not (IsWholeNumber(xlColumnGroup) AndAlso IsWholeNumber(xlColumnUngrp) AndAlso QueryEdit("UPDATE Art SET [_Tip]='" & Replace(stType, "'", "''") & "', [_Name]='" & Replace(stName, "'", "''") & "', [_Unit]='" & Replace(stUnit, "'", "''") & "', [_PriceV]=" & stPriceV & ", [_Valut]='" & Replace(stCurr, "'", "''") & "', [_Price]=" & stPrice & ", [_Ctrl]='" & xlColumnCtrl & "', [_Round]='" & xlColumnRd & "', [ID_Grp]=" & xlColumnGroup & ", [ID_Ungrp]=" & xlColumnUngrp & " WHERE [ID_Art]='" & Replace(stID, "'", "''") & "'", False)) Then
                    If MsgBox("Ошибка в строке " & stName & Chr(10) & "Продолжить операцию?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        CN.Close()
                        xlWb.Close()
                        xlApp.DisplayAlerts = True
                        xlApp.ScreenUpdating = True
                        xlApp.Quit()
                        Exit Sub
                    End If
                End If
                i += 1
            Loop

            ' Normal end: CN is closed, the workbook and Excel are shut, and completion is
            ' reported.
            CN.Close()
            xlWb.Close()
            xlApp.DisplayAlerts = True
            xlApp.ScreenUpdating = True
            xlApp.Quit()

            xlApp = Nothing
            xlSheet = Nothing
            xlWb = Nothing
            MsgBox("Готово!", MsgBoxStyle.Information)
        End If

    End Sub

    Sub LoadKey()

    End Sub

End Module
