' Options dialog that loads the stored financial-year choice (0 to 3) and the auto-note flag into
' the form. Closing the form by any route saves them back through SaveData. Each list button sets
' the shared kSelected code and opens the same frmProp dialog modally, then refreshes data. The
' clear button empties table T after two prompts and is enabled only while T has rows.
Option Compare Text

Public Class frmOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AllStart()
        screenUpdate()
        ' A FinYearOption outside 0 to 3 leaves every radio button unchecked, so SaveData then
        ' keeps the old value.
        Select Case FinYearOption
            Case 0
                FinYear0.Checked = True
            Case 1
                FinYear1.Checked = True
            Case 2
                FinYear2.Checked = True
            Case 3
                FinYear3.Checked = True
        End Select
        chNote.Checked = gbAutoNote
        Ms.Ready()

    End Sub
    Private Sub FinYearAssing()

        If FinYear0.Checked = True Then
            FinYearOption = 0
        End If
        If FinYear1.Checked = True Then
            FinYearOption = 1
        End If
        If FinYear2.Checked = True Then
            FinYearOption = 2
        End If
        If FinYear3.Checked = True Then
            FinYearOption = 3
        End If
        myDS.Sys.Rows(0)("FinYear") = FinYearOption
        myDS.Sys.AcceptChanges()

    End Sub
    Private Sub SaveData()

        ' The checks run in order, so the last checked button wins; with none checked,
        ' FinYearOption stays as it was.
        If FinYear0.Checked = True Then FinYearOption = 0
        If FinYear1.Checked = True Then FinYearOption = 1
        If FinYear2.Checked = True Then FinYearOption = 2
        If FinYear3.Checked = True Then FinYearOption = 3

        gbAutoNote = chNote.Checked

        NoteCreateAll(False)

        ' Row 0 of Sys must already exist. AcceptChanges marks the edit as unchanged so it is no
        ' longer pending, and then FinYearUpdate runs with the new value.
        myDS.Sys.Rows(0)("FinYear") = FinYearOption
        myDS.Sys.AcceptChanges()
        FinYearUpdate()

        Close()

    End Sub
    Private Sub frmOptions_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' SaveData ends with Close, which can raise this event again while the form closes; the second
        ' call returns at once.
        Static bClosing As Boolean
        If bClosing Then Return
        bClosing = True
        SaveData()
    End Sub

    ''' <summary>
    ''' Callers set kSelected first.
    ''' </summary>
    Private Sub StartImportForm()
        Dim x As frmProp

        ' kSelected, set by the button handler just before this call, tells the shared dialog
        ' which list to open. DataUpdate runs after the modal dialog returns, so data it changed
        ' is refreshed.
        Ms.Wait()
        x = New frmProp
        x.ShowDialog()
        x.Dispose()
        x = Nothing
        DataUpdate()

    End Sub
    Private Sub butReasons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butReasons.Click
        kSelected = kReason
        StartImportForm()
    End Sub

    Private Sub butTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butTypes.Click
        kSelected = kType
        StartImportForm()
    End Sub

    Private Sub butDrivers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDrivers.Click
        kSelected = kDriver
        StartImportForm()
    End Sub

    Private Sub butCars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCars.Click
        kSelected = kCar
        StartImportForm()
    End Sub

    Private Sub butClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClear.Click

        ' Each prompt exits when Ask returns True, so the rows are cleared only when both calls
        ' return something else.
        If MyCore.Ask("frmOptions.butClear", "Permanently delete ALL records?") = True Then Exit Sub
        If MyCore.Ask("frmOptions.butClear", "Did you created a back up file by using Tools Export XML File function?" & vbNewLine & vbNewLine & " Are you sure you want to permanently delete ALL records?") = True Then Exit Sub
        ' Only table T is cleared. screenUpdate then disables this button because T has no rows
        ' left.
        myDS.T.Clear()
        DataUpdate()
        screenUpdate()

    End Sub

    Private Sub screenUpdate()
        butClear.Enabled = myDS.T.Rows.Count > 0
    End Sub

    Private Sub butClients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClients.Click
        kSelected = kClient
        StartImportForm()
    End Sub

    Private Sub butPurchases_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPurchases.Click
        kSelected = kPurchase
        StartImportForm()
    End Sub

    Private Sub butFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFrom.Click
        kSelected = kFrom
        StartImportForm()
    End Sub

End Class
