' Monitors a LIN converter box over serial ports. Main shows the main form, then loops, pumping
' window messages and calling RecvBackgroundTask. That routine takes one pending character per
' open port from recvstr and passes it to Handle_Recv. Handle_Recv is a per-port state machine: it
' matches a "RESP:" header, an ID and its payload, checks the box's two checksum bytes, and
' reports the frame, acknowledgement or error through Add_Text, which writes timestamped lines to
' the terminal box and optionally a log file. Parser state lives in parallel arrays indexed by
' 0-based port index, and shared flags decide which receive problems call StopRepeat; SaveData
' writes those settings to LIN.CFG in a fixed line order.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module MainModLINRS232

    Public Const MAX_BAUD As Short = 20000
    Public Const MIN_BAUD As Short = 1000
    ''' <summary>
    ''' Command codes. An acknowledgement carries the command code in its last byte, and Handle_Recv
    ''' decodes it as an offset from CLEAR_RECEIVE_BUFFER.
    ''' </summary>
    Public Const CLEAR_RECEIVE_BUFFER As Short = &H81
    Public Const SEND_WAKEUP_SIGNAL As Short = &H82
    Public Const QUERY_STATUS As Short = &H83
    ''' <summary>
    ''' QUERY_REVISION has no acknowledgement case of its own; Handle_Recv stores it in Ack_Received
    ''' when a revision reply (ID 0x81) arrives, and an ack carrying 0x84 is shown as an unknown
    ''' command.
    ''' </summary>
    Public Const QUERY_REVISION As Short = &H84
    ''' <summary>
    ''' The setting commands start at 0x91, so their acknowledgements decode to offsets 16 to 23 in
    ''' Handle_Recv; for example SET_LIN_BUS_BAUD_RATE gives 0x92 - 0x81 = 17.
    ''' </summary>
    Public Const SET_WAKEUP_PENDING As Short = &H91
    Public Const SET_LIN_BUS_BAUD_RATE As Short = &H92
    Public Const SET_WAKEUPS_ENABLED As Short = &H93
    Public Const SET_LIN_PROTOCOL As Short = &H94
    Public Const SET_EXTENDED_WAKEUP As Short = &H95
    Public Const SET_MASTER_SLAVE_MODE As Short = &H96
    Public Const SET_FAST_REPEAT_INTERVAL As Short = &H97
    Public Const SET_FAST_REPEAT_MODE As Short = &H98
    Public Const PASSWORD As Short = 0
    ''' <summary>
    ''' Settings and status shared with the form; several of these flags are saved by SaveData and
    ''' checked in Handle_Recv.
    ''' </summary>
    Public wakeupenabled As Boolean
    Public logging As Boolean
    Public logfilesize As Integer
    Public inAddText As Boolean
    Public ErrorCode As Short
    ''' <summary>
    ''' Holds the command byte of the latest acknowledgement, or QUERY_REVISION after a revision
    ''' reply.
    ''' </summary>
    Public Ack_Received As Byte
    ''' <summary>
    ''' Scratch values of the sequence check in Handle_Recv: RecvGot is the byte being checked and
    ''' GotMismatch marks that a byte in the current frame broke the expected count.
    ''' </summary>
    Public RecvGot As Short
    Public GotMismatch As Boolean
    ''' <summary>
    ''' MismatchError, RecvError, BadChecksum and NoResponse choose which receive problems call
    ''' StopRepeat: a sequence mismatch, any receive fault, a bad LIN checksum, or box error code 6.
    ''' </summary>
    Public MismatchError As Boolean
    Public RecvError As Boolean
    ''' <summary>
    ''' StopRepeat treats a nonzero Repeat_ID as a repeat in progress; a nonzero Repeat_ID2 as well
    ''' selects the plural button label.
    ''' </summary>
    Public Repeat_ID As Short
    Public Repeat_ID2 As Short
    Public BadChecksum As Boolean
    Public NoResponse As Boolean
    Public Repeat2 As Boolean
    Public Waiting As Boolean
    Public LIN20 As Boolean
    Public ExtendedWakeup As Boolean
    ''' <summary>
    ''' Line built by Handle_Recv for a received frame; Add_Text's parameter of the same name hides
    ''' it inside that routine.
    ''' </summary>
    Public sStr As String

    Public BaudRate As Integer
    Public WakeupMode As Boolean
    Public SlaveMode As Boolean
    Public Message As String
    Public HexNum As Short
    Public TimeVal As Short
    Public FastRepeatInterval As Short
    Public Quit As Boolean
    Public Loaded As Boolean
    Public SendSettings As Boolean
    Public SelectedNode As Short
    Public Selected_Message As Short
    Public Number_of_Messages As Short
    Public Number_of_Ports As Short
    Public in_background As Boolean
    ''' <summary>
    ''' Maps a 0-based port index to the COM number shown in each terminal line; SaveData writes its
    ''' first Number_of_Ports entries.
    ''' </summary>
    Public PortNum(50) As Short
    ''' <summary>
    ''' Tick counter that Elapsed measures timestamps against; this module only reads it.
    ''' </summary>
    Public HundredMsec As Short
    ''' <summary>
    ''' While WaitPendingAck is set, an acknowledgement whose message ID equals PendingAck clears
    ''' it.
    ''' </summary>
    Public PendingAck As Short
    Public WaitPendingAck As Boolean
    Public goodport(256) As Boolean

    ''' <summary>
    ''' Writes one value per line, booleans as 1 or 0, in this order: node, message, baud rate,
    ''' BadChecksum, WakeupMode, NoResponse, Repeat2, port count, that many port numbers,
    ''' MismatchError, RecvError, wakeupenabled, LIN20, ExtendedWakeup, SlaveMode, fast repeat
    ''' interval. No line is labelled, so a reader must follow exactly this order.
    ''' </summary>
    Sub SaveData()

        On Error GoTo FileOpenError
        ' Output mode replaces any existing file; if file number 1 cannot be opened, only the
        ' message box is shown and nothing is written.
        FileOpen(1, My.Application.Info.DirectoryPath & "\LIN.CFG", OpenMode.Output)

        On Error GoTo WriteError

        PrintLine(1, VB6.Format(SelectedNode, "#0"))
        PrintLine(1, VB6.Format(Selected_Message, "#0"))
        PrintLine(1, VB6.Format(BaudRate, "#0"))
        If BadChecksum Then PrintLine(1, "1") Else PrintLine(1, "0")
        If WakeupMode Then PrintLine(1, "1") Else PrintLine(1, "0")
        If NoResponse Then PrintLine(1, "1") Else PrintLine(1, "0")
        If Repeat2 Then PrintLine(1, "1") Else PrintLine(1, "0")
        PrintLine(1, VB6.Format(Number_of_Ports, "#0"))
        Dim i As Short
        ' With a port count of 0 no port lines are written; the count line alone tells a reader
        ' how many follow.
        For i = 1 To Number_of_Ports
            PrintLine(1, PortNum(i - 1))
        Next i
        If MismatchError Then PrintLine(1, "1") Else PrintLine(1, "0")
        If RecvError Then PrintLine(1, "1") Else PrintLine(1, "0")
        If wakeupenabled Then PrintLine(1, "1") Else PrintLine(1, "0")
        If LIN20 Then PrintLine(1, "1") Else PrintLine(1, "0")
        If ExtendedWakeup Then PrintLine(1, "1") Else PrintLine(1, "0")
        If SlaveMode Then PrintLine(1, "1") Else PrintLine(1, "0")
        PrintLine(1, VB6.Format(FastRepeatInterval, "#0"))

        FileClose(1)
        Exit Sub

