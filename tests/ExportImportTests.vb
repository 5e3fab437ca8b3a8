Imports System.IO

''' <summary>Jobs 18, 20 and 21: exports of the current view and imports of a data file.</summary>
Public Class ExportImportTests

    Private Shared Sub Data()
        ' Three trips, two of them on car abc 123 with IDs 1 and 3.
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100),
              Trip("xyz 789", "2024/07/03", "2024/07/04", 500, 600),
              Trip("abc 123", "2024/07/05", "2024/07/06", 1100, 1300))
        ' Newest first and only abc 123, so the view holds IDs 3 and 1 in that order.
        SetView("ID DESC", "Car = 'abc 123'")
    End Sub


    Private Shared Function NewFile(ext As String) As String
        ' A new file name for each export, so no file is left over from an earlier run.
        Return Path.Combine(Work, Guid.NewGuid().ToString("N") & ext)
    End Function

    <Fact>
    Public Sub CsvHoldsTheCurrentViewWithStringsQuoted()
        Data()
        ' Embedded quotes check that the CSV doubles them inside a quoted string.
        Row(3)("Client") = "acme ""north"""
        Dim csv As String = NewFile(".csv")
        FromMain("MenuFileExportCSV", FileAnswer(csv))
        Dim lines() As String = File.ReadAllLines(csv)
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("""ID"",""Locked"",""Marker"",""Purchase"",""Car"",""DateStart""", lines(0))
        ' Row 3 is first because of the descending sort; its Traveled is 1300 - 1100 = 200.
        Assert.StartsWith("3,False,False,False,""abc 123"",""2024/07/05"",""2024/07/06"",1100,1300,200,""joe"",""acme """"north"""""",", lines(1))
        Assert.StartsWith("1,", lines(2))
        ' A folder that does not exist makes the export fail with the system's message, answered
        ' OK.
        FromMain("MenuFileExportCSV", FileAnswer(Path.Combine(Work, "missing", "x.csv")), "OK")
        Assert.Contains("Could not find a part of the path", Said())
    End Sub

    <Fact>
    Public Sub XmlHoldsTheCurrentViewAndTheSchemaDescribesTheData()
        Data()
        Dim xml As String = NewFile(".xml")
        Dim schema As String = NewFile(".xsd")
        FromMain("MenuToolsExportXML", FileAnswer(xml))
        FromMain("MenuToolsExportSchema", FileAnswer(schema))
        Dim saved As New DataSet()
        saved.ReadXml(xml)
        Assert.Equal(2, saved.Tables("T").Rows.Count)
        Assert.Equal("3", saved.Tables("T").Rows(0)("ID"))
        ' The saved Sys row carries the view's filter along with the data.
        Assert.Equal("Car = 'abc 123'", saved.Tables("Sys").Rows(0)("FilterString"))
        Dim described As New DataSet()
        described.ReadXmlSchema(schema)
        ' The schema describes all four tables, T with its 21 columns.
        Assert.Equal({"P", "Sys", "SoF", "T"}, described.Tables.Cast(Of DataTable).Select(Function(t) t.TableName).ToArray())
        Assert.Equal(21, described.Tables("T").Columns.Count)
        ' Exporting onto the program's own data file is refused, and two message boxes are
        ' answered OK.
        FromMain("MenuToolsExportXML", FileAnswer(CStr(G("gFileData")).Replace("\", "/")), "OK", "OK")
        Assert.Contains("is used by the system please choose another file", Said())
    End Sub

    <Fact>
    Public Sub ImportReplacesTheDataWithAnExportedFileOrABackup()
        Data()
        Dim xml As String = NewFile(".xml")
        FromMain("MenuToolsExportXML", FileAnswer(xml))
        ' Replaces the data with one other row, so the import must bring back both abc 123 rows.
        Fresh(Trip("mno 456", "2024/07/01", "2024/07/02", 10, 20))
        FromMain("MenuToolsImportXML", "Yes", FileAnswer(xml))
        Assert.Equal(2, DS().T.Rows.Count)
        Assert.Equal("abc 123", DS().T.Rows(0)("Car"))
        ' The filter stored in the imported file becomes the current view again.
        Assert.Equal("Car = 'abc 123'", View().RowFilter)
        ' The assertions below expect the backup X1.xml to hold the data from before the import:
        ' the single mno 456 row.
        Dim backup As String = Path.Combine(CStr(G("BackUpDir")), "X1.xml").Replace("\", "/")
        FromMain("MenuUpgrade", "Yes", "Yes", FileAnswer(backup))
        Assert.Equal(1, DS().T.Rows.Count)
        Assert.Equal("mno 456", DS().T.Rows(0)("Car"))
    End Sub
End Class
