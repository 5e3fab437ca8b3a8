''' <summary>Job 5: purchases are refused in the shareware version; behind the licence check frmPurchase saves them.</summary>
Public Class PurchaseTests

    Private Shared Function NewPurchase() As Form
        ' The form type is looked up by its full name and built with its parameterless
        ' constructor. A name that is not found gives Nothing, which Activator.CreateInstance
        ' rejects, and a type that is not a Form fails the cast.
        Return CType(Activator.CreateInstance(Program.GetType("CarLogBookPro.frmPurchase")), Form)
    End Function

    <Fact>
    Public Sub TheSharewareVersionRefusesPurchases()
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100))
        FromMain("butPurchase", "OK")
        ' With one trip loaded, pressing butPurchase must produce the refusal text, and the row
        ' count staying at 1 shows that nothing was added.
        Assert.Contains("Purchases are not available", Said())
        Assert.Equal(1, DS().T.Rows.Count)
    End Sub

    <Fact>
    Public Sub ANewPurchaseIsSavedWithItsFieldsAndJoinsThePickLists()
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100))
        ' PurchaseEdit False opens the form for a new row. The edit test sets it True together
        ' with NowRow.
        SetG("PurchaseEdit", False)
        Dim result As DialogResult
        ' result is set inside the lambda that shows the dialog modally. The Action(Of Form) fills
        ' the fields and presses butOk.
        OnUi(Sub()
                 Dim f As Form = NewPurchase()
                 result = f.ShowDialog()
             End Sub, New Action(Of Form)(Sub(f)
                                              Fill(f, "Car", "abc 123", "Driver", "ann", "Purchased", "fuel", "From", "shell", "Units", "40", "Cost", "62.5")
                                              ' Only DateStart is set on the form, yet the saved
                                              ' row must carry the same date in DateEnd as well.
                                              CType(Ctl(f, "DateStart"), DateTimePicker).Value = New Date(2024, 5, 20)
                                              Press(f, "butOk")
                                          End Sub))
        Assert.Equal(DialogResult.OK, result)
        ' The new purchase is found through its Purchase flag. Indexing (0) throws if no such row
        ' exists.
        Dim r As DataRow = DS().T.Select("Purchase = True")(0)
        Assert.True(CBool(r("Marker")))
        ' Fields the purchase form does not fill must hold "~na~".
        Assert.Equal({"abc 123", "2024/05/20", "2024/05/20", "ann", "fuel", "shell", "~na~", "~na~", "~na~"},
                     {r("Car"), r("DateStart"), r("DateEnd"), r("Driver"), r("Purchased"), r("From"), r("Client"), r("Reason"), r("Type")})
        ' A purchase carries no distance, so OdoStart, OdoEnd and Traveled must be 0.
        Assert.Equal({40.0, 62.5, 0.0, 0.0, 0.0}, {r("Units"), r("Cost"), r("OdoStart"), r("OdoEnd"), r("Traveled")})
        ' For a purchase dated 20 May 2024, the derived quarter must be "2024-2" and the financial
        ' year "2023".
        Assert.Equal("2024-2", r("QRT"))
        Assert.Equal("2023", r("FinYear"))
        Assert.Equal("ok", r("Note"))
        ' Rows.Find with two values needs a two-column primary key on P. The new Purchased and
        ' From values must each appear under their own type code.
        Assert.NotNull(DS().P.Rows.Find({"p", "fuel"}))
        Assert.NotNull(DS().P.Rows.Find({"f", "shell"}))
    End Sub

    <Fact>
    Public Sub AnEditChangesThePurchaseInPlaceAndALockedOneCannotBeSaved()
        Fresh(Buy("abc 123", "2024/08/01", "fuel", 40, 60), Buy("abc 123", "2024/09/01", "oil", 1, 20))
        ' Row 1 is locked before any form opens, so only the second form sees a locked row.
        DS().T.Rows(1)("Locked") = True
        SetG("PurchaseEdit", True)
        Dim locked As Boolean
        OnUi(Sub()
                 ' NowRow is pointed at each row just before the form for it is created. The first
                 ' dialog is the one the Action edits, changing Cost to 75.
                 SetG("NowRow", DS().T.Rows(0))
                 NewPurchase().ShowDialog()
                 SetG("NowRow", DS().T.Rows(1))
                 Dim f As Form = NewPurchase()
                 ' Show, unlike ShowDialog, returns at once, so the state of the locked row's OK
                 ' button can be read before the form is disposed here.
                 f.Show()
                 locked = CType(Ctl(f, "butOk"), Button).Enabled
                 f.Dispose()
             End Sub, New Action(Of Form)(Sub(f)
                                              Fill(f, "Cost", "75")
                                              Press(f, "butOk")
                                          End Sub))
        ' The edit must replace values in place: there are still two rows, and row 0 has the new
        ' cost but keeps its Purchased value.
        Assert.Equal(2, DS().T.Rows.Count)
        Assert.Equal(75.0, DS().T.Rows(0)("Cost"))
        Assert.Equal("fuel", DS().T.Rows(0)("Purchased"))
        Assert.False(locked)
    End Sub

    <Fact>
    Public Sub AnEmptyCarOrNoUnitsIsRefusedAndNothingIsSaved()
        Fresh()
        SetG("PurchaseEdit", False)
        OnUi(Sub() NewPurchase().ShowDialog(),
             New Action(Of Form)(Sub(f)
                                     ' The first press has an empty Car and the second has Units
                                     ' 0. The two trailing "OK" answers match the two refusals
                                     ' expected.
                                     Fill(f, "Car", "", "Driver", "ann", "Purchased", "fuel", "From", "shell", "Units", "40", "Cost", "60")
                                     Press(f, "butOk")
                                     Fill(f, "Car", "abc 123", "Units", "0")
                                     Press(f, "butOk")
                                     f.Close()
                                 End Sub), "OK", "OK")
        ' The text from the first "Invalid" onward must list both refusals in order.
        Assert.Equal("Invalid Car | Invalid Units", Said().Substring(Said().IndexOf("Invalid")))
        Assert.Equal(0, DS().T.Rows.Count)
    End Sub
End Class
