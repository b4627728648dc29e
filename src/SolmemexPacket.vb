''' <summary>
''' Models one 16-byte serial frame made of a preamble, command, device, low and high address bytes,
''' byte count, status, eight data bytes and an XOR checksum. An outgoing frame is built by setting
''' the properties, storing CalculateChecksum() into Checksum, then calling GetArrayPacketToTx; the
''' checksum is never refreshed automatically, so changing a field afterwards sends a stale value.
''' An incoming frame goes through SetPacketFromArray, which copies the 16 bytes into the fields and
''' validates them with IsSolmemexPacket. The data list is held in reverse of wire order, and
''' ToString renders the transmit form as hex.
''' </summary>
Public Class SolmemexPacket

    ''' <summary>
    ''' Only codes defined in these three enums pass IsSolmemexPacket, so a new command, device or
    ''' status code must be added here or its frames are rejected.
    ''' </summary>
    Public Enum Commands As Byte
        CMD_SET_T_ATTESA = &H30
        CMD_ABILITA_SILENZIOSO = &H31
        CMD_SET_CAP_MAX = &H32
        CMD_ABILITA_ANTISCAV = &H33
        CMD_SET_IN_GETT = &H34
        CMD_ABILITA_CAP_MAX = &H35
        CMD_SENSO_INC_DEC_CAP_MAX = &H36
        CMD_SET_BASETEMP = &H37
        CMD_SET_T_CICALINA = &H38
        CMD_GET_PARAM = &H39
        CMD_GET_INFO_FW = &H3A
        CMD_BLOCK_UNBLOCK_ALL = &H3B
        CMD_UNBLOCK_DIRECTION = &H3C
        CMD_AVVISO_SONORO = &H3D
        CMD_OUT_OF_SERVICE = &H3E
        CMD_GET_STATE = &H3F
        CMD_ABILITA_RIPR_STATO = &H40
        CMD_GET_PRESENCE_UART = &H61
    End Enum

    Public Enum Devices As Byte
        DEV_UART = &H10
        DEV_LETTORE_OVALE_1 = &H21
        DEV_LETTORE_OVALE_2 = &H11
        DEV_LETTORE_SOLMEMEX = &H12
        DEV_PORT_A = &H13
        DEV_PORT_B = &H14
        DEV_PORT_C = &H15
        DEV_UART_EEPROM = &H17
        DEV_UART_RAM = &H18
        DEV_NO_DEVICE = &H0
    End Enum

    Public Enum Statuses As Byte
        STS_OPERATION_SUCCEED = &H0
        STS_NO_DEVICE = &H1
        STS_SI_DEVICE = &H2
        STS_READ_FAIL = &H4
        STS_COMMAND_EXEC = &H7
        STS_5_CONFRONTI_ERR = &HD
        STS_CHCK_OR_PRMB_ERROR = &HF0
        STS_CMD_CODE_ERROR = &HF1
        STS_NO_ACK = &HF7
        STS_CMD_RECEIVED = &H29
        STS_ERR_PROG_VALUE = &H30
        STS_CMD_IGNORED = &H31
        STS_WARNING_CLIMB = &H32
        STS_WRONG_VALUE_AT_REST = &H33
        STS_WRONG_PARAM = &H34
        STS_NO_PRECOND = &H35
        STS_REACHED_CAP_MAX = &H36
        STS_WRONG_ENTRANCE_SEQ = &H37
    End Enum

    ''' <summary>
    ''' Byte offsets inside the frame; the data bytes run from DATA_8 at offset 7 down to DATA_1 at
    ''' offset 14.
    ''' </summary>
    Enum SolmemexPacketPosition As Integer
        PREAMBLE = 0
        COMMAND = 1
        DEVICE = 2
        ADDRESS_L = 3
        ADDRESS_H = 4
        NUM_BYTES = 5
        STATUS = 6
        DATA_8 = 7
        DATA_7 = 8
        DATA_6 = 9
        DATA_5 = 10
        DATA_4 = 11
        DATA_3 = 12
        DATA_2 = 13
        DATA_1 = 14
        CHECKSUM = 15
    End Enum

    Public Const PREAMBLE_VALUE As Byte = &H7F
    Public Const CMD_NO_COMMAND As Byte = &H0
    ''' <summary>
    ''' 0xFF is not a Statuses member and CMD_NO_COMMAND is not a Commands member, so a freshly
    ''' constructed packet fails IsSolmemexPacket until both are set to real codes.
    ''' </summary>
    Public Const STS_NO_STATUS As Integer = &HFF


    Private _preamble As Byte
    Private _command As Byte
    Private _device As Byte
    Private _addressL As Byte
    Private _addressH As Byte
    Private _numByte As Byte
    Private _status As Byte
    Private _data As Generic.List(Of Byte)
    Private _checksum As Byte


    ''' <summary>
    ''' The starting checksum is 0xFF, because every byte is zero except the status 0xFF.
    ''' </summary>
    Public Sub New()
        _preamble = PREAMBLE_VALUE
        _command = CMD_NO_COMMAND
        _device = Devices.DEV_NO_DEVICE
        _status = STS_NO_STATUS
        _data = New Generic.List(Of Byte)(New Byte(7) {})
        _checksum = CalculateChecksum()
    End Sub


    Public Property Preamble() As Byte
        Get
            Return _preamble
        End Get
        Set(ByVal value As Byte)
            _preamble = value
        End Set
    End Property

    Public Property Command() As Byte
        Get
            Return _command
        End Get
        Set(ByVal value As Byte)
            _command = value
        End Set
    End Property

    Public Property Device() As Byte
        Get
            Return _device
        End Get
        Set(ByVal value As Byte)
            _device = value
        End Set
    End Property

    Public Property AddressLow() As Byte
        Get
            Return _addressL
        End Get
        Set(ByVal value As Byte)
            _addressL = value
        End Set
    End Property

    Public Property AddressHigh() As Byte
        Get
            Return _addressH
        End Get
        Set(ByVal value As Byte)
            _addressH = value
        End Set
    End Property

    Public Property Address() As UInt16
        Get
            ' BitConverter follows machine byte order. On a little-endian machine, Address =
            ' &H1234 gives AddressLow &H34 and AddressHigh &H12.
            Return BitConverter.ToUInt16(New Byte() {_addressL, _addressH}, 0)
        End Get
        Set(ByVal value As UInt16)
            Dim temp() As Byte = BitConverter.GetBytes(value)
            If temp.Count = 2 Then
                _addressH = temp(1)
                _addressL = temp(0)
            End If
        End Set
    End Property

    Public Property NumByte() As Byte
        Get
            Return _numByte
        End Get
        Set(ByVal value As Byte)
            _numByte = value
        End Set
    End Property

    Public Property Status() As Byte
        Get
            Return _status
        End Get
        Set(ByVal value As Byte)
            _status = value
        End Set
    End Property

    Public Property Data() As Generic.List(Of Byte)
        Get
            Return _data
        End Get
        Set(ByVal value As Generic.List(Of Byte))
            ' A list of any other length is ignored without error, and Nothing throws on Count.
            ' The list object itself is stored, so later edits by the caller change this packet
            ' and need a fresh checksum.
            If value.Count = 8 Then
                _data = value
            End If
        End Set
    End Property

    Public Property Checksum() As Byte
        Get
            Return _checksum
        End Get
        Set(ByVal value As Byte)
            _checksum = value
        End Set
    End Property

    ''' <summary>
    ''' XOR of offsets 1 to 14. The preamble is excluded and order does not matter, so reversing the
    ''' data gives the same result. Example: command &amp;H30 with device &amp;H10 and every other
    ''' byte zero gives &amp;H20.
    ''' </summary>
    Public Function CalculateChecksum() As Byte
        Dim result As Byte = 0
        result = _command Xor _device
        result = result Xor _addressL
        result = result Xor _addressH
        result = result Xor _numByte
        result = result Xor _status
        For Each el As Byte In _data
            result = result Xor el
        Next
        Return result
    End Function

    Public Function GetArrayPacketToTx() As Byte()

        Dim pckt As New Generic.List(Of Byte)

        pckt.AddRange(New Byte() {_preamble, _command, _device, _addressL, _addressH, _numByte, _status})
        ' Reversed so Data(7) lands at offset 7 (DATA_8) and Data(0) at offset 14 (DATA_1),
        ' matching SolmemexPacketPosition.
        pckt.AddRange(_data.ToArray().Reverse())
        pckt.Add(_checksum)

        Return pckt.ToArray()

    End Function

    Public Function SetPacketFromArray(ByVal arrayPckt() As Byte) As Boolean
        Dim result As Boolean = True

        ' A Nothing array throws here. A wrong length returns False and leaves every field
        ' untouched.
        If Not arrayPckt.Count() = 16 Then
            result = False
        Else
            ' Fields are overwritten before validation, so after a False result the packet still
            ' holds the rejected bytes.
            _preamble = arrayPckt(SolmemexPacketPosition.PREAMBLE)
            _command = arrayPckt(SolmemexPacketPosition.COMMAND)
            _device = arrayPckt(SolmemexPacketPosition.DEVICE)
            _addressL = arrayPckt(SolmemexPacketPosition.ADDRESS_L)
            _addressH = arrayPckt(SolmemexPacketPosition.ADDRESS_H)
            _numByte = arrayPckt(SolmemexPacketPosition.NUM_BYTES)
            _status = arrayPckt(SolmemexPacketPosition.STATUS)
            _data(0) = arrayPckt(SolmemexPacketPosition.DATA_1)
            _data(1) = arrayPckt(SolmemexPacketPosition.DATA_2)
            _data(2) = arrayPckt(SolmemexPacketPosition.DATA_3)
            _data(3) = arrayPckt(SolmemexPacketPosition.DATA_4)
            _data(4) = arrayPckt(SolmemexPacketPosition.DATA_5)
            _data(5) = arrayPckt(SolmemexPacketPosition.DATA_6)
            _data(6) = arrayPckt(SolmemexPacketPosition.DATA_7)
            _data(7) = arrayPckt(SolmemexPacketPosition.DATA_8)
            _checksum = arrayPckt(SolmemexPacketPosition.CHECKSUM)

            result = IsSolmemexPacket()
        End If

        Return result
    End Function

    Public Function IsSolmemexPacket() As Boolean
        ' AndAlso stops at the first failed test, and the checksum is recomputed from the fields
        ' and compared with the received one.
        Return ((_preamble = PREAMBLE_VALUE) AndAlso [Enum].IsDefined(GetType(Commands), _command) AndAlso [Enum].IsDefined(GetType(Devices), _device) AndAlso [Enum].IsDefined(GetType(Statuses), _status) AndAlso (_checksum = CalculateChecksum()))
    End Function

    ''' <summary>
    ''' Gives space-separated uppercase hex such as "7F 30 10 ...", using the stored checksum rather
    ''' than a recomputed one.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As String = String.Empty

        For Each byte_sngl As Byte In Me.GetArrayPacketToTx
            result += byte_sngl.ToString("X2") + " "
        Next

        Return result.Trim
    End Function
End Class
