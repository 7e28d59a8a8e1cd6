Imports System.IO

Public Class SendTests
    ''' <summary>
    ''' Three messages: an ID with two data bytes, an ID alone, and one whose ID byte, 40, is over
    ''' 3F.
    ''' </summary>
    Const Messages = "12 34 AB" & vbCrLf & "3C" & vbCrLf & "40 12" & vbCrLf

    <Fact>
    Public Sub SendSelectedMessageShowsItsAckAndTheFrameWithItsLin13Checksum()
        Using s As New Session(Session.Config({3}), Messages, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bSendMsg.PerformClick()
                      ' The ack names the message by its first byte, the ID 12; the RX line is the
                      ' frame read back with its LIN 1.3 checksum checked.
                      Yield Session.Shows("COM3: TX: Message 12 34 AB", "COM3: Ack Message 12; LIN Box is Okay", "COM3: RX: 12 34 AB LIN 1.3 CKS OK")
                      ' Message 2 is the ID 3C with no data, and its reply should show that no
                      ' slave answered.
                      Selected_Message = 2
                      Session.Top.bSendMsg.PerformClick()
                      Yield Session.Shows("COM3: RX: 3C SLAVE NOT RESPONDING")
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub UnderLin20TheFrameCarriesTheEnhancedChecksum()
        ' With lin20 set, the same frame should come back with a LIN 2.0 checksum.
        Using s As New Session(Session.Config({3}, lin20:=1), Messages, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bSendMsg.PerformClick()
                      Yield Session.Shows("COM3: RX: 12 34 AB LIN 2.0 CKS OK")
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub SendRefusesIdsOver63AndMissingNodesOrMessages()
        ' message:=3 selects 40 12, whose ID byte is 64, over the limit of 63.
        Using s As New Session(Session.Config({3}, message:=3), Messages, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bSendMsg.PerformClick()
                      ' Each step below removes one more precondition, so each press should stop
                      ' at a different check with its own message.
                      Selected_Message = 0
                      Session.Top.bSendMsg.PerformClick()
                      SelectedNode = 0
                      Session.Top.bSendMsg.PerformClick()
                      Number_of_Ports = 0
                      Session.Top.bSendMsg.PerformClick()
                      Assert.StartsWith("The 1st byte of the message is the ID.", s.Messages(0))
                      Assert.Equal({"No message selected.", "No node selected!", "No nodes to send messages on!"}, s.Messages.Skip(1))
                      ' None of the four presses may send a message.
                      Assert.DoesNotContain(Session.Lines(), Function(l) l.Contains("TX: Message"))
                  End Function)
        End Using
    End Sub
End Class

Public Class RepeatTests
    <Fact>
    Public Sub RepeatSendsEveryTickUntilPressedAgain()
        Using s As New Session(Session.Config({3}), "12 34 AB" & vbCrLf, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bRepeat.PerformClick()
                      ' The button's text toggles to show that a repeat is running.
                      Assert.Equal("Stop Sending Repeat Message", Session.Top.bRepeat.Text)
                      Yield Function() Session.Count("COM3: RX: 12 34 AB LIN 1.3 CKS OK") >= 3
                      Session.Top.bRepeat.PerformClick()
                      Assert.Equal("Send Selected Message Repeatedly", Session.Top.bRepeat.Text)
                      ' After the stop, the TX count is taken and checked again one second later;
                      ' it must not grow.
                      Dim sent = Session.Count("COM3: TX: Message 12 34 AB")
                      Dim later = DateTime.Now.AddSeconds(1)
                      Yield Function() DateTime.Now > later
                      Assert.Equal(sent, Session.Count("COM3: TX: Message 12 34 AB"))
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub WithRepeat2TheMessageBeforeTheSelectedOneRepeatsToo()
        ' With repeat2 set and message 2 selected, message 1, the one before it, repeats too, and
        ' the button speaks of messages in the plural.
        Using s As New Session(Session.Config({3}, message:=2, repeat2:=1), "12 34" & vbCrLf & "05 06 07" & vbCrLf, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bRepeat.PerformClick()
                      Assert.Equal("Stop Sending Repeat Messages", Session.Top.bRepeat.Text)
                      Yield Function() Session.Count("COM3: RX: 12 34 LIN 1.3 CKS OK") >= 2 AndAlso Session.Count("COM3: RX: 05 06 07 LIN 1.3 CKS OK") >= 2
                      Session.Top.bRepeat.PerformClick()
                      Assert.Equal("Send Selected Message(s) Repeatedly", Session.Top.bRepeat.Text)
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub MismatchTestSendsCountingFramesOneAckAtATime()
        ' With mismatch set and no LIN.MSG, the repeat button sends counting frames: ID 01 with
        ' one byte, 03 with two, and 06 with three.
        Using s As New Session(Session.Config({3}, mismatch:=1), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bRepeat.PerformClick()
                      Yield Session.Shows("COM3: RX: 01 02 LIN 1.3 CKS OK", "COM3: RX: 03 04 05 LIN 1.3 CKS OK", "COM3: RX: 06 07 08 09 LIN 1.3 CKS OK")
                      Session.Top.bRepeat.PerformClick()
                      Dim lines = Session.Lines()
                      ' Counting frames that come back matching must not raise a Mismatch Error.
                      Assert.DoesNotContain("COM3: RX: Mismatch Error", lines)
                      ' Each frame goes out only after the previous one's acknowledgement.
                      Assert.True(lines.IndexOf("COM3: Ack Message 1; LIN Box is Okay") < lines.IndexOf("COM3: TX: Message 03 04 05"))
                      Assert.True(lines.IndexOf("COM3: Ack Message 3; LIN Box is Okay") < lines.IndexOf("COM3: TX: Message 06 07 08 09"))
                  End Function)
        End Using
    End Sub
End Class

Public Class BoxCommandTests
    <Fact>
    Public Sub QueryStatusAsksEachBoxAgain()
        Using s As New Session(Session.Config({3}), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bQuery.PerformClick()
                      ' The count of 2 includes the line already shown by the start, so the button
                      ' must have asked each box once more.
                      Yield Function() Session.Count("COM3: RX: Revision Level 3") = 2 AndAlso Session.Count("COM3: RX: Ack Query Status; LIN Box is Okay") = 2
                  End Function)
        End Using
    End Sub

    ''' <summary>Clicks a button of the main window, and waits for the lines it should bring.</summary>
    Private Shared Sub ClickShows(ByVal button As Func(Of Button), ByVal ParamArray lines() As String)
        ' The button is passed as a function so that it is looked up inside the script, once the
        ' program has built its main window on its own thread.
        Using s As New Session(Session.Config({3}), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      button().PerformClick()
                      Yield Session.Shows(lines)
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub ClearBuffersIsAcknowledged()
        ClickShows(Function() Session.Top.bClear, "COM3: TX: Clear Receive Buffer", "COM3: RX: Ack Clear Receive Buffer; Buffer Cleared")
    End Sub

    <Fact>
    Public Sub SendWakeupIsAcknowledged()
        ClickShows(Function() Session.Top.bWakeup, "COM3: TX: Wakeup Signal", "COM3: RX: Ack Send Wake-Up Signal; Wake-Up Sent")
    End Sub

    <Fact>
    Public Sub FastRepeatIsAcknowledged()
        ClickShows(Function() Session.Top.bFastRepeat, "COM3: TX: Set Fast Repeat Mode", "COM3: RX: Ack Set Fast Reepeat Mode")
    End Sub

    <Fact>
    Public Sub WithWakeupsDisabledTheWakeupButtonIsOff()
        ' wakeups:=0 writes wake-ups as disabled into LIN.CFG, so the button starts off.
        Using s As New Session(Session.Config({3}, wakeups:=0), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Assert.False(Session.Top.bWakeup.Enabled)
                      ' The button is forced on to reach the click handler's own check, which
                      ' refuses, turns the button off again and sends nothing.
                      Session.Top.bWakeup.Enabled = True
                      Session.Top.bWakeup.PerformClick()
                      Assert.Equal({"Wake-ups are not enabled!"}, s.Messages)
                      Assert.False(Session.Top.bWakeup.Enabled)
                      Assert.DoesNotContain("COM3: TX: Wakeup Signal", Session.Lines())
                  End Function)
        End Using
    End Sub

End Class

Public Class LoggingTests
    <Fact>
    Public Sub LoggingWritesEveryTerminalLineToTheChosenFile()
        Using s As New Session(Session.Config({3}), Nothing, "COM3")
            ' LogFile, set before Run, is what the save dialog receives when logging starts; the
            ' old file is removed so the log holds only this run.
            s.LogFile = Path.Combine(Session.Folder, "session.log")
            File.Delete(s.LogFile)
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      ' Stopping before any start only gives a message.
                      Session.Top.bStopLogging.PerformClick()
                      Session.Top.bStartLogging.PerformClick()
                      Session.Top.bClear.PerformClick()
                      Yield Session.Shows("COM3: RX: Ack Clear Receive Buffer; Buffer Cleared")
                      Session.Top.bStopLogging.PerformClick()
                      Dim logged = File.ReadAllLines(s.LogFile)
                      ' Each logged line starts with the same nine-character time stamp as the
                      ' terminal, cut off here just as Session.Lines does.
                      Assert.Equal({"COM3: TX: Clear Receive Buffer", "COM3: RX: Ack Clear Receive Buffer; Buffer Cleared"}, logged.Select(Function(l) l.Substring(9)))
                      ' The closing message reports the log file's size, which must match the file
                      ' on disk.
                      Assert.Equal({"Logging has not been started yet!", "Log file size " & New FileInfo(s.LogFile).Length & " saved to " & s.LogFile}, s.Messages)
                      ' Cancelling the next choice of file leaves the saved log as it is.
                      Dim saved = s.LogFile
                      ' An empty LogFile makes the answering timer press Cancel in the save
                      ' dialog.
                      s.LogFile = ""
                      Session.Top.bStartLogging.PerformClick()
                      Assert.Equal(logged, File.ReadAllLines(saved))
                      Assert.Equal("Logging cancelled.", s.Messages.Last())
                  End Function)
        End Using
    End Sub
End Class
