' Runs the main window of a tool that talks to LIN interface boxes over RS232 serial ports, one
' port per listed node. The Load handler does not return while the program runs: it reads LIN.CFG,
' opens the ports and queries each box. It then loops on DoEvents and RecvBackgroundTask,
' rerunning the query or pushing all settings whenever SendQuery or SendSettings is set.
' Timer1_Tick advances the HundredMsec tick count that every timeout here is measured from, sends
' repeated messages, and moves incoming bytes into the per-node recvstr buffers. Every outgoing
' frame goes through Send_Message, and In_Message_Send keeps the timer from starting a second
' frame while one is being written. File number 1 is opened only briefly to read LIN.MSG or
' LIN.CFG, while file number 2 stays open as the log between the start and stop logging buttons.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.IO
Imports System.Threading
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Drawing.Icon
Imports System.Drawing
Imports System.Windows.Forms

Partial Friend Class fTop
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Both durations are counted in HundredMsec ticks and compared through Elapsed with
	''' RepeatStamp and RepeatStamp2 in Timer1_Tick, so the second message of a pair is resent at
	''' about half the rate of the first.
	''' </summary>
	Const Repeat_Duration As Short = 1 'Repeat_Duration is amount of time between repetitions of a message in 1/10 seconds
	Const Repeat_Duration2 As Short = 2 'Repeat_Duration2 is amount of time between repetitions of a message in 1/10 seconds

	''' <summary>
	''' NextXmit stays within 0 to 63, the range of LIN IDs, and wraps from 63 back to 0 in the
	''' mismatch test sequence.
	''' </summary>
	Public NextXmit As Short 'used for internal counting of messagecounters
	''' <summary>
	''' XmitLen steps through 1 to 8 and then back to 1, one step per mismatch test message.
	''' </summary>
	Public XmitLen As Short 'length of internal counters
	Public SubCode As Short 'subcodes for background tasks of sends to LIN boxes
	Public SendQuery As Boolean 'when true, query for status from all nodes
	''' <summary>
	''' Send_Message yields through DoEvents while writing, so Timer1_Tick can run in the middle of
	''' a frame; the timer checks this flag before it starts a repeat send.
	''' </summary>
	Public In_Message_Send As Boolean 'when true, not to re-enter message send routine
	Public SendHeader As String 'header string for sending messages
	Public RespRecvd As Boolean 'to tell when a response has been detected

	Dim Repeat_Name_String As String 'String for display of hex values of repeated message
	Dim Repeat_Name_String2 As String 'String for display of hex values of repeated message
	Dim Repeat_String As String 'Raw hex value of characters to send for repeated message
	Dim Repeat_String2 As String 'Raw hex value of characters to send for repeated message
	''' <summary>
	''' Timer1_Tick zeroes RepeatStamp, RepeatStamp2 and TimeStamp together with HundredMsec when
	''' the count reaches &amp;H7FFF.
	''' </summary>
	Dim RepeatStamp As Short 'time stamp to let when send repeat message
	Dim RepeatStamp2 As Short 'time stamp to let when send repeat message
	''' <summary>
	''' pos and lline are used only by Select_Node; tNodeList_Click declares its own local pos.
	''' </summary>
	Dim pos As Integer 'pointer
	Dim lline As Short 'line pointer
	Dim TimeStamp As Short 'Time stamp
	''' <summary>
	''' Set when a mismatch test message goes out; if the pending ack is still awaited 1200 ticks
	''' later, Timer1_Tick rewinds NextXmit so the same ID is sent again.
	''' </summary>
	Dim PendingAckStamp As Short 'Stamp to watch for ack timeouts when waiting for pending acks


	'******************************************************************************
	'
	' Project:     LIN RS232 Message Center
	'
	' Module:      Form LINRS232MessageCenter
	'
	' File Name:   LINRS232MessageCenter.vbw
	'
	' Function:    This module contains all the code necessary for sending and
	'              receiving serial messages over the LIN bus and communicating
	'              with the RS232 serial port.  This is the main form of the
	'              project.
	'
	'******************************************************************************

	Private Sub fTop_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated
		' Brings the wakeup button back in line with wakeupenabled each time the window is
		' activated.
		If wakeupenabled = True Then
			bWakeup.Enabled = True
		Else
			bWakeup.Enabled = False
		End If
	End Sub

	Private Sub fTop_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed
		' File 2 is the log opened by bStartLogging_Click; setting Quit then ends the loop in
		' fTop_Load, which stops the application.
		If logging = True Then
			FileClose(2)
		End If
		Quit = True
	End Sub

	Private Sub bStartLogging_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bStartLogging.Click
		' Only one log can be open at a time; a second start just reports the file already in use.
		If logging = False Then
			On Error GoTo Cancelled
			CDSave.Title = "Select Log File to Save As"
			' Cancel jumps to Cancelled, and so does any error raised by the dialog itself,
			' because that handler stays active until the file is opened.
			If CDSave.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then GoTo Cancelled
			On Error GoTo OpenError
			' logfilesize starts from zero for each new log and is reported when logging stops.
			logfilesize = 0
			FileOpen(2, CDSave.FileName, OpenMode.Output)
			logging = True
		Else
			MsgBox("Logging has already been started using log file " & CDSave.FileName, MsgBoxStyle.Information, "Notice")
		End If
		Exit Sub
OpenError:
		On Error Resume Next
		MsgBox("Could not open " & CDSave.FileName & " for writing!", MsgBoxStyle.Critical, "Error")
		' Clearing the name keeps a path that failed to open from being shown later as the current
		' log.
		CDSave.FileName = ""
		Exit Sub
Cancelled:
		On Error Resume Next
		MsgBox("Logging cancelled.")
	End Sub

	Private Sub bStopLogging_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bStopLogging.Click
		If logging = False Then
			MsgBox("Logging has not been started yet!", MsgBoxStyle.Exclamation, "Error")
		Else
			On Error GoTo CloseError
			' If the close fails, logging stays True, because the flag is cleared only after
			' FileClose returns.
			FileClose(2)
			logging = False
			MsgBox("Log file size " & VB6.Format(logfilesize, "#0") & " saved to " & CDSave.FileName, MsgBoxStyle.Information, "Log File Saved")
			Exit Sub
CloseError:
			On Error Resume Next
			MsgBox("Could not close " & CDSave.FileName, MsgBoxStyle.Critical, "Error")
		End If
	End Sub

	Private Sub bAddNode_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bAddNode.Click
		fAddNode.Show()
	End Sub
	Private Sub bConfigure_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bConfigure.Click
		fConfigure.Show()
	End Sub
	Private Sub bEditMsg_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bEditMsg.Click
		fMsgWindow.Show()
	End Sub
	Private Sub bQuery_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bQuery.Click
		' Only raises SendQuery; the loop in fTop_Load sees it, clears it and reruns the revision
		' and status query on every node.
		If Number_of_Ports > 0 Then
			SendQuery = True
		Else
			MsgBox("No nodes to query!")
		End If
	End Sub
	Private Sub bRemoveNode_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bRemoveNode.Click
		' SelectedNode is 1-based while PortNum and GetPort are 0-based, so node n uses index n -
		' 1.
		If SelectedNode < 1 Then
			MsgBox("No selected node!")
		ElseIf SelectedNode > Number_of_Ports Then
			MsgBox("Illegal selected node!")
		Else
			Dim Ans As MsgBoxResult
			Dim Node As Short
			Dim ListedNode As Short
			Ans = MsgBox("Are you sure you want to delete node" & Str(SelectedNode) & " (COM" & VB6.Format(PortNum(SelectedNode - 1), "#0") & ")?", MsgBoxStyle.YesNoCancel, "Confirm Delete Message")
			If Ans <> MsgBoxResult.Yes Then Exit Sub
			' Shifts the later port numbers and ports down one place to close the gap, then saves
			' and rebuilds the numbered list so that line numbers match the indices again.
			For Node = SelectedNode + 1 To Number_of_Ports
				' Example with three nodes and node 1 removed: the pass for Node 2 moves index 1
				' into index 0, the pass for Node 3 moves index 2 into index 1, and the highest
				' port is left closed by its last Close.
				PortNum(Node - 2) = PortNum(Node - 1)
				' Each port is closed before its name changes, because SerialPort does not allow
				' PortName to be set while the port is open.
				GetPort(Node - 1).Close()
				GetPort(Node - 2).Close()
				GetPort(Node - 2).PortName = GetPort(Node - 1).PortName
				GetPort(Node - 2).Open()
			Next Node
			Number_of_Ports = Number_of_Ports - 1
			SaveData()
			tNodeList.Text = ""
			For ListedNode = 1 To Number_of_Ports
				tNodeList.Text = tNodeList.Text & VB6.Format(ListedNode, "#0") & ": COM" & VB6.Format(PortNum(ListedNode - 1), "#0") & vbNewLine
			Next ListedNode
			' Selection goes back to node 1, and Select_Node is skipped when no nodes remain,
			' since there would be no line to find.
			SelectedNode = 1
			If Number_of_Ports > 0 Then Select_Node()
		End If
	End Sub
	Private Sub bRepeat_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bRepeat.Click
		Dim Temps As String = ""
		Dim tS As Short
		Dim tS1 As Short

		' The button stays disabled while the message is read and is enabled again on every exit,
		' the error labels included.
		bRepeat.Enabled = False
		' A second click stops repeating: Repeat_ID 0 is the off state, so both IDs are cleared
		' and Timer1_Tick stops sending.
		If Repeat_ID <> 0 Then

			Repeat_ID = 0
			If Repeat_ID2 <> 0 Then
				Repeat_ID2 = 0
				bRepeat.Text = "Send Selected Message(s) Repeatedly"
			Else
				bRepeat.Text = "Send Selected Message Repeatedly"
			End If
			bRepeat.Enabled = True
		ElseIf Number_of_Ports = 0 Then
			MsgBox("No nodes to send messages on!")
			bRepeat.Enabled = True
		ElseIf SelectedNode = 0 Then
			MsgBox("No node selected!")
			bRepeat.Enabled = True
		ElseIf SelectedNode > Number_of_Ports Then
			MsgBox("Illegal selected node!")
			bRepeat.Enabled = True
		Else
			' In mismatch mode no message is read; Repeat_ID = 1 only switches on the numbered
			' test sequence that Timer1_Tick builds by itself.
			If MismatchError = True Then
				Repeat_ID = 1
				Repeat_ID2 = 0
				RepeatStamp = HundredMsec
			ElseIf Selected_Message < 1 Then
				MsgBox("No message selected.")
				bRepeat.Enabled = True
				Exit Sub
			Else

				On Error GoTo ReadError
				FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Input)
				On Error GoTo NoSuchMessage
				' The selected message is the Nth entry of LIN.MSG. Reading past the end of the
				' file lands at NoSuchMessage.
				For tS1 = 1 To Selected_Message
					' Input reads one delimited field per call, so after the loop Temps holds
					' entry number Selected_Message.
					Input(1, Temps)
				Next tS1
				FileClose(1)
				On Error Resume Next
				' An entry is two hex digits of ID followed by space-separated hex bytes, so fewer
				' than two characters means there is no ID.
				If Len(Temps) < 2 Then
					MsgBox("Messages must have at least 1 byte of data.")
					bSendMsg.Enabled = True
					bRepeat.Enabled = True
					Exit Sub
				End If
				HexToChar(VB.Left(Temps, 2))
				tS = HexNum
				' IDs are limited to 0 to 63, the low six bits.
				If tS > 63 Then
					MsgBox("The 1st byte of the message is the ID.  " & "ID's must have the 2 most signficant bits set to 0.  The LIN Box automatically calculates " & "the parity bits that get put there.")
					bSendMsg.Enabled = True
					bRepeat.Enabled = True
					Exit Sub
				End If
				' Stored as ID + 1 so that ID 0 stays distinct from the off value 0, and the
				' senders subtract 1 again. For "12 AB CD", HexToChar gives 18 and Repeat_ID
				' becomes 19.
				Repeat_ID = tS + 1
				Repeat_Name_String = Temps
				Repeat_String = ""
				' Data hex pairs start at character 4 and then every third character, which skips
				' the separating spaces: "12 AB CD" yields the bytes &HAB and &HCD.
				For tS1 = 4 To Len(Temps) Step 3
					HexToChar(Mid(Temps, tS1, 2))
					Repeat_String = Repeat_String & Chr(HexNum)
				Next tS1
				' Stamping now makes the first repeat wait one Repeat_Duration.
				RepeatStamp = HundredMsec
				' With Repeat2 on, the entry just before the selected one is also repeated on its
				' own schedule; entry 1 has no entry before it, so it repeats alone.
				If Selected_Message > 1 And Repeat2 = True Then

					On Error GoTo ReadError
					FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Input)
					On Error GoTo NoSuchMessage
					For tS1 = 1 To Selected_Message - 1
						Input(1, Temps)
					Next tS1
					FileClose(1)
					On Error Resume Next
					' A problem with the second entry only leaves Repeat_ID2 at 0, with no
					' message, so the first message still repeats.
					If Len(Temps) < 2 Then
						Repeat_ID2 = 0
					Else
						HexToChar(VB.Left(Temps, 2))
						tS = HexNum
						If tS > 63 Then

							Repeat_ID2 = 0
						Else
							Repeat_ID2 = tS + 1
							Repeat_Name_String2 = Temps
							Repeat_String2 = ""
							For tS1 = 4 To Len(Temps) Step 3
								HexToChar(Mid(Temps, tS1, 2))
								Repeat_String2 = Repeat_String2 & Chr(HexNum)
							Next tS1
							RepeatStamp2 = HundredMsec

						End If
					End If
				End If
			End If
			' The button now offers to stop, and its wording tells whether one or two messages are
			' repeating.
			If Repeat_ID2 <> 0 Then
				bRepeat.Text = "Stop Sending Repeat Messages"
			Else
				bRepeat.Text = "Stop Sending Repeat Message"

			End If
			bRepeat.Enabled = True
		End If
		Exit Sub
ReadError:
		On Error Resume Next
		MsgBox("Error reading " & My.Application.Info.DirectoryPath & "\LIN.MSG!")
		FileClose(1)
		bSendMsg.Enabled = True
		bRepeat.Enabled = True
		Exit Sub
NoSuchMessage:
		On Error Resume Next
		MsgBox("Undefined selected message!")
		FileClose(1)
		bSendMsg.Enabled = True
		bRepeat.Enabled = True
	End Sub

	Private Sub bSendMsg_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bSendMsg.Click
		Dim Temps As String = ""
		Dim tS As Short
		Dim tS1 As Short
		Dim localstr As String

		If Number_of_Ports = 0 Then
			MsgBox("No nodes to send messages on!")
			Exit Sub
		ElseIf SelectedNode = 0 Then
			MsgBox("No node selected!")
			Exit Sub
		ElseIf SelectedNode > Number_of_Ports Then
			MsgBox("Illegal selected node!")
			Exit Sub
		ElseIf Selected_Message < 1 Then
			MsgBox("No message selected.")
			Exit Sub
		End If

		' Disabled so that a second click cannot start another read and send while this one yields
		' through DoEvents.
		bSendMsg.Enabled = False

		On Error GoTo ReadError
		FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.MSG", OpenMode.Input)
		On Error GoTo NoSuchMessage
		For tS1 = 1 To Selected_Message
			Input(1, Temps)
		Next tS1
		FileClose(1)
		On Error Resume Next
		If Len(Temps) < 2 Then
			MsgBox("Messages must have at least 1 byte of data.")
			bSendMsg.Enabled = True
			Exit Sub
		End If
		HexToChar(VB.Left(Temps, 2))
		tS = HexNum
		If tS > 63 Then
			MsgBox("The 1st byte of the message is the ID.  " & "ID's must have the 2 most signficant bits set to 0.  The LIN Box automatically calculates " & "the parity bits that get put there.")
			bSendMsg.Enabled = True
			Exit Sub
		End If
		localstr = ""
		' Same decoding as in bRepeat_Click: localstr receives the raw data bytes, not the hex
		' text.
		For tS1 = 4 To Len(Temps) Step 3
			HexToChar(Mid(Temps, tS1, 2))
			localstr = localstr & Chr(HexNum)
		Next tS1
		On Error GoTo PortError
		' CTS held by the box means it can take data. Without it, the code polls for up to 20
		' ticks before it reports the box as not connected.
		If GetPort(SelectedNode - 1).CtsHolding Then
			GoTo Send
		Else
			GoTo WaitForBox
		End If
Send:
		Add_Text(PortNum(SelectedNode - 1), "TX: Message " & Temps)
		' tS is passed ByRef, but it is already below 64 here, so Send_Message leaves it
		' unchanged.
		Send_Message(SelectedNode - 1, tS, localstr)
		GoTo Done
WaitForBox:
		TimeStamp = HundredMsec
		System.Windows.Forms.Application.DoEvents()
		' HundredMsec advances only in Timer1_Tick, and the DoEvents calls are what let the timer
		' run during this wait.
		Do While (Elapsed(TimeStamp) < 20)
			If GetPort(SelectedNode - 1).CtsHolding Then
				GoTo Send
			Else
				System.Windows.Forms.Application.DoEvents()
			End If
		Loop

		Add_Text(PortNum(SelectedNode - 1), "LIN Box is not connected!")
Done:
		bSendMsg.Enabled = True
		Exit Sub
PortError:
		On Error Resume Next
		Add_Text(PortNum(SelectedNode - 1), "Trouble accessing COM port")
		bSendMsg.Enabled = True
		Exit Sub
ReadError:
		On Error Resume Next
		MsgBox("Error reading " & My.Application.Info.DirectoryPath & "\LIN.MSG!")
		FileClose(1)
		bSendMsg.Enabled = True
		Exit Sub
NoSuchMessage:
		On Error Resume Next
		MsgBox("Undefined selected message!")
		FileClose(1)
		bSendMsg.Enabled = True
	End Sub

	Private Sub bWakeup_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bWakeup.Click
		' When wakeups are off in the configuration, the click only disables the button and
		' reports it.
		If wakeupenabled = False Then
			'UPGRADE_ISSUE: Control bWakeup cannot be disabled in a Form_Load or control_GotFocus event. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			bWakeup.Enabled = False
			MsgBox("Wake-ups are not enabled!", MsgBoxStyle.Exclamation, "Error")
			Exit Sub
		End If
		If Number_of_Ports = 0 Then
			MsgBox("No nodes to send wakeups on!")
			Exit Sub
		ElseIf SelectedNode = 0 Then
			MsgBox("No node selected!")
			Exit Sub
		ElseIf SelectedNode > Number_of_Ports Then
			MsgBox("Illegal selected node!")
			Exit Sub
		End If
		On Error GoTo PortError
		If Quit = True Then
			On Error Resume Next
			Exit Sub
		End If
		If GetPort(SelectedNode - 1).CtsHolding Then
			GoTo Send
		Else
			GoTo WaitForBox
		End If
Send:
		Add_Text(PortNum(SelectedNode - 1), "TX: Wakeup Signal")
		' The wakeup command is sent with an empty data field.
		Send_Message(SelectedNode - 1, SEND_WAKEUP_SIGNAL, "")
		GoTo Done
WaitForBox:
		TimeStamp = HundredMsec
		System.Windows.Forms.Application.DoEvents()
		Do While (Elapsed(TimeStamp) < 20)
			If GetPort(SelectedNode - 1).CtsHolding Then
				GoTo Send
			Else
				System.Windows.Forms.Application.DoEvents()
			End If
		Loop

		Add_Text(PortNum(SelectedNode - 1), "LIN Box is not connected!")
Done:
		On Error Resume Next
		Exit Sub
PortError:
		On Error Resume Next
		Add_Text(PortNum(SelectedNode - 1), "Trouble accessing COM port")
	End Sub
	Private Sub Select_Node()
		pos = 1
		lline = 1
		Do Until lline = SelectedNode
			If pos < Len(tNodeList.Text) Then
				pos = pos + 1
				If Mid(tNodeList.Text, pos, 1) = Chr(13) Then lline = lline + 1
			Else
				GoTo NotFound
			End If
		Loop
		tNodeList.SelectionStart = pos
		Do While lline = SelectedNode
			If pos < Len(tNodeList.Text) Then
				pos = pos + 1
				If Mid(tNodeList.Text, pos, 1) = Chr(13) Then lline = lline + 1
			Else
				Exit Do
			End If
		Loop
		tNodeList.SelectionLength = pos - tNodeList.SelectionStart
		Exit Sub
NotFound:
		On Error Resume Next
		SelectedNode = 1

		If Number_of_Ports >= 1 And Quit = False Then Select_Node()
	End Sub
	Private Sub bClear_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bClear.Click
		If Number_of_Ports = 0 Then
			MsgBox("No nodes to clear buffers on!")
			Exit Sub
		ElseIf SelectedNode = 0 Then
			MsgBox("No node selected!")
			Exit Sub
		ElseIf SelectedNode > Number_of_Ports Then
			MsgBox("Illegal selected node!")
			Exit Sub
		End If
		On Error GoTo PortError
		' Nothing is sent while Waiting is set.
		If Waiting = True Then
			On Error Resume Next
			Exit Sub
		End If
		If Quit = True Then
			On Error Resume Next
			Exit Sub
		End If
		Add_Text(PortNum(SelectedNode - 1), "TX: Clear Receive Buffer")
		If GetPort(SelectedNode - 1).CtsHolding Then
			GoTo Send
		Else
			GoTo WaitForBox
		End If
Send:
		' The flag and timestamp are set before the send, so they are already in place while
		' Send_Message yields through DoEvents. They are set again afterwards so that the
		' timestamp marks when the frame was fully written.
		ClearBufferOccurred(SelectedNode - 1) = True
		ClearBufferTimestamp(SelectedNode - 1) = HundredMsec
		Send_Message(SelectedNode - 1, CLEAR_RECEIVE_BUFFER, "")
		ClearBufferOccurred(SelectedNode - 1) = True
		ClearBufferTimestamp(SelectedNode - 1) = HundredMsec
		GoTo Done
WaitForBox:
		TimeStamp = HundredMsec
		System.Windows.Forms.Application.DoEvents()
		Do While (Elapsed(TimeStamp) < 20)
			If GetPort(SelectedNode - 1).CtsHolding Then
				GoTo Send
			Else
				System.Windows.Forms.Application.DoEvents()
			End If
		Loop

		Add_Text(PortNum(SelectedNode - 1), "LIN Box is not connected!")
Done:
		On Error Resume Next
		Exit Sub
PortError:
		On Error Resume Next
		Add_Text(PortNum(SelectedNode - 1), "Error accessing COM port.")
	End Sub

	''' <summary>
	''' Probes COM numbers 0 to 255 by opening and closing each one on the port at index 0;
	''' goodport(n) is True only when that open succeeded, and any exception marks it False.
	''' </summary>
	Private Sub SeekPorts()
		Dim PortNumber As Integer
        For PortNumber = 0 To 255
            Try
                If GetPort(0).IsOpen Then GetPort(0).Close()
                GetPort(0).PortName = "COM" & VB6.Format(PortNumber, "#")
                GetPort(0).Open()
                GetPort(0).Close()
                goodport(PortNumber) = True
            Catch
                goodport(PortNumber) = False

            End Try
        Next PortNumber
		

	End Sub

	''' <summary>
	''' Order matters here: state is reset, ports are probed, LIN.CFG is read, ports are opened and
	''' the boxes are queried. Only then is the window shown, once the splash time has run out.
	''' </summary>
	Private Sub fTop_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		Dim tS As Short
		Dim ModeName As String

		' A Load that happens after Quit is set does nothing.
		If Quit = True Then Exit Sub
		in_background = False

		' The window stays hidden behind frmSplash until the idle step below shows it.
		Me.Hide()

		inAddText = False
		SendQuery = False
		logging = False
		LIN20 = False
		ExtendedWakeup = False
		SlaveMode = False

		For tS = 0 To 15
			RecvMismatchInit(tS) = False
			swallowcount(tS) = 0
		Next tS
		' The Idle step waits while TimeVal is above 0 before it shows the window.
		TimeVal = 2
		frmSplash.Show()
		Loaded = False
		Repeat_ID = 0
		Repeat_ID2 = 0
		SendHeader = "LINCB"

		tTerminalWindow.Text = ""
		' Probed before the configured names are set, since SeekPorts reuses the port at index 0.
		SeekPorts()
		' If LIN.CFG is missing, control goes to NoConfig and the defaults set above stay.
		On Error GoTo NoConfig
		FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.CFG", OpenMode.Input)
		On Error GoTo BadConfig
		Input(1, sStr)
		' LIN.CFG holds one field per setting in a fixed order: selected node, selected message,
		' baud, four 0/1 flags, the port count and that many COM numbers, then the optional
		' settings below. Any value of 1 or more counts as true.
		SelectedNode = Val(sStr)
		Input(1, sStr)
		Selected_Message = Val(sStr)
		Input(1, sStr)
		BaudRate = Val(sStr)
		' Rates outside MIN_BAUD to MAX_BAUD fall back to 9600. This is the LIN bus rate sent to
		' the box, not the PC link speed, which is fixed at 38400 below.
		If BaudRate > MAX_BAUD Then BaudRate = 9600
		If BaudRate < MIN_BAUD Then BaudRate = 9600
		Input(1, sStr)
		If Val(sStr) >= 1 Then BadChecksum = True Else BadChecksum = False
		Input(1, sStr)
		If Val(sStr) >= 1 Then WakeupMode = True Else WakeupMode = False
		Input(1, sStr)
		If Val(sStr) >= 1 Then NoResponse = True Else NoResponse = False
		Input(1, sStr)
		If Val(sStr) >= 1 Then Repeat2 = True Else Repeat2 = False
		Input(1, sStr)
		' Number_of_Ports bounds the loops below; PortNum and GetPort are indexed 0 to
		' Number_of_Ports - 1.
		Number_of_Ports = Val(sStr)
		For tS = 1 To Number_of_Ports
			Input(1, sStr)
			PortNum(tS - 1) = Val(sStr)
		Next tS
		' A file that ends after the port list is accepted without a message, and the later
		' settings keep the defaults set above. Bad data earlier in the file goes to BadConfig.
		On Error GoTo ConfigEnded
		Input(1, sStr)
		If Val(sStr) >= 1 Then MismatchError = True Else MismatchError = False
		Input(1, sStr)
		If Val(sStr) >= 1 Then RecvError = True Else RecvError = False
		Input(1, sStr)
		If Val(sStr) >= 1 Then
			wakeupenabled = True
			bWakeup.Enabled = True
		Else
			wakeupenabled = False
			bWakeup.Enabled = False
		End If
		Input(1, sStr)
		If Val(sStr) >= 1 Then LIN20 = True Else LIN20 = False
		Input(1, sStr)
		If Val(sStr) >= 1 Then ExtendedWakeup = True Else ExtendedWakeup = False
		Input(1, sStr)
		If Val(sStr) >= 1 Then SlaveMode = True Else SlaveMode = False

		Input(1, sStr)
		FastRepeatInterval = Val(sStr)
		' Held to 0 to 5000 so it fits the two bytes sent with SET_FAST_REPEAT_INTERVAL.
		If FastRepeatInterval > 5000 Then FastRepeatInterval = 5000
		If FastRepeatInterval < 0 Then FastRepeatInterval = 0


		FileClose(1)
		' Settings are pushed to the boxes only when the whole file was read; the NoConfig,
		' ConfigEnded and BadConfig paths skip this line.
		SendSettings = True
ConfigDone:
		On Error Resume Next


		Loaded = True
		' The node read from the file is replaced here, so node 1 is selected at start on every
		' path.
		SelectedNode = 1
		tNodeList.Text = ""

		On Error GoTo PortError
		' All 16 ports are closed first so that PortName can be changed, and then only the
		' configured ones are given a name.
		For tS = 1 To 16
			If GetPort(tS - 1).IsOpen = True Then
				GetPort(tS - 1).Close()
			End If
			If tS <= Number_of_Ports Then
				GetPort(tS - 1).PortName = "COM" & VB6.Format(PortNum(tS - 1), "#")

			End If
		Next tS
		For tS = 1 To Number_of_Ports
			recvstr(tS - 1) = ""
			recvstate(tS - 1) = 0
			' Clears each node's receive buffer, parse state and checksum before its port opens.
			recvcks(tS - 1) = &H0S
			tNodeList.Text = tNodeList.Text & VB6.Format(tS, "#0") & ": COM" & VB6.Format(PortNum(tS - 1), "#0") & vbNewLine

			If GetPort(tS - 1).IsOpen = True Then
				GetPort(tS - 1).Close()
			End If
			' The PC link runs at 38400 with RTS/CTS flow control, and the box's CTS line is what
			' the send paths test with CtsHolding.
			GetPort(tS - 1).BaudRate = 38400
			GetPort(tS - 1).RtsEnable = True
			GetPort(tS - 1).Handshake = IO.Ports.Handshake.RequestToSend
			GetPort(tS - 1).DtrEnable = False
			GetPort(tS - 1).Encoding = System.Text.Encoding.Default
			GetPort(tS - 1).Open()
			' Drops anything already buffered, so only data arriving from here on reaches recvstr.
			GetPort(tS - 1).DiscardInBuffer()
		Next tS
		Select_Node()
QueryBoxes:

		' Each box is asked for its revision and then its status. Each step waits up
		' to 30 ticks for Ack_Received to match. The main loop jumps back here when SendQuery is
		' set.
		For tS = 1 To Number_of_Ports
			On Error GoTo PortError
			If GetPort(tS - 1).CtsHolding Then
				GoTo QueryBox
			Else
				GoTo WaitForBox
			End If
QueryBox:
			' Yields a few times so that pending timer ticks and port reads run before
			' Ack_Received is reset.
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Application.DoEvents()
			' Ack_Received is cleared only before the revision query; the status wait below looks
			' for a different value, so it needs no reset of its own.
			Ack_Received = 0
			Add_Text(PortNum(tS - 1), "TX: Query Revision")
			On Error GoTo PortError
			Send_Message(tS - 1, QUERY_REVISION, "")
			TimeStamp = HundredMsec
			' The wait ends on a matching Ack_Received, on Quit, or after 30 ticks, whichever
			' comes first, so a box that never answers costs only the timeout.
			Do While (Ack_Received <> QUERY_REVISION And Quit = False And Elapsed(TimeStamp) < 30)
				System.Windows.Forms.Application.DoEvents()
				RecvBackgroundTask()
			Loop
			Add_Text(PortNum(tS - 1), "TX: Query Status")
			Send_Message(tS - 1, QUERY_STATUS, "")
			TimeStamp = HundredMsec
			Do While (Ack_Received <> QUERY_STATUS And Quit = False And Elapsed(TimeStamp) < 30)
				System.Windows.Forms.Application.DoEvents()
				RecvBackgroundTask()
			Loop
			' Skips the no-CTS path below, which is reached only by GoTo.
			Continue For
WaitForBox:

			TimeStamp = HundredMsec
			System.Windows.Forms.Application.DoEvents()
			Do While (Elapsed(TimeStamp) < 20)
				If GetPort(tS - 1).CtsHolding Then
					GoTo QueryBox
				Else
					System.Windows.Forms.Application.DoEvents()
				End If
			Loop
			Add_Text(PortNum(tS - 1), "LIN Box is not connected!")
			' One absent box clears SendQuery, but the remaining nodes are still queried in this
			' pass.
			SendQuery = False
		Next tS
Idle:

		On Error Resume Next
		' Keeps handling events and received data until the splash time runs out, then shows the
		' window and selects the node again now that tNodeList is visible.
		Do While TimeVal > 0 And Quit = False
			System.Windows.Forms.Application.DoEvents()
			RecvBackgroundTask()
		Loop
		If Quit = False Then
			Me.Show()
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Application.DoEvents()
			Select_Node()
		End If
		Do While Quit = False
			System.Windows.Forms.Application.DoEvents()
			RecvBackgroundTask()
			' A query request reruns QueryBoxes for every node, after which control flows through
			' Idle again.
			If SendQuery = True Then
				SendQuery = False
				GoTo QueryBoxes
			End If
			System.Windows.Forms.Application.DoEvents()
			' Settings are pushed to every box in this order: baud, continuous wakeup, wakeup
			' enable, protocol, extended wakeups, mode, fast repeat interval.
			If SendSettings = True Then
				SendSettings = False
				For tS = 1 To Number_of_Ports
					System.Windows.Forms.Application.DoEvents()
SendBaudRate:
					On Error GoTo PortError
					If Quit = True Then GoTo itsover
					If GetPort(tS - 1).CtsHolding Then
						' The baud rate goes high byte first: 19200 is sent as 75 and 0.
						sStr = Chr(Int(BaudRate / 256)) & Chr(BaudRate And &HFF)
						Add_Text(PortNum(tS - 1), "TX: Set LIN Bus Baud Rate to" & Str(BaudRate))
						Send_Message(tS - 1, SET_LIN_BUS_BAUD_RATE, sStr)
						TimeStamp = HundredMsec
						Do While (Ack_Received <> SET_LIN_BUS_BAUD_RATE And Quit = False And Elapsed(TimeStamp) < 30)
							System.Windows.Forms.Application.DoEvents()
							RecvBackgroundTask()
						Loop
					Else
						' The wait is measured from TimeStamp as it was last set, since this
						' branch does not stamp it again.
						Do While (Elapsed(TimeStamp) < 20)
							If GetPort(tS - 1).CtsHolding Then
								GoTo SendBaudRate
							Else
								System.Windows.Forms.Application.DoEvents()
							End If
						Loop
						Add_Text(PortNum(tS - 1), "LIN Box is not connected!")
					End If
SendWakeupMode:
					If Quit = True Then GoTo itsover
					On Error GoTo PortError
					If GetPort(tS - 1).CtsHolding Then
						If WakeupMode = True Then
							sStr = Chr(1)
						Else
							sStr = Chr(0)
						End If
						' Chr(Asc(sStr) + 48) turns the 0 or 1 byte into the digit shown in the
						' log.
						Add_Text(PortNum(tS - 1), "TX: Set Continuous Wakeup to " & Chr(Asc(sStr) + 48))
						Send_Message(tS - 1, SET_WAKEUP_PENDING, sStr)
						TimeStamp = HundredMsec
						Do While (Ack_Received <> SET_WAKEUP_PENDING And Quit = False And Elapsed(TimeStamp) < 30)
							System.Windows.Forms.Application.DoEvents()
							RecvBackgroundTask()
						Loop
					Else
						Do While (Elapsed(TimeStamp) < 20)
							If GetPort(tS - 1).CtsHolding Then
								GoTo SendWakeupMode
							Else
								System.Windows.Forms.Application.DoEvents()
							End If
						Loop
						Add_Text(PortNum(tS - 1), "LIN Box is not connected!")
					End If
SendWakeupEnable:
					If Quit = True Then GoTo itsover
					On Error GoTo PortError
					If GetPort(tS - 1).CtsHolding Then
						If wakeupenabled = True Then
							sStr = Chr(1)
						Else
							sStr = Chr(0)
						End If
						Add_Text(PortNum(tS - 1), "TX: Set Wakeup Enable to " & Chr(Asc(sStr) + 48))
						Send_Message(tS - 1, SET_WAKEUPS_ENABLED, sStr)
						TimeStamp = HundredMsec
						Do While (Ack_Received <> SET_WAKEUPS_ENABLED And Quit = False And Elapsed(TimeStamp) < 30)
							System.Windows.Forms.Application.DoEvents()
							RecvBackgroundTask()
						Loop
					Else
						Do While (Elapsed(TimeStamp) < 20)
							If GetPort(tS - 1).CtsHolding Then
								GoTo SendWakeupEnable
							Else
								System.Windows.Forms.Application.DoEvents()
							End If
						Loop
						Add_Text(PortNum(tS - 1), "LIN Box is not connected!")
					End If

					If Quit = True Then GoTo itsover
					On Error GoTo PortError
					If GetPort(tS - 1).CtsHolding Then
						If LIN20 = True Then
							sStr = Chr(1)
							ModeName = "2.0"
						Else
							sStr = Chr(0)
							ModeName = "1.3"
						End If
						Add_Text(PortNum(tS - 1), "TX: Set LIN Protocol to " & ModeName)
						Send_Message(tS - 1, SET_LIN_PROTOCOL, sStr)
						TimeStamp = HundredMsec
						Do While (Ack_Received <> SET_LIN_PROTOCOL And Quit = False And Elapsed(TimeStamp) < 30)
							System.Windows.Forms.Application.DoEvents()
							RecvBackgroundTask()
						Loop
					Else
						Do While (Elapsed(TimeStamp) < 20)
							If GetPort(tS - 1).CtsHolding Then
								GoTo SendWakeupEnable
							Else
								System.Windows.Forms.Application.DoEvents()
							End If
						Loop
						Add_Text(PortNum(tS - 1), "LIN Box is not connected!")
					End If

					If Quit = True Then GoTo itsover
					On Error GoTo PortError
					If GetPort(tS - 1).CtsHolding Then
						If ExtendedWakeup = True Then
							sStr = Chr(1)
							ModeName = "Enabled"
						Else
							sStr = Chr(0)
							ModeName = "Disabled"
						End If
						Add_Text(PortNum(tS - 1), "TX: Set Extended Wakeups to " & ModeName)
						Send_Message(tS - 1, SET_EXTENDED_WAKEUP, sStr)
						TimeStamp = HundredMsec
						Do While (Ack_Received <> SET_EXTENDED_WAKEUP And Quit = False And Elapsed(TimeStamp) < 30)
							System.Windows.Forms.Application.DoEvents()
							RecvBackgroundTask()
						Loop
					Else
						Do While (Elapsed(TimeStamp) < 20)
							If GetPort(tS - 1).CtsHolding Then
								GoTo SendWakeupEnable
							Else
								System.Windows.Forms.Application.DoEvents()
							End If
						Loop
						Add_Text(PortNum(tS - 1), "LIN Box is not connected!")
					End If

					If Quit = True Then GoTo itsover
					On Error GoTo PortError
					If GetPort(tS - 1).CtsHolding Then
						' Unlike the other flags, the byte is inverted here: 0 means slave or
						' listener, and 1 means master.
						If SlaveMode = True Then
							sStr = Chr(0)
							ModeName = "Slave/Listener Mode"
						Else
							sStr = Chr(1)
							ModeName = "Master Mode"
						End If
						Add_Text(PortNum(tS - 1), "TX: Set Mode to " & ModeName)
						Send_Message(tS - 1, SET_MASTER_SLAVE_MODE, sStr)
						TimeStamp = HundredMsec
						Do While (Ack_Received <> SET_MASTER_SLAVE_MODE And Quit = False And Elapsed(TimeStamp) < 30)
							System.Windows.Forms.Application.DoEvents()
							RecvBackgroundTask()
						Loop
					Else
						Do While (Elapsed(TimeStamp) < 20)
							If GetPort(tS - 1).CtsHolding Then
								GoTo SendWakeupEnable
							Else
								System.Windows.Forms.Application.DoEvents()
							End If
						Loop
						Add_Text(PortNum(tS - 1), "LIN Box is not connected!")
					End If

					On Error GoTo PortError
					If Quit = True Then GoTo itsover
					If GetPort(tS - 1).CtsHolding Then
						' Same two-byte form as the baud rate: 5000, the largest value allowed, is
						' sent as 19 and 136.
						sStr = Chr(Int(FastRepeatInterval / 256)) & Chr(FastRepeatInterval And &HFFS)
						Add_Text(PortNum(tS - 1), "TX: Set Fast Repeat Interval to" & Str(FastRepeatInterval))
						Send_Message(tS - 1, SET_FAST_REPEAT_INTERVAL, sStr)
						TimeStamp = HundredMsec
						Do While (Ack_Received <> SET_FAST_REPEAT_INTERVAL And Quit = False And Elapsed(TimeStamp) < 30)
							System.Windows.Forms.Application.DoEvents()
							RecvBackgroundTask()
						Loop
					Else
						Do While (Elapsed(TimeStamp) < 20)
							If GetPort(tS - 1).CtsHolding Then
								GoTo SendBaudRate
							Else
								System.Windows.Forms.Application.DoEvents()
							End If
						Loop
						Add_Text(PortNum(tS - 1), "LIN Box is not connected!")
					End If
				Next tS
			End If
		Loop
' End stops the whole application, so this is where fTop_Load ends once Quit is set.
itsover:
		On Error Resume Next
		End

' Any port error stops both the query and the settings pass and goes back to the idle loop.
PortError:
		' tS still names the node being handled when the error occurred.
		On Error Resume Next
		Add_Text(PortNum(tS - 1), "Trouble accessing COM port.")
		SendQuery = False
		SendSettings = False
		GoTo Idle
' No config file: the defaults stay, message 1 is selected and startup continues at ConfigDone.
NoConfig:
		On Error Resume Next
		Selected_Message = 1
		Loaded = True
		GoTo ConfigDone
ConfigEnded:
		On Error Resume Next
		FileClose(1)
		Loaded = True
		GoTo ConfigDone
' Bad data: the file is closed, the user is told, and startup continues with whatever values were
' read before the error.
BadConfig:
		On Error Resume Next
		FileClose(1)
		MsgBox("Bad data found in file " & My.Application.Info.DirectoryPath & "\LIN.CFG.")
		Selected_Message = 1
		Loaded = True
		GoTo ConfigDone
    End Sub

    Private Sub fTop_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize
        ' Controls are resized only when the form is at least 4635 twips tall or 6870 twips wide,
        ' so the subtracted margins cannot make a size negative. At 6000 twips tall, Frame2
        ' becomes 4260 twips and the terminal window 3900.
        If VB6.PixelsToTwipsY(Me.Height) >= 4635 Then
            Frame2.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - 1740)
            tTerminalWindow.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - 2100)
        End If
        If VB6.PixelsToTwipsX(Me.Width) >= 6870 Then
            Frame2.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 3255)
            tTerminalWindow.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 3495)
        End If
    End Sub

    'UPGRADE_NOTE: Form_Terminate was upgraded to Form_Terminate_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Private Sub Form_Terminate_Renamed()
        ' Sets the same Quit flag that ends the loops in fTop_Load.
        Quit = True

    End Sub

    'UPGRADE_NOTE: Timer1.Tick was upgraded to Timer1_Tick. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Private Sub Timer1_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer1.Tick
        Dim temps, rs As String
        Dim i, u, uu As Short

        On Error GoTo PortError

        ' HundredMsec wraps to 0 before it can overflow a Short, and the stamps are cleared with
        ' it so that later timing starts from the new base.
        If HundredMsec < &H7FFFS Then
            HundredMsec = HundredMsec + 1
        Else
            RepeatStamp2 = 0
            RepeatStamp = 0
            TimeStamp = 0
            HundredMsec = 0
        End If
        ' If the pending test message gets no ack within 1200 ticks, NextXmit is set one below it
        ' so the next send reuses the same ID: PendingAck 6 gives NextXmit 5, and the next message
        ' is ID 6 again. PendingAck 0 wraps NextXmit to 63.
        If WaitPendingAck = True And Elapsed(PendingAckStamp) >= 1200 Then
            WaitPendingAck = False
            NextXmit = PendingAck
            If NextXmit > 0 Then
                NextXmit = NextXmit - 1
            Else
                NextXmit = 63
            End If
        End If
        ' Mismatch test mode: each send advances the ID by one and sends the next XmitLen
        ' consecutive values as data. With NextXmit 5 and XmitLen 2 before the tick, the ID is 6,
        ' XmitLen becomes 3 and the data is 7, 8, 9, leaving NextXmit at 9. No new message starts
        ' until the ack arrives or times out.
        If Repeat_ID > 0 And Elapsed(RepeatStamp) >= Repeat_Duration And MismatchError = True And WaitPendingAck = False Then
            If In_Message_Send = False Then
                RepeatStamp = HundredMsec
                If NextXmit >= 63 Then
                    NextXmit = 0
                Else
                    NextXmit = NextXmit + 1
                End If
                i = NextXmit
                PendingAck = NextXmit
                ' The ack wait starts even when CTS is low below and nothing is sent, so that ID
                ' is tried again after the timeout.
                WaitPendingAck = True
                PendingAckStamp = HundredMsec
                If XmitLen < 1 Then
                    XmitLen = 1
                ElseIf XmitLen >= 8 Then
                    XmitLen = 1
                Else
                    XmitLen = XmitLen + 1
                End If
                rs = ""
                temps = Hexx(i)
                For u = 1 To XmitLen
                    If NextXmit >= 63 Then
                        NextXmit = 0
                    Else
                        NextXmit = NextXmit + 1
                    End If
                    rs = rs & Chr(NextXmit)
                    temps = temps & " " & Hexx(NextXmit)
                Next u
                If GetPort(SelectedNode - 1).CtsHolding Then
                    Add_Text(PortNum(SelectedNode - 1), "TX: Message " & temps)
                    Send_Message(SelectedNode - 1, i, rs)
                End If
            End If
        End If
        ' Normal repeat mode: the message decoded in bRepeat_Click is resent every Repeat_Duration
        ' ticks, and a tick is skipped while a frame is being written or CTS is low.
        If Repeat_ID > 0 And Elapsed(RepeatStamp) >= Repeat_Duration And MismatchError = False Then
            If In_Message_Send = False Then
                RepeatStamp = HundredMsec
                If GetPort(SelectedNode - 1).CtsHolding Then
                    Add_Text(PortNum(SelectedNode - 1), "TX: Message " & Repeat_Name_String)
                    Send_Message(SelectedNode - 1, Repeat_ID - 1, Repeat_String)

                End If
            End If
        End If
        If Repeat_ID2 > 0 And Elapsed(RepeatStamp2) >= Repeat_Duration2 And MismatchError = False Then
            If In_Message_Send = False Then
                RepeatStamp2 = HundredMsec
                If GetPort(SelectedNode - 1).CtsHolding Then
                    Add_Text(PortNum(SelectedNode - 1), "TX: Message " & Repeat_Name_String2)
                    Send_Message(SelectedNode - 1, Repeat_ID2 - 1, Repeat_String2)

                End If
            End If
        End If
        ' The repeat sends above run even before startup finishes, while reading the ports waits
        ' until Loaded is set.
        If Quit = True Or Loaded = False Then Exit Sub
        uu = 0

        For u = 1 To Number_of_Ports
            If GetPort(u - 1).IsOpen = True And Quit = False Then
                ' A completely full driver buffer is logged as an overflow, since bytes may
                ' already have been lost.
                If GetPort(u - 1).ReadBufferSize = GetPort(u - 1).BytesToRead Then
                    Add_Text(PortNum(u - 1), "PC Receive Buffer Overflow!")
                    ReceiveBufferOverflowOccurred(u - 1) = True
                End If
                If GetPort(u - 1).BytesToRead > 0 Then

                    ' recvstr is capped near 10000 characters; beyond that, new bytes stay in the
                    ' port and an overflow is logged.
                    If Len(recvstr(u - 1)) < 10000 Then
                        recvstr(u - 1) = recvstr(u - 1) & GetPort(u - 1).ReadExisting()

                        uu = uu + 1
                        If uu < 10 Then
                            System.Windows.Forms.Application.DoEvents()
                            ' Setting u to 0 makes Next restart the scan at port 1, so every port
                            ' is checked again after each read; uu limits this to nine restarts
                            ' per tick.
                            u = 0
                        End If
                    Else
                        Add_Text(PortNum(u - 1), "PC Receive Buffer Overflow!")
                        ReceiveBufferOverflowOccurred(u - 1) = True
                    End If
                End If

            End If
        Next u


        On Error Resume Next
        Exit Sub
PortError:
        On Error Resume Next
        Add_Text(PortNum(SelectedNode - 1), "Trouble accessing COM port.")
    End Sub

    ''' <summary>
    ''' Turns the first and last characters of s into one byte in HexNum, high digit first: "1F"
    ''' gives 16 + 15 = 31. A one-character string uses that digit twice, so "A" gives &amp;HAA.
    ''' Characters that are not hex digits are not rejected, and their character code is used as the
    ''' digit value.
    ''' </summary>
    Public Sub HexToChar(ByRef s As String)
        Dim x As Short
        x = Asc(VB.Left(s, 1))
        If x >= &H30S And x <= &H39S Then
            x = x - &H30S
        ElseIf x >= &H41S And x <= &H46S Then
            x = x - &H41S
            x = x + 10
        ElseIf x >= &H61S And x <= &H66S Then
            x = x - &H61S
            x = x + 10
        End If
        HexNum = x * &H10S
        x = Asc(VB.Right(s, 1))
        If x >= &H30S And x <= &H39S Then
            x = x - &H30S
        ElseIf x >= &H41S And x <= &H46S Then
            x = x - &H41S
            x = x + 10
        ElseIf x >= &H61S And x <= &H66S Then
            x = x - &H61S
            x = x + 10
        End If
        HexNum = HexNum + x
    End Sub

    ''' <summary>
    ''' Writes one frame to the port at portidx: SendHeader, the ID byte, a two-byte length (high
    ''' byte first) only for IDs below 64, the data bytes, then a checksum and its complement 255 -
    ''' ck. The checksum is the sum mod 256 of every byte before it. With header "LINCB" (sum 360,
    ''' kept as 104), ID 18 and data &amp;HAB &amp;HCD, the sum is 104 + 18 + 0 + 2 + 171 + 205 =
    ''' 500, or 244 mod 256, so 244 and 11 end the frame.
    ''' </summary>
    Public Sub Send_Message(ByRef portidx As Short, ByRef ID As Short, ByRef DataField As String)
        Dim i As Short
        Dim ck As Short

        ' In_Message_Send is cleared on both the normal exit and the error exit.
        In_Message_Send = True
        On Error GoTo PortError
        ck = 0
        For i = 1 To Len(SendHeader)
            ck = ck + Asc(Mid(SendHeader, i, 1))
            If ck >= &H100S Then ck = ck - &H100S
        Next i
        GetPort(portidx).Write(SendHeader)
        ' ID is ByRef, so a caller's variable holding 256 or more is reduced here as well.
        Do While ID >= &H100S
            ID = ID - &H100S
        Loop
        ck = ck + ID
        If ck >= &H100S Then ck = ck - &H100S
        ' The DoEvents loops between writes space them out; the longest comes after the data, at
        ' about 100 iterations per byte beyond the first.
        For i = 0 To 500
            System.Windows.Forms.Application.DoEvents()
        Next i
        GetPort(portidx).Write(Chr(ID))
        For i = 0 To 100
            System.Windows.Forms.Application.DoEvents()
        Next i

        If ID < 64 Then
            i = Len(DataField)
            ck = ck + Int(i / &H100S)
            If ck >= &H100S Then ck = ck - &H100S
            ck = ck + (i And &HFFS)
            If ck >= &H100S Then ck = ck - &H100S
            GetPort(portidx).Write(Chr(Int(i / &H100S)) & Chr(i And &HFFS))
        End If
        For i = 1 To Len(DataField)
            ck = ck + Asc(Mid(DataField, i, 1))
            If ck >= 256 Then ck = ck - 256
        Next i
        If Len(DataField) > 0 Then
            For i = 0 To 100
                System.Windows.Forms.Application.DoEvents()
            Next i
            GetPort(portidx).Write(DataField)
            For i = 0 To 100 * (Len(DataField) - 1)
                System.Windows.Forms.Application.DoEvents()
            Next i
        End If
        For i = 0 To 100
            System.Windows.Forms.Application.DoEvents()
        Next i
        ' Values above 127 pass through the port's Encoding, which fTop_Load sets to
        ' Encoding.Default.
        GetPort(portidx).Write(Chr(ck) & Chr(255 - ck))
        In_Message_Send = False
        On Error Resume Next
        Exit Sub
