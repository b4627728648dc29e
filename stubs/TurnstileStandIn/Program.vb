' Stand-in for the turnstile, which this machine does not have: a console program, run with mono, that listens on
' 127.0.0.1 at the TCP port given as its argument (where the serial port stand-in of stubs/SerialPort.vb connects)
' and answers each SOLMEMEX packet in the layout fixed by the comment at the top of src/MyTurnstile.vb, from a state
' of its own. It prints every packet that it receives (RX) and sends (TX). Its standard input takes:
'   pass o | pass a   a person passes clockwise (o) or anticlockwise (a), through an unblocked direction
'   half              a person stops half way (the movement sensor stays on)
'   rest              the person steps back: the sensors are at rest again
'   climb             the anti-climb sensor changes (free / someone climbing)
'   prog              the turnstile enters or leaves programming mode
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports TurnstileStandIn.SolmemexPacket

Module Program

    Private Enum Unblock
        Blocked
        SingleUnblock
        Permanent
    End Enum

    Private Const ALERT_CONF_MOVIM As Byte = 1

    '----=== Stato del tornello ===----
    Private orario As Unblock = Unblock.Blocked
    Private antiorario As Unblock = Unblock.Blocked
    Private outOfService As Boolean = False
    Private halfWay As Boolean = False
    Private climbSensorFree As Boolean = True
    Private people As Integer = 0
    Private programming As Boolean = False

    '----=== Parametri di fabbrica (tempo di attesa e cicalina differ from the data file's) ===----
    Private tempoAttesa As Byte = 10
    ''' <summary>
    ''' Only abilitaCapMax, capMax and dirIncDec reach the reported state, through the people count
    ''' and bit 7, and a reached capacity does not stop a passage. The other parameters, tempoAttesa
    ''' included, are only stored and sent back by CMD_GET_PARAM, and no passage depends on them.
    ''' </summary>
    Private abilitaCapMax As Boolean = False
    Private capMax As Integer = 50
    Private dirIncDec As Byte = 0
    Private abilitaAntiscav As Boolean = False
    Private dirGettone As Byte = 0
    Private silenzioso As Boolean = False
    Private riprStato As Boolean = False
    Private baseTempi As Byte = 10
    Private cicalina As Byte = 3

    'Firmware 01.10.05, serial number 300.
    Private ReadOnly infoFirmware As Byte() = {&H3, &H45, &H1, &H2C}

    '----=== Risposte differite ===----
    Private pendingUnblock As SolmemexPacket = Nothing
    Private nextAlertAt As DateTime
    Private alertEndAt As DateTime? = Nothing
    Private nextProgPacketAt As DateTime

    Private client As TcpClient = Nothing
    Private ReadOnly received As New List(Of Byte)
    Private ReadOnly inputLines As New Concurrent.ConcurrentQueue(Of String)

    Sub Main(args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("Tornello in ascolto sulla porta " & args(0) & ". Comandi: pass o | pass a | half | rest | climb | prog")

        Dim reader As New Thread(Sub()
                                     Dim line As String = Console.ReadLine()
                                     While line IsNot Nothing
                                         inputLines.Enqueue(line)
                                         line = Console.ReadLine()
                                     End While
                                 End Sub)
        reader.IsBackground = True
        reader.Start()

        Do
            'A serial line has one other end: a new connection replaces the previous one.
            If listener.Pending() Then
                If client IsNot Nothing Then
                    client.Close()
                End If
                client = listener.AcceptTcpClient()
                client.NoDelay = True
                received.Clear()
            End If
            Dim line As String = Nothing
            While inputLines.TryDequeue(line)
                _person(line.Trim().ToLowerInvariant())
            End While
            _receive()
            _timedAnswers()
            Thread.Sleep(20)
        Loop
    End Sub

    Private Sub _person(line As String)
        Select Case line
            Case "pass o", "pass a"
                Dim clockwise As Boolean = line.EndsWith("o")
                Dim direction As Unblock = If(clockwise, orario, antiorario)
                If direction = Unblock.Blocked Then
                    Console.WriteLine("Direzione bloccata: nessun passaggio.")
                    Return
                End If
                If direction = Unblock.SingleUnblock Then
                    If clockwise Then orario = Unblock.Blocked Else antiorario = Unblock.Blocked
                End If
                'The person is counted in by DirezioneIncDecCapMax and out by the other direction.
                people = If(If(clockwise, 0, 1) = dirIncDec, people + 1, Math.Max(people - 1, 0))
                _atRest()
            Case "half"
                halfWay = True
            Case "rest"
                _atRest()
            Case "climb"
                climbSensorFree = Not climbSensorFree
            Case "prog"
                programming = Not programming
                nextProgPacketAt = DateTime.Now
            Case Else
                Console.WriteLine("Comando sconosciuto: " & line)
                Return
        End Select
        Console.WriteLine("Stato: orario " & orario.ToString() & ", antiorario " & antiorario.ToString() & ", a metà " & halfWay &
                          ", antiscavalco libero " & climbSensorFree & ", persone " & people & ", programmazione " & programming)
    End Sub

    Private Sub _atRest()
        halfWay = False
        If pendingUnblock IsNot Nothing Then
            _unblockDirection(pendingUnblock)
            pendingUnblock = Nothing
        End If
    End Sub

    Private Sub _receive()
        If client Is Nothing Then
            Return
        End If
        Try
            Dim available As Integer = client.Available
            If available > 0 Then
                Dim buffer(available - 1) As Byte
                received.AddRange(buffer.Take(client.GetStream().Read(buffer, 0, available)))
            End If
        Catch ex As Exception
            client = Nothing
            Return
        End Try
        Dim start As Integer = received.IndexOf(PREAMBLE_VALUE)
        If start < 0 Then
            received.Clear()
        ElseIf start > 0 Then
            received.RemoveRange(0, start)
        End If
        While received.Count >= 16
            Dim request As New SolmemexPacket()
            Dim valid As Boolean = request.SetPacketFromArray(received.GetRange(0, 16).ToArray())
            received.RemoveRange(0, 16)
            Console.WriteLine("RX " & request.ToString() & If(valid, "", " (scartato)"))
            If valid AndAlso Not programming Then
                _answer(request)
            End If
        End While
    End Sub

    Private Sub _answer(request As SolmemexPacket)
        Dim command As Commands = CType(request.Command, Commands)
        Dim data As List(Of Byte) = request.Data
        ' The request's Device and Status are not checked here: any packet that passes
        ' SetPacketFromArray is answered by its command alone.
        _send(command, Statuses.STS_CMD_RECEIVED)
        Select Case command
            Case Commands.CMD_GET_PRESENCE_UART
                _send(command, Statuses.STS_SI_DEVICE)
                Return
            Case Commands.CMD_GET_STATE
                _send(command, Statuses.STS_OPERATION_SUCCEED, _stateFlags(), CByte(people >> 8), CByte(people And &HFF))
                Return
            Case Commands.CMD_GET_PARAM
                _send(command, Statuses.STS_OPERATION_SUCCEED, tempoAttesa, _paramFlags(), CByte(capMax >> 8), CByte(capMax And &HFF), baseTempi, cicalina)
                Return
            Case Commands.CMD_GET_INFO_FW
                _send(command, Statuses.STS_OPERATION_SUCCEED, infoFirmware)
                Return
            Case Commands.CMD_BLOCK_UNBLOCK_ALL
                Dim wanted As Unblock = If(data(0) = 1, Unblock.Permanent, Unblock.Blocked)
                If outOfService OrElse halfWay Then
                    _send(command, Statuses.STS_NO_PRECOND)
                ElseIf orario = wanted AndAlso antiorario = wanted Then
                    _send(command, Statuses.STS_CMD_IGNORED)
                Else
                    orario = wanted
                    antiorario = wanted
                    _send(command, Statuses.STS_OPERATION_SUCCEED)
                End If
                Return
            Case Commands.CMD_UNBLOCK_DIRECTION
                If outOfService Then
                    _send(command, Statuses.STS_NO_PRECOND)
                ElseIf halfWay Then
                    'Main waits 2 s for the outcome, then 4 s for an alert: one alert every 3 s falls in the second wait.
                    pendingUnblock = request
                    nextAlertAt = DateTime.Now.AddSeconds(2.5)
                Else
                    _unblockDirection(request)
                End If
                Return
            Case Commands.CMD_OUT_OF_SERVICE
                If halfWay Then
                    _send(command, Statuses.STS_NO_PRECOND)
                Else
                    outOfService = (data(0) = 1)
                    If outOfService Then
                        orario = Unblock.Blocked
                        antiorario = Unblock.Blocked
                    End If
                    _send(command, Statuses.STS_OPERATION_SUCCEED)
                End If
                Return
            Case Commands.CMD_AVVISO_SONORO
                If data(2) = 0 Then
                    _send(command, Statuses.STS_WRONG_PARAM)
                Else
                    ' No sound is made. Only the alert's end is timed, as (on + off) tenths of a
                    ' second times the repetitions; for example on 5, off 5 and 3 repetitions
                    ' gives 3000 ms, after which _timedAnswers sends the success.
                    alertEndAt = DateTime.Now.AddMilliseconds((CInt(data(0)) + data(1)) * data(2) * 100)
                End If
                Return
            Case Commands.CMD_SET_T_ATTESA
                tempoAttesa = data(0)
            Case Commands.CMD_ABILITA_CAP_MAX
                abilitaCapMax = (data(0) = 1)
                people = (CInt(data(1)) << 8) Or data(2)
            Case Commands.CMD_SET_CAP_MAX
                capMax = (CInt(data(0)) << 8) Or data(1)
            Case Commands.CMD_SENSO_INC_DEC_CAP_MAX
                dirIncDec = data(0)
            Case Commands.CMD_ABILITA_ANTISCAV
                abilitaAntiscav = (data(0) = 1)
            Case Commands.CMD_SET_IN_GETT
                dirGettone = data(0)
            Case Commands.CMD_ABILITA_SILENZIOSO
                silenzioso = (data(0) = 1)
            Case Commands.CMD_ABILITA_RIPR_STATO
                riprStato = (data(0) = 1)
            Case Commands.CMD_SET_BASETEMP
                baseTempi = data(0)
            Case Commands.CMD_SET_T_CICALINA
                cicalina = data(0)
        End Select
        'Parameter setters.
        _send(command, Statuses.STS_OPERATION_SUCCEED)
    End Sub

    Private Sub _unblockDirection(request As SolmemexPacket)
        Dim wanted As Unblock = If(request.Data(1) = 1, Unblock.Permanent, Unblock.SingleUnblock)
        Dim clockwise As Boolean = (request.Data(0) = 0)
        If If(clockwise, orario, antiorario) = wanted Then
            _send(Commands.CMD_UNBLOCK_DIRECTION, Statuses.STS_CMD_IGNORED)
        Else
            If clockwise Then orario = wanted Else antiorario = wanted
            _send(Commands.CMD_UNBLOCK_DIRECTION, Statuses.STS_OPERATION_SUCCEED)
        End If
    End Sub

    Private Sub _timedAnswers()
        If pendingUnblock IsNot Nothing AndAlso DateTime.Now >= nextAlertAt Then
            _send(Commands.CMD_UNBLOCK_DIRECTION, Statuses.STS_WRONG_ENTRANCE_SEQ, ALERT_CONF_MOVIM)
            nextAlertAt = nextAlertAt.AddSeconds(3)
        End If
        If alertEndAt.HasValue AndAlso DateTime.Now >= alertEndAt.Value Then
            alertEndAt = Nothing
            _send(Commands.CMD_AVVISO_SONORO, Statuses.STS_OPERATION_SUCCEED)
        End If
        If programming AndAlso DateTime.Now >= nextProgPacketAt Then
            nextProgPacketAt = nextProgPacketAt.AddSeconds(1)
            _send(Commands.CMD_GET_STATE, Statuses.STS_COMMAND_EXEC)
        End If
    End Sub

    Private Function _stateFlags() As Byte
        ' Bits 4 and 5 are fixed on here whatever passes, whereas the layout gives them as sensor
        ' readings.
        Return _flags(outOfService, orario <> Unblock.Blocked, antiorario <> Unblock.Blocked, halfWay, True, True,
                      climbSensorFree, abilitaCapMax AndAlso people >= capMax)
    End Function

    Private Function _paramFlags() As Byte
        Return _flags(abilitaCapMax, abilitaAntiscav, silenzioso, riprStato, dirIncDec = 1, dirGettone = 1)
    End Function

    Private Function _flags(ParamArray bits() As Boolean) As Byte
        Dim result As Integer = 0
        For i As Integer = 0 To bits.Length - 1
            If bits(i) Then result = result Or (1 << i)
        Next
        Return CByte(result)
    End Function

    Private Sub _send(command As Commands, status As Statuses, ParamArray data() As Byte)
        Dim answer As New SolmemexPacket()
        answer.Command = command
        answer.Device = Devices.DEV_UART
        answer.Status = status
        answer.NumByte = CByte(data.Length)
        For i As Integer = 0 To data.Length - 1
            answer.Data(i) = data(i)
        Next
        answer.Checksum = answer.CalculateChecksum()
        Console.WriteLine("TX " & answer.ToString())
        If client Is Nothing Then
            Return
        End If
        Try
            Dim bytes As Byte() = answer.GetArrayPacketToTx()
            client.GetStream().Write(bytes, 0, bytes.Length)
        Catch ex As Exception
            client = Nothing
        End Try
    End Sub

End Module
