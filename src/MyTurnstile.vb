'----=== Layout dei pacchetti SOLMEMEX scambiati con il tornello ===----
' Data(n) is SolmemexPacket.Data(n): on the wire Data(0) is DATA_1, the byte before the checksum.
' Every packet has device DEV_UART and address 0; NumByte counts the data bytes used. A Boolean is 1 (True) or
' 0 (False), a Direction 0 (Orario) or 1 (Antiorario), a 16-bit value high byte first.
'
' PC -> tornello (status STS_OPERATION_SUCCEED):
'   CMD_GET_PRESENCE_UART, CMD_GET_STATE, CMD_GET_PARAM, CMD_GET_INFO_FW    no data
'   CMD_SET_T_ATTESA           Data(0) secTempoAttesa
'   CMD_ABILITA_CAP_MAX        Data(0) AbilitaCapacitaMassima, Data(1)-Data(2) initial people count
'   CMD_SET_CAP_MAX            Data(0)-Data(1) CapacitaMassima
'   CMD_SENSO_INC_DEC_CAP_MAX  Data(0) DirezioneIncDecCapMax (the direction that counts a person in)
'   CMD_ABILITA_ANTISCAV       Data(0) AbilitaAntiscavalco
'   CMD_SET_IN_GETT            Data(0) DirezioneAbilitazioneGettone
'   CMD_ABILITA_SILENZIOSO     Data(0) AbilitaSilenzioso
'   CMD_ABILITA_RIPR_STATO     Data(0) AbilitaRiprStato
'   CMD_SET_BASETEMP           Data(0) BaseDeiTempi
'   CMD_SET_T_CICALINA         Data(0) CicalinaDecSec
'   CMD_BLOCK_UNBLOCK_ALL      Data(0) BlockUnblockOperation
'   CMD_UNBLOCK_DIRECTION      Data(0) Direction, Data(1) UnblockType
'   CMD_OUT_OF_SERVICE         Data(0) 1 on, 0 off
'   CMD_AVVISO_SONORO          Data(0) tenths of second on, Data(1) tenths of second off, Data(2) repetitions
'
' Tornello -> PC, with the command and device of the request. Every request is first acknowledged with
' STS_CMD_RECEIVED and no data, then answered:
'   CMD_GET_PRESENCE_UART      STS_SI_DEVICE
'   CMD_GET_STATE              STS_OPERATION_SUCCEED; Data(0) bits: 0 outOfService, 1 direzioneOrariaSbloccata,
'                              2 direzioneAntiorariaSbloccata, 3 sensoreInizioFineMovimento,
'                              4 sensoreStartOrarioEndAntiorario, 5 sensoreStartAntiorarioEndOrario,
'                              6 sensoreAntiscavalco, 7 capacitaMassimaRaggiunta; Data(1)-Data(2) numPersonePresenti
'   CMD_GET_PARAM              STS_OPERATION_SUCCEED; Data(0) secTempoAttesa; Data(1) bits: 0 AbilitaCapacitaMassima,
'                              1 AbilitaAntiscavalco, 2 AbilitaSilenzioso, 3 AbilitaRiprStato,
'                              4 DirezioneIncDecCapMax, 5 DirezioneAbilitazioneGettone; Data(2)-Data(3) CapacitaMassima;
'                              Data(4) BaseDeiTempi; Data(5) CicalinaDecSec
'   CMD_GET_INFO_FW            STS_OPERATION_SUCCEED; Data(0)-Data(1) firmware version bits, Data(2)-Data(3) serial number
'   parameter setters          STS_OPERATION_SUCCEED
'   CMD_BLOCK_UNBLOCK_ALL      STS_OPERATION_SUCCEED, STS_CMD_IGNORED (nothing to change) or STS_NO_PRECOND
'                              (out of service, or a passage in progress)
'   CMD_UNBLOCK_DIRECTION      STS_OPERATION_SUCCEED, STS_CMD_IGNORED or STS_NO_PRECOND (out of service); while a
'                              passage is in progress, STS_WRONG_ENTRANCE_SEQ every 3 s first, with the
'                              AlertEntranceSeq in Data(0) (2: the passage must still end)
'   CMD_OUT_OF_SERVICE         STS_OPERATION_SUCCEED or STS_NO_PRECOND (a passage in progress)
'   CMD_AVVISO_SONORO          STS_OPERATION_SUCCEED once the alert has sounded, STS_WRONG_PARAM with no repetitions
' A turnstile in programming acknowledges nothing and sends CMD_GET_STATE with STS_COMMAND_EXEC every second.
Imports Tornello.SolmemexPacket