PortError:

        On Error Resume Next
        In_Message_Send = False
        Add_Text(PortNum(portidx), "Trouble accessing COM port.")

    End Sub

    Private Sub tNodeList_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles tNodeList.Click
        Dim l As Short
        Dim i As Integer
        Dim pos As Integer

        pos = tNodeList.SelectionStart
        l = 1
        If Len(tNodeList.Text) > 0 Then
            For i = 1 To Len(tNodeList.Text)
                If i = pos Then GoTo Xit
                If Mid(tNodeList.Text, i, 1) = Chr(13) Then l = l + 1
            Next i
        Else
            l = 0
        End If
Xit:
        SelectedNode = l
        If l > 0 Then Select_Node()
    End Sub
    ''' <summary>
    ''' Sends SET_FAST_REPEAT_MODE with no data, after the usual CTS check and up to 20 ticks of
    ''' waiting.
    ''' </summary>
    Private Sub bFastRepeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFastRepeat.Click
        If Number_of_Ports = 0 Then
            MsgBox("No nodes to fast repeat on!")
            Exit Sub
        ElseIf SelectedNode = 0 Then
            MsgBox("No node selected!")
            Exit Sub
        ElseIf SelectedNode > Number_of_Ports Then
            MsgBox("Illegal selected node!")
            Exit Sub
        End If
        On Error GoTo PortError
        If Quit = True Then
            On Error Resume Next
            Exit Sub
        End If
        If GetPort(SelectedNode - 1).CtsHolding Then
            GoTo Send
        Else
            GoTo WaitForBox
        End If
Send:
        Add_Text(PortNum(SelectedNode - 1), "TX: Set Fast Repeat Mode")
        Send_Message(SelectedNode - 1, SET_FAST_REPEAT_MODE, "")
        GoTo Done
WaitForBox:
        TimeStamp = HundredMsec
        System.Windows.Forms.Application.DoEvents()
        Do While (Elapsed(TimeStamp) < 20)
            If GetPort(SelectedNode - 1).CtsHolding Then
                GoTo Send
            Else
                System.Windows.Forms.Application.DoEvents()
            End If
        Loop

        Add_Text(PortNum(SelectedNode - 1), "LIN Box is not connected!")
Done:
        On Error Resume Next
        Exit Sub
PortError:
        On Error Resume Next
        Add_Text(PortNum(SelectedNode - 1), "Trouble accessing COM port")
    End Sub
End Class
