' Edits one filter condition held in the shared MyFilter object, for the field and data type it
' already names. On load the form saves the filter's merged state, fills a list with the field's
' distinct values from myDS.T and shows the current value; every later edit writes straight into
' MyFilter and refreshes the summary label. Relation buttons store their own caption as the
' relation, and the AND/OR buttons set the joiner. OK completes a Like pattern and calls
' DataUpdate, Cancel restores the saved state, and the form refuses any other way of closing.
' Option Compare Text makes the string tests here, such as the data type checks and duplicate
' removal, ignore case.
Option Compare Text
Option Explicit On
Option Strict On
Partial Public Class frmFilterValue
    Inherits Form


    ''' <summary>
    ''' Merged filter state taken at load, handed back to MyFilter.ValuesSet if the user cancels.
    ''' </summary>
    Dim OldTag As String
    ''' <summary>
    ''' Set only by OK and Cancel; until then the Closing handler cancels every close.
    ''' </summary>
    Dim bOkOrCancelButton As Boolean = False
    Dim ItemType As Integer = 0

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

#End Region

    Private Sub frmFilterValue_Load( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles MyBase.Load

        AllStart()
        ' Mono takes the caption off the height of a dialog without a control box, which cuts off
        ' its buttons; the dialog is made tall enough for them again.
        ClientSize = New Size(ClientSize.Width, butOK.Bottom + 1)
        LoadListBox()
        Label1.Text = "Enter value or double click listbox to select"
        ' Must be taken before the text box is filled below, because setting its text raises
        ' TextChanged, which already overwrites MyFilter.Value.
        OldTag = MyFilter.Merge

        Text = "Setting filter for [" & MyFilter.FieldName & "]"

        ' A value starting with a quote is shown without its quotes and asterisks, so "'abc*'"
        ' shows as abc, and TextChanged then stores that stripped text as the value.
        If MyFilter.Value.StartsWith("'") Then
            TextBoxValue.Text = MyFilter.Value.Replace("'", "").Replace("*", "")
        Else
            TextBoxValue.Text = MyFilter.Value
        End If
        ' Only string fields offer Button6's relation.
        Button6.Enabled = (MyFilter.DataType = "System.String")
        If ListBoxValues.Items.Count > 0 Then ListBoxValues.SelectedIndex = 0
        UpdateScreen()

    End Sub

    Private Sub ListBoxValues_DoubleClick( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles ListBoxValues.DoubleClick
        If ListBoxValues.Items.Count = 0 Then Exit Sub
        TextBoxValue.Text = ListBoxValues.Text
    End Sub

    Private Sub UpdateScreen()
        ' Called after every change so the label always shows the filter as it now stands.
        LabelMsg.Text = MyFilter.Show
    End Sub

    Private Sub TextBoxValue_TextChanged( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles TextBoxValue.TextChanged
        Try
            ' A failure in cleaning or storing the value is reported but does not stop the label
            ' refresh below.
            MyFilter.Value = CleanText(TextBoxValue.Text)
        Catch ex As Exception
            NotifyError("frmFilterValue.TextBoxValue_Changed", ex.Message)
        End Try
        UpdateScreen()
    End Sub


    Private Sub TextBoxValue_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TextBoxValue.KeyPress
        ' Setting Handled discards any typed character from this set (the doubled quote is one
        ' quote character), so keys such as * or % never reach the box.
        e.Handled = InStr("<>[]{}*%""'\", e.KeyChar) > 0
    End Sub

    Private Sub LoadListBox()

        If MyFilter.DataType = "System.Boolean" Then
            ' Boolean fields are picked only from the list.
            TextBoxValue.Enabled = False
            ListBoxValues.Items.Add("TRUE")
            ListBoxValues.Items.Add("FALSE")
            Exit Sub
        End If


        Dim i As Integer
        ' With no rows MaxI is -1, the arrays are empty and the loops do not run.
        Dim MaxI As Integer = myDS.T.Rows.Count - 1
        Dim ValueList(MaxI) As String
        Dim sortList(MaxI) As String

        ItemType = 0
        Try

            For i = 0 To MaxI
                Select Case MyFilter.DataType
                    ' Zero-padding to 15 digits makes text order follow number order for
                    ' non-negative values: 7 gives "000000000000007" and sorts before
                    ' "000000000000042" for 42, while plain "7" would sort after "42".
                    Case "System.Int32"
                        ItemType = 1
                        sortList(i) = _
                        String.Format("{0:000000000000000}", myDS.T.Rows(i)(MyFilter.FieldName))
                        ValueList(i) = myDS.T.Rows(i)(MyFilter.FieldName).ToString
                    Case "System.Double"
                        ' The key 3.125 becomes "0000000000003.125 3.125", while the list shows the
                        ' value in full, "3.125", so that the filter matches it. The full value ends
                        ' the key, so equal values sort together where 15 digits do not tell them apart.
                        sortList(i) = _
                         String.Format("{0:0000000000000.############### }{0:R}", myDS.T.Rows(i)(MyFilter.FieldName))


                        ValueList(i) = _
                        String.Format("{0:R}", myDS.T.Rows(i)(MyFilter.FieldName))
                        ItemType = 2
                    Case Else
                        sortList(i) = myDS.T.Rows(i)(MyFilter.FieldName).ToString
                        ValueList(i) = myDS.T.Rows(i)(MyFilter.FieldName).ToString
                End Select
            Next

            ' Sorts the keys and moves each display value along with its key, so ValueList ends in
            ' key order.
            Array.Sort(sortList, ValueList)
            Dim LastOne As String
            ' Starts with a null character so the first value always differs and is added.
            LastOne = ControlChars.NullChar

            For i = 0 To MaxI
                ' Equal values now sit next to each other, so comparing with the previous one
                ' drops repeats; under Option Compare Text, neighbours differing only in case
                ' count as equal.
                If LastOne <> ValueList(i) Then

                    ListBoxValues.Items.Add(ValueList(i))
                    LastOne = ValueList(i)
                End If
            Next
            ' MaxI >= 0 stops the null-character starting value from being added when the table
            ' has no rows.
            If MaxI >= 0 AndAlso Not ListBoxValues.Items.Contains(LastOne) Then
                ListBoxValues.Items.Add(LastOne)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub butAnd_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles butAnd.Click
        MyFilter.AndOr = "AND"
        UpdateScreen()
    End Sub

    Private Sub butOr_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles butOr.Click
        MyFilter.AndOr = "OR"
        UpdateScreen()
    End Sub

    Private Sub Button0_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles Button0.Click
        ' The caption itself is stored as the relation, so changing a button's text changes the
        ' relation it sets.
        MyFilter.XRelation = Button0.Text
        UpdateScreen()
    End Sub

    Private Sub Button1_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles Button1.Click
        MyFilter.XRelation = Button1.Text
        UpdateScreen()
    End Sub

    Private Sub Button2_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles Button2.Click
        MyFilter.XRelation = Button2.Text
        UpdateScreen()
    End Sub

    Private Sub Button3_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles Button3.Click
        MyFilter.XRelation = Button3.Text
        UpdateScreen()
    End Sub

    Private Sub Button4_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles Button4.Click
        MyFilter.XRelation = Button4.Text
        UpdateScreen()
    End Sub

    Private Sub Button5_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles Button5.Click
        MyFilter.XRelation = Button5.Text
        UpdateScreen()
    End Sub

    Private Sub butCancel_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles butCancel.Click
        ' Puts back the state saved at load, undoing edits already written into MyFilter.
        MyFilter.ValuesSet(MyFilter.FieldName, OldTag)
        bOkOrCancelButton = True
        Close()
    End Sub

    Private Sub butOK_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles butOK.Click
        ' A Like relation gets a trailing * so the typed text matches as a prefix.
        If MyFilter.XRelation = "Like" Then MyFilter.Value = CleanText(TextBoxValue.Text) & "*"
        DataUpdate()
        bOkOrCancelButton = True
        Close()
    End Sub


    Private Sub Button6_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles Button6.Click
        MyFilter.XRelation = Button6.Text
        UpdateScreen()
    End Sub

    Private Sub frmFilterValue_Closing( _
    ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles MyBase.Closing
        ' Closing by any route other than OK or Cancel is refused, so the filter is always either
        ' applied or restored.
        If Not bOkOrCancelButton Then e.Cancel = True

    End Sub
End Class
