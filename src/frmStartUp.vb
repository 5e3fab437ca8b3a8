Option Compare Text

Imports System.ComponentModel
Imports System.Diagnostics.Process
Imports System.IO.File
Imports System.Windows.Forms.Application

Public Class frmStartUp
    Inherits System.Windows.Forms.Form
    Dim Icount As Integer                       ' amount of waiting moments with mouse pointer

    Dim bOkOrCancelButton As Boolean = False


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


#Region " Exe Code "
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' hier worden alle noodzakelijke componenten geopend
        Ms.Wait()
        Icount = Icount + 1

        ' The start-up work runs once, on the tenth tick; the timer is disabled before anything
        ' else.
        If Icount = 10 Then

            Timer1.Enabled = False      ' end the timer!

            bOkOrCancelButton = True    ' message form closing exit

            'controle op bestaan van het databestand
            If Not Exists(gFileData) Then
                ' file bestaat niet, eerste maal starten?
                ' aanmaken programma met standaard lay-out en gebruik extended!!
                Ms.Ready()
                SoftAgree()
                myDS.DefaultValues()
                myDS.DataSaveToDisk()
                ' Cleared only after DataSaveToDisk, so the defaults reach the file first.
                myDS.Ds.Clear()            'delete first default record!
                DataUpdate()
            End If

            Ms.Wait()
            AllStart()     ' eerste start der components

            ' toon de resultaten
            Dim T As New frmMain()

            T.Show()
            Me.Hide()

            Ms.Ready()

        End If
    End Sub

    Private Sub StartUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = MyName

        'Current process

        If UBound(GetProcessesByName(Application.ProductName)) > 0 Then

            ' UBound is the count minus one, so above 0 means at least two processes with this
            ' name, this one included.
            MsgBox("Another instance of " & Application.ProductName & " is already running. You can't run 2 instances of " & Application.ProductName)

            ' now close it
            bOkOrCancelButton = True
            ' The flag must be set first, or the Closing handler cancels this exit.
            Application.Exit()
            Exit Sub

        End If

        Ms.Wait()

        Timer1.Enabled = True

    End Sub

#End Region

#Region "toepassings specialities"

    Private Sub frmStartUp_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Every close is refused until a code path sets the flag; the form has no control box
        ' either.
        If bOkOrCancelButton = False Then
            e.Cancel = True
        End If
    End Sub

#End Region
End Class