FileOpenError:
        On Error Resume Next
        MsgBox("Error opening LIN.CFG for writing!")
        Exit Sub

' The file is still closed after a write failure, leaving only the lines written before it.
WriteError:
        On Error Resume Next
        MsgBox("Error writing to LIN.CFG!")
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Returns the hex text of Value padded with leading zeros to at least two digits, e.g. 10
    ''' gives "0A"; wider values such as 0x1F3 stay "1F3" and are not cut.
    ''' </summary>
    Function Hexx(ByVal Value As Short) As String

        Dim HexStr As String
        HexStr = Hex(Value)
        Do While Len(HexStr) < 2
            HexStr = "0" & HexStr
        Loop
        Hexx = HexStr

    End Function

    ''' <summary>
    ''' Called on every pass of Main's loop, it handles at most one buffered character per open port
    ''' per call, so a burst of input is drained over many passes.
    ''' </summary>
    Sub RecvBackgroundTask()
        Dim i As Short
        ' A call made while another is still running returns at once.
        If in_background Then Exit Sub
        in_background = True

        On Error GoTo PortError
        For i = 1 To Number_of_Ports
            ' A port that is not open, such as one that failed to open at the start, is skipped.
            If Not GetPort(i - 1).IsOpen Then Continue For
            ' A read buffer that is completely full means data may have been lost, so the port is
            ' flagged, flushed, closed and reopened; the flag later qualifies bad-character
            ' messages in Handle_Recv.
            If GetPort(i - 1).ReadBufferSize = GetPort(i - 1).BytesToRead Then
                Add_Text(PortNum(i - 1), "PC Receive Buffer Overflow!")
                ReceiveBufferOverflowOccurred(i - 1) = True
                GetPort(i - 1).DiscardInBuffer()
                GetPort(i - 1).Close()
                GetPort(i - 1).Open()
            End If
            If Len(recvstr(i - 1)) > 0 Then
                ' A positive swallowcount drops characters unparsed, one per pass; Handle_Recv
                ' sets it to 2 after a frame error.
                If swallowcount(i - 1) > 0 Then
                    swallowcount(i - 1) -= 1
                Else
                    ' Handle_Recv takes the 1-based port number, while the arrays it updates are
                    ' 0-based.
                    Call Handle_Recv(i, CShort(Asc(Left(recvstr(i - 1), 1))))
                End If
                If Len(recvstr(i - 1)) > 1 Then
                    recvstr(i - 1) = Right(recvstr(i - 1), Len(recvstr(i - 1)) - 1)
                Else
                    recvstr(i - 1) = ""
                End If
            Else
                ' Once a port's pending text is drained, its overflow flag is dropped, and a
                ' buffer-clear notice lapses after more than 20 ticks as measured by Elapsed.
                ReceiveBufferOverflowOccurred(i - 1) = False
                If ClearBufferOccurred(i - 1) Then
                    If Elapsed(ClearBufferTimestamp(i - 1)) > 20 Then ClearBufferOccurred(i - 1) = False
                End If
            End If
        Next i
        in_background = False
        On Error Resume Next
        Exit Sub

