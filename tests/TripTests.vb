''' <summary>Jobs 2 to 4: adding trips and markers and editing rows from the main window.</summary>
Public Class TripTests

    ''' <summary>
    ''' Seeds two abc 123 trips reading 1000 to 1100 and 1100 to 1300, plus one xyz 789 trip; the
    ''' third trip's extra True makes Edit(3) open it as locked.
    ''' </summary>
    Private Shared Sub Data()
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100),
              Trip("xyz 789", "2024/07/03", "2024/07/04", 500, 650),
              Trip("abc 123", "2024/07/05", "2024/07/06", 1100, 1300, True))
    End Sub

    ''' <summary>
    ''' Both pickers are set directly, which lets the checks test put the end date before the start.
    ''' </summary>
    Private Shared Sub SetDates(f As Form, d0 As Date, d1 As Date)
        CType(Ctl(f, "DateStart"), DateTimePicker).Value = d0
        CType(Ctl(f, "DateEnd"), DateTimePicker).Value = d1
    End Sub

    ''' <summary>Selects a row of the main window's list by its ID and double-clicks it.</summary>
    Private Shared Sub Edit(id As Integer, ParamArray answers() As Object)
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 ' The handler gets the row chosen by SelectId as its sender, standing in for a
                 ' real double-click on that row.
                 Run(main, "lvTrips_DoubleClick", SelectId(main, id), EventArgs.Empty)
                 main.Dispose()
             End Sub, answers)
    End Sub

    <Fact>
    Public Sub ANewTripStartsFromTheLastTripAndIsSavedWithItsFigures()
        Data()
        Dim defaults As String = ""
        FromMain("butAdd", New Action(Of Form)(Sub(f)
                                                   ' This is read before anything is filled, so it
                                                   ' captures the form's defaults: the car and closing
                                                   ' reading of the last seeded trip, abc 123 at 1300.
                                                   defaults = CType(Ctl(f, "Car"), Control).Text & " " & CType(Ctl(f, "OdoStart"), Control).Text
                                                   SetDates(f, New Date(2024, 9, 30), New Date(2024, 10, 1))
                                                   Fill(f, "OdoEnd", "1412.5", "Client", "New Co")
                                                   Press(f, "butOk")
                                               End Sub))
        Assert.Equal("abc 123 1300", defaults)
        Dim r As DataRow = Row(4)
        ' The client is stored lower-cased; 2024/09/30 falls in quarter 2024-3, which maps to
        ' financial year 2024 under FinYearOption 0.
        Assert.Equal({"abc 123", "2024/09/30", "2024/10/01", "joe", "new co", "visit", "business", "2024-3", "2024", "ok"},
                     {r("Car"), r("DateStart"), r("DateEnd"), r("Driver"), r("Client"), r("Reason"), r("Type"), r("QRT"), r("FinYear"), r("Note")})
        ' Traveled is the difference of the readings: 1412.5 - 1300 = 112.5.
        Assert.Equal({1300.0, 1412.5, 112.5}, {r("OdoStart"), r("OdoEnd"), r("Traveled")})
        Assert.False(CBool(r("Marker")) Or CBool(r("Purchase")) Or CBool(r("Locked")))
        ' Saving a trip with a new client also adds that client to P under the key {"c", "new
        ' co"}.
        Assert.NotNull(DS().P.Rows.Find({"c", "new co"}))
        Assert.Equal(4, View().Count)
    End Sub

    <Fact>
    Public Sub TheTripChecksRefuseABadCarDateOdometerOrList()
        Data()
        FromMain("butAdd", New Action(Of Form)(Sub(f)
                                                   ' Each press below meets exactly one fault, and the
                                                   ' next Fill mends it, so the messages come out one
                                                   ' per press in the order asserted below.
                                                   Fill(f, "Car", "~na~")
                                                   Press(f, "butOk")
                                                   Fill(f, "Car", "abc 123")
                                                   SetDates(f, New Date(2024, 9, 30), New Date(2024, 9, 29))
                                                   Press(f, "butOk")
                                                   SetDates(f, New Date(2024, 9, 29), New Date(2024, 9, 30))
                                                   Fill(f, "OdoStart", "0")
                                                   Press(f, "butOk")
                                                   ' Equal start and end readings are refused as a
                                                   ' range, while 0 was refused as a reading on its
                                                   ' own.
                                                   Fill(f, "OdoStart", "1300", "OdoEnd", "1300")
                                                   Press(f, "butOk")
                                                   Fill(f, "OdoEnd", "1400", "Driver", "")
                                                   Press(f, "butOk")
                                                   ' The "~na~" placeholder that a marker stores is
                                                   ' refused here, both as a car and as a type.
                                                   Fill(f, "Driver", "joe", "Type", "~NA~")
                                                   Press(f, "butOk")
                                                   f.Close()
                                               End Sub), "OK", "OK", "OK", "OK", "OK", "OK")
        Assert.Equal("New Trip | Invalid Car | Invalid date range | Invalid odometer | Invalid odometer range | Invalid Driver | Invalid Type", Said())
        Assert.Equal(3, DS().T.Rows.Count)
    End Sub

    <Fact>
    Public Sub QuarterAndFinancialYearFollowTheChosenYear()
        Assert.Equal({"2024-1", "2024-2", "2024-3", "2024-4"}, {M("Qrt", "2024/03/31"), M("Qrt", "2024/04/01"), M("Qrt", "2024/09/30"), M("Qrt", "2024/10/01")})
        Dim years As New List(Of String)
        For opt As Integer = 0 To 3
            ' The same four quarters are mapped under each option: option 0 puts Q1 and Q2 in
            ' 2023, option 1 puts only Q4 in 2024, option 2 puts all four in 2024, and option 3
            ' puts only Q1 in 2023.
            SetG("FinYearOption", opt)
            For Each q As String In {"2024-1", "2024-2", "2024-3", "2024-4"}
                years.Add(CStr(M("FinYear", q)))
            Next
        Next
        ' This puts the option back to 0, which the other tests' expected financial year of 2024
        ' for quarter 2024-3 relies on.
        SetG("FinYearOption", 0)
        Assert.Equal({"2023", "2023", "2024", "2024",
                      "2023", "2023", "2023", "2024",
                      "2024", "2024", "2024", "2024",
                      "2023", "2024", "2024", "2024"}, years)
    End Sub

    <Fact>
    Public Sub AMarkerKeepsOneReadingAndFillsTheListsWithNa()
        Data()
        FromMain("butAdd", New Action(Of Form)(Sub(f)
                                                   ' Only OdoStart is filled for a marker; the end
                                                   ' reading, end date and the four lists are filled in
                                                   ' by the form, as the asserts show.
                                                   Press(f, "butMarked")
                                                   Fill(f, "OdoStart", "1300")
                                                   Press(f, "butOk")
                                               End Sub), "Yes")
        Dim r As DataRow = Row(4)
        Assert.True(CBool(r("Marker")))
        ' With one reading, OdoEnd copies 1300 and Traveled is 1300 - 1300 = 0.
        Assert.Equal({1300.0, 1300.0, 0.0}, {r("OdoStart"), r("OdoEnd"), r("Traveled")})
        Assert.Equal(r("DateStart"), r("DateEnd"))
        Assert.Equal({"~na~", "~na~", "~na~", "~na~"}, {r("Driver"), r("Client"), r("Reason"), r("Type")})
    End Sub

    <Fact>
    Public Sub AnEditSavesInPlaceWarnsOfAConflictAndALockedRowCannotBeSaved()
        Data()
        ' It starts True, so the final assert fails if the locked form's action never runs.
        Dim lockedOk As Boolean = True
        Edit(1, New Action(Of Form)(Sub(f)
                                        ' This puts trip 1's readings inside the 1100 to 1300 of
                                        ' trip 3, the same car's later trip; Traveled becomes 1250
                                        ' - 1200 = 50.
                                        Fill(f, "Reason", "repair", "OdoStart", "1200", "OdoEnd", "1250")
                                        Press(f, "butOk")
                                    End Sub), "OK")
        Assert.Contains("Warning record [1] conflicts with another", Said())
        ' The count staying at 3 shows the edit replaced row 1 instead of adding a trip.
        Assert.Equal(3, DS().T.Rows.Count)
        Assert.Equal({"repair", 1250.0, 50.0}, {Row(1)("Reason"), Row(1)("OdoEnd"), Row(1)("Traveled")})
        Assert.Equal("(o s,e)(o e,e)(d s,s)(d s,e)(d e,e)", Row(1)("Note"))
        Edit(3, New Action(Of Form)(Sub(f)
                                        ' The button state and title must be read before Close,
                                        ' while the locked form is still open.
                                        lockedOk = CType(Ctl(f, "butOk"), Button).Enabled
                                        Assert.Equal("Trip [3] - Is Locked", f.Text)
                                        f.Close()
                                    End Sub))
        Assert.False(lockedOk)
    End Sub

    <Fact>
    Public Sub LastTripCopiesTheHighestReadingOfTheCar()
        Data()
        FromMain("butAdd", New Action(Of Form)(Sub(f)
                                                   Fill(f, "Car", "xyz 789")
                                                   ' xyz 789 has only one seeded trip, which ends at
                                                   ' 650, so that reading becomes the new start.
                                                   Press(f, "butLastTrip")
                                                   Assert.Equal("650", CType(Ctl(f, "OdoStart"), Control).Text)
                                                   Fill(f, "OdoEnd", "700")
                                                   Press(f, "butOk")
                                               End Sub), "Yes")
        Assert.Equal({"xyz 789", 650.0, 700.0}, {Row(4)("Car"), Row(4)("OdoStart"), Row(4)("OdoEnd")})
    End Sub
End Class
