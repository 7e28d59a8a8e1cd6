Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as its user does: Sub Main on a UI thread, in the program's folder, with LIN
''' box stand-ins on pseudo-terminals. A script steps along on a timer inside the program's own
''' event loop: each Yield waits until its condition holds. Message boxes are answered and
''' recorded, and the save dialog is given LogFile, or cancelled where it is "". xunit runs in the
''' default AppDomain (xunit.runner.json), where no unload waits for the program's loop, which
''' never returns.
''' </summary>
Friend Class Session
    Implements IDisposable

    Public Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(MainModLINRS232).Assembly.Location)
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    Public LogFile As String
    Private ReadOnly boxes As New Dictionary(Of String, Process)
    Private failure As Exception
    Private lastLines As List(Of String)
    Private ReadOnly finished As New ManualResetEvent(False)
    Private ticker, answerer As System.Windows.Forms.Timer
    Private script As Func(Of IEnumerable(Of Func(Of Boolean)))
    Private seconds As Integer
    Private Shared ReadOnly requests As New Concurrent.BlockingCollection(Of Session)
    Private Shared ui As Thread

    Public Sub New(ByVal config As String, ByVal messageFile As String, ByVal ParamArray ports() As String)
        Environment.CurrentDirectory = Folder
        For Each f In {"LIN.CFG", "LIN.MSG", "LIN.TMP"}
            File.Delete(Path.Combine(Folder, f))
        Next
        If config IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "LIN.CFG"), config.Replace(" ", vbCrLf) & vbCrLf)
        If messageFile IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "LIN.MSG"), messageFile)
        For Each port In ports
            StartBox(port)
        Next
    End Sub

    ''' <summary>LIN.CFG as SaveData writes it, one value a line: node, message, baud, flags, ports, flags, interval.</summary>
    Public Shared Function Config(ByVal ports As Integer(), Optional ByVal message As Integer = 1, Optional ByVal badChecksum As Integer = 0,
                                  Optional ByVal noResponse As Integer = 0, Optional ByVal repeat2 As Integer = 0, Optional ByVal mismatch As Integer = 0,
                                  Optional ByVal recvError As Integer = 0, Optional ByVal wakeups As Integer = 1, Optional ByVal lin20 As Integer = 0) As String
        Return String.Join(" ", {1, message, 9600, badChecksum, 0, noResponse, repeat2, ports.Length}.Concat(ports).Concat({mismatch, recvError, wakeups, lin20, 0, 0, 100}))
    End Function

    ''' <summary>The program's forms, by their default instances on the program's thread.</summary>
    Public Shared ReadOnly Property Forms As Global.LINRS232MessageCenter.My.MyProject.MyForms
        Get
            Return Global.LINRS232MessageCenter.My.MyProject.Forms
        End Get
    End Property

    Public Shared ReadOnly Property Top As fTop
        Get
            Return Forms.fTop
        End Get
    End Property

    ''' <summary>LIN.CFG as saved, a value a line.</summary>
    Public Shared Function Saved() As String()
        Return File.ReadAllLines(Path.Combine(Folder, "LIN.CFG")).Select(Function(l) l.Trim()).ToArray()
    End Function

    ''' <summary>Runs the action from the program's message loop, for one that opens a modal dialog.</summary>
    Public Shared Sub Later(ByVal action As Action)
        Top.BeginInvoke(action)
    End Sub

    ''' <summary>What a mouse click or key press on the control raises.</summary>
    Public Shared Sub Raise(ByVal control As Control, ByVal eventName As String, ByVal args As EventArgs)
        GetType(Control).GetMethod("On" & eventName, Hidden).Invoke(control, {args})
    End Sub

    ''' <summary>The terminal window's lines, each without its time stamp.</summary>
    Public Shared Function Lines() As List(Of String)
        Return Top.tTerminalWindow.Lines.Where(Function(l) l.Length > 9).Select(Function(l) l.Substring(9)).ToList()
    End Function

    Public Shared Function Count(ByVal text As String) As Integer
        Return Lines().Where(Function(l) l = text).Count()
    End Function

    Public Shared Function Shows(ByVal ParamArray texts() As String) As Func(Of Boolean)
        Return Function() texts.All(Function(t) Lines().Contains(t))
    End Function

    ''' <summary>The main window is up and the start's settings pass is over.</summary>
    Public Shared Function Started() As Boolean
        Dim shown = Lines()
        Return Top.Visible AndAlso (shown.Where(Function(l) l.EndsWith("RX: Ack Set Fast Reepeat Interval")).Count() = Number_of_Ports OrElse shown.Any(Function(l) l.EndsWith("Trouble accessing COM port.")))
    End Function

    Public Sub StartBox(ByVal port As String)
        Dim stubs = Folder
        Do Until File.Exists(Path.Combine(stubs, "stubs", "linbox.py"))
            stubs = Path.GetDirectoryName(stubs)
        Loop
        Dim box = Process.Start(New ProcessStartInfo("python3", """" & Path.Combine(stubs, "stubs", "linbox.py") & """ " & port) With {.UseShellExecute = False, .WorkingDirectory = Folder, .RedirectStandardOutput = True})
        box.StandardOutput.ReadLine()
        boxes(port) = box
    End Sub

    Public Sub EndBox(ByVal port As String)
        ' Ended as its user ends it (SIGTERM), so that it takes its COMn link away.
        Process.Start("kill", CStr(boxes(port).Id)).WaitForExit()
        boxes(port).WaitForExit()
        boxes.Remove(port)
    End Sub

    ''' <summary>
    ''' Starts the program and runs the script in its event loop, within the time given. The script
    ''' runs on the program's thread, where its forms are; its asserts end the run with a failure.
    ''' </summary>
    Public Sub Run(ByVal script As Func(Of IEnumerable(Of Func(Of Boolean))), Optional ByVal seconds As Integer = 60)
        Me.script = script
        Me.seconds = seconds
        SyncLock requests
            If ui Is Nothing Then
                ui = New Thread(Sub() requests.Take().RunProgram(), 256 * 1024 * 1024) With {.IsBackground = True}
                ui.SetApartmentState(ApartmentState.STA)
                ui.Start()
            End If
        End SyncLock
        requests.Add(Me)
        If Not finished.WaitOne((seconds + 30) * 1000) Then Throw New TimeoutException("The program's loop stopped")
        If failure IsNot Nothing Then Throw New Exception("Script failed; terminal: " & String.Join(" | ", lastLines) & "; messages: " & String.Join(" | ", Messages), failure)
    End Sub

    Private Sub RunProgram()
        Dim steps = script().GetEnumerator()
        Dim waitFor As Func(Of Boolean) = AddressOf Started
        Dim busy As Boolean
        Dim stepCount As Integer
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        ' Dialogs are answered on a timer of their own: a timer doesn't tick while its handler runs.
        answerer = New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
        AddHandler answerer.Tick, Sub() AnswerDialogs()
        ticker = New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
        AddHandler ticker.Tick,
            Sub()
                If busy OrElse Not ProgramIdle() Then Return
                busy = True
                Try
                    If DateTime.Now > deadline Then Throw New TimeoutException("Timed out waiting after step " & stepCount)
                    If waitFor() Then
                        stepCount += 1
                        If steps.MoveNext() Then waitFor = steps.Current Else Finish()
                    End If
                Catch ex As Exception
                    failure = ex
                    Finish()
                End Try
                busy = False
            End Sub
        ' Each run starts as a new process of the program would, with its module's variables cleared.
        For Each field In GetType(MainModLINRS232).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).Where(Function(f) Not f.IsLiteral)
            Dim value = field.GetValue(Nothing)
            If TypeOf value Is Array Then
                field.SetValue(Nothing, Array.CreateInstance(field.FieldType.GetElementType(), CType(value, Array).Length))
            ElseIf field.FieldType.IsValueType Then
                field.SetValue(Nothing, Activator.CreateInstance(field.FieldType))
            Else
                field.SetValue(Nothing, Nothing)
            End If
        Next
        ' Run as an exe, the program is the entry assembly, whose folder My.Application.Info names.
        Dim app = Global.LINRS232MessageCenter.My.MyProject.Application
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Hidden).SetValue(app, New ApplicationServices.AssemblyInfo(GetType(MainModLINRS232).Assembly))
        MainModLINRS232.Main()
    End Sub

    ''' <summary>
    ''' A step runs only where a user could act: from the program's main loop or a modal dialog,
    ''' not from the events that the program's own handlers pump (a file may be open there).
    ''' </summary>
    Private Shared Function ProgramIdle() As Boolean
        ' Frame by frame from the innermost: the whole stack grows deep with the nested sessions.
        For depth = 1 To 100
            Dim method = New StackFrame(depth).GetMethod()
            If method Is Nothing Then Exit For
            If method.Name = "ShowDialog" Then Return True
            If method.DeclaringType IsNot Nothing AndAlso method.DeclaringType.Assembly Is GetType(MainModLINRS232).Assembly Then Return method.Name = "fTop_Load"
        Next
        Return False
    End Function

    ''' <summary>
    ''' The program's own loop ends only in End, which would end the test run too: so its ports are
    ''' closed and its windows taken down, and the next session runs within this one, on the same
    ''' thread (Mono's forms serve one UI thread only).
    ''' </summary>
    Private Sub Finish()
        ticker.Dispose()
        answerer.Dispose()
        lastLines = Lines()
        For i As Short = 0 To 15
            GetPort(i).Close()
        Next
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Top.Dispose()
        finished.Set()
        requests.Take().RunProgram()
    End Sub

    Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Sub AnswerDialogs()
        Dim dialog = CType(GetType(CommonDialog).GetField("form", Hidden).GetValue(Top.CDSave), Form)
        If LogFile IsNot Nothing AndAlso dialog IsNot Nothing AndAlso dialog.Visible Then
            CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(Top.CDSave), ComboBox).Text = LogFile
            CType(GetType(FileDialog).GetField(If(LogFile = "", "cancelButton", "openSaveButton"), Hidden).GetValue(Top.CDSave), Button).PerformClick()
        End If
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                Dim buttons = CType(f.GetType().GetField("buttons", Hidden).GetValue(f), Button())
                Dim chosen = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = Answer.ToString())
                If chosen Is Nothing Then chosen = buttons.First(Function(b) b IsNot Nothing)
                chosen.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each port In boxes.Keys.ToList()
            EndBox(port)
        Next
    End Sub
End Class
