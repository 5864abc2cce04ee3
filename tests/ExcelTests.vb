' ModuleExcel's jobs as the program starts them: the offer and the specification from the list
' and the editor, parts from a "Детали" sheet, and the export and the three imports of articles
' from frmMain's Файл menu. The Excel stand-in saves each shown workbook as BookN.xlsx in the
' current folder; the tests read it back with ClosedXML.
Imports ClosedXML.Excel

<Collection("forms")>
Public Class ExcelTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the Ini text so Dispose can write it back after a test has rewritten it; Nothing when
    ''' there was no file, and then nothing is restored.
    ''' </summary>
    Private ReadOnly KeepIni As String = If(IO.File.Exists(Ini), IO.File.ReadAllText(Ini), Nothing)
    Private ReadOnly KeepDir As String = Environment.CurrentDirectory
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own empty
    ''' folder under the temp path, and the books of one test never mix with another's.
    ''' </summary>
    Private ReadOnly Dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "almelia-xl-" & Guid.NewGuid().ToString("N"))).FullName
    Private Main As frmMain

    ' An estimate 1/26: "Шкаф" ×2 by parts (Корпус, Дверь ×2, a component, a visible and a hidden
    ' parameter) and "Стол"; limits −10 % and +500 р; VAT 20 % shown; company data and a logo.
    Private Const Estimate As String =
        "UPDATE Company SET _Value='Иванов И.И.' WHERE ID=1; UPDATE Company SET _Value='+7 495 123' WHERE ID=3;" &
        "UPDATE Company SET _Value='almelia.ru' WHERE ID=4; UPDATE Company SET _Value='{logo}' WHERE ID=12;" &
        "INSERT INTO Customer VALUES (1,26,'2026-03-05',0,0,'Д-15','Кухня','ул. Ленина 1','ООО Ромашка','','','','Admin',1,1,1,20,1,1,1,1);" &
        "INSERT INTO Prod VALUES (1,26,1,'Шкаф',1,1,1,2,1); INSERT INTO Prod VALUES (1,26,2,'Стол',1,1,1,1,0);" &
        "INSERT INTO Part VALUES (1,26,1,1,'Корпус',1,1,1,1,2000,600,400); INSERT INTO Part VALUES (1,26,1,2,'Дверь',1,1,1,2,1900,300,18);" &
        "INSERT INTO DefList VALUES (1,26,1,1,'','M1',1,'m','ЛДСП','м2',2,500,1,1,1,1,2);" &
        "INSERT INTO DefList VALUES (1,26,1,2,'','W1',1,'w','Сборка','шт',1,300,1,1,1,2,2);" &
        "INSERT INTO DefList VALUES (1,26,1,0,'','C1',1,'c','Петля','шт',4,50,1,1,1,1,2);" &
        "INSERT INTO DefList VALUES (1,26,2,0,'','M1',2,'m','ЛДСП','м2',1,500,1,1,1,1,1);" &
        "INSERT INTO DefList VALUES (1,26,2,0,'','E1',1,'e','Доставка','шт',1,1000,1,1,1,1,1);" &
        "INSERT INTO Param VALUES (1,'Цвет',1); INSERT INTO Param VALUES (2,'Скрытый',0); INSERT INTO ParamVal VALUES (1,1,'Белый');" &
        "INSERT INTO ProdPrm VALUES (1,26,1,1,1); INSERT INTO ProdPrm VALUES (1,26,1,2,0);" &
        "INSERT INTO DefLim VALUES (1,26,1,'Скидка',-10,'%'); INSERT INTO DefLim VALUES (1,26,2,'Монтаж',500,'р');"

    Private Const Arts As String =
        "INSERT INTO Art VALUES ('W1','w','Сборка','шт',300,'р',300,0,1,0,0); INSERT INTO Art VALUES ('M1','m','ЛДСП','м2',5,'$',500,1,0,0,0);"

    ''' <summary>The main window on a new base holding the given rows.</summary>
    Private Sub Start(sql As String)
        ' The workbooks are saved as BookN.xlsx in the current folder, so pointing it at Dir is
        ' what lets Book read them back.
        Environment.CurrentDirectory = Dir
        Dim logo = IO.Path.Combine(Dir, "logo.png")
        ' A 40×20 PNG in Dir; its path replaces {logo} in the script, so the offer has a real
        ' picture to place.
        Using b As New Drawing.Bitmap(40, 20) : b.Save(logo, Drawing.Imaging.ImageFormat.Png) : End Using
        Main = MainOn()
        Dim base = BaseName
        IO.File.WriteAllText(base & ".sql", sql.Replace("{logo}", logo))
        ' Loads the rows with the sqlite3 command line through ".read" on the script. WaitForExit
        ' matters: without it a form could read the base before the rows are there.
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("sqlite3", base & " "".read " & base & ".sql""") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    Private Function OpenList() As frmListSmet
        Main.m2Smeta_List.PerformClick()
        ' Lets the list window open before it is looked for; Single fails if no list is open or
        ' more than one is.
        Application.DoEvents()
        Return Main.MdiChildren.OfType(Of frmListSmet)().Single()
    End Function

    Private Function OpenEditor() As frmProd
        OpenList().cntSmetaOpen.PerformClick()
        Application.DoEvents()
        Return Main.MdiChildren.OfType(Of frmProd)().Single()
    End Function

    ''' <summary>
    ''' Reads sheet 1 of the n-th saved book, for example Book(1) reads Book1.xlsx.
    ''' </summary>
    Private Function Book(n As Integer) As IXLWorksheet
        Return New XLWorkbook(IO.Path.Combine(Dir, "Book" & n & ".xlsx")).Worksheet(1)
    End Function

    ''' <summary>
    ''' Each rows(r) becomes sheet row r+1 and its items fill columns from A, so rows(0)(2) lands in
    ''' C1. A Nothing item leaves its cell empty, which gives rows of uneven length.
    ''' </summary>
    Private Function Workbook(name As String, sheet As String, ParamArray rows()() As Object) As String
        Dim file = IO.Path.Combine(Dir, name)
        Using wb As New XLWorkbook()
            Dim ws = wb.Worksheets.Add(sheet)
            For r = 0 To rows.Length - 1
                For c = 0 To rows(r).Length - 1
                    If rows(r)(c) IsNot Nothing Then ws.Cell(r + 1, c + 1).Value = XLCellValue.FromObject(rows(r)(c))
                Next
            Next
            wb.SaveAs(file)
        End Using
        Return file
    End Function

    ''' <summary>
    ''' Closes the child windows before the main one, then the connection, and moves the current
    ''' folder back before deleting Dir recursively, since the folder is still current until then.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Main IsNot Nothing Then
            For Each f In Main.MdiChildren : f.Close() : Next
            Main.Close()
        End If
        CN.Close()
        Environment.CurrentDirectory = KeepDir
        IO.Directory.Delete(Dir, True)
        If KeepIni IsNot Nothing Then IO.File.WriteAllText(Ini, KeepIni)
    End Sub

    <Fact>
    Public Sub OfferFromTheListHoldsCustomerCompanyProductsLimitsVatAndTotal()
        Start(Estimate)
        Using dlg As New Dialogs()
            OpenList().cntmKPInExcel.PerformClick()
            ' The click shows exactly one message box with this text, yet the book is still
            ' written and checked below.
            Assert.Equal({"Value must be a Com object." & vbLf & "Parameter name: o"}, dlg.Messages)
        End Using
        Dim ws = Book(1)
        Assert.Single(ws.Pictures)
        Assert.Equal({"ООО Ромашка", "ул. Ленина 1", "Иванов И.И.", "+7 495 123", "almelia.ru"}, {"C1", "C2", "C3", "C4", "C5"}.Select(Function(a) ws.Cell(a).GetString()))
        Assert.Equal("к договору Д-15", ws.Cell("A8").GetString())
        Assert.Equal({" 1.Шкаф", "Цвет: Белый", "Корпус", "1000", "Дверь", "2", "600", "Петля", "4", "200", "1800", "2 шт", "3600", " 2.Стол", "1500", "1500"},
                     {"A10", "B11", "B13", "E13", "B14", "C14", "E14", "B17", "C17", "E17", "C19", "C20", "C21", "A23", "C25", "C27"}.Select(Function(a) ws.Cell(a).GetString()))
        ' Traced from the expected cells: Шкаф is 1000 + 600 + 200 = 1800, and ×2 that is 3600.
        ' Стол adds 1500, so the estimate is 5100. The −10 % limit takes 510 and the +500 р limit
        ' adds 500, giving 5090. VAT at 20 % is 1018, and the total is 6108.
        Assert.Equal({"Итого по смете:", "5100", "Скидка:", "0.1", "510", "Монтаж:", "500", "НДС:", "0.2", "1018", "Итого:", "6108"},
                     {"B29", "D29", "B30", "C30", "D30", "B31", "D31", "B32", "C32", "D32", "C34", "D34"}.Select(Function(a) ws.Cell(a).Value.ToString(Globalization.CultureInfo.InvariantCulture)))
    End Sub

    <Fact>
    Public Sub OfferWithoutVatEndsWithTheLimitedSum()
        ' _VidItog=0 turns off the VAT section of the offer.
        Start(Estimate & "UPDATE Customer SET _VidItog=0;")
        Using dlg As New Dialogs()
            ' KPInExcel is called directly, not from the list, so the estimate 1/26 it works on is
            ' set by hand first.
            ModuleExcel.sDf = "1" : ModuleExcel.sYr = "26"
            KPInExcel()
        End Using
        Dim ws = Book(1)
        Assert.Empty(ws.Search("НДС:"))
        ' With no VAT rows the final line moves up to row 33 and holds the limited sum 5100 − 510
        ' + 500 = 5090.
        Assert.Equal({"Итого:", "5090"}, {"C33", "D33"}.Select(Function(a) ws.Cell(a).GetString()))
    End Sub

    <Fact>
    Public Sub SpecificationFromTheEditorSumsEachKindOfLine()
        Start(Estimate)
        Using dlg As New Dialogs()
            OpenEditor().m2Print_Spec.PerformClick()
        End Using
        Dim ws = Book(1)
        Assert.Equal("Заказчик: ООО Ромашка", ws.Cell("B1").GetString().Trim())
        ' From the expected cells: ЛДСП 5 × 500 = 2500 and Петля 8 × 50 = 400 make 2900 of
        ' materials and components. Сборка adds 1200 and Доставка 1000, so the whole is 5100, the
        ' same as the offer's estimate.
        Assert.Equal({"ЛДСП", "5", "м2", "500", "2500", "Петля", "8", "400", "2900", "Сборка", "4", "1200", "Доставка", "1000", "Итого по смете:", "5100"},
                     {"B7", "C7", "D7", "E7", "F7", "B8", "C8", "F8", "E9", "B12", "C12", "F12", "B16", "F16", "B19", "E19"}.Select(Function(a) ws.Cell(a).GetString()))
    End Sub

    <Fact>
    Public Sub PartsLoadFromTheDetaliSheetIntoTheSelectedProduct()
        Start(Estimate)
        Dim file = Workbook("parts.xlsx", "Детали", {"Деталь", "Кол-во", "H", "B", "L"}, {"Корпус", 3, 2100, 650, 450}, {"Полка", 4, 20, 600, 400}, {"Ящик", 2, 150, 500, 450})
        Dim ed = OpenEditor()
        ' Selects Шкаф's node; the parts are loaded into whichever product is selected.
        ed.tvProduct.SelectedNode = ed.tvProduct.Nodes("Main").Nodes("1- 0")
        ' The dialog helper answers the file dialog with the workbook's path.
        Using dlg As New Dialogs(file)
            ed.m2Prod_LoadPart.PerformClick()
            Assert.Empty(dlg.Messages)
        End Using
        Dim t = Rows("SELECT ID_Part, _Name, _Qnt, _H, _B, _L FROM Part WHERE ID_Prod=1 ORDER BY ID_Part")
        ' Корпус, found by name, takes the sheet's quantity and sizes. Дверь is not on the sheet
        ' and stays as it was. Полка and Ящик are added as parts 3 and 4.
        Assert.Equal({"1 Корпус 3 2100 650 450", "2 Дверь 2 1900 300 18", "3 Полка 4 20 600 400", "4 Ящик 2 150 500 450"},
                     t.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub ExportWritesEveryArticleInColumnOrder()
        Start(Arts)
        Main.m2File_ExportArtExcel.PerformClick()
        Dim ws = Book(1)
        ' Rows come out ordered by article, so M1 comes first although W1 was inserted first. The
        ' eleven columns are in table order, and the flags are written as True and False.
        Assert.Equal({"M1 m ЛДСП м2 5 $ 500 True False 0 0", "W1 w Сборка шт 300 р 300 False True 0 0"},
                     {1, 2}.Select(Function(r) String.Join(" ", Enumerable.Range(1, 11).Select(Function(c) ws.Cell(r, c).GetString()))))
        ' No header row and nothing after the last article.
        Assert.True(ws.Cell(3, 1).IsEmpty())
    End Sub

    <Fact>
    Public Sub ImportReplacingAllReadsFlagsAndGoesOnPastABadRow()
        Start(Arts)
        ' The first row has only nine columns. The second has "x" in column ten and is the bad
        ' one. The third has all eleven.
        Dim file = Workbook("new.xlsx", "Лист1", {"A1", "m", "Брус", "м", 10.5, "р", 10.5, True, False}, {"A2", "w", "Плохая", "м", 1, "р", 1, False, False, "x"}, {"A3", "e", "Доставка", "шт", 1000, "р", 1000, False, True, 0, 0})
        ' Answers: yes to clearing the table, the file's path, and yes to going on after the
        ' error.
        Using dlg As New Dialogs("Yes", file, "Yes")
            Main.m3File_ImpArtNew.PerformClick()
            Assert.Equal({"Текущие данные таблицы материалов будут удалены?", "Ошибка в строке Плохая" & vbLf & "Продолжить операцию?", "Готово!"}, dlg.Messages)
        End Using
        ' The old M1 and W1 are gone and A2 is skipped, while the rows around it are kept with
        ' their flags.
        Assert.Equal({"A1 m Брус 10.5 True False", "A3 e Доставка 1000 False True"},
                     Rows("SELECT ID_Art, _Tip, _Name, _Price, _Ctrl, _Round FROM Art ORDER BY ID_Art").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))))
    End Sub

    <Fact>
    Public Sub ImportAddingRowsStopsWhenToldNotToGoOn()
        Start(Arts)
        ' W1 already exists, so the second row fails; "No" then stops the import before N2.
        Dim file = Workbook("add.xlsx", "Лист1", {"N1", "c", "Ручка", "шт", 20, "р", 20, True, True}, {"W1", "w", "Дубль", "шт", 1, "р", 1}, {"N2", "c", "Замок", "шт", 30, "р", 30})
        Using dlg As New Dialogs(file, "OK", "No")
            Main.m3File_ImportMatAdd.PerformClick()
            Assert.Equal("Ошибка в строке Дубль" & vbLf & "Продолжить операцию?", dlg.Messages.Last())
        End Using
        ' N1 is added with both flags False although its row says True, which is how this import
        ' stores them. The existing W1 is still there, and N2 never came in.
        Assert.Equal({"M1", "N1 False False", "W1"},
                     Rows("SELECT ID_Art, _Ctrl, _Round FROM Art ORDER BY ID_Art").Rows.Cast(Of DataRow).Select(Function(r) If(CStr(r(0)) = "N1", String.Join(" ", r.ItemArray), CStr(r(0)))))
    End Sub

    <Fact>
    Public Sub ImportUpdatingByArticleTakesBackTheExportedRows()
        Start(Arts)
        Main.m2File_ExportArtExcel.PerformClick()
        ' Spoils every article's name, price and flags so the import has to bring them all back
        ' from Book1.
        QueryEdit("UPDATE Art SET _Name='x', _Price=1, _Ctrl=0, _Round=0", True)
        Using dlg As New Dialogs(IO.Path.Combine(Dir, "Book1.xlsx"))
            Main.m3File_ImportMatRepl.PerformClick()
            Assert.Equal({"Готово!"}, dlg.Messages)
        End Using
        Assert.Equal({"M1 ЛДСП 500 True False", "W1 Сборка 300 False True"},
                     Rows("SELECT ID_Art, _Name, _Price, _Ctrl, _Round FROM Art ORDER BY ID_Art").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
    End Sub

End Class
