Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: one working folder for the program's files, its module members by name, a UI thread
''' for each test and the answers to the dialogs that a test raises.
''' </summary>
Public Module App
    Public ReadOnly Work As String = MakeWork()
    Public ReadOnly Program As Assembly = GetType(DefData).Assembly
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Private ReadOnly Handled As New HashSet(Of Form)
    Private Unexpected As String = ""
    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Private Function MakeWork() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "clp-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        ' The program names its files after the folder it starts in.
        Environment.CurrentDirectory = d
        Return d
    End Function

    Private Function ModuleOf(name As String) As Type
        For Each t As String In {"CarLogBookPro.Module1", "CarLogBookPro.ModuleOffice"}
            Dim ty As Type = Program.GetType(t)
            If ty.GetMember(name, Any).Length > 0 Then Return ty
        Next
        Throw New MissingMemberException(name)
    End Function

    ''' <summary>A field of the program's modules.</summary>
    Public Function G(name As String) As Object
        Return ModuleOf(name).GetField(name, Any).GetValue(Nothing)
    End Function

    Public Sub SetG(name As String, value As Object)
        ModuleOf(name).GetField(name, Any).SetValue(Nothing, value)
    End Sub

    ''' <summary>Calls a method of the program's modules with all its arguments.</summary>
    Public Function M(name As String, ParamArray args() As Object) As Object
        Return ModuleOf(name).GetMethod(name, Any).Invoke(Nothing, args)
    End Function

    Public Function DS() As DefData
        Return CType(G("myDS"), DefData)
    End Function

    Public Function View() As DataView
        Return CType(G("vT"), DataView)
    End Function

    ''' <summary>A control or other member of a form by its name.</summary>
    Public Function Ctl(f As Object, name As String) As Object
        Dim p As PropertyInfo = f.GetType().GetProperty(name, Any)
        If p IsNot Nothing Then Return p.GetValue(f)
        Return f.GetType().GetField(name, Any).GetValue(f)
    End Function

    ''' <summary>Calls a private method of a form, such as an event handler.</summary>
    Public Function Run(f As Object, name As String, ParamArray args() As Object) As Object
        Return f.GetType().GetMethod(name, Any).Invoke(f, args)
    End Function

    ''' <summary>Clicks a menu item or a button of a form by its name.</summary>
    Public Sub Press(f As Object, name As String)
        Dim c As Object = Ctl(f, name)
        ' Lets the form take back its input after a dialog closed, as a user waits for it to.
        Application.DoEvents()
        If TypeOf c Is MenuItem Then CType(c, MenuItem).PerformClick() Else CType(c, Button).PerformClick()
    End Sub

    ''' <summary>Clicks the button of a dialog that shows the given text.</summary>
    Public Sub Click(f As Form, text As String)
        For Each c As Control In All(f)
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then
                CType(c, Button).PerformClick()
                Return
            End If
        Next
        Unexpected &= "no button " & text & " on " & f.Text & "; "
        Dismiss(f)
    End Sub

    ''' <summary>Ends a dialog that had no fitting answer with its last button (Cancel or No).</summary>
    Private Sub Dismiss(f As Form)
        Dim last As Button = f.Controls.OfType(Of Button)().LastOrDefault(Function(b) b.Visible AndAlso b.Text <> "Help")
        If last Is Nothing Then f.Close() Else last.PerformClick()
    End Sub

    Public Function All(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each x As Control In c.Controls
            l.Add(x)
            l.AddRange(All(x))
        Next
        Return l
    End Function

    ''' <summary>
    ''' Starts from an empty data file holding the given rows, loaded as the program loads it.
    ''' </summary>
    Public Sub Fresh(ParamArray rows()() As Object)
        Dim d As DefData = DS()
        SetG("sFin", Nothing)
        SetG("NowRow", Nothing)
        SetG("gbAutoNote", True)
        SetG("FinYearOption", 0)
        d.Ds.Clear()
        d.DefaultValues()
        For Each r As Object() In rows
            AddRow(r)
        Next
        M("NoteCreateAll", True)
        d.DataSaveToDisk()
        If CBool(G("AlreadyStarted")) Then d.DataLoad("", False) Else M("AllStart")
    End Sub

    ''' <summary>Stores a sort and filter in the data file and loads it again, as a saved view is started.</summary>
    Public Sub SetView(sort As String, filter As String)
        DS().Sys.Rows(0)("SortString") = sort
        DS().Sys.Rows(0)("FilterString") = filter
        DS().DataSaveToDisk()
        DS().DataLoad("", False)
    End Sub

    ''' <summary>Trip: car, date start, date end, odometer start, odometer end[, locked]; equal readings make a marker.</summary>
    Public Function Trip(car As String, d0 As String, d1 As String, o0 As Double, o1 As Double, Optional locked As Boolean = False) As Object()
        Return {False, locked, car, d0, d1, o0, o1, "joe", "acme", "visit", "business", "~na~", "~na~", 0.0, 0.0}
    End Function

    ''' <summary>Purchase: car, date, purchased, units, cost.</summary>
    Public Function Buy(car As String, d0 As String, what As String, units As Double, cost As Double) As Object()
        Return {True, False, car, d0, d0, 0.0, 0.0, "joe", "~na~", "~na~", "~na~", what, "shell", units, cost}
    End Function

    Public Function AddRow(v As Object()) As DataRow
        Dim r As DataRow = DS().T.NewRow()
        r("ID") = M("GetTripsID")
        r("Purchase") = v(0) : r("Marker") = v(0) OrElse CDbl(v(6)) = CDbl(v(5))
        r("Locked") = v(1) : r("Car") = v(2) : r("DateStart") = v(3) : r("DateEnd") = v(4)
        r("OdoStart") = v(5) : r("OdoEnd") = v(6) : r("Traveled") = CDbl(v(6)) - CDbl(v(5))
        r("Driver") = v(7) : r("Client") = v(8) : r("Reason") = v(9) : r("Type") = v(10)
        r("Purchased") = v(11) : r("From") = v(12) : r("Units") = v(13) : r("Cost") = v(14)
        r("QRT") = M("Qrt", v(3)) : r("FinYear") = M("FinYear", r("QRT")) : r("Note") = "?"
        DS().T.Rows.Add(r)
        DS().T.AcceptChanges()
        ' The pick lists hold the values of the saved rows, as the trip and purchase screens add them.
        For Each k As Integer In {2, 3, 4, 0, 1, 5, 6}
            M("TextPropertyAdd", r(CType(G("kText"), String())(k)).ToString, k)
        Next
        Return r
    End Function

    Public Function Row(id As Integer) As DataRow
        Return DS().T.Rows.Find(id)
    End Function

    ''' <summary>
    ''' Runs a test body on its own STA thread and answers the dialogs it raises, in turn: a String
    ''' clicks that button of a message box, an Action(Of Form) works a form. Fails when a dialog had
    ''' no answer or an answer was left over.
    ''' </summary>
    Public Sub OnUi(body As Action, ParamArray answerList() As Object)
        Answers.Clear() : Messages.Clear() : Handled.Clear() : Unexpected = ""
        For Each a As Object In answerList
            Answers.Enqueue(a)
        Next
        Dim err As Exception = Nothing
        Dim th As New Thread(Sub()
                                 Dim t As New System.Windows.Forms.Timer With {.Interval = 30}
                                 AddHandler t.Tick, AddressOf Tick
                                 t.Start()
                                 Try
                                     body()
                                 Catch ex As Exception
                                     err = ex
                                 End Try
                                 t.Stop()
                             End Sub)
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        th.Join()
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
        Assert.Equal("", Unexpected)
        Assert.Empty(Answers)
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim top As Form = Nothing
        For Each f As Form In New ArrayList(Application.OpenForms)
            If f.Visible AndAlso f.Modal AndAlso Not Handled.Contains(f) Then top = f
        Next
        If top Is Nothing Then Return
        Handled.Add(top)
        Dim field As FieldInfo = top.GetType().GetField("msgbox_text", Any)
        Dim text As String = If(field Is Nothing, top.Text, CStr(field.GetValue(top)))
        Messages.Add(text)
        If Answers.Count = 0 Then
            Unexpected &= "unanswered: " & text & "; "
            top.BeginInvoke(New Action(Sub() Dismiss(top)))
            Return
        End If
        Dim a As Object = Answers.Dequeue()
        ' Run after this tick returns, so that the dialogs the answer raises are answered in turn.
        top.BeginInvoke(New Action(Sub()
                                       Try
                                           If TypeOf a Is String Then Click(top, CStr(a)) Else CType(a, Action(Of Form))(top)
                                       Catch ex As Exception
                                           Unexpected &= text & ": " & ex.Message & "; "
                                           Dismiss(top)
                                       End Try
                                   End Sub))
    End Sub

    ''' <summary>The main window, loaded as the start-up form shows it.</summary>
    Public Function MainWindow() As Form
        Dim f As Form = CType(Activator.CreateInstance(Program.GetType("CarLogBookPro.frmMain")), Form)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Presses a button or menu item of the main window, answering the dialogs in turn.</summary>
    Public Sub FromMain(name As String, ParamArray answers() As Object)
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 Press(main, name)
                 main.Dispose()
             End Sub, answers)
    End Sub

    ''' <summary>Selects the row of the main window's list that has the given ID.</summary>
    Public Function SelectId(main As Form, id As Integer) As ListView
        Dim list As ListView = CType(Ctl(main, "lvTrips"), ListView)
        For Each it As ListViewItem In list.Items
            it.Selected = (it.Text = id.ToString)
        Next
        Return list
    End Function

    ''' <summary>The messages shown so far, joined.</summary>
    Public Function Said() As String
        Return String.Join(" | ", Messages)
    End Function

    ''' <summary>Answers a file dialog with a file's path.</summary>
    Public Function FileAnswer(file As String) As Action(Of Form)
        Return Sub(f)
                   For Each c As Control In All(f)
                       If c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then
                           c.Text = file
                           Exit For
                       End If
                   Next
                   Click(f, If(All(f).Any(Function(b) TypeOf b Is Button AndAlso b.Text = "Save"), "Save", "Open"))
               End Sub
    End Function

    ''' <summary>Answers an input box with a text.</summary>
    Public Function Typed(text As String) As Action(Of Form)
        Return Sub(f)
                   For Each c As Control In All(f)
                       If TypeOf c Is TextBox Then c.Text = text
                   Next
                   Click(f, "OK")
               End Sub
    End Function

    ''' <summary>Sets the text of controls of a form by name, in pairs of name and text.</summary>
    Public Sub Fill(f As Form, ParamArray pairs() As String)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            CType(Ctl(f, pairs(i)), Control).Text = pairs(i + 1)
        Next
    End Sub
End Module
