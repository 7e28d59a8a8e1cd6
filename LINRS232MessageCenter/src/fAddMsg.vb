' Edits one LIN message, held as a string of two-digit hex bytes each followed by a space, and
' saves it as record Selected_Message of LIN.MSG in the application directory. On load the
' selected record is read into the shared Message string, and FillData shows nine bytes at a time
' in the tMsgData boxes, starting at the scroll offset MsgIndex, with byte numbers in lNum. Each
' edit in a box is spliced back into Message at byte MsgIndex plus the box index, and InFillData
' keeps box updates made by FillData from starting another refill. Command2 checks the whole
' string and rebuilds LIN.MSG through LIN.TMP, appending when Selected_Message is past
' Number_of_Messages.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class fAddMsg
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' MAX_ON_SCREEN is the number of byte boxes and labels, indexed 0 to 8 in the control arrays.
	''' </summary>
	Private Const MAX_ON_SCREEN As Short = 9, MAX_MSG_LENGTH As Short = 9
	
	Dim Valid As Boolean
	''' <summary>
	''' Zero-based number of the first byte shown, so box i holds byte MsgIndex + i, whose text
	''' starts at character (MsgIndex + i) * 3 + 1 of Message.
	''' </summary>
	Dim MsgIndex As Short
	''' <summary>
	''' True while FillData writes the boxes, so the TextChanged events this causes do not call
	''' FillData again.
	''' </summary>
	Dim InFillData As Boolean
	
	''' <summary>
	''' Closes without writing Message; when the selection pointed past the last record, it is reset
	''' to 1 and SaveData runs before hiding.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If Selected_Message > Number_of_Messages Then
			Selected_Message = 1
			SaveData()
		End If
		Me.Hide()
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		
        Dim buffer As String
		Dim Index, Msg As Short
		buffer = ""
		Valid = True
		
		' Every third character must be a space, the first must be 0 to 3 and the rest hex, so "3A
		' 0F " passes while "4A " fails at character 1 and "3A0F" at character 3. Setting Index to
		' Len ends the loop at the first failure.
		For Index = 1 To Len(Message)
			If Index Mod 3 = 0 Then
				If Mid(Message, Index, 1) <> " " Then
					Valid = False
					Index = Len(Message)
				End If
			Else
				If Index = 1 Then
					If Mid(Message, Index, 1) >= "0" And Mid(Message, Index, 1) <= "3" Then
					Else
						Valid = False
						Index = Len(Message)
					End If
				Else
					If Mid(Message, Index, 1) >= "0" And Mid(Message, Index, 1) <= "9" Then
					Else
						If Mid(Message, Index, 1) >= "a" And Mid(Message, Index, 1) <= "f" Then
						Else
							If Mid(Message, Index, 1) >= "A" And Mid(Message, Index, 1) <= "F" Then
							Else
								Valid = False
								Index = Len(Message)
							End If
						End If
					End If
				End If
			End If
		Next Index
		
        If Valid Then
			' LIN.MSG is opened only when it has records; with none, the temp file gets only the
			' new message.
			If Number_of_Messages > 0 Then
				On Error GoTo MsgReadError
				FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Input)
			End If
			On Error GoTo TmpWriteError
			FileOpen(3, My.Application.Info.DirectoryPath & "\LIN.TMP", OpenMode.Output)
			On Error GoTo CopyError
			If Selected_Message > 1 And Number_of_Messages >= 1 Then
				For Msg = 1 To Selected_Message - 1
					Input(1, buffer)
					WriteLine(3, buffer)
				Next Msg
			End If
			' The edited message takes the selected record's place; records before it were copied
			' unchanged.
			PrintLine(3, Message)
			If Selected_Message < Number_of_Messages Then
				' This read consumes the old selected record so it is dropped. With 5 records and
				' selection 2: record 1 is copied, the new text written, record 2 skipped and
				' records 3 to 5 copied.
				Input(1, buffer)
				For Msg = Selected_Message + 1 To Number_of_Messages
					Input(1, buffer)
					WriteLine(3, buffer)
				Next Msg
			End If
			If Number_of_Messages > 0 Then
				FileClose(1)
			End If
			FileClose(3)
			
			' Second pass overwrites LIN.MSG with every record of LIN.TMP.
			On Error GoTo TmpReadError
			FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.TMP", OpenMode.Input)
			On Error GoTo MsgWriteError
			FileOpen(3, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Output)
			Do While Not EOF(1)
				Input(1, buffer)
				WriteLine(3, buffer)
			Loop 
			
			FileClose(3)
			On Error GoTo TmpReadError
			FileClose(1)
			On Error Resume Next
			
			' The count grows only when the message was appended after the last record.
			If Selected_Message > Number_of_Messages Then
				Number_of_Messages = Number_of_Messages + 1
			End If
			
			Me.Hide()
		Else
			MsgBox("Message entered is not valid.")
		End If
		Exit Sub

