' Stand-in for System.IO.Ports.SerialPort, compiled into the program off Windows only: Mono's SerialPort cannot
' open a pseudo-terminal here, and its port list names this machine's console. Each port name is bound to a TCP
' port on 127.0.0.1 by the environment variable SERIAL_STANDIN_PORTS (such as COM3=47003,COM4=47004), and the
' bytes travel over that loopback connection. Opening a name with nothing listening fails as a missing port does.
Imports System.Net
Imports System.Net.Sockets

Namespace Global.System.IO.Ports

    Public Class SerialPort

        Private Const PORTS_VARIABLE As String = "SERIAL_STANDIN_PORTS"

        Private _client As TcpClient

        ''' <summary>
        ''' Setting the name while the port is open just changes it here, whereas SerialPort throws
        ''' InvalidOperationException then.
        ''' </summary>
        Public Property PortName As String
        ''' <summary>
        ''' The threshold is only stored: this stub raises no DataReceived event, so it has no
        ''' effect.
        ''' </summary>
        Public Property ReceivedBytesThreshold As Integer

        ''' <summary>
        ''' Baud rate, parity, data bits and stop bits are ignored; the bytes go over TCP unchanged.
        ''' </summary>
        Public Sub New(portName As String, baudRate As Integer, parity As Parity, dataBits As Integer, stopBits As StopBits)
            Me.PortName = portName
        End Sub

        Public Shared Function GetPortNames() As String()
            Return _portsSetting().Keys.ToArray()
        End Function

        Private Shared Function _portsSetting() As Dictionary(Of String, Integer)
            Dim ports As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For Each entry As String In If(Environment.GetEnvironmentVariable(PORTS_VARIABLE), String.Empty).Split(","c)
                Dim parts As String() = entry.Split("="c)
                Dim tcpPort As Integer
                If parts.Length = 2 AndAlso Integer.TryParse(parts(1).Trim(), tcpPort) Then
                    ports(parts(0).Trim()) = tcpPort
                End If
            Next
            Return ports
        End Function

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return _client IsNot Nothing
            End Get
        End Property

        Public Sub Open()
            If IsOpen Then
                Throw New InvalidOperationException("The port '" & PortName & "' is already open.")
            End If
            Dim tcpPort As Integer
            If Not _portsSetting().TryGetValue(PortName, tcpPort) Then
                Throw New IOException("The port '" & PortName & "' does not exist.")
            End If
            Dim client As New TcpClient()
            Try
                client.Connect(IPAddress.Loopback, tcpPort)
            Catch ex As SocketException
                client.Close()
                Throw New IOException("The port '" & PortName & "' does not exist.", ex)
            End Try
            client.NoDelay = True
            _client = client
        End Sub

        Public Sub Close()
            If _client IsNot Nothing Then
                _client.Close()
                _client = Nothing
            End If
        End Sub

        Public ReadOnly Property BytesToRead As Integer
            Get
                Try
                    Return _openClient().Available
                Catch ex As SocketException
                    Return 0
                End Try
            End Get
        End Property

        Public Function Read(buffer As Byte(), offset As Integer, count As Integer) As Integer
            Return _openClient().GetStream().Read(buffer, offset, count)
        End Function

        Public Sub Write(buffer As Byte(), offset As Integer, count As Integer)
            _openClient().GetStream().Write(buffer, offset, count)
        End Sub

        Private Function _openClient() As TcpClient
            If _client Is Nothing Then
                Throw New InvalidOperationException("The port is closed.")
            End If
            Return _client
        End Function

    End Class

End Namespace
