' Stand-in for the spreadsheet program that Tools > Export > Excel starts with
' CreateObject("Excel.Application"); that program is a host that this machine cannot have. It keeps
' the members ExportToExcel calls, reached by late binding, and when the program makes it visible it
' writes each sheet that holds cells to "<sheet name>.txt" in the working folder, a row a line, the cells
' separated by tabs, so that a person sees the export.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class Application
    Public ReadOnly Property Workbooks As New Workbooks()
    Private mVisible As Boolean

    Public Property Visible As Boolean
        Get
            Return mVisible
        End Get
        Set(value As Boolean)
            mVisible = value
            If Not value Then Return
            For Each book As Workbook In Workbooks.Books
                For Each sheet As Worksheet In book.Sheets
                    If sheet.Values.Count > 0 Then sheet.Save(Path.Combine(Environment.CurrentDirectory, sheet.Name & ".txt"))
                Next
            Next
        End Set
    End Property
End Class

Public Class Workbooks
    Public ReadOnly Books As New List(Of Workbook)

    Public Function Add() As Workbook
        Dim book As New Workbook()
        Books.Add(book)
        Return book
    End Function
End Class

''' <summary>A new workbook has three sheets, as the program expects at least two.</summary>
Public Class Workbook
    Public ReadOnly Sheets As New List(Of Worksheet) From {New Worksheet("Sheet1"), New Worksheet("Sheet2"), New Worksheet("Sheet3")}

    Public ReadOnly Property Worksheets(index As Integer) As Worksheet
        Get
            Return Sheets(index - 1)
        End Get
    End Property
End Class

Public Class Worksheet
    Public Property Name As String
    Public Property EnableCalculation As Boolean = True
    Public ReadOnly Values As New Dictionary(Of Integer, Dictionary(Of Integer, Object))
    Public ReadOnly Property Cells As Range

    Public Sub New(sheetName As String)
        Name = sheetName
        Cells = New Range(Me)
    End Sub

    ''' <summary>The rows named as in "1:1".</summary>
    Public Function Rows(address As String) As Range
        Return New Range(Me)
    End Function

    Public Sub Save(file As String)
        Dim lastRow As Integer = 0
        Dim lastColumn As Integer = 0
        For Each r As KeyValuePair(Of Integer, Dictionary(Of Integer, Object)) In Values
            lastRow = Math.Max(lastRow, r.Key)
            For Each c As Integer In r.Value.Keys
                lastColumn = Math.Max(lastColumn, c)
            Next
        Next
        Using w As New StreamWriter(file, False)
            For r As Integer = 1 To lastRow
                Dim line As New List(Of String)
                For c As Integer = 1 To lastColumn
                    Dim v As Object = Nothing
                    If Values.ContainsKey(r) AndAlso Values(r).TryGetValue(c, v) AndAlso v IsNot Nothing Then line.Add(v.ToString()) Else line.Add("")
                Next
                w.WriteLine(String.Join(vbTab, line).TrimEnd(CChar(vbTab)))
            Next
        End Using
    End Sub
End Class

''' <summary>Cells of a sheet: indexed by row and column, with the formatting the program sets.</summary>
Public Class Range
    Private ReadOnly mSheet As Worksheet
    Public ReadOnly Property Font As New Font()
    Public Property VerticalAlignment As Integer

    Public Sub New(sheet As Worksheet)
        mSheet = sheet
    End Sub

    Default Public Property Item(row As Integer, column As Integer) As Object
        Get
            Dim v As Object = Nothing
            If mSheet.Values.ContainsKey(row) Then mSheet.Values(row).TryGetValue(column, v)
            Return v
        End Get
        Set(value As Object)
            If Not mSheet.Values.ContainsKey(row) Then mSheet.Values(row) = New Dictionary(Of Integer, Object)
            mSheet.Values(row)(column) = value
        End Set
    End Property

    Public ReadOnly Property EntireColumn As Range
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property EntireRow As Range
        Get
            Return Me
        End Get
    End Property

    Public Sub AutoFit()
    End Sub
End Class

Public Class Font
    Public Property Name As String
    Public Property Size As Double
    Public Property Bold As Boolean
End Class
