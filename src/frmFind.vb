' A find dialog that lists the columns of myDS.T, then the distinct values of the chosen column
' across the rows in vT, sorted by value. Choosing a column reloads the value list. OK, or
' double-clicking a value, stores the chosen value and column in FindValue and FindCol and closes
' the dialog. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text
Public Class frmFind
	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	Dim bOkOrCancelButton As Boolean = False
	Dim mLoading As Boolean = True
	
	Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AllStart()
		
		If FindCol = "" Then
			FindCol = "Locked"
		End If
		
		Dim i As Integer
		For i = 0 To TColN
			ListBoxCol.Items.Add(myDS.T.Columns(i).ColumnName)
		Next 
		' Setting Text selects the column and raises SelectedIndexChanged, which mLoading
		' suppresses until LoadListBox runs once below.
		ListBoxCol.Text = FindCol
		
		LoadListBox()
		mLoading = False
	End Sub
	
	Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
		DialogResult = System.Windows.Forms.DialogResult.OK
		bOkOrCancelButton = True
		FindValue = ListBoxValues.Text
		FindCol = ListBoxCol.Text
		Me.Close()
	End Sub
	
	
	Private Sub LoadListBox()
		Dim i As Integer
		Dim MinI As Integer
		Dim ColType As String = myDS.T.Columns.Item(ListBoxCol.Text).DataType.ToString
		Dim n As Integer = vT.Count - 1
		Dim vT1(n) As String
		Dim vT2(n) As String
		Dim sCol As String = ListBoxCol.Text
		Dim t0 As String
		ListBoxValues.Items.Clear()
		ListBoxValues.BeginUpdate()
		Try
			For i = 0 To n
				Select Case ColType
					Case "System.Int32"
						' Zero-padding makes string order match numeric order: 42 becomes
						' "000000000000042" and sorts before "000000000000100".
						vT2(i) = String.Format("{0:000000000000000}", vT(i).Item(sCol))
						vT1(i) = vT(i).Item(ListBoxCol.Text).ToString
					Case "System.Double"
						vT2(i) = String.Format("{0:000000000000000.###############}", vT(i).Item(sCol))
						vT1(i) = vT(i).Item(sCol).ToString
					Case Else
						vT2(i) = vT(i).Item(sCol).ToString
						vT1(i) = vT(i).Item(sCol).ToString
				End Select
			Next
			' Sorts the keys in vT2 and moves each display string in vT1 with its key.
			System.Array.Sort(vT2, vT1)
			
			' Chr(0) differs from the first value, so that value is always added.
			t0 = Chr(0)
			For i = 0 To n
				' The list is sorted, so skipping a value equal to its predecessor removes
				' duplicates.
				If t0 <> vT1(i) Then
					ListBoxValues.Items.Add(vT1(i))
					t0 = vT1(i)
				End If
			Next 
			If Not ListBoxValues.Items.Contains(t0) Then
				ListBoxValues.Items.Add(t0)
			End If
		Catch
		End Try
		ListBoxValues.EndUpdate()
		
		If FindValue = "" Then
			ListBoxValues.SelectedIndex = 0
		Else
			MinI = ListBoxValues.FindStringExact(FindValue)
			' A value not found (-1) selects the first entry instead.
			If MinI > 0 Then
				ListBoxValues.SelectedIndex = MinI
			Else
				ListBoxValues.SelectedIndex = 0
			End If
		End If
		
	End Sub
	
	Private Sub ListBoxCol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxCol.SelectedIndexChanged
		If mLoading Then Exit Sub
		LoadListBox()
	End Sub
	
	Private Sub ListBoxValues_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxValues.DoubleClick
		' Double-clicking a value acts as pressing OK.
		butOk_Click(sender, e)
	End Sub
End Class
