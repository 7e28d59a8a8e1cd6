Imports System.IO

''' <summary>
''' Tests of the node list: adding nodes from the ports that open, removing them after a
''' confirmation, and choosing the node that the send buttons use.
''' </summary>
Public Class NodeTests
    ''' <summary>A mouse click on the list's first row, which must lie whole in the list's client area.</summary>
    Private Shared Sub ClickFirstRow(ByVal list As ListBox)
        ' Rows are clicked by mouse rather than set through SelectedIndex, so the click must land
        ' on the row; the assert makes sure the first row lies inside the visible area before its
        ' centre is found with integer halves.
        Dim row = list.GetItemRectangle(0)
        Assert.True(list.ClientRectangle.Contains(row))
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, row.X + row.Width \ 2, row.Y + row.Height \ 2, 0)
        ' Session.Raise calls the protected OnMouseDown and OnMouseUp, which is what a real click
        ' delivers to the list box.
        Session.Raise(list, "MouseDown", args)
        Session.Raise(list, "MouseUp", args)
    End Sub

    <Fact>
    Public Sub AddANodeListsThePortsThatOpenedAndAddsTheChosenOne()
        Using s As New Session(Session.Config({}), Nothing, "COM3", "COM4")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bAddNode.PerformClick()
                      Dim add = Session.Forms.fAddNode
                      Assert.Equal({"COM3", "COM4"}, add.lbCOM.Items.Cast(Of String)())
                      ClickFirstRow(add.lbCOM)
                      Assert.Equal("COM3", add.lbCOM.SelectedItem)
                      add.bAdd.PerformClick()
                      Assert.Equal("1: COM3" & vbCrLf, Session.Top.tNodeList.Text)
                      ' LIN.CFG reads node, message, baud and four flags, then the port count at
                      ' index 7 and the port numbers: one port, number 3, gives 1 and 3.
                      Assert.Equal({"1", "3"}, Session.Saved().Skip(7).Take(2))
                      Assert.True(GetPort(0).IsOpen)
                      ' A port that can't be opened turns the list red.
                      s.EndBox("COM3")
                      ' With COM3's box gone, the same choice now fails to open.
                      Session.Top.bAddNode.PerformClick()
                      add = Session.Forms.fAddNode
                      ClickFirstRow(add.lbCOM)
                      add.bAdd.PerformClick()
                      Assert.Equal(Drawing.Color.FromArgb(255, 0, 0).ToArgb(), add.lbCOM.BackColor.ToArgb())
                      Assert.Equal({"Could not open port COM3!"}, s.Messages)
                      ' The failed add is not counted, so the node list still holds only the port
                      ' added before.
                      Assert.Equal(1, Number_of_Ports)
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveSelectedNodeAsksThenClosesTheGapAndSaves()
        ' Two nodes are saved, on ports 3 and 4, and one message gives a send something to send.
        Using s As New Session(Session.Config({3, 4}), "12 34" & vbCrLf, "COM3", "COM4")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      ' Message boxes are answered with the button whose text matches Answer; No
                      ' must leave both nodes in place.
                      s.Answer = DialogResult.No
                      Session.Top.bRemoveNode.PerformClick()
                      Assert.Equal(2, Number_of_Ports)
                      s.Answer = DialogResult.Yes
                      ' Yes removes node 1, the node selected by LIN.CFG's first value.
                      Session.Top.bRemoveNode.PerformClick()
                      Assert.Equal("1: COM4" & vbCrLf, Session.Top.tNodeList.Text)
                      ' Removing a port shifts the later values up: count 1, port 4, then the
                      ' first flag after the ports, 0, where port 4 stood before.
                      Assert.Equal({"1", "4", "0"}, Session.Saved().Skip(7).Take(3))
                      ' Node 1 now sends on COM4's port.
                      s.EndBox("COM3")
                      ' A reply can now come only from COM4's box, so the RX line shows that the
                      ' send went there.
                      Session.Top.bSendMsg.PerformClick()
                      Yield Session.Shows("COM4: RX: 12 34 LIN 1.3 CKS OK")
                      ' With no node selected, the remove button refuses with a message instead of
                      ' asking.
                      SelectedNode = 0
                      Session.Top.bRemoveNode.PerformClick()
                      ' Messages collects every box in order: the question asked twice, once for
                      ' each answer, then the refusal.
                      Assert.Equal({"Are you sure you want to delete node 1 (COM3)?", "Are you sure you want to delete node 1 (COM3)?", "No selected node!"}, s.Messages)
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub ClickingANodeSelectsItForTheSendButtons()
        Using s As New Session(Session.Config({3, 4}), "12 34" & vbCrLf, "COM3", "COM4")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      ' The node list reads "1: COM3" and CRLF, nine characters, then "2: COM4";
                      ' caret 12 falls in the second line, so the click should select node 2.
                      Session.Top.tNodeList.SelectionStart = 12
                      Session.Raise(Session.Top.tNodeList, "Click", EventArgs.Empty)
                      Assert.Equal(2, SelectedNode)
                      Session.Top.bSendMsg.PerformClick()
                      ' The send goes out on COM4, the selected node's port.
                      Yield Session.Shows("COM4: TX: Message 12 34", "COM4: RX: 12 34 LIN 1.3 CKS OK")
                  End Function)
        End Using
    End Sub
End Class

''' <summary>
''' Tests of the Configure window: showing the saved settings, saving each change at once and
''' sending the changes that are marked for the box.
''' </summary>
Public Class ConfigureTests
    <Fact>
    Public Sub ConfigureShowsTheSettingsSavesEachChangeAndResendsTheMarkedOnes()
        ' recvError is set and wakeups keeps its default of 1, so two of the check boxes start
        ' ticked.
        Using s As New Session(Session.Config({3}, recvError:=1), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bConfigure.PerformClick()
                      Dim c = Session.Forms.fConfigure
                      Assert.True(c.cEnableWakeup.Checked AndAlso c.cRecvErr.Checked AndAlso Not c.cLin20.Checked)
                      Assert.Equal("9600", c.tBaud.Text)
                      Assert.Equal("100", c.tFastRepeat.Text)
                      ' Opening it sends the settings again; a stop-on-error option is saved only.
                      Yield Function() Session.Count("COM3: RX: Ack Set Fast Reepeat Interval") = 2
                      ' With one port, index 9 of LIN.CFG is the first flag after the port list,
                      ' the one that Config fills from mismatch.
                      Session.Raise(c.cMismatchErr, "Click", EventArgs.Empty)
                      Assert.Equal("1", Session.Saved()(9))
                      ' SendSettings stays False: the click is saved, but nothing is queued for
                      ' the box.
                      Assert.False(SendSettings)
                      Session.Raise(c.cLin20, "Click", EventArgs.Empty)
                      ' Index 12 is the value that Config fills from lin20.
                      Assert.Equal("1", Session.Saved()(12))
                      Yield Session.Shows("COM3: TX: Set LIN Protocol to 2.0")
                      ' The protocol change runs the settings pass again, so the acknowledgement
                      ' count grows from 2 to 3.
                      Yield Function() Session.Count("COM3: RX: Ack Set Fast Reepeat Interval") = 3
                      ' Each text change is handled as it happens: no button press is needed for
                      ' the baud rate to be saved and sent.
                      c.tBaud.Text = "19200"
                      Assert.Equal("19200", Session.Saved()(2))
                      Yield Session.Shows("COM3: TX: Set LIN Bus Baud Rate to 19200")
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub OutOfRangeBaudOrFastRepeatTurnsRedAndIsNotSaved()
        Using s As New Session(Session.Config({3}), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bConfigure.PerformClick()
                      Dim c = Session.Forms.fConfigure
                      ' 999 and 5001 are expected to fall outside the accepted ranges; each field
                      ' turns red, and LIN.CFG keeps 9600 at index 2 and 100 as its last value.
                      c.tBaud.Text = "999"
                      c.tFastRepeat.Text = "5001"
                      Dim red = Drawing.Color.FromArgb(255, 0, 0).ToArgb()
                      Assert.Equal(red, c.tBaud.BackColor.ToArgb())
                      Assert.Equal(red, c.tFastRepeat.BackColor.ToArgb())
                      Assert.Equal("9600", Session.Saved()(2))
                      Assert.Equal("100", Session.Saved().Last())
                      ' Eleven digits overflow an Integer; the field must still just turn red,
                      ' since an exception thrown here would end the script as a failure.
                      c.tBaud.Text = "99999999999"
                      Assert.Equal(red, c.tBaud.BackColor.ToArgb())
                  End Function)
        End Using
    End Sub
End Class

Public Class MessageEditorTests
    ''' <summary>
    ''' LIN.MSG is read from Session.Folder, the folder the program runs in.
    ''' </summary>
    Private Shared Function MessageFile() As String
        Return File.ReadAllText(Path.Combine(Session.Folder, "LIN.MSG"))
    End Function

    <Fact>
    Public Sub EditMessagesListsSelectsAndDeletes()
        ' Three messages, the last one quoted with a comma inside; the listing shows it without
        ' the quotes.
        Using s As New Session(Session.Config({}), "12 34" & vbCrLf & "3C" & vbCrLf & """05, 06""" & vbCrLf)
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bEditMsg.PerformClick()
                      Dim w = Session.Forms.fMsgWindow
                      Assert.Equal("Message 1: 12 34" & vbCrLf & "Message 2: 3C" & vbCrLf & "Message 3: 05, 06" & vbCrLf, w.Text1.Text)
                      ' Typing a number in Text2 selects that message and saves it as LIN.CFG's
                      ' second value.
                      w.Text2.Text = "3"
                      Assert.Equal(3, Selected_Message)
                      Assert.Equal("3", Session.Saved()(1))
                      ' 7 is past the three messages, so the selection falls back to message 1.
                      w.Text2.Text = "7"
                      Assert.Equal(1, Selected_Message)
                      ' "Message 1: 12 34" and CRLF take 18 characters, so caret 20 lies on the
                      ' second line and the click puts 2 in Text2.
                      w.Text1.SelectionStart = 20
                      Session.Raise(w.Text1, "Click", EventArgs.Empty)
                      Assert.Equal("2", w.Text2.Text)
                      ' Deleting message 2 asks first; Answer's default of Yes confirms, and
                      ' LIN.MSG is rewritten with every message in quotes.
                      w.Command2.PerformClick()
                      Assert.Equal("""12 34""" & vbCrLf & """05, 06""" & vbCrLf, MessageFile())
                      Assert.Equal("Message 1: 12 34" & vbCrLf & "Message 2: 05, 06" & vbCrLf, w.Text1.Text)
                      Assert.Equal({"Are you sure you want to delete message 2?"}, s.Messages)
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub AddAndEditWriteLinMsgAndCancelLeavesIt()
        Using s As New Session(Session.Config({}), "12 34" & vbCrLf)
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bEditMsg.PerformClick()
                      Dim w = Session.Forms.fMsgWindow
                      ' Command1 opens a modal dialog, which would block the script inside
                      ' ShowDialog, so it is clicked later from the message loop and the next step
                      ' waits for the dialog to show.
                      Session.Later(Sub() w.Command1.PerformClick())
                      Yield Function() Session.Forms.fAddMsg.Visible
                      Dim a = Session.Forms.fAddMsg
                      a._tMsgData_0.Text = "2A"
                      Session.Raise(a._tMsgData_0, "KeyPress", New KeyPressEventArgs(ChrW(13)))
                      ' G is not a hex digit, so the field turns red.
                      a._tMsgData_1.Text = "0G"
                      Assert.Equal(Drawing.Color.FromArgb(255, 0, 0).ToArgb(), a._tMsgData_1.BackColor.ToArgb())
                      a._tMsgData_1.Text = "0F"
                      a._tMsgData_2.Text = "FF"
                      a.Command2.PerformClick()
                      ' Saving closes the dialog; both the form held here and the default instance
                      ' must be hidden before LIN.MSG is read.
                      Yield Function() Not a.Visible
                      Yield Function() Not Session.Forms.fAddMsg.Visible
                      ' The new message is appended in quotes, with its bytes joined by spaces.
                      Assert.Equal("""12 34""" & vbCrLf & """2A 0F FF""" & vbCrLf, MessageFile())
                      ' Edit the selected message: Backspace in an empty field cuts it there.
                      w.Text2.Text = "2"
                      Session.Later(Sub() w.Command3.PerformClick())
                      Yield Function() Session.Forms.fAddMsg.Visible
                      a = Session.Forms.fAddMsg
                      ' Editing loads the selected message's bytes into the fields.
                      Assert.Equal("0F", a._tMsgData_1.Text)
                      a._tMsgData_2.Text = ""
                      Session.Raise(a._tMsgData_2, "KeyPress", New KeyPressEventArgs(ChrW(8)))
                      a.Command2.PerformClick()
                      Yield Function() Not Session.Forms.fAddMsg.Visible
                      Assert.Equal("""12 34""" & vbCrLf & """2A 0F""" & vbCrLf, MessageFile())
                      ' A first byte over 3F is refused; Cancel leaves LIN.MSG as it was.
                      Session.Later(Sub() w.Command3.PerformClick())
                      Yield Function() Session.Forms.fAddMsg.Visible
                      a = Session.Forms.fAddMsg
                      a._tMsgData_0.Text = "4A"
                      a.Command2.PerformClick()
                      Assert.Equal({"Message entered is not valid."}, s.Messages)
                      a.Command1.PerformClick()
                      Yield Function() Not Session.Forms.fAddMsg.Visible
                      Assert.Equal("""12 34""" & vbCrLf & """2A 0F""" & vbCrLf, MessageFile())
                      ' LIN.MSG cut to one message by another program: saving message 1 fails, the next add works.
                      File.WriteAllText(Path.Combine(Session.Folder, "LIN.MSG"), "12 34" & vbCrLf)
                      ' Message 1 is selected for editing; Save reports a file error, and Cancel
                      ' then closes the dialog.
                      w.Text2.Text = "1"
                      Session.Later(Sub() w.Command3.PerformClick())
                      Yield Function() Session.Forms.fAddMsg.Visible
                      a = Session.Forms.fAddMsg
                      a.Command2.PerformClick()
                      a.Command1.PerformClick()
                      Yield Function() Not Session.Forms.fAddMsg.Visible
                      ' An add after the failure still works and appends 3C after the file's one
                      ' message.
                      Session.Later(Sub() w.Command1.PerformClick())
                      Yield Function() Session.Forms.fAddMsg.Visible
                      a = Session.Forms.fAddMsg
                      a._tMsgData_0.Text = "3C"
                      a.Command2.PerformClick()
                      Yield Function() Not Session.Forms.fAddMsg.Visible
                      ' Messages keeps every box of the run, so the earlier refusal comes first;
                      ' the path joins Folder and LIN.MSG with a backslash.
                      Assert.Equal({"Message entered is not valid.", "File error modifying " & Session.Folder & "\LIN.MSG."}, s.Messages)
                      Assert.Equal("""12 34""" & vbCrLf & """3C""" & vbCrLf, MessageFile())
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub AClickFarDownALongListSelectsThatMessage()
        ' Mono's text box lays out long lines slowly: on a slow machine the list takes over a minute.
        Using s As New Session(Session.Config({}), String.Concat(Enumerable.Repeat(String.Concat(Enumerable.Repeat("12 34 56 78 9A BC DE F0 ", 14)) & vbCrLf, 100)))
            ' Each of the 100 lines holds 14 copies of a 24-character group, and Run gets 300
            ' seconds instead of its default of 60.
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bEditMsg.PerformClick()
                      Dim w = Session.Forms.fMsgWindow
                      ' The caret positions tested below go beyond 32767, which does not fit in 16
                      ' bits.
                      Assert.True(w.Text1.TextLength > 32767)
                      ' Five characters from the end lies on the last line, which is message 100.
                      w.Text1.SelectionStart = w.Text1.TextLength - 5
                      Session.Raise(w.Text1, "Click", EventArgs.Empty)
                      Assert.Equal("100", w.Text2.Text)
                  End Function, 300)
        End Using
    End Sub