' The guard is released on a port error so later passes run again; i still names the port that
' failed.
PortError:
        On Error Resume Next
        in_background = False
        Add_Text(PortNum(i - 1), "Trouble accessing COM port.")
    End Sub

    ''' <summary>
    ''' Clears the per-port flags for indexes 0 to 15, shows the main form, then polls receive until
    ''' Quit becomes True, after which End stops the program.
    ''' </summary>
    <STAThread()>
    Sub Main()
        Dim i As Short
        Quit = False
        For i = 0 To 15
            ReceiveBufferOverflowOccurred(i) = False
            ClearBufferOccurred(i) = False
        Next i
        fTop.Show()
        ' The loop never sleeps; DoEvents keeps the form responsive between receive passes.
        While Not Quit
            System.Windows.Forms.Application.DoEvents()
            RecvBackgroundTask()
        End While
        End
    End Sub

    ' RX Variables:
    Public recvstr(16) As String
    ''' <summary>
    ''' With bit 7 clear, the value 0 to 4 is the position reached in the "RESP:" header; with bit 7
    ''' set, the low seven bits select the Handle_Recv case, so 133 means case 5.
    ''' </summary>
    Public recvstate(16) As Short
    ''' <summary>
    ''' Running sum modulo 256 of every byte from the header onwards, built by Update_Cks and
    ''' compared with the box's two checksum bytes.
    ''' </summary>
    Public recvcks(16) As Short
    Public recvID(16) As Short
    ''' <summary>
    ''' Collects the payload: for a LIN frame the ID, then the data bytes with the LIN checksum
    ''' last; for box replies only the reply bytes.
    ''' </summary>
    Public recvdatastr(16) As String
    ''' <summary>
    ''' The four fields of each data chunk are held here until the length indicator says how many to
    ''' keep.
    ''' </summary>
    Public datafield1(16) As Short
    Public datafield2(16) As Short
    Public datafield3(16) As Short
    Public datafield4(16) As Short
    ''' <summary>
    ''' RecvMismatchInit and RecvExpected carry the sequence check across frames: the first byte
    ''' seeds it, then each byte must be one more than the last, wrapping from 63 to 0.
    ''' </summary>
    Public RecvMismatchInit(16) As Boolean
    Public RecvExpected(16) As Short
    Public swallowcount(16) As Short
    Public ClearBufferOccurred(16) As Boolean
    ''' <summary>
    ''' ClearBufferOccurred is never set True in this module; its timestamp is compared with
    ''' HundredMsec through Elapsed.
    ''' </summary>
    Public ClearBufferTimestamp(16) As Short
    Public ReceiveBufferOverflowOccurred(16) As Boolean

    ' Message Center States:
    Private Sub Handle_Recv(ByRef i As Short, ByRef RecvChar As Short)

        ' The header, ID, data fields and length indicators all enter recvcks, but the two
        ' checksum bytes do not; a frame is reported only when the second checksum byte arrives.
        Dim j As Short
        Dim cks As Short

        If (recvstate(i - 1) And 128) = 0 Then
            ' State n (0 to 4) expects character n+1 of "RESP:"; after the colon the state jumps
            ' to 128, ready for the ID.
            If RecvChar = Asc(Mid("RESP:", recvstate(i - 1) + 1, 1)) Then
