' Shows the messages stored as records in LIN.MSG in the application folder, one numbered line
' each, and lets the user pick one by clicking its line or typing its number, then add, edit or
' delete it. The handlers share Selected_Message and Number_of_Messages and call SaveData whenever
' the selection changes. After the add, edit or delete dialogs and after a deletion, the load
' handler runs again to recount the file and rebuild the list. A deletion copies every other
' record to LIN.TMP and then copies that file back over LIN.MSG.
Imports Microsoft.VisualBasic.Compatibility

Friend Class fMsgWindow
    Inherits System.Windows.Forms.Form

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' The selection is set one past the last record before the add form opens modally; once it
        ' returns, the form is closed and the list is reloaded.
        Selected_Message = Number_of_Messages + 1
        SaveData()
        VB6.ShowForm(fAddMsg, 1, Me)
        fAddMsg.Close()
        fMsgWindow_Load(Me, New System.EventArgs())
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Dim I As Short
        Dim Result As MsgBoxResult
        Dim Record As String = ""
        ' Delete needs a selection in the range 1 to Number_of_Messages.
        If Selected_Message < 1 Then
            MsgBox("No selected message!")
            Exit Sub
        End If
        If Selected_Message > Number_of_Messages Then
            MsgBox("Illegal selected message!")
            Exit Sub
        End If
        Result = MsgBox("Are you sure you want to delete message" & Str(Selected_Message) & "?", MsgBoxStyle.YesNoCancel, "Confirm Delete Message")
        ' Only Yes goes on; both No and Cancel leave the file untouched.
        If Result <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        On Error GoTo ErrOpen
        FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Input)
        On Error GoTo ErrWrit
        FileOpen(3, My.Application.Info.DirectoryPath & "\LIN.TMP", OpenMode.Output)
        I = 1
        Do While Not EOF(1)
            Input(1, Record)
            If I <> Selected_Message Then
                WriteLine(3, Record)
            End If
            I = I + 1
        Loop
        FileClose(3)
        FileClose(1)
        ' LIN.MSG is only rewritten after the whole filtered copy in LIN.TMP has been written and
        ' closed.
        On Error GoTo ErrReadTmp
        FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.TMP", OpenMode.Input)
        On Error GoTo ErrWritMsg
        FileOpen(3, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Output)
        Do While Not EOF(1)
            Input(1, Record)
            WriteLine(3, Record)
        Loop
        FileClose(1)
        FileClose(3)
        On Error Resume Next
        ' Number_of_Messages still holds the count from before the deletion, so removing the last
        ' record (3 of 3) clears the selection; otherwise the same number now points at the record
        ' that followed.
        If Selected_Message >= Number_of_Messages Then
            Selected_Message = 0
            SaveData()
        End If
        fMsgWindow_Load(Me, New System.EventArgs())
        Exit Sub
ErrOpen:
        MsgBox("Error reading from " & My.Application.Info.DirectoryPath & "\LIN.MSG!")
        Exit Sub
ErrWrit:
        MsgBox("Error writing to " & My.Application.Info.DirectoryPath & "\LIN.TMP!")
        ' Each close gets its own handler, so a failure closing channel 1 still goes on to close
        ' channel 3.
        On Error GoTo TmpCloseOutput
        FileClose(1)
TmpCloseOutput:
        On Error GoTo TmpClosed
        FileClose(3)
TmpClosed:
        On Error Resume Next
        Exit Sub
ErrReadTmp:
        MsgBox("Error reading from " & My.Application.Info.DirectoryPath & "\LIN.TMP!")
        Exit Sub
ErrWritMsg:
        MsgBox("Error writing to " & My.Application.Info.DirectoryPath & "\LIN.MSG!")
        On Error GoTo MsgCloseOutput
        FileClose(1)
MsgCloseOutput:
        On Error GoTo MsgClosed
        FileClose(3)
MsgClosed:
        On Error Resume Next
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        If Selected_Message < 1 Then
            MsgBox("No selected message!")
            Exit Sub
        End If
        If Selected_Message > Number_of_Messages Then
            MsgBox("Illegal selected message!")
            Exit Sub
        End If
        VB6.ShowForm(fAddMsg, 1, Me)
        fAddMsg.Close()
        fMsgWindow_Load(Me, New System.EventArgs())
    End Sub

    Private Sub fMsgWindow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim I As Short
        Dim Record As String = ""
        On Error GoTo ErrNotExist
        FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Input)
        On Error GoTo ErrReadAll
        ' The count starts at 1 and rises once per record, so it ends one too high and is reduced
        ' at the label below; 3 records give 4, then 3.
        Number_of_Messages = 1
        Do While Not EOF(1)
            Input(1, Record)
            Number_of_Messages = Number_of_Messages + 1
            ' After the 1000th record the count is 1001; if more data remains, reading stops and
            ' the count becomes 1000.
            If Number_of_Messages > 1000 And Not EOF(1) Then
                MsgBox(My.Application.Info.DirectoryPath & "\LIN.MSG has more than 1000 msgs!  We only have memory for 1000.")
                GoTo ErrReadAll
            End If
        Loop
        ' Normal end of file takes the same path as a read error.
        GoTo ErrReadAll
