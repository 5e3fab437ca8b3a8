Option Compare Text
Option Explicit On
Option Strict On

''' <summary>
''' Edits one purchase row of myDS.T. When PurchaseEdit is set it edits NowRow, otherwise it builds
''' a new row on save.
''' </summary>
Public Class frmPurchase
	''' <summary>
	''' The row the Save button writes into: in edit mode it is NowRow itself, so each field set in
	''' butOk_Click changes the row already in myDS.T, while in new mode it stays empty until
	''' butOk_Click creates it.
	''' </summary>
	Dim EditRow As DataRow
	''' <summary>
	''' Set on load in both branches; while True, butOk is disabled, so a locked row can be viewed
	''' here but not saved.
	''' </summary>
	Dim Locked As Boolean = True

	''' <summary>
	''' Fills the controls either from NowRow or with defaults, after AllStart has run, and only
	''' then enables or disables saving according to Locked.
	''' </summary>
	Private Sub frmPurchase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AllStart()
		If PurchaseEdit Then
			EditRow = NowRow
			' Only an existing row has a note, so the legend and its colour are shown only when
			' editing.
			Me.lblMsg.Text = screenNoteLegend(NowRow("Note").ToString)
			Me.lblMsg.ForeColor = ItemColor(NowRow("Note").ToString, False, False, True)
			Locked = CType(EditRow("Locked"), Boolean)
			DateSet(Me.DateStart, EditRow("DateStart").ToString)
			' Shown with two decimals, so a stored 40 reads "40.00"; valueFormat reformats the
			' value when the box loses focus.
			Me.Units.Text = Format(EditRow("Units"), "0.00")
			Me.Cost.Text = Format(EditRow("Cost"), "0.00")
			ComboPropertyLoad(Me.Car, kCar, EditRow("Car").ToString)
			ComboPropertyLoad(Me.Driver, kDriver, EditRow("Driver").ToString)
			ComboPropertyLoad(Me.Purchased, kPurchase, EditRow("Purchased").ToString)
			ComboPropertyLoad(Me.From, kFrom, EditRow("From").ToString)
			Me.Text = "Purchase [" & EditRow("ID").ToString & "]"
		Else
			Locked = False
			DateSet(Me.DateStart, DateToString(Now))
			Me.Units.Text = "0"
			Me.Cost.Text = "0"
			ComboPropertyLoad(Me.Car, kCar, "")
			ComboPropertyLoad(Me.Driver, kDriver, "")
			ComboPropertyLoad(Me.Purchased, kPurchase, "")
			ComboPropertyLoad(Me.From, kFrom, "")
			Me.Text = "New Purchase"
		End If
		' A locked edit gives a title such as "Purchase [5] - Is Locked".
		If Locked Then Me.Text = Me.Text & " - Is Locked"
		Me.butOk.Enabled = Not Locked
		CenterForm(Me)
	End Sub

	Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
		Try
			' The checks run in order and the first one that returns True ends the save before
			' anything is written to the row.
			If CheckCombo(Me.Car) Then Exit Sub
			If CheckCombo(Me.Driver) Then Exit Sub
			If CheckCombo(Me.Purchased) Then Exit Sub
			If CheckCombo(Me.From) Then Exit Sub
			If CheckText(Me.Units) Then Exit Sub
			If CheckText(Me.Cost) Then Exit Sub

			Ms.Wait()
			If Not PurchaseEdit Then
				' A new purchase takes the next trip ID and also leaves it in NewRecID.
				NewRecID = GetTripsID()
				EditRow = myDS.T.NewRow
				EditRow("ID") = NewRecID
			End If
			' butOk is only enabled when Locked is False, so this writes False.
			EditRow("Locked") = Locked
			EditRow("Marker") = True
			EditRow("Purchase") = True
			EditRow("Car") = Me.Car.Text
			' One date serves as both start and end, and the quarter and financial year are
			' derived from it, so a purchase sorts and sums with the trips of that day.
			Dim sDate As String = DateRead(Me.DateStart)
			EditRow("DateStart") = sDate
			EditRow("DateEnd") = sDate
			EditRow("QRT") = Qrt(sDate)
			EditRow("FinYear") = FinYear(Qrt(sDate))
			' A purchase covers no distance, so zero odometer readings and Traveled keep it out of
			' the distance totals.
			EditRow("OdoStart") = 0
			EditRow("OdoEnd") = 0
			EditRow("Traveled") = 0
			EditRow("Driver") = Me.Driver.Text
			EditRow("Client") = gcNA
			EditRow("Reason") = gcNA
			EditRow("Type") = gcNA
			EditRow("Purchased") = Me.Purchased.Text
			EditRow("From") = Me.From.Text
			' Val reads the leading number of the text, so "12abc" stores 12 and an empty box
			' stores 0.
			EditRow("Units") = Val(Me.Units.Text)
			EditRow("Cost") = Val(Me.Cost.Text)
			' Resets the note to "?" (not updated) so that NoteCreate below works it out again
			' from the saved values.
			EditRow("Note") = "?"c
			' An edited row is already in the table; only a new one is added.
			If Not PurchaseEdit Then myDS.T.Rows.Add(EditRow)
			myDS.T.AcceptChanges()
			' The caller finds the saved row in NowRow.
			NowRow = EditRow

			' The values typed into the combos join their pick lists for later entries.
			ComboPropertyAdd(Me.Car, kCar)
			ComboPropertyAdd(Me.Driver, kDriver)
			ComboPropertyAdd(Me.Purchased, kPurchase)
			ComboPropertyAdd(Me.From, kFrom)

			' NoteCreate runs after the row is accepted, and its changes are then accepted in
			' turn.
			NoteCreate(Me.Car.Text, False)
			myDS.T.AcceptChanges()
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Ms.Ready()
			Me.Close()
		Catch ex As Exception
			' On any error the form stays open and its DialogResult is not set to OK.
			MyCore.NotifyError("frmPurchase.butOk", "While adding purchase error: [" & ex.Message & "] occured")
		End Try
	End Sub

	Private Sub Units_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Units.LostFocus
		valueFormat(Me.Units)
	End Sub

	Private Sub Cost_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cost.LostFocus
		valueFormat(Me.Cost)
	End Sub

	Private Sub Combo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Car.KeyPress, Driver.KeyPress, Purchased.KeyPress, From.KeyPress
		' Any key for which InvalidCharacter returns True is swallowed before it reaches the
		' combo.
		e.Handled = InvalidCharacter(e.KeyChar)
	End Sub
End Class
