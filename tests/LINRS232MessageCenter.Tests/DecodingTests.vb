''' <summary>Box replies handed to the program's receive path as they would come off the port.</summary>
Public Class DecodingTests
    ''' <summary>"RESP:", the ID, its bytes, then the box's two checksums (changed by the offsets given).</summary>
    Private Shared Function Reply(ByVal id As Integer, ByVal data As Integer(), Optional ByVal ck1Off As Integer = 0, Optional ByVal ck2Off As Integer = 0) As String
        Dim bytes = {82, 69, 83, 80, 58, id}.Concat(data).ToList()
        Dim ck = bytes.Sum() Mod 256
        Return String.Concat(bytes.Concat({(ck + ck1Off) Mod 256, 255 - ck + ck2Off}).Select(Function(b) Chr(b)))
    End Function

    Private Shared Function Idle() As Boolean
        Return recvstr(0) = "" AndAlso recvstate(0) = 0
    End Function

    <Fact>
    Public Sub ErrorRepliesAreReportedInTheProgramsWords()
        Dim cases = {
            (Reply(&H82, {&H20, 0, &H12}), "COM3: RX: Received invalid checksum from PC."),
            (Reply(&H82, {&H4F, 0, &H81}, ck1Off:=1), "COM3: RX: Bad checksum #1 from LIN Converter Box"),
            (Reply(&H82, {&H4F, 0, &H81}, ck2Off:=-1), "COM3: RX: Bad checksum #2 from LIN Converter Box"),
            ("RESP:" & Chr(&H90), "COM3: RX: ILLEGAL ID 90"),
            (Reply(&H12, {1, 2, 3, 4, 7}), "COM3: Received illegal length indicator 7"),
            (Reply(&H12, {1, 2, 3, 4, &H88}), "COM3: RX: Frame Error during Reception (9-11 bit frame).")}
        Using s As New Session(Session.Config({3}), Nothing, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      For Each c In cases
                          recvstr(0) = c.Item1
                          Yield AddressOf Idle
                          Assert.Contains(c.Item2, Session.Lines())
                      Next
                      ' The frame error swallows the two checksum bytes that follow it.
                      Assert.Equal("COM3: RX: Frame Error during Reception (9-11 bit frame).", Session.Lines().Last())
                  End Function)
        End Using
    End Sub

    ''' <summary>Each stop-on-error option stops a running repeat on the reply it names.</summary>
    <Theory>
    <InlineData("badChecksum", "COM3: RX: 12 34 LIN CKS BAD")>
    <InlineData("noResponse", "COM3: RX: Slave not responding.")>
    <InlineData("mismatch", "COM3: RX: Mismatch Error")>
    <InlineData("recvError", "COM3: RX: Bad checksum #1 from LIN Converter Box")>
    Public Sub StopOnErrorOptionsStopTheRepeat(ByVal optionName As String, ByVal line As String)
        Dim config = Session.Config({3}, badChecksum:=If(optionName = "badChecksum", 1, 0), noResponse:=If(optionName = "noResponse", 1, 0),
                                    mismatch:=If(optionName = "mismatch", 1, 0), recvError:=If(optionName = "recvError", 1, 0))
        Dim bad = Reply(&H12, {&H34, 0, 0, 0, 2})
        If optionName = "noResponse" Then bad = Reply(&H82, {6, 0, &H12})
        If optionName = "mismatch" Then bad = Reply(&H3F, {&H3F, 0, 0, 0, 1})
        If optionName = "recvError" Then bad = Reply(&H82, {&H4F, 0, &H81}, ck1Off:=1)
        Using s As New Session(config, "12 34" & vbCrLf, "COM3")
            s.Run(Iterator Function() As IEnumerable(Of Func(Of Boolean))
                      Session.Top.bRepeat.PerformClick()
                      Yield Function() Session.Lines().Any(Function(l) l.StartsWith("COM3: RX: 12 34") OrElse l.StartsWith("COM3: RX: 01 02"))
                      Assert.NotEqual(0, Repeat_ID)
                      ' Between two replies, the bad one goes ahead of those still waiting: the repeat
                      ' can send faster than a busy machine works through its replies.
                      Yield Function() recvstate(0) = 0
                      recvstr(0) = bad & recvstr(0)
                      Yield Session.Shows(line)
                      Assert.Equal(0, Repeat_ID)
                      Assert.Equal("Send Selected Message Repeatedly", Session.Top.bRepeat.Text)
                  End Function)
        End Using
    End Sub
End Class