' Each label matches the On Error target set before the step that failed; the close steps set
' their own targets so a second failure still ends the sub.
TmpReadError:
		MsgBox(My.Application.Info.DirectoryPath & "\LIN.TMP could not be opened for input.")
		Exit Sub
MsgWriteError:
		MsgBox("Error writing to " & My.Application.Info.DirectoryPath & "\LIN.MSG!")
		On Error GoTo CloseInput
		FileClose(3)
CloseInput:
		On Error GoTo Closed
		FileClose(1)
Closed:
		Exit Sub
MsgReadError:
		MsgBox("Could not open file " & My.Application.Info.DirectoryPath & "\LIN.MSG for reading.")
		Exit Sub
TmpWriteError:
		If Number_of_Messages > 0 Then
			FileClose(1)
		End If
		MsgBox("Could not open file " & My.Application.Info.DirectoryPath & "\LIN.TMP for writing.")
		Exit Sub
CopyError:
		MsgBox("File error modifying " & My.Application.Info.DirectoryPath & "\LIN.MSG.")
		On Error Resume Next
		FileClose(1)
		FileClose(3)

	End Sub
	
    Private Sub fAddMsg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        Dim Index As Short
		Dim buffer As String
		buffer = ""
		Valid = True
		InFillData = False
		For Index = 1 To MAX_ON_SCREEN
			lNum(Index - 1).Text = VB6.Format(Index, "#0")
			tMsgData(Index - 1).Text = ""
		Next Index
		MsgIndex = 0
		Message = ""
		' With the selection past the count, Message stays empty and a new message is started.
		If Selected_Message <= Number_of_Messages Then
			On Error GoTo ReadError
			FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Input)
			' Records are read in order, so the buffer ends holding the selected one.
			For Index = 1 To Selected_Message
				Input(1, buffer)
				System.Windows.Forms.Application.DoEvents()
			Next Index
			FileClose(1)

			On Error Resume Next
			Message = buffer
			If Not (InFillData) Then
				FillData()
			End If
			
		End If
		Exit Sub
ReadError:
		On Error Resume Next
		MsgBox("Error reading " & My.Application.Info.DirectoryPath & "\LIN.MSG!")
		FileClose(1)

	End Sub
	
	''' <summary>
	''' Takes the new scroll value as the first byte shown and redraws unless a refill is in
	''' progress.
	''' </summary>
	Private Sub HScroll1_Change(ByVal newScrollValue As Integer)
		MsgIndex = newScrollValue
		If Not (InFillData) Then
			FillData()
		End If
		
	End Sub
	
    Private Sub tMsgData_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tMsgData.TextChanged
		' Zero-based box number; the byte it edits is MsgIndex + Index.
		Dim Index As Short = tMsgData.GetIndex(eventSender)
        Dim buffer As String

        ' Fewer than two characters marks the box red and leaves Message unchanged.
        If Len(tMsgData(Index).Text) < 2 Then
            GoTo BadData
        End If

        ' Assigning the last two characters changes Text, which runs this handler again with the
        ' two-character value.
        If Len(tMsgData(Index).Text) > 2 Then
            tMsgData(Index).Text = Microsoft.VisualBasic.Right(tMsgData(Index).Text, 2)
        End If
        If Mid(tMsgData(Index).Text, 1, 1) >= "0" And Mid(tMsgData(Index).Text, 1, 1) <= "9" Then
        Else
            If Mid(tMsgData(Index).Text, 1, 1) >= "a" And Mid(tMsgData(Index).Text, 1, 1) <= "f" Then
            Else
                If Mid(tMsgData(Index).Text, 1, 1) >= "A" And Mid(tMsgData(Index).Text, 1, 1) <= "F" Then
                Else
                    GoTo BadData
                End If
            End If
        End If
        If Mid(tMsgData(Index).Text, 2, 1) >= "0" And Mid(tMsgData(Index).Text, 2, 1) <= "9" Then
        Else
            If Mid(tMsgData(Index).Text, 2, 1) >= "a" And Mid(tMsgData(Index).Text, 2, 1) <= "f" Then
            Else
                If Mid(tMsgData(Index).Text, 2, 1) >= "A" And Mid(tMsgData(Index).Text, 2, 1) <= "F" Then
                Else
                    GoTo BadData
                End If
            End If
        End If

        tMsgData(Index).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))

