Imports System.IO.Ports

Public Class MySerialPort

    Public Enum BaudRateValue As Integer
        BR_9600 = 9600
    End Enum

    Private _serialPort As SerialPort

    Public Sub New(ByVal portName As String, ByVal baudRate As BaudRateValue, ByVal parity As Parity, ByVal stopBits As StopBits, ByVal dataBits As Integer, ByVal receivedBytesThreshold As Integer)
        _serialPort = New SerialPort(portName, baudRate, parity, dataBits, stopBits)
        _serialPort.ReceivedBytesThreshold = receivedBytesThreshold
    End Sub

    Public Property PortName() As String
        Get
            Return _serialPort.PortName
        End Get
        Set(ByVal value As String)
            _serialPort.PortName = value
        End Set
    End Property

    Public Function IsOpen() As Boolean
        Return _serialPort.IsOpen
    End Function

    ''' <summary>
    ''' Apre la porta.
    ''' </summary>
    ''' <returns>String.Empty se la porta è stata aperta, altrimenti il motivo dell'errore.</returns>
    Public Function OpenPort() As String
        Try
            _serialPort.Open()
            Return String.Empty
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Public Sub ClosePort()
        If _serialPort.IsOpen Then
            _serialPort.Close()
        End If
    End Sub

    Public Function getPortsConnected() As String()
        Return SerialPort.GetPortNames()
    End Function

    ''' <summary>
    ''' Invia i byte sulla porta. Se la porta è chiusa o non più disponibile, i byte vanno persi: chi attende la risposta
    ''' va in timeout.
    ''' </summary>
    Public Sub TxBytes(ByVal bytesToTx As Byte())
        Try
            _serialPort.Write(bytesToTx, 0, bytesToTx.Length)
        Catch ex As Exception
        End Try
    End Sub

    Public Function areThereDataToRead() As Boolean
        Return _serialPort.IsOpen AndAlso _serialPort.BytesToRead > 0
    End Function

    Public Function ReadAllRxBytes() As Byte()
        Dim buffer(_serialPort.BytesToRead - 1) As Byte
        Dim count As Integer = _serialPort.Read(buffer, 0, buffer.Length)
        ReDim Preserve buffer(count - 1)
        Return buffer
    End Function

End Class
