' Routes user messages, questions and a text log through one class: each dialog method writes its
' text, and for questions the reply, to gFileLog, and shows a MessageBox titled with AppName.
' AppName and TurnOffLog are shared, so constructing an instance changes them for every later
' shared call, and the constructor also trims the log once it reaches MaxLogFileSize. LogTurnOff
' and LogTurnOn switch logging at any time, while message boxes are still shown. Each dialog
' method resets the cursor to the default before showing its box and swallows its own exceptions.
Option Compare Text

Imports System
Imports System.IO
Imports System.Windows.Forms
Public Class MyCore
    ''' <summary>
    ''' Prefix that marks the log lines recording the user's answer.
    ''' </summary>
    Const UserResponse = "[User reply] "
    Private Shared AppName As String = Application.ProductName
    Private Shared TurnOffLog As Boolean = False
    Const MaxLogFileSize As Long = 500000 ' bytes
    ''' <summary>
    ''' An empty ApplicationName keeps Application.ProductName; TurnOffLogging is assigned on every
    ''' construction, so a later instance built with the default turns logging back on.
    ''' </summary>
    Sub New(Optional ByVal ApplicationName As String = "", Optional ByVal TurnOffLogging As Boolean = False)
        If ApplicationName <> "" Then
            AppName = ApplicationName
        End If
        TurnOffLog = TurnOffLogging
        LimitLogSize()
    End Sub
    Shared Sub LogTurnOn()
        TurnOffLog = False
    End Sub
    Shared Sub LogTurnOff()
        TurnOffLog = True
    End Sub
    ''' <summary>
    ''' Appends one line per entry in the form [sortable timestamp].[sender].[type] message; CR and
    ''' LF become spaces so an entry never spans lines, and LimitLogSize keeps or drops whole lines.
    ''' </summary>
    Private Shared Sub WriteToLog(ByVal sender As String, ByVal mType As String, ByVal m As String)
        If TurnOffLog Then
            Return
        End If

        Dim NewMessage As String = m.Replace(ControlChars.Cr, " ")
        NewMessage = NewMessage.Replace(ControlChars.Lf, " ")


        ' A log that cannot be opened is passed over, so the messages and questions that are
        ' logged are still shown.
        Dim sw As StreamWriter = Nothing

        Try
            sw = New StreamWriter(gFileLog, True)
            sw.WriteLine(String.Format("[{0:s}]", Now()) & ".[" & sender.ToString & "]" & ".[" & mType & "] " & NewMessage)
        Catch
        Finally
            If sw IsNot Nothing Then sw.Close()
        End Try


    End Sub
    Shared Sub Notify(ByVal sender As String, ByVal m As String)
        Try
            Cursor.Current = Cursors.Default
            WriteToLog(sender, "Notify", m)
            MessageBox.Show(m, AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception

        End Try
    End Sub
    Shared Sub NotifyError(ByVal sender As String, ByVal m As String)
        Try
            Cursor.Current = Cursors.Default
            WriteToLog(sender, "NotifyError", m)
            MessageBox.Show(m, AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception

        End Try
    End Sub
    Shared Sub LogOnly(ByVal sender As String, ByVal m As String)
        WriteToLog(sender, "Log", m)
    End Sub
    ''' <summary>
    ''' Returns True when the user answers No and False for Yes, so callers can write If Ask(...)
    ''' Then Exit Sub; a missing "?" is appended, and an exception before the reply leaves the
    ''' result False.
    ''' </summary>
    Shared Function Ask(ByVal sender As String, ByVal m As String) As Boolean
        Try
            If Not m.EndsWith("?") Then
                m += "?"
            End If

            WriteToLog(sender, "Ask", m)
            Cursor.Current = Cursors.Default
            Ask = (MessageBox.Show(m, AppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No)
            If Ask Then
                WriteToLog(sender, "Ask", UserResponse & "No")
            Else
                WriteToLog(sender, "Ask", UserResponse & "Yes")
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns True when the user chooses to continue; on No it logs the refusal, calls QuitApp and
    ''' returns False, and an exception before the reply also leaves False.
    ''' </summary>
    Shared Function ErrorContinueYesNo(ByVal sender As String, ByVal m As String) As Boolean
        Try
            If Not m.EndsWith("?") Then
                m += "?"
            End If

            Cursor.Current = Cursors.Default
            WriteToLog(sender, "** ErrorContinueYesNo **", m)

            m = m + ControlChars.CrLf + ControlChars.CrLf + _
                    "This is a serious failure and the system may not work correctly" + _
                     ControlChars.CrLf + _
                    "Do you wish to continue?"
            Dim response = MessageBox.Show(m, AppName, MessageBoxButtons.YesNo, MessageBoxIcon.Error)
            ErrorContinueYesNo = (response = DialogResult.Yes)
            If ErrorContinueYesNo Then
                WriteToLog(sender, "** ErrorContinueYesNo **", UserResponse & "Yes")
            Else
                WriteToLog(sender, "** ErrorContinueYesNo **", UserResponse & "No")
                WriteToLog(sender, "** ErrorContinueYesNo **", "------------> CRITICAL ERROR SYSTEM  SHUT DOWN BY USER!")
                QuitApp()
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns the button pressed and logs which one it was; if an exception occurs before the box
    ''' returns, the result is the default 0, DialogResult.None.
    ''' </summary>
    Shared Function YesNoCancel(ByVal sender As String, ByVal m As String) As DialogResult
        Try
            Cursor.Current = Cursors.Default
            If Not m.EndsWith("?") Then
                m += "?"
            End If
            WriteToLog(sender, "* YesNoCancel *", m)
            YesNoCancel = MessageBox.Show(m, AppName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If YesNoCancel = DialogResult.Cancel Then
                WriteToLog(sender, "* YesNoCancel *", UserResponse & "Cancel")
            End If
            If YesNoCancel = DialogResult.No Then
                WriteToLog(sender, "* YesNoCancel *", UserResponse & "No")
            End If
            If YesNoCancel = DialogResult.Yes Then
                WriteToLog(sender, "* YesNoCancel *", UserResponse & "Yes")
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Called only from the constructor; a missing log makes FileInfo.Length throw, and that
    ''' failure, like any other here, is swallowed so construction goes on.
    ''' </summary>
    Private Sub LimitLogSize()
        If TurnOffLog Then
            Return
        End If
        Try

            Dim fi As New FileInfo(gFileLog)
            If fi.Length < MaxLogFileSize Then
                Return ' no need to resize log file
            End If
            ' Keeps about the newest half: for a 600000-byte log, StopWriteFrom is 600000 - 250000
            ' = 350000, and lines are copied once the running count passes 350000, with the count
            ' adding line lengths without their line breaks.
            Dim StopWriteFrom As Long = fi.Length - (MaxLogFileSize \ 2)
            Dim FileLine As String
            Dim FileCharCounter As Long
            ' The temp file goes in the current directory, and any earlier copy is deleted first
            ' so the new one starts empty.
            Dim LogTempFile As String = Environment.CurrentDirectory & "\" & Application.ProductName & " Message Log Temp.txt"
            If IO.File.Exists(LogTempFile) Then
                IO.File.Delete(LogTempFile)
            End If

            Dim sw As New StreamWriter(LogTempFile)
            Dim sr As New StreamReader(gFileLog)
            FileCharCounter = 0
            Do While sr.Peek >= 0
                FileLine = sr.ReadLine
                FileCharCounter += FileLine.Length
                If (FileCharCounter > StopWriteFrom) Then
                    sw.WriteLine(FileLine)
                End If
            Loop
            ' Both streams are closed before the delete and move, because the files are still open
            ' until then.
            sr.Close()
            sw.Close()
            If File.Exists(gFileLog) Then
                File.Delete(gFileLog)
            End If
            ' The temp file is renamed to the log path; the check after it deletes the temp file
            ' only if it is still there.
            File.Move(LogTempFile, gFileLog)
            If IO.File.Exists(LogTempFile) Then
                IO.File.Delete(LogTempFile)
            End If
            ' Written after the swap, so this entry is appended to the new, shorter log.
            LogOnly("LimitLogSize", "Log file reduced to <= " & (MaxLogFileSize \ 2).ToString)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Wait and Ready only change Cursor.Current, between the wait cursor and the default.
    ''' </summary>
    Sub Wait()
        Cursor.Current = Cursors.WaitCursor
    End Sub
    Sub Ready()
        Cursor.Current = Cursors.Default
    End Sub
End Class