' Pads Message until it reaches the end of the edited byte, putting a space at every third
' position and "0" elsewhere. With Message "" and byte 1, it grows to "00 00 ".
SuperSize:
        If Len(Message) < ((MsgIndex + Index) * 3 + 3) Then
            If Len(Message) Mod 3 = 2 Then
                Message = Message & " "
            Else
                Message = Message & "0"
            End If
            GoTo SuperSize
        End If

        ' Splice: text before the byte, the new byte and a space, then everything after the old
        ' byte. Byte 1 of "01 02 03 " set to "AB" gives "01 " & "AB " & "03 " = "01 AB 03 ".
        If (MsgIndex + Index) > 0 Then
            buffer = Mid(Message, 1, (MsgIndex + Index) * 3)
        Else
            buffer = ""
        End If
        If Len(tMsgData(Index).Text) < 1 Then
            buffer = buffer & "00 "
        ElseIf Len(tMsgData(Index).Text) < 2 OrElse Mid(tMsgData(Index).Text, 2, 1) = " " Then
            buffer = buffer & "0" & Microsoft.VisualBasic.Left(tMsgData(Index).Text, 1) & " "
        Else
            buffer = buffer & Mid(tMsgData(Index).Text, 1, 2) & " "
        End If
        If Len(Message) > ((MsgIndex + Index) * 3 + 3) Then
            buffer = buffer & Mid(Message, ((MsgIndex + Index) * 3) + 4, Len(Message) - ((MsgIndex + Index) * 3 + 3))
        End If
        Message = buffer
        If Not (InFillData) Then
            FillData()
        End If

        Exit Sub
