Imports Tornello.MyTurnstile
Imports Tornello.SolmemexPacket

''' <summary>The rules of the SOLMEMEX packets that MyTurnstile builds and reads (layout at the top of MyTurnstile.vb).</summary>
Public Class MyTurnstileTests

    ''' <summary>
    ''' Builds a reply as a turnstile would send it. The device is UART, the given status is set and
    ''' the data bytes are copied from index 0. The checksum is computed last so that it covers
    ''' every field set before it.
    ''' </summary>
    Private Shared Function Answer(command As Commands, status As Statuses, ParamArray data As Byte()) As SolmemexPacket
        Dim packet As New SolmemexPacket()
        packet.Command = command
        packet.Device = Devices.DEV_UART
        packet.Status = status
        For i As Integer = 0 To data.Length - 1
            packet.Data(i) = data(i)
        Next
        packet.Checksum = packet.CalculateChecksum()
        Return packet
    End Function

    <Fact>
    Public Sub Every_command_is_a_valid_packet_with_its_command_and_data_that_survives_the_line()
        ' Each tuple pairs a built command with the command code and leading data bytes it must
        ' carry.
        Dim expected As New List(Of Tuple(Of SolmemexPacket, Commands, Byte()))From {
            Tuple.Create(Cmd_GetPresenceUART(), Commands.CMD_GET_PRESENCE_UART, New Byte() {}),
            Tuple.Create(Cmd_GetState(), Commands.CMD_GET_STATE, New Byte() {}),
            Tuple.Create(Cmd_GetParam(), Commands.CMD_GET_PARAM, New Byte() {}),
            Tuple.Create(Cmd_GetInfoFirwmare(), Commands.CMD_GET_INFO_FW, New Byte() {}),
            Tuple.Create(Cmd_SetTempoAttesa(12), Commands.CMD_SET_T_ATTESA, New Byte() {12}),
            Tuple.Create(Cmd_AbilitaCapacitaMax(True, 300), Commands.CMD_ABILITA_CAP_MAX, New Byte() {1, 1, 44}),
            Tuple.Create(Cmd_SetCapacitaMassima(65535), Commands.CMD_SET_CAP_MAX, New Byte() {255, 255}),
            Tuple.Create(Cmd_SetDirezioneIncrementoDecremento(Direction.Antiorario), Commands.CMD_SENSO_INC_DEC_CAP_MAX, New Byte() {1}),
            Tuple.Create(Cmd_AbilitaSensoreAntiscavalco(True), Commands.CMD_ABILITA_ANTISCAV, New Byte() {1}),
            Tuple.Create(Cmd_SetDirezioneGettone(Direction.Orario), Commands.CMD_SET_IN_GETT, New Byte() {0}),
            Tuple.Create(Cmd_AbilitaSilenzioso(False), Commands.CMD_ABILITA_SILENZIOSO, New Byte() {0}),
            Tuple.Create(Cmd_AbilitaRipristinoStato(True), Commands.CMD_ABILITA_RIPR_STATO, New Byte() {1}),
            Tuple.Create(Cmd_SetBaseDeiTempi(19), Commands.CMD_SET_BASETEMP, New Byte() {19}),
            Tuple.Create(Cmd_SetCicalina(7), Commands.CMD_SET_T_CICALINA, New Byte() {7}),
            Tuple.Create(Cmd_BlockUnblockAll(BlockUnblockOperation.UnblockAll), Commands.CMD_BLOCK_UNBLOCK_ALL, New Byte() {1}),
            Tuple.Create(Cmd_UnblockDirection(Direction.Antiorario, UnblockType.Permanent), Commands.CMD_UNBLOCK_DIRECTION, New Byte() {1, 1}),
            Tuple.Create(Cmd_OutOfService(True), Commands.CMD_OUT_OF_SERVICE, New Byte() {1}),
            Tuple.Create(Cmd_AvvisoSonoro(2, 3, 15), Commands.CMD_AVVISO_SONORO, New Byte() {2, 3, 15})}

        For Each item As Tuple(Of SolmemexPacket, Commands, Byte()) In expected
            Dim received As New SolmemexPacket()
            ' Each packet is serialized and parsed back, and the parse must succeed; the command
            ' name labels a failure.
            Assert.True(received.SetPacketFromArray(item.Item1.GetArrayPacketToTx()), item.Item2.ToString())
            Assert.Equal(CByte(item.Item2), received.Command)
            Assert.Equal(CByte(Devices.DEV_UART), received.Device)
            ' The full data field must match: New Byte(7 - n) {} has 8 - n zeros, so {1, 1, 44} is
            ' checked as {1, 1, 44, 0, 0, 0, 0, 0}.
            Assert.Equal(item.Item3.Concat(New Byte(7 - item.Item3.Length) {}).ToArray(), received.Data.ToArray())
        Next
    End Sub

    <Fact>
    Public Sub The_readers_decode_the_answer_of_their_own_command()
        Dim state As New TurnstileState()
        ' &B10110101 read from bit 0 gives 1, 0, 1, 0, 1, 1, 0, 1, the same order as the eight
        ' flags checked next.
        Assert.True(ExtractState(Answer(Commands.CMD_GET_STATE, Statuses.STS_OPERATION_SUCCEED, &B10110101, 1, 2), state))
        Assert.Equal({True, False, True, False, True, True, False, True},
                     {state.outOfService, state.direzioneOrariaSbloccata, state.direzioneAntiorariaSbloccata, state.sensoreInizioFineMovimento,
                      state.sensoreStartOrarioEndAntiorario, state.sensoreStartAntiorarioEndOrario, state.sensoreAntiscavalco, state.capacitaMassimaRaggiunta})
        ' The next two bytes form the count high byte first: 1 × 256 + 2 = 258.
        Assert.Equal(258, state.numPersonePresenti)

        Dim param As New TurnstileProgParam()
        ' &B101001 has bits 0, 3 and 5 set. Exactly three fields come out set: capacity enable,
        ' state restore and the token direction Antiorario. Bytes 1 and 44 give 300.
        Assert.True(ExtractProgParam(Answer(Commands.CMD_GET_PARAM, Statuses.STS_OPERATION_SUCCEED, 9, &B101001, 1, 44, 12, 6), param))
        Assert.Equal({True, False, False, True}, {param.AbilitaCapacitaMassima, param.AbilitaAntiscavalco, param.AbilitaSilenzioso, param.AbilitaRiprStato})
        Assert.Equal(Direction.Orario, param.DirezioneIncDecCapMax)
        Assert.Equal(Direction.Antiorario, param.DirezioneAbilitazioneGettone)
        Assert.Equal({9, 300, 12, 6}, {CInt(param.secTempoAttesa), CInt(param.CapacitaMassima), CInt(param.BaseDeiTempi), CInt(param.CicalinaDecSec)})

        ' Presence is read from STS_SI_DEVICE on the presence command.
        Assert.True(IsConnected(Answer(Commands.CMD_GET_PRESENCE_UART, Statuses.STS_SI_DEVICE)))
    End Sub

    <Fact>
    Public Sub The_readers_refuse_a_packet_that_is_not_their_answer()
        ' IsConnected needs both that command and that status; either one alone, or Nothing, gives
        ' False.
        Assert.False(IsConnected(Answer(Commands.CMD_GET_PRESENCE_UART, Statuses.STS_CMD_RECEIVED)))
        Assert.False(IsConnected(Answer(Commands.CMD_GET_STATE, Statuses.STS_SI_DEVICE)))
        Assert.False(IsConnected(Nothing))

        Dim state As New TurnstileState()
        ' Each of these refused packets has &HFF bytes that would set every flag. The wrong
        ' command, the wrong status and a checksum with its low bit flipped are all refused.
        Assert.False(ExtractState(Answer(Commands.CMD_GET_PARAM, Statuses.STS_OPERATION_SUCCEED, &HFF, &HFF, &HFF), state))
        Assert.False(ExtractState(Answer(Commands.CMD_GET_STATE, Statuses.STS_COMMAND_EXEC, &HFF, &HFF, &HFF), state))
        Dim corrupted As SolmemexPacket = Answer(Commands.CMD_GET_STATE, Statuses.STS_OPERATION_SUCCEED, &HFF, &HFF, &HFF)
        corrupted.Checksum = CByte(corrupted.Checksum Xor 1)
        Assert.False(ExtractState(corrupted, state))
        ' After the refusals the state still holds its defaults, so a refused packet leaves no
        ' trace.
        Assert.False(state.outOfService OrElse state.sensoreAntiscavalco)
        Assert.Equal(0, state.numPersonePresenti)

        Dim param As New TurnstileProgParam()
        ' A state reply is refused as parameters, and secTempoAttesa stays 0.
        Assert.False(ExtractProgParam(Answer(Commands.CMD_GET_STATE, Statuses.STS_OPERATION_SUCCEED, 9, &HFF, 1), param))
        Assert.Equal(0, param.secTempoAttesa)
    End Sub

End Class