Public Class MyTurnstile

    Public Enum Direction As Byte
        Orario = 0
        Antiorario = 1
    End Enum

    Public Enum UnblockType As Byte
        SingleUnblock = 0
        Permanent = 1
    End Enum

    Public Enum BlockUnblockOperation As Byte
        BlockAll = 0
        UnblockAll = 1
    End Enum

    Public Enum AlertEntranceSeq As Byte
        NO_MIDDLE = 0
        NO_CONF_MOVIM = 1
    End Enum

    Public Class TurnstileState
        Public outOfService As Boolean
        Public direzioneOrariaSbloccata As Boolean
        Public direzioneAntiorariaSbloccata As Boolean
        Public sensoreInizioFineMovimento As Boolean
        Public sensoreStartOrarioEndAntiorario As Boolean
        Public sensoreStartAntiorarioEndOrario As Boolean
        Public sensoreAntiscavalco As Boolean
        Public capacitaMassimaRaggiunta As Boolean
        Public numPersonePresenti As UInt16
    End Class

    Public Class TurnstileProgParam
        Public secTempoAttesa As Byte
        Public AbilitaCapacitaMassima As Boolean
        Public CapacitaMassima As UShort
        Public DirezioneIncDecCapMax As Direction
        Public AbilitaAntiscavalco As Boolean
        Public DirezioneAbilitazioneGettone As Direction
        Public AbilitaSilenzioso As Boolean
        Public AbilitaRiprStato As Boolean
        Public BaseDeiTempi As Byte
        Public CicalinaDecSec As Byte

        ''' <summary>The parameters to program into the turnstile, as the settings give them.</summary>
        Public Shared Function FromSettings(settings As Impostazioni) As TurnstileProgParam
            Return New TurnstileProgParam() With {
                .secTempoAttesa = settings.TempoAttesaSecondi,
                .BaseDeiTempi = settings.BaseDeiTempi,
                .CicalinaDecSec = settings.CicalinaDecSec,
                .AbilitaCapacitaMassima = settings.AbilitaCapacitaMassima,
                .CapacitaMassima = settings.CapacitaMassima,
                .AbilitaAntiscavalco = settings.AbilitaAntiscavalco,
                .DirezioneAbilitazioneGettone = settings.DirezioneAbilitazioneGettone,
                .DirezioneIncDecCapMax = settings.DirezioneIncDecCapMax,
                .AbilitaSilenzioso = settings.AbilitaSilenzioso,
                .AbilitaRiprStato = settings.AbilitaRipristinoStato}
        End Function
    End Class

    '****************************************************
    '
    '   Pacchetti di comando.
    '
    '****************************************************

    Public Shared Function Cmd_GetPresenceUART() As SolmemexPacket
        Return _buildCommand(Commands.CMD_GET_PRESENCE_UART)
    End Function

    Public Shared Function Cmd_GetState() As SolmemexPacket
        Return _buildCommand(Commands.CMD_GET_STATE)
    End Function

    Public Shared Function Cmd_GetParam() As SolmemexPacket
        Return _buildCommand(Commands.CMD_GET_PARAM)
    End Function

    Public Shared Function Cmd_GetInfoFirwmare() As SolmemexPacket
        Return _buildCommand(Commands.CMD_GET_INFO_FW)
    End Function

    Public Shared Function Cmd_SetTempoAttesa(secTempoAttesa As Byte) As SolmemexPacket
        Return _buildCommand(Commands.CMD_SET_T_ATTESA, secTempoAttesa)
    End Function

    Public Shared Function Cmd_AbilitaCapacitaMax(enable As Boolean, initialValueCapMax As UInt16) As SolmemexPacket
        Return _buildCommand(Commands.CMD_ABILITA_CAP_MAX, _boolToByte(enable), CByte(initialValueCapMax >> 8), CByte(initialValueCapMax And &HFF))
    End Function

    Public Shared Function Cmd_SetCapacitaMassima(capacitaMassima As UShort) As SolmemexPacket
        Return _buildCommand(Commands.CMD_SET_CAP_MAX, CByte(capacitaMassima >> 8), CByte(capacitaMassima And &HFF))
    End Function

    Public Shared Function Cmd_SetDirezioneIncrementoDecremento(direction As Direction) As SolmemexPacket
        Return _buildCommand(Commands.CMD_SENSO_INC_DEC_CAP_MAX, direction)
    End Function

    Public Shared Function Cmd_AbilitaSensoreAntiscavalco(enable As Boolean) As SolmemexPacket
        Return _buildCommand(Commands.CMD_ABILITA_ANTISCAV, _boolToByte(enable))
    End Function

    Public Shared Function Cmd_SetDirezioneGettone(direction As Direction) As SolmemexPacket
        Return _buildCommand(Commands.CMD_SET_IN_GETT, direction)
    End Function

    Public Shared Function Cmd_AbilitaSilenzioso(enable As Boolean) As SolmemexPacket
        Return _buildCommand(Commands.CMD_ABILITA_SILENZIOSO, _boolToByte(enable))
    End Function

    Public Shared Function Cmd_AbilitaRipristinoStato(enable As Boolean) As SolmemexPacket
        Return _buildCommand(Commands.CMD_ABILITA_RIPR_STATO, _boolToByte(enable))
    End Function

    Public Shared Function Cmd_SetBaseDeiTempi(baseDeiTempi As Byte) As SolmemexPacket
        Return _buildCommand(Commands.CMD_SET_BASETEMP, baseDeiTempi)
    End Function

    Public Shared Function Cmd_SetCicalina(cicalinaDecSec As Byte) As SolmemexPacket
        Return _buildCommand(Commands.CMD_SET_T_CICALINA, cicalinaDecSec)
    End Function

    Public Shared Function Cmd_BlockUnblockAll(operation As BlockUnblockOperation) As SolmemexPacket
        Return _buildCommand(Commands.CMD_BLOCK_UNBLOCK_ALL, operation)
    End Function

    Public Shared Function Cmd_UnblockDirection(direction As Direction, unblockType As UnblockType) As SolmemexPacket
        Return _buildCommand(Commands.CMD_UNBLOCK_DIRECTION, direction, unblockType)
    End Function

    Public Shared Function Cmd_OutOfService(enable As Boolean) As SolmemexPacket
        Return _buildCommand(Commands.CMD_OUT_OF_SERVICE, _boolToByte(enable))
    End Function

    Public Shared Function Cmd_AvvisoSonoro(decSecOn As Byte, decSecOff As Byte, numRipetizioni As Byte) As SolmemexPacket
        Return _buildCommand(Commands.CMD_AVVISO_SONORO, decSecOn, decSecOff, numRipetizioni)
    End Function

    Private Shared Function _buildCommand(command As Commands, ParamArray data() As Byte) As SolmemexPacket
        Dim pckt As New SolmemexPacket()
        pckt.Command = command
        pckt.Device = Devices.DEV_UART
        pckt.Status = Statuses.STS_OPERATION_SUCCEED
        pckt.NumByte = CByte(data.Length)
        For i As Integer = 0 To data.Length - 1
            pckt.Data(i) = data(i)
        Next
        'Il checksum è calcolato solo alla costruzione del pacchetto: lo ricalcolo sui valori inseriti.
        pckt.Checksum = pckt.CalculateChecksum()
        Return pckt
    End Function

    Private Shared Function _boolToByte(value As Boolean) As Byte
        Return If(value, CByte(1), CByte(0))
    End Function

    '****************************************************
    '
    '   Lettura dei pacchetti di risposta.
    '
    '****************************************************

    Public Shared Function IsConnected(packet As SolmemexPacket) As Boolean
        Return _isAnswer(packet, Commands.CMD_GET_PRESENCE_UART, Statuses.STS_SI_DEVICE)
    End Function

    Public Shared Function ExtractState(packet As SolmemexPacket, turnstileState As TurnstileState) As Boolean
        If Not _isAnswer(packet, Commands.CMD_GET_STATE, Statuses.STS_OPERATION_SUCCEED) Then
            Return False
        End If
        Dim flags As Byte = packet.Data(0)
        With turnstileState
            .outOfService = _bit(flags, 0)
            .direzioneOrariaSbloccata = _bit(flags, 1)
            .direzioneAntiorariaSbloccata = _bit(flags, 2)
            .sensoreInizioFineMovimento = _bit(flags, 3)
            .sensoreStartOrarioEndAntiorario = _bit(flags, 4)
            .sensoreStartAntiorarioEndOrario = _bit(flags, 5)
            .sensoreAntiscavalco = _bit(flags, 6)
            .capacitaMassimaRaggiunta = _bit(flags, 7)
            .numPersonePresenti = _word(packet.Data(1), packet.Data(2))
        End With
        Return True
    End Function

    Public Shared Function ExtractProgParam(packet As SolmemexPacket, turnstileProgParam As TurnstileProgParam) As Boolean
        If Not _isAnswer(packet, Commands.CMD_GET_PARAM, Statuses.STS_OPERATION_SUCCEED) Then
            Return False
        End If
        Dim flags As Byte = packet.Data(1)
        With turnstileProgParam
            .secTempoAttesa = packet.Data(0)
            .AbilitaCapacitaMassima = _bit(flags, 0)
            .AbilitaAntiscavalco = _bit(flags, 1)
            .AbilitaSilenzioso = _bit(flags, 2)
            .AbilitaRiprStato = _bit(flags, 3)
            .DirezioneIncDecCapMax = If(_bit(flags, 4), Direction.Antiorario, Direction.Orario)
            .DirezioneAbilitazioneGettone = If(_bit(flags, 5), Direction.Antiorario, Direction.Orario)
            .CapacitaMassima = _word(packet.Data(2), packet.Data(3))
            .BaseDeiTempi = packet.Data(4)
            .CicalinaDecSec = packet.Data(5)
        End With
        Return True
    End Function

    Private Shared Function _isAnswer(packet As SolmemexPacket, command As Commands, status As Statuses) As Boolean
        Return packet IsNot Nothing AndAlso packet.IsSolmemexPacket() AndAlso packet.Command = command AndAlso packet.Status = status
    End Function

    Private Shared Function _bit(value As Byte, position As Integer) As Boolean
        Return ((value >> position) And 1) = 1
    End Function

    Private Shared Function _word(msb As Byte, lsb As Byte) As UInt16
        Return CUShort((CInt(msb) << 8) Or lsb)
    End Function

End Class
