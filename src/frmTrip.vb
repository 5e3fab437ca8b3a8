' Edits one existing trip row of myDS.T or builds a new one, where a new row may instead be a
' marker that records only a start date and odometer. Load lays out the controls and fills them,
' from NowRow when TripEdit is set or else from defaults seeded by the non-marker row with the
' highest ID. ShowValues then enables, hides and titles controls from the Locked and Marked flags.
' butOk checks the input, lets CommonUpdate copy the screen into EditRow, adds the row when it is
' new, commits and makes it NowRow. EditRow must be set before CommonUpdate runs.
Option Compare Text
Option Explicit On
Option Strict On

Public Class frmTrip
	Dim mLoading As Boolean = True
	''' <summary>
	''' Row being written; in edit mode it is the same object as NowRow, so saving changes the
	''' existing row in place.
	''' </summary>
	Dim EditRow As DataRow

	''' <summary>
	''' Starts True so OK stays disabled until LoadToScreen or DefaultTrip sets the real value.
	''' </summary>
	Dim Locked As Boolean = True
	Dim Marked As Boolean = False
	
	Private Sub frmTrip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AllStart()
		DateSet(Me.DateStart, DateToString(Now))
		DateSet(Me.DateEnd, DateToString(Now))
		
		' -1 until butOk asks GetTripsID for the new row's ID.
		NewRecID = -1
		BuildScreen()
		LoadToScreen()
		ShowValues()
		
		' Needed because BuildScreen sets Client to three label widths; the resize then stretches
		' every combo to the form's right edge.
		Call frmTrip_Resize(sender, e)
		mLoading = False
		CenterForm(Me)
	End Sub
	
	Private Sub frmTrip_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		Try
			' Each combo runs from its own left edge to the right edge of the display area, e.g.
			' width 400 with Client.Left 80 gives 320.
			Me.Client.Width = Me.DisplayRectangle.Width - Me.Client.Left
			Me.Car.Width = Me.DisplayRectangle.Width - Me.Car.Left
			Me.Reason.Width = Me.DisplayRectangle.Width - Me.Reason.Left
			Me.Type.Width = Me.DisplayRectangle.Width - Me.Type.Left
			Me.Driver.Width = Me.DisplayRectangle.Width - Me.Driver.Left
		Catch
		End Try
	End Sub
	
	Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
		Try
			' Car is required even for markers; the other combos are only checked for trips.
			If CheckCombo(Me.Car) Then Exit Sub
			
			' Markers skip this check because CommonUpdate copies the start date into DateEnd.
			If Not Marked Then
				If DateRead(Me.DateStart) > DateRead(Me.DateEnd) Then
					MyCore.Notify("frmTrip.butOk", "Invalid date range")
					Me.DateEnd.Focus()
					Exit Sub
				End If
			End If
			
			Dim OdoEnd As Double
			' Val reads only leading digits, so empty or non-numeric text gives 0 and fails the
			' check below.
			Dim OdoStart As Double = Val(Me.OdoStart.Text)
			OdoEnd = Val(Me.OdoEnd.Text)
			If OdoStart <= 0 Then
				MyCore.Notify("frmTrip.butOk", "Invalid odometer")
				Me.OdoStart.Focus()
				Exit Sub
			End If
			
			If Not Marked Then
				If OdoEnd <= 0 Then
					MyCore.Notify("frmTrip.butOk", "Invalid odometer")
					Me.OdoEnd.Focus()
					Exit Sub
				End If
				' Equal readings are rejected too, e.g. 1000 to 1000, so a saved trip always has a
				' positive distance.
				If OdoEnd <= OdoStart Then
					MyCore.Notify("frmTrip.butOk", "Invalid odometer range")
					Me.OdoEnd.Focus()
					Exit Sub
				End If
				If CheckCombo(Me.Driver) Then Exit Sub
				If CheckCombo(Me.Client) Then Exit Sub
				If CheckCombo(Me.Reason) Then Exit Sub
				If CheckCombo(Me.Type) Then Exit Sub
			End If
			
			Ms.Wait()
			' A new row takes its ID and Locked value first, then CommonUpdate fills it (and
			' overwrites Locked with the form's flag) before Rows.Add puts it in the table.
			If TripEdit Then
				CommonUpdate()
			Else
				NewRecID = GetTripsID()
				EditRow = myDS.T.NewRow
				EditRow("ID") = NewRecID
				EditRow("Locked") = False
				CommonUpdate()
				myDS.T.Rows.Add(EditRow)
			End If

			' Commits the row so it is Unchanged before it becomes NowRow.
			myDS.T.AcceptChanges
			NowRow = EditRow

			ComboPropertyAdd(Me.Car, kCar)
			ComboPropertyAdd(Me.Driver, kDriver)
			ComboPropertyAdd(Me.Client, kClient)
			ComboPropertyAdd(Me.Reason, kReason)
			ComboPropertyAdd(Me.Type, kType)

			If gbAutoNote Then
				NoteCreate(Me.Car.Text, False)
			End If
			' CommonUpdate always writes "?" to Note, so any other value than gcOk or "?" here
			' came from the note step and is reported as a conflict; with Option Compare Text the
			' comparison ignores case.
			If (NowRow.Item("Note").ToString = gcOk) Or (NowRow.Item("Note").ToString = "?") Then
			Else
				MyCore.NotifyError("frmtrip", "Warning record [" & NowRow("ID").ToString & "] conflicts with another")
			End If
			' Commits again after the note step.
			myDS.T.AcceptChanges()
			Me.DialogResult = System.Windows.Forms.DialogResult.OK

			Ms.Ready()
			Me.Close()
		Catch ex as Exception
			MyCore.NotifyError("frmTrip.butOk", "While adding trip error: [" & ex.Message & "] occured")
		End Try
	End Sub
	
	''' <summary>
	''' Copies the screen into EditRow without validating it; butOk does the checks first. A marker
	''' gets DateEnd equal to DateStart, OdoEnd equal to OdoStart and zero traveled; a trip from
	''' 1200.5 to 1250 gets traveled 49.5.
	''' </summary>
	Private Sub CommonUpdate()
		EditRow("Locked") = Locked
		EditRow("Marker") = Marked
		EditRow("DateStart") = DateRead(Me.DateStart)
		If Marked Then
			EditRow("DateEnd") = DateRead(Me.DateStart)
		Else
			EditRow("DateEnd") = DateRead(Me.DateEnd)
		End If
		' Both quarter and financial year come from the start date, and FinYear takes the Qrt
		' result as its input.
		EditRow("QRT") = Qrt(DateRead(Me.DateStart))
		EditRow("FinYear") = FinYear(Qrt(DateRead(Me.DateStart)))
		
		Dim OdoStart As Double
		Dim OdoEnd As Double
		OdoStart = Val(Me.OdoStart.Text)
		EditRow("OdoStart") = OdoStart
		If Marked Then
			EditRow("OdoEnd") = OdoStart
			EditRow("traveled") = 0
		Else
			OdoEnd = Val(Me.OdoEnd.Text)
			EditRow("OdoEnd") = OdoEnd
			EditRow("traveled") = OdoEnd - OdoStart
		End If
		EditRow("Car") = Me.Car.Text
		EditRow("Driver") = Me.Driver.Text
		EditRow("Client") = Me.Client.Text
		EditRow("Reason") = Me.Reason.Text
		EditRow("Type") = Me.Type.Text
		' Note is reset on every save, both for new and edited rows.
		EditRow("Note") = "?"c
		' not needed but needs to be there ... ?
		EditRow("Purchase") = False
		EditRow("Purchased") = gcNA
		EditRow("From") = gcNA
		EditRow("Units") = 0
		EditRow("Cost") = 0
	End Sub
	
	''' <summary>
	''' Refreshes the traveled amount and its colour on each keystroke.
	''' </summary>
	Private Sub OdoEnd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OdoEnd.TextChanged
		ShowAmounts()
	End Sub
	
	Private Sub OdoStart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OdoStart.TextChanged
		ShowAmounts()
	End Sub
	
	''' <summary>
	''' In edit mode EditRow aliases NowRow and the flags come from the row; odometers show with two
	''' decimals. Otherwise DefaultTrip fills the screen.
	''' </summary>
	Sub LoadToScreen()
		Try
			If TripEdit Then
				EditRow = NowRow
				Me.lblMsg.Text = screenNoteLegend(NowRow("Note").ToString)
				Me.lblMsg.ForeColor = ItemColor(NowRow("Note").ToString, False, False, True)
				
				Locked = CType(EditRow("Locked"), Boolean)
				Marked = CType(EditRow("Marker"), Boolean)
				DateSet(DateStart, EditRow("DateStart").ToString)
				DateSet(DateEnd, EditRow("DateEnd").ToString)
				OdoStart.Text = Format(EditRow("OdoStart"), "0.00")
				OdoEnd.Text = Format(EditRow("OdoEnd"), "0.00")
				lbltraveled.Text = EditRow("traveled").ToString
				ComboPropertyLoad(Car, kCar, EditRow("Car").ToString)
				ComboPropertyLoad(Driver, kDriver, EditRow("Driver").ToString)
				ComboPropertyLoad(Client, kClient, EditRow("Client").ToString)
				ComboPropertyLoad(Reason, kReason, EditRow("Reason").ToString)
				ComboPropertyLoad(Type, kType, EditRow("Type").ToString)
				ShowValues()
			Else
				DefaultTrip()
				ShowValues()
			End If
		Catch ex As Exception
			MyCore.NotifyError("frmTrip.LoadToScreen", ex.Message)
		End Try
	End Sub
	
	''' <summary>
	''' Locked disables only OK; the marker button is hidden while editing, so only an unsaved entry
	''' can become a marker. A marker hides every end field and disables all combos except Car,
	''' which butMarked has already checked.
	''' </summary>
	Private Sub ShowValues()
		MyTitle()
		Me.butOk.Enabled = Not Locked
		Me.butMarked.Enabled = Not Marked
		Me.butMarked.Visible = Not TripEdit
		Me.Car.Enabled = Not Marked
		
		Me.OdoEnd.Visible = Not Marked
		Me.DateEnd.Visible = Not Marked
		Me.lt1.Visible = Not Marked
		Me.lbltraveled.Visible = Not Marked
		Me.lblDateEnd.Visible = Not Marked
		Me.lblOdoEnd.Visible = Not Marked
		
		Me.Driver.Enabled = Not Marked
		Me.Client.Enabled = Not Marked
		Me.Reason.Enabled = Not Marked
		Me.Type.Enabled = Not Marked
		
		If Marked Then
			Me.lblOdoStart.Text = "Odometer"
			Me.lblDateStart.Text = "Date"
		End If
		
		ShowAmounts()
	End Sub
	
	''' <summary>
	''' Difference of the two odometer boxes: below 0 is red, exactly 0 or above 1000 is yellow,
	''' anything else and every marker use lblDateEnd's background. E.g. 1000 to 900 gives -100.00
	''' red; 1000 to 2500 gives 1500.00 yellow.
	''' </summary>
	Private Sub ShowAmounts()
		Dim amount As Double = Val(Me.OdoEnd.Text) - Val(Me.OdoStart.Text)
		Me.lbltraveled.Text = Format(amount, "0.00")
		If Marked Then
			Me.lbltraveled.BackColor = Me.lblDateEnd.BackColor
		Else
			Select Case amount
				Case Is < 0
					Me.lbltraveled.BackColor = Color.Red
				Case 0
					Me.lbltraveled.BackColor = Color.Yellow
				Case Is > 1000
					Me.lbltraveled.BackColor = Color.Yellow
				Case Else
					Me.lbltraveled.BackColor = Me.lblDateEnd.BackColor
			End Select
		End If
	End Sub
	
	''' <summary>
	''' Gives each control the Client combo's height, then stacks rows: each row's Top is the
	''' previous row's Top plus its Height, labels sit at Left 0 and each field starts at its
	''' label's right edge.
	''' </summary>
	Private Sub BuildScreen()
		Dim ctl As Control
		
		For Each ctl In Me.Controls
			ctl.Height = Me.Client.Height
		Next
		
		' The 46 is replaced below by 26 + 24 = 50.
		Me.PanelLower.Height = 46
		Me.butOk.Height = 26
		Me.butMarked.Height = 26
		Me.butLastTrip.Height = 26
		Me.lblMsg.Height = 24
		Me.PanelLower.Height = Me.butOk.Height + Me.lblMsg.Height
		
		Me.Height = 255
		
		' line 1
		Me.lblCar.Left = 0
		Me.lblCar.Top = 0
		Me.Car.Left = Me.lblCar.Left + Me.lblCar.Width
		Me.Car.Top = Me.lblCar.Top
		
		' line 2
		Me.lblDateStart.Left = 0
		Me.lblDateStart.Top = Me.lblCar.Top + Me.lblCar.Height
		
		Me.DateStart.Left = Me.lblDateStart.Left + Me.lblDateStart.Width
		Me.DateStart.Top = Me.lblDateStart.Top
		
		Me.lblDateEnd.Left = Me.DateStart.Left + Me.DateStart.Width
		Me.lblDateEnd.Top = Me.lblDateStart.Top
		
		Me.DateEnd.Left = Me.lblDateEnd.Left + Me.lblDateEnd.Width
		Me.DateEnd.Top = Me.lblDateEnd.Top
		
		' line 3
		Me.butLastTrip.Left = 0
		Me.butLastTrip.Top = Me.lblDateStart.Top + Me.lblDateStart.Height
		
		Me.butMarked.Left = Me.butLastTrip.Left + Me.butLastTrip.Width
		Me.butMarked.Top = Me.lblDateStart.Top + Me.lblDateStart.Height
		
		' line 4
		Me.lblOdoStart.Top = Me.butLastTrip.Top + Me.butLastTrip.Height
		Me.OdoStart.Top = Me.lblOdoStart.Top
		Me.lblOdoStart.Left = 0
		Me.OdoStart.Left = Me.lblOdoStart.Left + Me.lblOdoStart.Width
		
		Me.lblOdoEnd.Top = Me.lblOdoStart.Top
		Me.OdoEnd.Top = Me.lblOdoStart.Top
		Me.lblOdoEnd.Left = Me.OdoStart.Left + Me.OdoStart.Width
		Me.OdoEnd.Left = Me.lblOdoEnd.Left + Me.lblOdoEnd.Width
		
		Me.lt1.Left = Me.OdoEnd.Left + Me.OdoEnd.Width
		Me.lt1.Top = Me.OdoEnd.Top
		Me.lt1.Width = Me.lblDateEnd.Width
		
		Me.lbltraveled.Left = Me.lt1.Left + Me.lt1.Width
		Me.lbltraveled.Top = Me.lt1.Top
		Me.lbltraveled.Width = Me.DateEnd.Width
		
		' line 5
		Me.lblDriver.Left = 0
		Me.lblDriver.Top = Me.lblOdoStart.Top + Me.lblOdoStart.Height
		Me.Driver.Left = Me.lblDriver.Left + Me.lblDriver.Width
		Me.Driver.Top = Me.lblDriver.Top
		
		'line 6
		Me.lblClient.Left = 0
		Me.lblClient.Top = Me.lblDriver.Top + Me.lblDriver.Height
		Me.Client.Left = Me.lblClient.Left + Me.lblClient.Width
		Me.Client.Width = 3 * Me.lblClient.Width
		Me.Client.Top = Me.lblClient.Top
		
		'line 7
		Me.lblReason.Left = 0
		Me.lblReason.Top = Me.lblClient.Top + Me.lblClient.Height
		Me.Reason.Left = Me.lblReason.Left + Me.lblReason.Width
		Me.Reason.Top = Me.lblReason.Top
		
		'line 8
		Me.lblType.Left = 0
		Me.lblType.Top = Me.lblReason.Top + Me.lblReason.Height
		' Aligned from lblCar's right edge, which lines Type up with Car.
		Me.Type.Left = Me.lblCar.Left + Me.lblCar.Width
		Me.Type.Top = Me.lblType.Top
	End Sub
	
	''' <summary>
	''' Reformats the typed value once the user leaves the box.
	''' </summary>
	Private Sub OdoEnd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OdoEnd.LostFocus
		valueFormat(Me.OdoEnd)
	End Sub
	
	Private Sub OdoStart_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OdoStart.LostFocus
		valueFormat(Me.OdoStart)
	End Sub
	
	''' <summary>
	''' A True from InvalidCharacter swallows the key so it never reaches the combo.
	''' </summary>
	Private Sub Car_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Car.KeyPress
		e.Handled = InvalidCharacter(e.KeyChar)
	End Sub
	
	Private Sub Driver_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Driver.KeyPress
		e.Handled = InvalidCharacter(e.KeyChar)
	End Sub
	
	Private Sub Client_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Client.KeyPress
		e.Handled = InvalidCharacter(e.KeyChar)
	End Sub
	
	Private Sub Reason_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Reason.KeyPress
		e.Handled = InvalidCharacter(e.KeyChar)
	End Sub
	
	Private Sub Type_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Type.KeyPress
		e.Handled = InvalidCharacter(e.KeyChar)
	End Sub


	''' <summary>
	''' A True from Ask ends the handler without changes.
	''' </summary>
	Private Sub butLastTrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLastTrip.Click
		' get last trip for the car
		Try
			If MyCore.Ask("frmTrip.butLastTrip", "Create data from from a trip with the highest odometer reading") Then Exit Sub
			Me.Car.Text = CleanText(Me.Car.Text)
			Dim vi As DataView = New DataView(myDS.T)
			' Single quotes are doubled for RowFilter syntax, e.g. O'Brien becomes 'O''Brien';
			' marker rows are excluded.
			vi.RowFilter = ("Car" & " = '" & Me.Car.Text.Replace("'", "''") & "' AND " & "Marker" & " = FALSE")
			' Item 0 is the car's highest end reading, which may not be its most recently added
			' trip.
			vi.Sort = "OdoEnd" & " DESC"
			vi.RowStateFilter = DataViewRowState.CurrentRows
			
			If vi.Count > 0 Then
				DateSet(Me.DateStart, DateToString(Now))
				DateSet(Me.DateEnd, DateToString(Now))
				' Both boxes get that reading so traveled shows 0 until a new end is typed; both
				' dates become today.
				Me.OdoStart.Text = vi.Item(0)("OdoEnd").ToString
				Me.OdoEnd.Text = Me.OdoStart.Text
				' A marker takes only the odometer; its combos keep gcNA.
				If Not Marked Then
					Me.OdoEnd.Focus()
					Me.Driver.Text = vi.Item(0)("Driver").ToString
					Me.Client.Text = vi.Item(0)("Client").ToString
					Me.Reason.Text = vi.Item(0)("Reason").ToString
					Me.Type.Text = vi.Item(0)("Type").ToString
				End If
			Else
				MyCore.Notify("frmTrip.butLastTrip", "No trips for the car")
			End If
    		vi.Dispose
    		vi = Nothing
			ShowValues
		Catch ex As Exception
			MyCore.NotifyError("frmTrip.butLastTrip", ex.Message)
		End Try
	End Sub
	
	''' <summary>
	''' Seeds the screen from the non-marker row with the highest ID, dates included, both set to
	''' that row's DateEnd.
	''' </summary>
	Private Sub LastTrip()
		' get last trip
		Try
			' An empty table leaves the screen as it is.
			If myDS.T.Rows.Count = 0 Then Exit Sub
			Dim vi As DataView = New DataView(myDS.T)
			vi.RowFilter = ("Marker" & " = FALSE")
			vi.RowStateFilter = DataViewRowState.CurrentRows
			vi.Sort = "ID" & " DESC"
			If vi.Count = 0 Then
				vi.Dispose
				vi = Nothing
				Exit Sub
			End If
				
			DateSet(Me.DateStart, vi.Item(0)("DateEnd").ToString)
			DateSet(Me.DateEnd, vi.Item(0)("DateEnd").ToString)
			Me.OdoStart.Text = vi.Item(0)("OdoEnd").ToString
			Me.OdoEnd.Text = Me.OdoStart.Text
			Me.Car.Text = vi.Item(0)("Car").ToString
			Me.Driver.Text = vi.Item(0)("Driver").ToString
			Me.Client.Text = vi.Item(0)("Client").ToString
			Me.Reason.Text = vi.Item(0)("Reason").ToString
			Me.Type.Text = vi.Item(0)("Type").ToString
			
			vi.Dispose
			vi = Nothing
			
			Me.OdoEnd.Focus()
			ShowValues()
		Catch ex As Exception
			MyCore.NotifyError("frmTrip.LastTrip", ex.Message)
			Exit Sub
		End Try
	End Sub
	
	''' <summary>
	''' Resets the flags so a new entry is editable, and fills every combo with "?"; those
	''' placeholders stay unless a non-marker row exists.
	''' </summary>
	Private Sub DefaultTrip()
		Try
			Locked = False
			Marked = False
			DateSet(Me.DateStart, DateToString(Now))
			DateSet(Me.DateEnd, DateToString(Now))
			Me.OdoStart.Text = "0"
			Me.OdoEnd.Text = "0"
			Me.lbltraveled.Text = "0"
			ComboPropertyLoad(Me.Car, kCar, "")
			ComboPropertyLoad(Me.Driver, kDriver, "")
			ComboPropertyLoad(Me.Client, kClient, "")
			ComboPropertyLoad(Me.Reason, kReason, "")
			ComboPropertyLoad(Me.Type, kType, "?")
			Me.Car.Text = "?"
			Me.Driver.Text = "?"
			Me.Client.Text = "?"
			Me.Reason.Text = "?"
			Me.Type.Text = "?"
			' get last trip
			If myDS.T.Rows.Count = 0 Then Exit Sub
			Dim vi As DataView = New DataView(myDS.T)
			vi.RowFilter = ("Marker" & " = FALSE")
			vi.RowStateFilter = DataViewRowState.CurrentRows
			vi.Sort = "ID" & " DESC"
			If vi.Count = 0 Then
				vi.Dispose
				vi = Nothing
				Exit Sub
			End If
			
			' Odometers and combos come from the non-marker row with the highest ID, while the
			' dates stay today.
			Me.OdoStart.Text = vi.Item(0)("OdoEnd").ToString
			Me.OdoEnd.Text = Me.OdoStart.Text
			Me.Car.Text = vi.Item(0)("Car").ToString
			Me.Driver.Text = vi.Item(0)("Driver").ToString
			Me.Client.Text = vi.Item(0)("Client").ToString
			Me.Reason.Text = vi.Item(0)("Reason").ToString
			Me.Type.Text = vi.Item(0)("Type").ToString
			
			vi.Dispose
			vi = Nothing
		Catch ex As Exception
			MyCore.NotifyError("frmTrip.LastTrip", ex.Message)
			Exit Sub
		End Try
	End Sub
	
	''' <summary>
	''' Turns the unsaved entry into a marker: other combos get gcNA, and ShowValues hides the end
	''' fields and disables the button so it cannot run twice.
	''' </summary>
	Private Sub butMarked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMarked.Click
		If CheckCombo(Me.Car) Then Exit Sub
		Dim msg As String = "Markers are used to identify start and end of financial year" & vbCrLf
		If MyCore.Ask("frmTrip.butMarked", msg & "Create a marker for a financial year?") Then Exit Sub
		Me.Reason.Text = gcNA
		Me.Driver.Text = gcNA
		Me.Client.Text = gcNA
		Me.Type.Text = gcNA
		Marked = True 
		ShowValues
	End Sub
	
	''' <summary>
	''' E.g. editing locked marker row 42 gives "Marker [42] - Is Locked". EditRow("ID") is read
	''' only in edit mode, where LoadToScreen has set EditRow before calling ShowValues.
	''' </summary>
	Private Sub MyTitle()
		If TripEdit Then
			Dim part1 As String = "[" & EditRow("ID").ToString & "]"
			If Marked Then
				Me.Text = "Marker " & part1
			Else
				Me.Text = "Trip " & part1
			End If
		Else
			If Marked Then
				Me.Text = "New Marker"
			Else
				Me.Text = "New Trip"
			End If
		End If
		If Locked Then Me.Text = Me.Text & " - Is Locked"
	End Sub
	
	Private Sub DateStart_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateStart.LostFocus
		' Moves the end date up to the start date when it falls earlier, e.g. start the 10th and
		' end the 5th makes end the 10th; the Value comparison includes time of day.
		If Date.Compare(Me.DateEnd.Value, Me.DateStart.Value) < 0 Then
			Me.DateEnd.Value = Me.DateStart.Value
		End If
	End Sub
	

End Class