AcceptChar:     Call Update_Cks(i, RecvChar)
                If recvstate(i - 1) >= 4 Then
                    recvstate(i - 1) = 128
                Else
                    recvstate(i - 1) = recvstate(i - 1) + 1
                End If
            Else
                ' On a mismatch the header search restarts, and an "R" counts as a new first
                ' header character so a frame right after garbage is not lost.
                recvstate(i - 1) = 0
                recvcks(i - 1) = 0
                If RecvChar = Asc("R") Then GoTo AcceptChar
                ' Zero bytes are dropped silently; other stray bytes are reported, with hints when
                ' an overflow or a buffer clear may explain them.
                If RecvChar > 0 Then
                    Add_Text(PortNum(i - 1), "RX: BAD CHAR " & Hexx(RecvChar) & " (" & Chr(RecvChar) & ")!")
                    If ReceiveBufferOverflowOccurred(i - 1) Then Add_Text(PortNum(i - 1), "(BUT THAT IS PROBABLY BECAUSE THE SERIAL RECEIVE BUFFER OVERFLOWED)")
                    If ClearBufferOccurred(i - 1) Then Add_Text(PortNum(i - 1), "(BUT THAT IS BECAUSE CLEAR BUFFERS OPERATION IS IN EFFECT AND BUFFER MAY HAVE BEEN CLEARED IN MIDDLE)")
                End If
                If RecvError Then StopRepeat()
            End If
            Exit Sub
        End If
        Select Case (recvstate(i - 1) And 127)

            ' Receive an ID:
            Case 0
                ' ID 0x81 starts a revision reply and 0x82 an acknowledgement or error reply; an
                ' ID with either top bit set is illegal, and any ID below 0x40 is a LIN frame
                ' whose ID becomes the first byte of recvdatastr before the data fields (case 7).
                recvID(i - 1) = RecvChar
                Call Update_Cks(i, RecvChar)
                Select Case RecvChar
                    Case &H81S
                        recvstate(i - 1) = 129
                    Case &H82S
                        recvstate(i - 1) = 130
                    Case Else
                        If (RecvChar And &HC0S) <> 0 Then
                            Add_Text(PortNum(i - 1), "RX: ILLEGAL ID " & Hex(RecvChar))
                            If RecvError Then StopRepeat()
                            recvstate(i - 1) = 0
                            recvcks(i - 1) = 0
                        Else
                            recvdatastr(i - 1) = Chr(RecvChar)
                            recvstate(i - 1) = 135
                        End If
                End Select

            ' A revision reply carries one byte before the checksums.
            Case 1
                Call Update_Cks(i, RecvChar)
                recvdatastr(i - 1) = Chr(RecvChar)
                recvstate(i - 1) = 133

            ' An acknowledgement or error reply carries three bytes (cases 2 to 4): the error code
            ' first and the acknowledged command last.
            Case 2
                Call Update_Cks(i, RecvChar)
                recvdatastr(i - 1) = Chr(RecvChar)
                recvstate(i - 1) = 131

            Case 3
                Call Update_Cks(i, RecvChar)
                recvdatastr(i - 1) = recvdatastr(i - 1) & Chr(RecvChar)
                recvstate(i - 1) = 132

            Case 4
                Call Update_Cks(i, RecvChar)
                recvdatastr(i - 1) = recvdatastr(i - 1) & Chr(RecvChar)
                recvstate(i - 1) = 133

                ' Receive the 1st checksum:
            Case 5
                ' The header alone sums to 0x174, kept as 0x74, so a frame's first checksum is
                ' that plus the later bytes, modulo 256; a zero byte here counts as noise and is
                ' not reported.
                If recvcks(i - 1) = RecvChar Then
                    recvstate(i - 1) = 134
                Else
                    If RecvChar <> 0 Then Add_Text(PortNum(i - 1), "RX: Bad checksum #1 from LIN Converter Box")
                    If RecvError Then StopRepeat()
                    recvstate(i - 1) = 0
                    recvcks(i - 1) = 0
                End If

                ' Receive the 2nd checksum, then display the entire message:
            Case 6
                ' The second checksum must be the complement 255 - recvcks, e.g. 0x8B when recvcks
                ' is 0x74.
                If ((255 - recvcks(i - 1)) = RecvChar) Then
                    If (recvID(i - 1) And &HC0S) = 0 Then
                        sStr = ""
                        cks = 0
                        For j = 2 To Len(recvdatastr(i - 1)) - 1
                            cks = CShort(cks + Asc(Mid(recvdatastr(i - 1), j, 1)))
                            If cks >= 256 Then cks = CShort(cks - 255)
                        Next j
                        cks = CShort(255 - cks)
                        GotMismatch = False
                        ' Covers the ID and the data bytes but not the trailing checksum, and
                        ' continues from the previous frame's last value; e.g. 0x3E, 0x3F, 0x00
                        ' pass because 0x3F + 1 wraps to 0.
                        For j = 1 To Len(recvdatastr(i - 1)) - 1
                            RecvGot = CShort(Asc(Mid(recvdatastr(i - 1), j, 1)))
                            If RecvMismatchInit(i - 1) = False Then
                                RecvExpected(i - 1) = RecvGot
                                RecvMismatchInit(i - 1) = True
                            Else
                                RecvExpected(i - 1) += 1
                                If RecvExpected(i - 1) > 63 Then RecvExpected(i - 1) = 0
                                If RecvGot <> RecvExpected(i - 1) Then GotMismatch = True
                            End If
                            sStr = sStr & Hexx(CShort(Asc(Mid(recvdatastr(i - 1), j, 1)))) & " "
                        Next j
                        ' Classic checksum over the data bytes only (skipping the ID and the
                        ' trailing checksum): a carry past 255 is folded back by subtracting 255,
                        ' then the total is inverted. For example, data 0xF0, 0x20 sums to 272,
                        ' folds to 17 and gives 238 (0xEE).
                        cks = 0
                        For j = 2 To Len(recvdatastr(i - 1)) - 1
                            cks = CShort(cks + Asc(Mid(recvdatastr(i - 1), j, 1)))
                            If cks >= 256 Then cks = CShort(cks - 255)
                        Next j
                        cks = CShort(255 - cks)
                        If cks = Asc(Right(recvdatastr(i - 1), 1)) Then
                            sStr = sStr & "LIN 1.3 CKS OK"
                        Else
                            ' If classic fails, the enhanced checksum is tried, seeded with the
                            ' LIN protected identifier: parity bits 6 and 7 are toggled for each
                            ' set ID bit, starting with bit 7 set because that parity bit is
                            ' inverted, so ID 0x01 gives 0xC1.
                            cks = CShort(recvID(i - 1) Or &H80S)
                            If (cks And &H1S) = &H1S Then cks = cks Xor &H40S
                            If (cks And &H2S) = &H2S Then cks = cks Xor &HC0S
                            If (cks And &H4S) = &H4S Then cks = cks Xor &H40S
                            If (cks And &H8S) = &H8S Then cks = cks Xor &H80S
                            If (cks And &H10S) = &H10S Then cks = cks Xor &HC0S
                            If (cks And &H20S) = &H20S Then cks = cks Xor &H80S
                            For j = 2 To Len(recvdatastr(i - 1)) - 1
                                cks = CShort(cks + Asc(Mid(recvdatastr(i - 1), j, 1)))
                                If cks >= 256 Then cks = CShort(cks - 255)
                            Next j
                            cks = CShort(255 - cks)
                            If cks = Asc(Right(recvdatastr(i - 1), 1)) Then
                                sStr = sStr & "LIN 2.0 CKS OK"
                            Else
                                ' A frame holding only its ID, from length indicator 0, is
                                ' reported as the slave not responding rather than as a bad
                                ' checksum.
                                If Len(recvdatastr(i - 1)) >= 2 Then
                                    sStr = sStr & "LIN CKS BAD"
                                Else
                                    sStr = Hexx(recvID(i - 1)) & " SLAVE NOT RESPONDING"
                                End If
                                If BadChecksum Or RecvError Then StopRepeat()
                            End If
                        End If
                        Add_Text(PortNum(i - 1), "RX: " & sStr)
                        ' After a reported mismatch, tracking restarts so the next frame seeds it
                        ' afresh.
                        If GotMismatch And MismatchError Then
                            Add_Text(PortNum(i - 1), "RX: Mismatch Error")
                            RecvMismatchInit(i - 1) = False
                            StopRepeat()
                        End If
                    Else
                        ' Replies from the box itself: 0x81 reports the revision from its single
                        ' byte; 0x82 carries an error code, where 0x4F means OK and the last byte
                        ' names the acknowledged command.
                        Select Case recvID(i - 1)
                            Case &H81S
                                Add_Text(PortNum(i - 1), "RX: Revision Level" & Str(Asc(recvdatastr(i - 1))))
                                Ack_Received = QUERY_REVISION
                            Case &H82S
                                Ack_Received = CByte(Asc(Right(recvdatastr(i - 1), 1)))
                                ErrorCode = CShort(Asc(Left(recvdatastr(i - 1), 1)))
                                If ErrorCode = &H4FS Then
                                    ' Offsets 0 to 2 cover CLEAR_RECEIVE_BUFFER to QUERY_STATUS,
                                    ' and 16 to 23 the setting commands. Any other last byte below
                                    ' 64 is the ID of an acknowledged message, e.g. 0x12 with
                                    ' PendingAck 0x12 ends the wait.
                                    Select Case Asc(Right(recvdatastr(i - 1), 1)) - CLEAR_RECEIVE_BUFFER ' subtract off 129 to get zero length command number
                                        Case 0
                                            Add_Text(PortNum(i - 1), "RX: Ack Clear Receive Buffer; Buffer Cleared")
                                        Case 1
                                            Add_Text(PortNum(i - 1), "RX: Ack Send Wake-Up Signal; Wake-Up Sent")
                                        Case 2
                                            Add_Text(PortNum(i - 1), "RX: Ack Query Status; LIN Box is Okay")
                                        Case 16
                                            Add_Text(PortNum(i - 1), "RX: Ack Set Wake-Up Pending")
                                        Case 17
                                            Add_Text(PortNum(i - 1), "RX: Ack Set LIN Bus Baud Rate")
                                        Case 18
                                            Add_Text(PortNum(i - 1), "RX: Ack Set Wake-Up Enable")
                                        Case 19
                                            Add_Text(PortNum(i - 1), "RX: Ack Set LIN Protocol")
                                        Case 20
                                            Add_Text(PortNum(i - 1), "RX: Ack Set Extended Wakeups")
                                        Case 21
                                            Add_Text(PortNum(i - 1), "RX: Ack Set Master/Slave Mode")
                                        Case 22
                                            Add_Text(PortNum(i - 1), "RX: Ack Set Fast Reepeat Interval")
                                        Case 23
                                            Add_Text(PortNum(i - 1), "RX: Ack Set Fast Reepeat Mode")
                                        Case Else
                                            If Asc(Right(recvdatastr(i - 1), 1)) < 64 Then
                                                Add_Text(PortNum(i - 1), "Ack Message " & Hex(Asc(Right(recvdatastr(i - 1), 1))) & "; LIN Box is Okay")
                                                If WaitPendingAck Then If PendingAck = Asc(Right(recvdatastr(i - 1), 1)) Then WaitPendingAck = False
                                            Else
                                                Add_Text(PortNum(i - 1), "Ack Unknown Command " & Hex(Asc(Right(recvdatastr(i - 1), 1))) & "; LIN Box is Okay")
                                            End If
                                    End Select
                                Else
                                    ' Any other code is shown by DisplayErrorCode; code 6 (slave
                                    ' not responding) ends a repeat when NoResponse is set.
                                    DisplayErrorCode(i - 1)
                                    If (ErrorCode = 6) And NoResponse Then StopRepeat()
                                    If RecvError Then StopRepeat()
                                End If
                        End Select
                    End If
                Else
                    Add_Text(PortNum(i - 1), "RX: Bad checksum #2 from LIN Converter Box")
                    If RecvError Then StopRepeat()
                End If
                ' After the second checksum the parser always returns to header search.
                recvstate(i - 1) = 0
                recvcks(i - 1) = 0

                ' Receive the 1st of Four Data-Fields
            Case 7
                ' Data arrives in chunks of four fields followed by a length indicator; all four
                ' fields are always read and added to the checksum, even when fewer are kept.
                Call Update_Cks(i, RecvChar)
                datafield1(i - 1) = RecvChar
                recvstate(i - 1) = 136

                ' Receive the the 2nd of Four Data-Fields
            Case 8
                Call Update_Cks(i, RecvChar)
                datafield2(i - 1) = RecvChar
                recvstate(i - 1) = 137

                ' Receive the the 3rd of Four Data-Fields
            Case 9
                Call Update_Cks(i, RecvChar)
                datafield3(i - 1) = RecvChar
                recvstate(i - 1) = 138

                ' Receive the the 4th of Four Data-Fields
            Case 10
                Call Update_Cks(i, RecvChar)
                datafield4(i - 1) = RecvChar
                recvstate(i - 1) = 139

                ' Receive length-indicator:
            Case 11
                Call Update_Cks(i, RecvChar)
                ' Indicator 0 to 4 keeps that many fields and moves on to the checksums, 0xFF
                ' keeps all four and expects another chunk, and 0x88 reports a frame error. For
                ' example, indicator 2 after fields 0x10, 0x20, 0, 0 appends 0x10 0x20 and goes to
                ' state 133.
                Select Case RecvChar
                    Case 0
                        recvstate(i - 1) = 133

                    Case 1
                        recvdatastr(i - 1) = recvdatastr(i - 1) & Chr(datafield1(i - 1))
                        recvstate(i - 1) = 133

                    Case 2
                        recvdatastr(i - 1) = recvdatastr(i - 1) & Chr(datafield1(i - 1)) & Chr(datafield2(i - 1))
                        recvstate(i - 1) = 133

                    Case 3
                        recvdatastr(i - 1) = recvdatastr(i - 1) & Chr(datafield1(i - 1)) & Chr(datafield2(i - 1)) & Chr(datafield3(i - 1))
                        recvstate(i - 1) = 133

                    Case 4
                        recvdatastr(i - 1) = recvdatastr(i - 1) & Chr(datafield1(i - 1)) & Chr(datafield2(i - 1)) & Chr(datafield3(i - 1)) & Chr(datafield4(i - 1))
                        recvstate(i - 1) = 133

                    Case &H88S
                        Add_Text(PortNum(i - 1), "RX: Frame Error during Reception (9-11 bit frame).")
                        If RecvError Then StopRepeat()
                        ' The next two characters are dropped unparsed by RecvBackgroundTask
                        ' instead of being read as header.
                        swallowcount(i - 1) = 2
                        recvstate(i - 1) = 0
                        recvcks(i - 1) = 0

                    Case &HFFS
                        recvdatastr(i - 1) = recvdatastr(i - 1) & Chr(datafield1(i - 1)) & Chr(datafield2(i - 1)) & Chr(datafield3(i - 1)) & Chr(datafield4(i - 1))
                        recvstate(i - 1) = 135

                    Case Else
                        Add_Text(PortNum(i - 1), "Received illegal length indicator " & Hex(RecvChar))
                        If ReceiveBufferOverflowOccurred(i - 1) Then Add_Text(PortNum(i - 1), "(BUT THAT IS PROBABLY BECAUSE THE SERIAL RECEIVE BUFFER OVERFLOWED)")
                        If ClearBufferOccurred(i - 1) Then Add_Text(PortNum(i - 1), "(BUT THAT IS BECAUSE CLEAR BUFFERS OPERATION IS IN EFFECT AND BUFFER MAY HAVE BEEN CLEARED IN MIDDLE)")
                        If RecvError Then StopRepeat()
                        recvstate(i - 1) = 0
                        recvcks(i - 1) = 0
                End Select

                ' There shouldn't be an invalid value that ends up here.
            Case Else
                ' Reached only if recvstate holds a value that no case sets; the parser is reset.
                MsgBox("Illegal recvstate(" & VB6.Format(i - 1, "#0") & ")=" & VB6.Format(recvstate(i - 1), "#0"))
                recvstate(i - 1) = 0
                recvcks(i - 1) = 0
                If RecvError Then StopRepeat()
        End Select
    End Sub

    ''' <summary>
    ''' Adds a byte to a port's sum modulo 256 (i is 1-based); one subtraction is enough while both
    ''' values are below 256, e.g. 0xF0 + 0x20 gives 0x10. Note that the LIN checksum fold in
    ''' Handle_Recv subtracts 255 instead.
    ''' </summary>
    Public Sub Update_Cks(ByRef i As Short, ByRef RecvChar As Short)
        recvcks(i - 1) += RecvChar
        If recvcks(i - 1) >= 256 Then recvcks(i - 1) -= 256
    End Sub


    ''' <summary>
    ''' Appends a timestamped line tagged with the COM number to the terminal box and, while logging
    ''' is on, to the log opened as file number 2; inAddText is True during the call.
    ''' </summary>
    Sub Add_Text(ByVal COMportnum As Integer, ByVal sStr As String)
        Dim TruncLen As Long
        inAddText = True
        If logging Then
            On Error GoTo DiskError
            ' The 9 covers " COM", a one-digit port number, ": " and the line break, so the count
            ' approximates bytes written.
            logfilesize += 9 + Len(TimeString) + Len(sStr)
            PrintLine(2, TimeString & " COM" & Format(COMportnum, "#0") & ": " & sStr)
            GoTo DiskSuccess
DiskError:
            On Error Resume Next
            ' A write failure turns logging off and closes the log, so later lines go to the
            ' screen only.
            MsgBox("Error Saving to Log File!  Saved " & VB6.Format(logfilesize, "#0") & " bytes already.", MsgBoxStyle.Critical, "Error")
            logging = False
            On Error GoTo DiskFatalError
            FileClose(2)
            GoTo DiskSuccess
DiskFatalError:
            On Error Resume Next
            MsgBox("Error closing Log File!", MsgBoxStyle.Critical, "Error")
DiskSuccess:
        End If
        On Error GoTo NoRoom
        ' The extra 11 characters cover the separator, port digits and line break; if the new line
        ' would exceed MaxLength, the oldest text is trimmed at NoRoom, which also catches errors
        ' from the update below.
        If (Len(fTop.tTerminalWindow.Text) + Len(sStr) + Len(TimeString) + 9 + 2) > fTop.tTerminalWindow.MaxLength Then GoTo NoRoom
        fTop.tTerminalWindow.Text = fTop.tTerminalWindow.Text & TimeString & " COM" & Format(COMportnum, "#0") & ": " & sStr & vbCrLf
        fTop.tTerminalWindow.SelectionStart = Len(fTop.tTerminalWindow.Text) - 1
        fTop.tTerminalWindow.SelectionLength = 0
        fTop.tTerminalWindow.ScrollToCaret()
        On Error Resume Next
        inAddText = False
        Exit Sub
NoRoom:
        ' About an eighth of the text is dropped from the front, e.g. with 8000 characters
        ' TruncLen is 1000 and Right keeps the last 7001. The line added after trimming carries no
        ' COM label.
        TruncLen = CLng(Len(fTop.tTerminalWindow.Text) / 8)
        If TruncLen <= Len(fTop.tTerminalWindow.Text) Then
            fTop.tTerminalWindow.Text = Right(fTop.tTerminalWindow.Text, CInt(Len(fTop.tTerminalWindow.Text) - TruncLen + 1))
            fTop.tTerminalWindow.Text = fTop.tTerminalWindow.Text & TimeString & ": " & sStr & vbCrLf
        Else
            fTop.tTerminalWindow.Text = TimeString & ": " & sStr & vbCrLf
        End If
        ' Placing the caret at the end and scrolling keeps the newest line in view.
        fTop.tTerminalWindow.SelectionStart = Len(fTop.tTerminalWindow.Text) - 1
        fTop.tTerminalWindow.SelectionLength = 0
        fTop.tTerminalWindow.ScrollToCaret()
        On Error Resume Next
        inAddText = False
    End Sub


    ''' <summary>
    ''' Index 0 to 14 selects the matching port on the form; every other value, including 15 and any
    ''' out-of-range index, yields comPort15.
    ''' </summary>
    Public Function GetPort(ByVal i As Short) As System.IO.Ports.SerialPort
        ' Return port object corresponding to the passed index.
        Select Case i
            Case 0
                Return fTop.comPort0
            Case 1
                Return fTop.comPort1
            Case 2
                Return fTop.comPort2
            Case 3
                Return fTop.comPort3
            Case 4
                Return fTop.comPort4
            Case 5
                Return fTop.comPort5
            Case 6
                Return fTop.comPort6
            Case 7
                Return fTop.comPort7
            Case 8
                Return fTop.comPort8
            Case 9
                Return fTop.comPort9
            Case 10
                Return fTop.comPort10
            Case 11
                Return fTop.comPort11
            Case 12
                Return fTop.comPort12
            Case 13
                Return fTop.comPort13
            Case 14
                Return fTop.comPort14
            Case Else
                Return fTop.comPort15
        End Select
    End Function


    ''' <summary>
    ''' Acts only while a repeat is active: it clears both repeat IDs, restores the button label
    ''' (plural when a second message was repeating) and re-enables the button. It also resets
    ''' sequence tracking on all 16 ports, so a later repeat does not compare against old frames.
    ''' </summary>
    Public Sub StopRepeat()
        Dim i As Short
        If Repeat_ID <> 0 Then
            Repeat_ID = 0
            If Repeat_ID2 <> 0 Then
                Repeat_ID2 = 0
                fTop.bRepeat.Text = "Send Selected Messages Repeatedly"
            Else
                fTop.bRepeat.Text = "Send Selected Message Repeatedly"
            End If
            For i = 0 To 15
                RecvMismatchInit(i) = False
            Next i
            fTop.bRepeat.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Turns the shared ErrorCode into a terminal line for the port at 0-based index nodeidx;
    ''' unknown codes are shown in hex with an H suffix, e.g. 0x45 as "45H".
    ''' </summary>
    Public Sub DisplayErrorCode(ByRef nodeidx As Short)

        Dim i As Short
        i = PortNum(nodeidx)
        Select Case ErrorCode
            Case &H0S
                Add_Text(i, "RX: Bit Error (Failed to assert LIN line low).")
            Case &H1S
                Add_Text(i, "RX: Identifier Parity Error during Reception.")
            Case &H2S
                Add_Text(i, "RX: Inconsistent Synch Field during Reception.")
            Case &H3S
                Add_Text(i, "RX: Frame Error during Reception (9-11 bit frame).")
            Case &H4S
                Add_Text(i, "RX: Lost Arbitration (Failed to set LIN line high or lost arbitration or bus shorted to ground).")
            Case &H5S
                Add_Text(i, "RX: Received Illegal Data while LIN Bus Was Asleep.")
            Case &H6S
                Add_Text(i, "RX: Slave not responding.")
            Case &H20S
                Add_Text(i, "RX: Received invalid checksum from PC.")
            Case &H21S
                Add_Text(i, "RX: Received invalid command from PC.")
            Case &H22S
                Add_Text(i, "RX: Command not allowed in Fast Repeat mode.")
            Case &H30S
                Add_Text(i, "RX: Receive (from PC to LIN box) buffer overflow.")
            Case &H31S
                Add_Text(i, "RX: Transmit (from LIN box to PC) buffer overflow.")
            Case &H4FS
                Add_Text(i, "RX: LIN Box status OK.")
            Case &H50S
                Add_Text(i, "RX: LIN Bus Transmit Overflow (from PC to LIN bus).")
            Case &H51S
                Add_Text(i, "RX: LIN Bus Receive Overflow (from LIN bus to PC).")
            Case &HE0S
                Add_Text(i, "RX: FLASH ROM Checksum Error.")
            Case &HFFS
                Add_Text(i, "RX: Error communicating with LIN box.")
            Case Else
                Add_Text(i, "RX: LIN Box returned error code " & Hex(ErrorCode) & "H")
        End Select
    End Sub

    ''' <summary>
    ''' Ticks since TimeStamp on the HundredMsec counter, assuming it wraps after 32767; e.g. a
    ''' stamp of 32760 with HundredMsec at 5 gives 7 + 5 = 12.
    ''' </summary>
    Public Function Elapsed(ByRef TimeStamp As Short) As Short

        If TimeStamp > HundredMsec Then
            Return 32767 - TimeStamp + HundredMsec
        Else
            Return HundredMsec - TimeStamp
        End If

    End Function

End Module