End Class

Public Class PersistenceTests
    <Fact>
    Public Sub WhatIsSavedComesBackAtTheNextStart()
        ' Two runs share one session: the second starts the program over with its module's
        ' variables cleared, so all it shows comes from LIN.CFG and LIN.MSG as the first run left
        ' them.
        Using s As New Session(Session.Config({}), "12 34" & vbCrLf & "3C" & vbCrLf, "COM3", "COM4")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bAddNode.PerformClick()
                      ' Index 1 of the list is COM4.
                      Session.Forms.fAddNode.lbCOM.SelectedIndex = 1
                      Session.Forms.fAddNode.bAdd.PerformClick()
                      Session.Top.bConfigure.PerformClick()
                      Dim c = Session.Forms.fConfigure
                      Session.Raise(c.cLin20, "Click", EventArgs.Empty)
                      Session.Raise(c.cSlave, "Click", EventArgs.Empty)
                      Session.Raise(c.cNoResp, "Click", EventArgs.Empty)
                      c.tFastRepeat.Text = "250"
                      Session.Top.bEditMsg.PerformClick()
                      Session.Forms.fMsgWindow.Text2.Text = "2"
                  End Function)
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Assert.Equal("1: COM4" & vbCrLf, Session.Top.tNodeList.Text)
                      Assert.Equal(2, Selected_Message)
                      Assert.True(LIN20 AndAlso SlaveMode AndAlso NoResponse)
                      Assert.Equal(250, FastRepeatInterval)
                      ' At start, the saved settings are sent to the new node's box, so the
                      ' terminal shows them going out on COM4.
                      Assert.Equal({"COM4: TX: Set LIN Protocol to 2.0", "COM4: TX: Set Mode to Slave/Listener Mode", "COM4: TX: Set Fast Repeat Interval to 250"},
                                   Session.Lines().Where(Function(l) l.Contains("Protocol to") OrElse l.Contains("Mode to") OrElse l.Contains("Interval to")))
                      Session.Top.bEditMsg.PerformClick()
                      Assert.Equal("Message 1: 12 34" & vbCrLf & "Message 2: 3C" & vbCrLf, Session.Forms.fMsgWindow.Text1.Text)
                  End Function)
        End Using
    End Sub
End Class

Public Class ResizeTests
    <Fact>
    Public Sub TheTerminalWindowGrowsWithTheMainWindow()
        Using s As New Session(Session.Config({}), Nothing)
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      ' From a 900 by 600 window, the frame is 683 by 484 and the terminal inside
                      ' it is 16 narrower and 24 shorter.
                      Session.Top.Size = New Drawing.Size(900, 600)
                      Assert.Equal(New Drawing.Size(683, 484), Session.Top.Frame2.Size)
                      Assert.Equal(New Drawing.Size(667, 460), Session.Top.tTerminalWindow.Size)
                  End Function)
        End Using
    End Sub
End Class