ErrNotExist:
        ' A missing file leaves the count at zero and does not rebuild the list.
        On Error Resume Next
        lMsgAvail.Text = "0"
        Number_of_Messages = 0
        Exit Sub
ErrReadAll:
        On Error Resume Next
        FileClose(1)
        Text1.Text = ""
        Number_of_Messages = Number_of_Messages - 1
        lMsgAvail.Text = VB6.Format(Number_of_Messages, "#0")
        ' The second pass reopens the file and writes one line per record ending in CR LF, which
        ' the click and number handlers count to find lines.
        On Error GoTo ErrOpen
        FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Input)
        For I = 1 To Number_of_Messages
            Input(1, Record)
            Text1.Text = Text1.Text & "Message" & Str(I) & ": " & Record & Chr(13) & Chr(10)
        Next I
        FileClose(1)
        On Error Resume Next
        ' Writing the selection number here can raise Text2_TextChanged, which highlights the
        ' matching line.
        Text2.Text = VB6.Format(Selected_Message, "#0")
        Exit Sub
ErrOpen:
        MsgBox("Error reading " & My.Application.Info.DirectoryPath & "\LIN.MSG!")
        FileClose(1)
        Text2.Text = VB6.Format(Selected_Message, "#0")
    End Sub

    Private Sub Text1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Click
        Dim Pos As Integer
        Dim I As Integer
        Dim J As Short
        Pos = Text1.SelectionStart
        J = 1
        If Len(Text1.Text) > 0 Then
            For I = 1 To Len(Text1.Text)
                If I = Pos Then
                    Exit For
                End If
                If Mid(Text1.Text, I, 1) = Chr(13) Then
                    J = J + 1
                End If
            Next I
        Else
            ' For an empty list J is 0, so the number box is left as it is.
            J = 0
        End If
        If J > 0 Then
            Text2.Text = VB6.Format(J, "#0")
        End If
    End Sub

    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        Dim I As Short
        Dim J As Integer
        On Error GoTo TypeError2
        ' Val returns 0 for non-numeric text, so such text lands in the out-of-range branch; an
        ' empty box clears the selection and any other bad value resets it to 1.
        If Val(Text2.Text) < 1 Or Val(Text2.Text) > Number_of_Messages Then
            If Text2.Text = "" Then
                Selected_Message = 0
                SaveData()
            Else
                GoTo TypeError
            End If
        Else
            GoTo ShowMsg
        End If
NoSuchMsg:
        ' A red background marks a number that has no matching line in the list.
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
        GoTo Done
TypeError:
        Text2.Text = "1"
        Selected_Message = 1
        SaveData()
        On Error Resume Next
        GoTo FindMsg
Done:
        On Error Resume Next
        Exit Sub
ShowMsg:
        On Error Resume Next
        Selected_Message = Val(Text2.Text)
        SaveData()
FindMsg:
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
        J = 0
        I = 1
        Do While I <> Selected_Message
            If J >= Len(Text1.Text) Then
                ' If the text runs out before the line is reached, the number is flagged red.
                GoTo NoSuchMsg
            End If
            J = J + 1
            If Mid(Text1.Text, J, 1) = Chr(13) Then
                I = I + 1
            End If
        Loop
        Text1.SelectionStart = J
        ' The second loop extends the highlight up to and including the CR that ends the selected
        ' line, or to the end of the text.
        Do While I = Selected_Message
            If J >= Len(Text1.Text) Then
                Exit Do
            End If
            J = J + 1
            If Mid(Text1.Text, J, 1) = Chr(13) Then
                I = I + 1
            End If
        Loop
        Text1.SelectionLength = J - Text1.SelectionStart
        Exit Sub
TypeError2:
        ' Any runtime error in this handler resets the selection to 1 and clears the red flag.
        On Error Resume Next
        Text2.Text = "1"
        Selected_Message = 1
        SaveData()
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
    End Sub
End Class
