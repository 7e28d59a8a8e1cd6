Public Class StartTests
    <Fact>
    Public Sub StartQueriesTheBoxAndSendsTheSettings()
        Using s As New Session(Session.Config(3), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Assert.Equal("1: COM3" & vbCrLf, Session.Top.tNodeList.Text)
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