BadData:
        tMsgData(Index).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
        Valid = False
    End Sub
	
	Private Sub tMsgData_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tMsgData.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = tMsgData.GetIndex(eventSender)
        Dim buffer As String

        ' Enter or line feed moves focus to the next box, at most box 8, and redraws.
        If KeyAscii = 13 Or KeyAscii = 10 Then
            Index = Index + 1
            While Index > 8
                Index = Index - 1
            End While
            HScroll1.Value = MsgIndex
            tMsgData(Index).Focus()
            FillData()

        ElseIf KeyAscii = 8 Or KeyAscii = 127 Then
            ' Backspace or Delete in an empty box cuts Message before this byte, dropping it and
            ' every later byte, then clears the boxes after it. Box 2 with MsgIndex 0 turns "01 02
            ' 03 04 " into "01 02 ".
            If tMsgData(Index).Text = "" Then
                tMsgData(Index).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
                If MsgIndex + Index > 0 Then
                    Message = Microsoft.VisualBasic.Left(Message, (MsgIndex + Index) * 3)
                Else
                    Message = ""
                End If
                While Index < 8
                    Index = Index + 1
                    tMsgData(Index).Text = ""
                    tMsgData(Index).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
                End While
            Else
                ' Otherwise the last character is removed and the byte spliced again; one
                ' remaining character gets a leading zero, so "AB" becomes "A" and is stored as
                ' "0A ". This Text change also runs TextChanged.
                tMsgData(Index).Text = Microsoft.VisualBasic.Left(tMsgData(Index).Text, Len(tMsgData(Index).Text) - 1)
                If MsgIndex + Index > 0 Then
                    buffer = Mid(Message, 1, (MsgIndex + Index) * 3)
                Else
                    buffer = ""
                End If
                If Len(tMsgData(Index).Text) < 1 Then
                    buffer = buffer & "00 "
                ElseIf Len(tMsgData(Index).Text) < 2 OrElse Mid(tMsgData(Index).Text, 2, 1) = " " Then
                    buffer = buffer & "0" & Microsoft.VisualBasic.Left(tMsgData(Index).Text, 1) & " "
                Else
                    buffer = buffer & Mid(tMsgData(Index).Text, 1, 2) & " "
                End If
                If Len(Message) > ((MsgIndex + Index) * 3 + 3) Then
                    buffer = buffer & Mid(Message, ((MsgIndex + Index) * 3) + 4, Len(Message) - ((MsgIndex + Index) * 3 + 3))
                End If
                Message = buffer
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
	
    ''' <summary>
    ''' Reads Message from character Column: each slot needs two hex characters and a space. A bad
    ''' pair blanks the box in red and moves Column to the start of the next three-character group.
    ''' </summary>
    Private Sub FillData()
        Dim Index, Column As Short
        InFillData = True
        Column = 1 + (MsgIndex * 3)

        For Index = 1 To MAX_ON_SCREEN
            lNum(Index - 1).Text = MsgIndex + Index
        Next Index

        ' Index is the one-based byte number; its box is Index - (MsgIndex + 1).
        For Index = MsgIndex + 1 To MsgIndex + MAX_ON_SCREEN

            ' Message ended before this slot, so blanking below starts at this slot.
            If Len(Message) < Column Then
                GoTo OutOfFillData
            End If

            If Mid(Message, Column, 1) >= "0" And Mid(Message, Column, 1) <= "9" Then
            Else
                If Mid(Message, Column, 1) >= "a" And Mid(Message, Column, 1) <= "f" Then
                Else
                    If Mid(Message, Column, 1) >= "A" And Mid(Message, Column, 1) <= "F" Then
                    Else
                        Column = Column + 3
                        GoTo BadData
                    End If
                End If
            End If
            Column = Column + 1

            If Len(Message) < Column Then
            Else
                If Mid(Message, Column, 1) >= "0" And Mid(Message, Column, 1) <= "9" Then
                    GoTo GoodData
                End If
                If Mid(Message, Column, 1) >= "a" And Mid(Message, Column, 1) <= "f" Then
                    GoTo GoodData
                End If
                If Mid(Message, Column, 1) >= "A" And Mid(Message, Column, 1) <= "F" Then
                    GoTo GoodData
                End If
            End If
            Column = Column + 2
            GoTo BadData

GoodData:
            Column = Column + 1
            tMsgData(Index - (MsgIndex + 1)).Text = Mid(Message, Column - 2, 2)
            tMsgData(Index - (MsgIndex + 1)).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))

            ' Column now points at the separator. If Message ends there the filled slot is kept
            ' and Index moves past it before blanking.
            If Len(Message) < Column Then
                Index = Index + 1
                GoTo OutOfFillData
            Else
                ' A non-space separator falls into BadData, so the box just filled is cleared and
                ' marked red, and Column starts the next group.
                If Mid(Message, Column, 1) <> " " Then
                    Column = Column + 1
                Else
                    Column = Column + 1
                    GoTo NextIndex
                End If
            End If

BadData:
            Valid = False
            tMsgData(Index - (MsgIndex + 1)).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            tMsgData(Index - (MsgIndex + 1)).Text = ""
NextIndex:
        Next Index
OutOfFillData:
        Valid = True
        ' When the loop runs to the end, Index is MsgIndex+MAX_ON_SCREEN+1 and nothing is blanked.
        While Index <= MsgIndex + MAX_ON_SCREEN
            tMsgData(Index - (MsgIndex + 1)).Text = ""
            tMsgData(Index - (MsgIndex + 1)).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
            Index = Index + 1
        End While

        InFillData = False
    End Sub
	
    ''' <summary>
    ''' Only the end of a scroll updates the offset, so a drag redraws once.
    ''' </summary>
    Private Sub HScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                HScroll1_Change(eventArgs.NewValue)
        End Select
    End Sub
End Class
