' Lets the user maintain the list of values for one field, chosen through kSelected when the form
' is built. The values are rows of myDS.P: column 0 holds the field code and column 1 holds the
' value, and a filtered, sorted view shows them in Listnow. Values can be typed, or imported line
' by line from a text file into ComboImport, and are then accepted as new rows. A selected value
' can be replaced, which also rewrites matching entries in the sFieldName column of myDS.T, and
' values that no row of myDS.T uses can be deleted. DataUpdate is called after each change, and
' Option Compare Text makes the = and <> string tests here case-insensitive.
Option Compare Text
Option Explicit On
Option Strict On

Public Class frmProp

    ''' <summary>
    ''' Both fields are read once, when the instance is created. sFieldName is the base of the
    ''' window title and the column name looked up in myDS.T rows.
    ''' </summary>
    Dim sFieldName As String = kText(kSelected)
    ''' <summary>
    ''' sFieldCode is stored in column 0 of new myDS.P rows and is the first part of the two-part
    ''' key passed to Rows.Find.
    ''' </summary>
    Dim sFieldCode As String = kValue(kSelected)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' This view is bound to Listnow, so rows added to or deleted from myDS.P show up in the list
    ''' without rebinding.
    ''' </summary>
    Dim dvNowStored As System.Data.DataView
    
    Private Sub frmProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AllStart()
        ' Under Option Compare Text, "purchased" or "FROM" also match these special titles. Any
        ' other name is simply pluralised, so "Colour" becomes "Colours".
        If sFieldName = "Purchased" Then
            Me.Text = "Purchases"
        ElseIf sFieldName = "From" Then
            Me.Text = "From Suppliers"
        Else
            Me.Text = sFieldName & "s"
        End If

        ' Deleting unused values needs rows in myDS.T to check against, so the button stays off
        ' while that table is empty.
        ButDelete.Enabled = myDS.T.Rows.Count > 0
        dvNowStored = New System.Data.DataView(myDS.P)
        ' The view sorts on the column at index 1, the same column that new rows fill with the
        ' value text.
        dvNowStored.Sort = myDS.P.Columns.Item(1).ColumnName
        ' Only rows whose Type equals the current field code are shown, and deleted rows drop out
        ' because only current rows pass the state filter.
        dvNowStored.RowFilter = "Type = '" & kValue(kSelected) & "'"
        dvNowStored.RowStateFilter = DataViewRowState.CurrentRows Or DataViewRowState.ModifiedCurrent
        Listnow.DataSource = dvNowStored
        Listnow.DisplayMember = "Data"
        ' Any leftover import list is discarded before the screen is shown.
        ComboImport.Items.Clear()
        showScreen()
        formResize()
        Ms.Ready()
    End Sub

    Private Sub frmProp_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        formResize()
    End Sub
    ' ----------------------------------------------------------------------------------------------
    Private Sub formResize()
        'listnow
        Try
            ' The controls are stacked top to bottom: Listnow, then lblImport, then ComboImport.
            ' Listnow gets whatever height is left after reserving room for those and for txtLog.
            Listnow.Width = Me.DisplayRectangle.Width
            Listnow.Height = Me.DisplayRectangle.Height - Listnow.Top - lblImport.Height - ComboImport.Height - txtLog.Height
            lblImport.Top = Listnow.Top + Listnow.Height
            ComboImport.Top = lblImport.Top + lblImport.Height
            ComboImport.Width = Me.DisplayRectangle.Width
            
        Catch
        End Try
    End Sub
    ' ----------------------------------------------------------------------------------------------

    Private Sub butImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImport.Click
        ' open a text file
        ' read each line and pass it to ComboImport

        Dim sr As System.IO.StreamReader = Nothing
        Dim s As String = "" ' filename
        Dim Buffer As String = ""
        Dim ofd As New OpenFileDialog()
        ofd.InitialDirectory = Environment.CurrentDirectory
        ofd.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.DefaultExt = "txt"
        ofd.Title = "Specify file for import"
        ofd.RestoreDirectory = True
        If ofd.ShowDialog = DialogResult.OK Then

            s = ofd.FileName.Trim()
            If s = "" Then
                Exit Sub
            End If

            ' check user not selecting protected files
            If ProtectedFiles(s) Then
                Exit Sub
            End If

            ' import
            Try

                Ms.Wait()
                ComboImport.Items.Clear()
                txtLog.Text = "Reading file " & s
                sr = System.IO.File.OpenText(s)
                ' The first line is read before the loop, so that the loop's test on Buffer has a
                ' value to start from.
                Buffer = sr.ReadLine()

                If Not (Buffer Is Nothing) AndAlso Not Buffer = "" Then
                    Try
                        Buffer = CleanText(Buffer)
                        ' Lines that are empty after CleanText, or that equal gcNA in any case,
                        ' are skipped. Duplicates are not filtered here.
                        If (Buffer <> "") AndAlso (gcNA <> Buffer.ToLower) Then
                            ComboImport.Items.Add(Buffer)
                        End If
                    Catch ex As Exception
                        LogAdd(ex.Message)
                    End Try
                End If

                ' The loop ends when ReadLine returns Nothing at end of file. A failure on one
                ' line is logged and reading carries on with the next line.
                Do Until Buffer Is Nothing
                    Buffer = sr.ReadLine()
                    If Not (Buffer Is Nothing) AndAlso Not Buffer = "" Then
                        Try
                            Buffer = CleanText(Buffer)
                            If (Buffer <> "") AndAlso (gcNA <> Buffer.ToLower) Then
                                ComboImport.Items.Add(Buffer)
                            End If
                        Catch ex As Exception
                            LogAdd(ex.Message)
                        End Try
                    End If
                Loop
            Catch ex As Exception
                LogAdd(ex.Message)
            End Try

            ' If OpenText threw, sr is still Nothing, so Close raises an error that is swallowed
            ' here. Ms.Ready is therefore repeated below so that it runs either way.
            Try
                LogAdd(ComboImport.Items.Count.ToString & " items read")
                sr.Close()
                Ms.Ready()
            Catch ex As Exception
            End Try
            Ms.Ready()

        End If
    End Sub

    Private Sub butAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAccept.Click
        ' adds all to mydS.P (just datarows) and updates listnow

        ' is there anything to add?
        ComboImport.Text = CleanText(ComboImport.Text)
        ' Accepting needs either typed text or at least one imported item.
        If ComboImport.Items.Count = 0 And ComboImport.Text = "" Then
            Notify("frmProp.butAccept", "There is nothing to add")
            Exit Sub
        End If

        Ms.Wait()
        Dim drX As DataRow
        Dim Index As Integer
        Dim Num As Integer
        Num = Listnow.Items.Count
        If ComboImport.Text <> "" Then
            ' If the typed text equals gcNA in any case, a notice is shown and the whole accept
            ' stops, imported items included.
            If (gcNA <> ComboImport.Text.ToLower) Then
                ' Typed text that is already in the import list is not added here, because the
                ' loop below adds every import item anyway.
                If ComboImport.FindStringExact(ComboImport.Text) < 0 Then
                    ' add it
                    Try
                        drX = myDS.P.NewRow
                        drX.Item(0) = kValue(kSelected)
                        drX.Item(1) = ComboImport.Text
                        myDS.P.Rows.Add(drX)
                    Catch ex As Exception
                        LogAdd(ex.Message)
                    End Try
                End If
            Else
                Notify("frmProp.butAccept", "Invalid phrase")
                Exit Sub
            End If
        End If
        ' Each import item becomes a row keyed by the field code. If a row is refused, for example
        ' as a duplicate of an existing key, the error is logged and the remaining items are still
        ' added.
        For Index = 0 To ComboImport.Items.Count - 1
            Try
                drX = myDS.P.NewRow
                drX.Item(0) = kValue(kSelected)
                drX.Item(1) = ComboImport.Items(Index)
                myDS.P.Rows.Add(drX)
            Catch ex As Exception
                LogAdd(ex.Message)
            End Try
        Next
        ' The count comes from how much the bound list grew. If 3 items were tried on a list of 10
        ' and one was refused, the list holds 12 and the log says "2 items added".
        LogAdd((Listnow.Items.Count - Num).ToString & " items added")
        ComboImport.Items.Clear()
        ComboImport.Text = ""
        DataUpdate()
        showScreen()
        Ms.Ready()
    End Sub
    ''' <summary>
    ''' Log lines are appended to txtLog, separated by CrLf, and the first line is written without a
    ''' leading break.
    ''' </summary>
    Private Sub LogAdd(ByVal s As String)
        If txtLog.Text = "" Then
            txtLog.Text = s
        Else
            txtLog.Text &= ControlChars.CrLf & s
        End If
    End Sub

    Private Sub frmProp_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        dvNowStored = Nothing
    End Sub

    Private Sub ButDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButDelete.Click
        Dim Index As Integer
        Dim drX As DataRow
        Dim sTest As String

        ' are there things to delete
        ' loop through all log entries
        ' correct this list:
        ' loop through cFieldName of listnow
        '   if it does not exist, KILL IIT

        ' alphabetise and display number deleted

        ' prepare for a shock
        Dim Fields() As String
        Try

            If myDS.T.Rows.Count = 0 Or Listnow.Items.Count = 0 Then
                Notify("frmProp.ButDelete", "There are no items to check for deletions")
                Exit Sub
            End If

            ' A True result from Ask means the user declined.
            If Ask("frmProp.butDelete", _
                "Delete " & sFieldName & " items not used") Then Exit Sub ' declines this
            Ms.Wait()
            DataUpdate()

            '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
            ReDim Fields(myDS.T.Rows.Count - 1)
            ' The listed values are copied into an array first, because deleting rows below
            ' shrinks the bound view while it is being walked.
            Dim Listing(Listnow.Items.Count - 1) As String
            ' build test listing
            For Index = 0 To dvNowStored.Count - 1
                Listing(Index) = dvNowStored(Index).Item(1).ToString
            Next

            ' load up fields
            Index = 0
            For Each drTrans As DataRow In myDS.T.Rows
                ' Both sides are lowercased because Array.IndexOf does not follow Option Compare
                ' Text. A value used only as "ACME" therefore still counts as used by "Acme".
                Fields(Index) = drTrans.Item(sFieldName).ToString.ToLower
                Index += 1
            Next
            For Index = 0 To Listing.GetUpperBound(0)
                sTest = Listing(Index)
                ' For example, with Listing {"Acme","Bolt"} and Fields {"acme"}, only the Bolt row
                ' is found by its key (field code, value) and deleted.
                If Array.IndexOf(Fields, sTest.ToLower) < 0 Then
                    ' Delete me
                    ' precise
                    Dim sPK(1) As String
                    sPK(0) = sFieldCode
                    sPK(1) = sTest
                    drX = myDS.P.Rows.Find(sPK)
                    drX.Delete()
                    DataUpdate()
                End If
            Next
            Fields = Nothing
            showScreen()
            Ms.Ready()
        Catch Ex As Exception
            NotifyError("frmProp.butDelete", Ex.Message)
        End Try
    End Sub
    ' ----------------------------------------------------------------------------------------------
