Imports System.Drawing.Printing

''' <summary>Jobs 14 to 17: the reports that DefPrint queues for the print page handlers of the forms.</summary>
Public Class PrintTests

    Private Shared Function Printer() As DefPrint
        ' The program's shared printer object; each report queues its lines in it.
        Return CType(G("gPrint"), DefPrint)
    End Function

    ''' <summary>The queued lines, bold ones marked with a leading "*".</summary>
    Private Shared Function Lines() As List(Of String)
        Dim l As New List(Of String)
        ' Drains the queue, so each report read afterwards starts from an empty one.
        Do While Printer().QueCount > 0
            Dim r As Object = Printer().QueGet()
            ' The queued items are read through late binding for their bold flag, indent and text.
            l.Add(If(CBool(r.BoldFont), "*", "") & r.Indent & r.Text)
        Loop
        Return l
    End Function

    Private Shared Sub Data()
        ' ID 1 is a marker (1000 to 1000), ID 2 runs 1000 to 1100, ID 3 starts at 1050, below the
        ' previous end of 1100, ID 4 is another car and ID 5 is a purchase of 40 units for 62.50.
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/01", 1000, 1000),
              Trip("abc 123", "2024/07/02", "2024/07/03", 1000, 1100),
              Trip("abc 123", "2024/08/05", "2024/08/06", 1050, 1300),
              Trip("xyz 789", "2024/09/01", "2024/09/02", 500, 650),
              Buy("abc 123", "2024/08/10", "fuel", 40, 62.5))
    End Sub

    <Fact>
    Public Sub OneRowListsEveryFieldAndTheLegendOfANoteNotOk()
        Data()
        ' Row 3 is the trip whose start of 1050 is below the previous end of 1100, so its note is
        ' not Ok.
        Printer().ReportOneRow(Row(3))
        Dim l As List(Of String) = Lines()
        Assert.Equal("Listing", G("mainHeading"))
        ' Field names are padded to a column of twelve characters before the value.
        Assert.Equal("ID          3", l(0))
        Assert.Contains("Car         abc 123", l)
        Assert.Contains("OdoStart    1,050.00", l)
        Assert.Contains("Locked      No", l)
        Assert.Contains("Note        (o s,e)", l)
        Assert.Contains("*Note legend", l)
        Assert.Contains("(o s,e) Odometer start is less than previous end value", l)
        ' The legend ends with the entry for a note that is Ok.
        Assert.Equal("ok      Ok", l.Last())
    End Sub

    <Fact>
    Public Sub ReportByCarSumsEachCarAndFinancialYear()
        Data()
        Printer().ReportByCar()
        Dim l As List(Of String) = Lines()
        Dim heading() As String = CStr(G("subHeading")).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal({"Car", "FinYear", "DateStart", "DateEnd", "OdoStart", "OdoEnd", "Distance", "BTravel", "B%", "Cost", "Not", "Ok"}, heading)
        Dim abc() As String = l(0).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        ' abc 123 splits into two words; distance 1300 - 1000 = 300, business travel 0 + 100 + 250
        ' = 350, so B% is 350 / 300 = 116.67%, cost is the purchase's 62.50 and one note is not
        ' Ok.
        Assert.Equal({"abc", "123", "2024", "2024/07/01", "2024/08/06", "1,000.00", "1,300.00", "300.00", "350.00", "116.67%", "62.50", "1"}, abc)
        Dim xyz() As String = l(1).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        ' From the eighth word on: xyz 789 travelled 650 - 500 = 150, all business, with no cost
        ' and no notes that are not Ok.
        Assert.Equal({"150.00", "150.00", "100.00%", "0.00", "0"}, xyz.Skip(7).ToArray())
        Assert.Contains("*Notes", l)
    End Sub

    <Fact>
    Public Sub TheViewListsTheTickedFieldsOfASavedSelectionInOrderWithTotals()
        Data()
        OnUi(Sub() CType(Activator.CreateInstance(Program.GetType("CarLogBookPro.frmPrintView")), Form).ShowDialog(),
             New Action(Of Form)(Sub(f)
                                     ' Unticks every field, then ticks item 4 (Car) and item 17
                                     ' (Cost), and moves Cost up 13 places from 17 to 4, so Car
                                     ' follows at 5.
                                     Press(f, "butDeselect")
                                     Dim list As ListView = CType(Ctl(f, "ListView1"), ListView)
                                     list.Items(4).Checked = True
                                     list.Items(17).Checked = True
                                     list.Items(17).Selected = True
                                     For i As Integer = 1 To 13
                                         Press(f, "butUp")
                                     Next
                                     ' The four answers go in turn to the dialogs raised by saving
                                     ' under the name "mine", setting it as default and loading it
                                     ' from the stored list.
                                     Press(f, "butSave")
                                     Press(f, "butDefault")
                                     Run(f, "listStored_DoubleClick", Nothing, EventArgs.Empty)
                                     f.Close()
                                 End Sub), "Yes", Typed("mine"), "Yes", "Yes")
        ' Each field is saved as name, position and a ticked flag, so only Cost and Car carry 1.
        Assert.StartsWith("mine;ID;0;0;Locked;1;0;Marker;2;0;Purchase;3;0;Cost;4;1;Car;5;1", DS().Sys.Rows(0)("PrintSelSaved").ToString)
        Printer().ReportView()
        Dim l As List(Of String) = Lines()
        Assert.Equal({"Cost", "Car"}, CStr(G("subHeading")).Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        Assert.Equal({"0.00", "abc", "123"}, l(0).Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        Assert.Equal({"62.50", "abc", "123"}, l(4).Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        Assert.Contains("*Warning: 1 notes not Ok in the view", l)
        ' Traveled over all rows: 0 + 100 + 250 + 150 = 500.
        Assert.Contains("*Total traveled                      500.00", l)
        Assert.Contains("*Total cost                           62.50", l)
        Assert.Contains("Cars                                     2", l)
    End Sub

    ''' <summary>The number of pages a print of the document gives.</summary>
    Private Shared Function Pages(doc As PrintDocument) As Integer
        ' The preview controller renders the pages in memory, so they can be counted without a
        ' printer.
        Dim preview As New PreviewPrintController()
        doc.PrintController = preview
        doc.Print()
        Return preview.GetPreviewPageInfo().Length
    End Function

    <Fact>
    Public Sub AViewPrintsTheSamePagesAgainAlsoWhenItsLastLineFillsThePage()
        Data()
        SetG("gPrintFirstTime", True)
        Dim counts As New List(Of String)
        OnUi(Sub() CType(Activator.CreateInstance(Program.GetType("CarLogBookPro.frmPrintView")), Form).ShowDialog(),
             New Action(Of Form)(Sub(f)
                                     ' Queues the view's lines before the document is printed.
                                     Run(f, "ViewPrintLoad")
                                     Dim doc As PrintDocument = CType(Ctl(f, "myListing"), PrintDocument)
                                     ' Page heights a few units apart, so that one of them ends just on the last line.
                                     For h As Integer = 400 To 800 Step 4
                                         ' 101 heights from 400 to 800, each printed twice, so a
                                         ' count that changes on the second print shows up as an
                                         ' uneven pair.
                                         doc.DefaultPageSettings.PaperSize = New PaperSize("test", 600, h)
                                         counts.Add(Pages(doc) & "," & Pages(doc))
                                     Next
                                     f.Close()
                                 End Sub))
        ' At 400 units high the view needs two pages, at 800 one.
        Assert.Equal("2,2", counts.First())
        Assert.Equal("1,1", counts.Last())
        Assert.All(counts, Sub(c) Assert.True(c = "1,1" OrElse c = "2,2", c))
    End Sub

    <Fact>
    Public Sub ASecondPreviewFromTheMainWindowHoldsItsPage()
        Data()
        Dim pages As New List(Of Integer)
        Dim preview As Action(Of Form) = Sub(f)
                                             Dim control As PrintPreviewControl = All(f).OfType(Of PrintPreviewControl)().First()
                                             control.Refresh()
                                             ' page_infos is a non-public field of the preview
                                             ' control holding the pages it shows.
                                             pages.Add(CType(Ctl(control, "page_infos"), Array).Length)
                                             f.Close()
                                         End Sub
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 ' Prints trip 1 and then trip 4, each answered with OK and then its preview.
                 SelectId(main, 1)
                 Press(main, "butPrintOne")
                 SelectId(main, 4)
                 Press(main, "butPrintOne")
                 main.Dispose()
             End Sub, "OK", preview, "OK", preview)
        Assert.Equal({1, 1}, pages)
    End Sub

    <Fact>
    Public Sub TheBlankFormHasRowsForTripsAndPurchases()
        Data()
        ' A report is queued first, so the blank form is checked to replace its headings and
        ' lines.
        Printer().ReportByCar()
        Printer().BlankForm()
        Assert.Equal("Blank Form", G("mainHeading"))
        Assert.Equal("", G("subHeading"))
        Dim l As List(Of String) = Lines()
        Assert.Equal("*Car:_____________________________________ Page ___ Of ___", l(0))
        Assert.Equal("*Trips/markers", l(1))
        Assert.StartsWith("*DateStart   DateEnd     Business  OdoStart", l(2))
        Assert.StartsWith("__/__/__    __/__/__    Y/N       ___________ ", l(4))
        Assert.Contains("*Purchases", l)
        ' The whole blank form is 46 lines.
        Assert.Equal(46, l.Count)
    End Sub
End Class
