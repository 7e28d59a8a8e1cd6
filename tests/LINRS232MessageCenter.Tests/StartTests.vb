Imports System.IO
Imports System.Threading

Public Class StartTests
    <Fact>
    Public Sub StartQueriesTheBoxAndSendsTheSettings()
        ' Configures a single node on port 3 and connects port COM3, so the start-up exchange for
        ' that one node can be checked.
        Using s As New Session(Session.Config({3}), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Assert.Equal("1: COM3" & vbCrLf, Session.Top.tNodeList.Text)
            ' Assert.Equal compares the two sequences element by element, so the start-up exchange
            ' must come in exactly this order, each request followed by its acknowledgement before
            ' the next setting is sent.
            Assert.Equal({"COM3: TX: Query Revision", "COM3: RX: Revision Level 3", "COM3: TX: Query Status", "COM3: RX: Ack Query Status; LIN Box is Okay",
                          "COM3: TX: Set LIN Bus Baud Rate to 9600", "COM3: RX: Ack Set LIN Bus Baud Rate",
                          "COM3: TX: Set Continuous Wakeup to 0", "COM3: RX: Ack Set Wake-Up Pending",
                          "COM3: TX: Set Wakeup Enable to 1", "COM3: RX: Ack Set Wake-Up Enable",
                          "COM3: TX: Set LIN Protocol to 1.3", "COM3: RX: Ack Set LIN Protocol",
                          "COM3: TX: Set Extended Wakeups to Disabled", "COM3: RX: Ack Set Extended Wakeups",
                          "COM3: TX: Set Mode to Master Mode", "COM3: RX: Ack Set Master/Slave Mode",
                          "COM3: TX: Set Fast Repeat Interval to 100", "COM3: RX: Ack Set Fast Reepeat Interval"}, Session.Lines())
                  End Function)
        End Using
    End Sub
End Class

Public Class StartWithoutBoxTests
    <Fact>
    Public Sub WithoutLinCfgTheSplashCountsDownThenTheMainWindowShowsNoNodes()
        ' Taken before the Session is built, so the time the splash stays up counts towards the
        ' two-second check below.
        Dim began = DateTime.Now
        Using s As New Session(Nothing, Nothing)
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Assert.True((DateTime.Now - began).TotalSeconds >= 2)
                      Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) TypeOf f Is frmSplash))
                      ' With no configuration given, no node is listed and the node list stays
                      ' empty.
                      Assert.Equal("", Session.Top.tNodeList.Text)
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub WithNoBoxOnThePortTheProgramSaysSoAndGoesOn()
        ' Nodes on ports 3 and 4 are configured, but only COM3 is connected, so opening COM4 fails
        ' while COM3 works.
        Using s As New Session(Session.Config({3, 4}), "12 34" & vbCrLf, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      ' The COM4 failure is expected as the very first line.
                      Assert.Equal("COM4: Trouble accessing COM port.", Session.Lines()(0))
                      ' A send on that node says so and leaves the button for the next send.
                      Session.Top.tNodeList.SelectionStart = 12
                      ' The node list reads "1: COM3", CRLF, "2: COM4", so the first line fills
                      ' positions 0 to 6 and the second starts at 9; position 12 falls inside the
                      ' COM4 line, and the click selects that node.
                      Session.Raise(Session.Top.tNodeList, "Click", EventArgs.Empty)
                      Session.Top.bSendMsg.PerformClick()
                      Assert.Contains("COM4: Trouble accessing COM port", Session.Lines())
                      Assert.True(Session.Top.bSendMsg.Enabled)
                      ' The node whose port opened goes on, its replies shown.
                      Session.Top.tNodeList.SelectionStart = 3
                      ' Position 3 lies inside "1: COM3", so this click selects the node whose
                      ' port opened.
                      Session.Raise(Session.Top.tNodeList, "Click", EventArgs.Empty)
                      Session.Top.bSendMsg.PerformClick()
                      ' The reply is yielded to Run as a condition instead of being asserted
                      ' directly like the checks above.
                      Yield Session.Shows("COM3: RX: 12 34 LIN 1.3 CKS OK")
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub ABoxEndedWhileRunningIsNotConnected()
        Using s As New Session(Session.Config({3}), "12 34" & vbCrLf, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      ' Ends the box on COM3 after start-up, while the program is still running.
                      s.EndBox("COM3")
                      Dim pressed = DateTime.Now
                      Session.Top.bSendMsg.PerformClick()
                      Yield Session.Shows("COM3: LIN Box is not connected!")
                      ' The "not connected" message may appear only after at least 1.5 seconds of
                      ' waiting for the box.
                      Assert.True((DateTime.Now - pressed).TotalSeconds >= 1.5)
                      Assert.DoesNotContain("COM3: TX: Message 12 34", Session.Lines())
                      ' Unplugged, the port reads empty, though Timer1 went on reading it.
                      Assert.DoesNotContain("COM3: Trouble accessing COM port.", Session.Lines())
                  End Function)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheMainWindowEndsTheProgram()
        Using s As New Session(Nothing, Nothing)
            ' Runs the real program under mono in the session folder, so the test sees how the
            ' whole process exits.
            Dim program = Process.Start(New ProcessStartInfo("mono", "LINRS232MessageCenter.exe") With {.UseShellExecute = False, .WorkingDirectory = Session.Folder})
            Dim closer As Process
            ' The main window shows once the splash's two seconds are over.
            Thread.Sleep(5000)
            ' Every half second, tries to close the main window by its title, until the closing
            ' script succeeds or the program has already ended.
            Do
                Thread.Sleep(500)
                closer = Process.Start(New ProcessStartInfo("python3", "closewindow.py ""LIN RS232 Message Center""") With {.UseShellExecute = False, .WorkingDirectory = Session.Folder})
                closer.WaitForExit()
            Loop Until closer.ExitCode = 0 OrElse program.HasExited
            Assert.True(program.WaitForExit(10000))
            ' An exit code of zero within the ten seconds shows that closing the main window ended
            ' the program normally.
            Assert.Equal(0, program.ExitCode)
        End Using
    End Sub
End Class
