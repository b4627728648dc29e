Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The program as its start runs it: My.MyApplication on a thread of its own, Main its running form, with a copy of
''' the data file in a folder of its own and the turnstile stand-ins on loopback ports. Every message box is
''' answered Yes (or OK) and its caption logged. Main is never closed: its FormClosing ends the process.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public Const MSG_CONNECTED As String = "Tornello rilevato."

    'The build output, where the data file and the turnstile stand-in are copied.
    Public Shared ReadOnly BuildFolder As String = Path.GetDirectoryName(GetType(ProgramFixture).Assembly.Location)

    Public ReadOnly StartupTurnstile As StandIn
    Public ReadOnly StartupMessageBoxes As String()
    Public ReadOnly StartSettings As Impostazioni

    Private ReadOnly _standIns As New List(Of StandIn)
    Private ReadOnly _messageBoxes As New List(Of String)
    Private ReadOnly _dialogs As New HashSet(Of Form)
    Private _main As Main

    Public Sub New()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "tornello-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "data"))
        'One value apart from the built-in defaults shows that the settings come from the file.
        File.WriteAllText(Path.Combine(folder, "data", "dbTornello.mdb"),
                          File.ReadAllText(Path.Combine(BuildFolder, "data", "dbTornello.mdb")).Replace("<AvvisoSonoroNumRipetizioni>4<", "<AvvisoSonoroNumRipetizioni>3<"))
        Environment.CurrentDirectory = folder

        StartupTurnstile = UseTurnstiles("COM3")(0)

        Dim created As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 Dim answerer As New Windows.Forms.Timer() With {.Interval = 100}
                                 AddHandler answerer.Tick, AddressOf _answerMessageBoxes
                                 answerer.Start()
                                 _main = Global.Tornello.My.MyProject.Forms.Main
                                 created.Set()
                                 Global.Tornello.My.MyProject.Application.Run(New String() {})
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        created.WaitOne()

        'Main_Load starts the command timer last.
        WaitUntil(Function(m) m.timerInterfaceCmdToExecute.Enabled AndAlso m.timerCheckPortsConnected.Enabled, 60)
        StartupMessageBoxes = MessageBoxesSince(0)
        StartSettings = OnUi(Function(m) m.appSettings)
    End Sub

    ''' <summary>
    ''' Answers the message boxes, and disposes of the dialogs once closed: the program leaves them to the finalizer,
    ''' where Mono lays out their owner on a thread of its own and fails.
    ''' </summary>
    Private Sub _answerMessageBoxes(sender As Object, e As EventArgs)
        Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot _main).ToList()
        For Each closed As Form In _dialogs.Except(open).ToList()
            _dialogs.Remove(closed)
            closed.Dispose()
        Next
        For Each dialog As Form In open
            If _dialogs.Add(dialog) AndAlso dialog.GetType().Name = "MessageBoxForm" Then
                SyncLock _messageBoxes
                    _messageBoxes.Add(dialog.Text)
                End SyncLock
                dialog.DialogResult = DialogResult.Yes
            End If
        Next
    End Sub

    Public ReadOnly Property MessageBoxCount As Integer
        Get
            SyncLock _messageBoxes
                Return _messageBoxes.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>The captions of the message boxes shown since the count <paramref name="mark"/>.</summary>
    Public Function MessageBoxesSince(mark As Integer) As String()
        SyncLock _messageBoxes
            Return _messageBoxes.Skip(mark).ToArray()
        End SyncLock
    End Function

    Public Function OnUi(Of T)(action As Func(Of Main, T)) As T
        While Not _main.IsHandleCreated
            Thread.Sleep(100)
        End While
        Return CType(_main.Invoke(New Func(Of T)(Function() action(_main))), T)
    End Function

    Public Sub WaitUntil(condition As Func(Of Main, Boolean), Optional seconds As Integer = 30)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not OnUi(condition)
            If DateTime.Now > deadline Then
                Throw New TimeoutException("The program did not reach the expected state within " & seconds & " s.")
            End If
            Thread.Sleep(200)
        End While
    End Sub

    ''' <summary>
    ''' Runs <paramref name="action"/> when Main is between two exchanges (its port check timer runs), as an
    ''' operator's click would be.
    ''' </summary>
    Public Sub WhenIdle(action As Action(Of Main))
        WaitUntil(Function(m)
                      If Not m.timerCheckPortsConnected.Enabled Then Return False
                      action(m)
                      Return True
                  End Function)
    End Sub

    ''' <summary>Stops every running stand-in and binds the port names to new ones.</summary>
    Public Function UseTurnstiles(ParamArray portNames As String()) As StandIn()
        Dim started As StandIn() = portNames.Select(Function(name) New StandIn(name)).ToArray()
        SetPorts(String.Join(",", started.Select(Function(s) s.PortName & "=" & s.TcpPort)))
        _standIns.AddRange(started)
        Return started
    End Function

    ''' <summary>Stops every running stand-in and sets the ports that the serial port stand-in offers.</summary>
    Public Sub SetPorts(setting As String)
        For Each running As StandIn In _standIns
            running.Stop()
        Next
        Environment.SetEnvironmentVariable("SERIAL_STANDIN_PORTS", setting)
    End Sub

    ''' <summary>Waits until Main has found <paramref name="turnstile"/> and is connected to it.</summary>
    Public Sub WaitConnectedTo(turnstile As StandIn)
        WaitUntil(Function(m) turnstile.Received(SolmemexPacket.Commands.CMD_GET_PRESENCE_UART).Count > 0 AndAlso
                              m.timerCheckPortsConnected.Enabled AndAlso m.turnstileFree AndAlso m.mySP.IsOpen() AndAlso
                              m.mySP.PortName = turnstile.PortName AndAlso m.tsLblStatusTurnstile.Text = MSG_CONNECTED, 60)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SetPorts(String.Empty)
    End Sub

End Class

''' <summary>A turnstile stand-in (stubs/TurnstileStandIn) run with mono on a free loopback port.</summary>
Public Class StandIn

    Public ReadOnly PortName As String
    Public ReadOnly TcpPort As Integer

    Private ReadOnly _process As Process
    Private ReadOnly _lines As New List(Of String)

    Public Sub New(portName As String)
        Me.PortName = portName
        TcpPort = FreeTcpPort()
        _process = New Process()
        _process.StartInfo = New ProcessStartInfo("mono", """" & Path.Combine(ProgramFixture.BuildFolder, "TurnstileStandIn.exe") & """ " & TcpPort) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        AddHandler _process.OutputDataReceived, Sub(sender, e)
                                                    If e.Data IsNot Nothing Then
                                                        SyncLock _lines
                                                            _lines.Add(e.Data)
                                                        End SyncLock
                                                    End If
                                                End Sub
        _process.Start()
        _process.BeginOutputReadLine()
        Dim deadline As DateTime = DateTime.Now.AddSeconds(20)
        While LineCount = 0 AndAlso DateTime.Now < deadline
            Thread.Sleep(50)
        End While
    End Sub

    Public Shared Function FreeTcpPort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    ''' <summary>What a person does at the turnstile (the stand-in's standard input).</summary>
    Public Sub Tell(command As String)
        _process.StandardInput.WriteLine(command)
        _process.StandardInput.Flush()
    End Sub

    Public ReadOnly Property LineCount As Integer
        Get
            SyncLock _lines
                Return _lines.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>The packets received (RX) or sent (TX) with that command, from the line <paramref name="mark"/> on.</summary>
    Public Function Packets(direction As String, command As SolmemexPacket.Commands, Optional mark As Integer = 0) As List(Of SolmemexPacket)
        Dim found As New List(Of SolmemexPacket)
        SyncLock _lines
            For Each line As String In _lines.Skip(mark).Where(Function(l) l.StartsWith(direction & " "))
                Dim packet As New SolmemexPacket()
                packet.SetPacketFromArray(line.Substring(3, 47).Split(" "c).Select(Function(b) Convert.ToByte(b, 16)).ToArray())
                If packet.Command = command Then
                    found.Add(packet)
                End If
            Next
        End SyncLock
        Return found
    End Function

    Public Function Received(command As SolmemexPacket.Commands, Optional mark As Integer = 0) As List(Of SolmemexPacket)
        Return Packets("RX", command, mark)
    End Function

    Public Sub [Stop]()
        If Not _process.HasExited Then
            _process.Kill()
            _process.WaitForExit()
        End If
    End Sub

End Class