#Region "buttons"

    '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
    Private Sub butDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDone.Click
        ' DataUpdate is called before the form closes.
        DataUpdate()
        Close()
    End Sub
    ' ----------------------------------------------------------------------------------------------
    Private Sub butReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butReplace.Click
        Dim sTest As String
        If Listnow.SelectedIndex < 0 Then
            Notify("frmProp.butReplace", "Please select an item")
            Exit Sub
        End If
        Dim OldValue As String = Listnow.Text
        ' Cancelling the InputBox returns an empty string, which the next test treats as no
        ' change.
        Dim sReplace As String = CleanText(InputBox(sFieldName & " is " & OldValue & ControlChars.CrLf & "Please specify replacement value", "", OldValue))
        ' Because of Option Compare Text, a change only in letter case counts as equal to OldValue
        ' and nothing is done.
        If (sReplace = "") Or (sReplace = OldValue) Then
            Exit Sub
        End If
        If gcNA = sReplace.ToLower Then
            Notify("frmProp.butReplace", "Invalid phrase")
            Exit Sub
        End If
        Try
            Ms.Wait()
            ' need to update existing entries
            Dim drX As DataRow

            Dim sPK(1) As String
            sPK(0) = sFieldCode
            sPK(1) = OldValue
            ' The old value's row is deleted first. The replacement row is then added only if its
            ' key is not present already, so replacing with an existing value merges the two
            ' entries.
            drX = myDS.P.Rows.Find(sPK)
            drX.Delete()
            DataUpdate()

            sPK(0) = sFieldCode
            sPK(1) = sReplace
            drX = myDS.P.Rows.Find(sPK)
            If drX Is Nothing Then ' it is new
                drX = myDS.P.NewRow
                drX.Item(0) = sFieldCode
                drX.Item(1) = sReplace
                myDS.P.Rows.Add(drX)
                DataUpdate()
            End If

            ' With no rows in myDS.T there are no entries to rewrite, so the screen is refreshed
            ' and the method ends.
            If myDS.T.Rows.Count = 0 Then
                showScreen()
                Ms.Ready()
                Exit Sub
            End If

            ' if this is now sitting in mydstrans, whip it!!
            ' insure there are transactions

            For Each drTrans As DataRow In myDS.T.Rows
                sTest = drTrans.Item(sFieldName).ToString
                ' This comparison is case-insensitive, so entries holding "acme" are also
                ' rewritten when "Acme" is replaced.
                If sTest = OldValue Then
                    drTrans.Item(sFieldName) = sReplace
                    DataUpdate()
                End If
            Next
            showScreen()
            Ms.Ready()
        Catch ex As Exception
            NotifyError("ReplaceAttribute", ex.Message & ControlChars.CrLf & "Internal error - replacement not done")
        End Try


    End Sub
#End Region
    Private Sub ComboImport_KeyPress(ByVal sender As Object, _
                           ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                           Handles ComboImport.KeyPress
        ' Keys for which InvalidCharacter returns True are marked handled, so they never reach the
        ' combo text.
        e.Handled = InvalidCharacter(e.KeyChar)
    End Sub
    Private Sub Listnow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Listnow.SelectedIndexChanged
        showScreen()
    End Sub

    Private Sub showScreen()
        ' Replace is available unless the selected text equals gcNA, in any case.
        butReplace.Enabled = gcNA <> Listnow.Text.ToLower
    End Sub

End Class
