Imports Tornello.SolmemexPacket
Imports Tornello.SolmemexPacket.Statuses

Public Class Main
    Private Const MSG_TURNSTILE_CONNECTED As String = "Tornello rilevato."
    Private Const MSG_NO_TURNSTILE_CONNECTED As String = "Nessun tornello rilevato. Cambiare la porta e riprovare."
    Private Const MSG_NO_CONNECTIONS As String = "Nessun collegamento rilevato."
    Private Const MSG_MORE_TURNSTILE_CONNECTED As String = "Rilevati più tornello. Selezionare il tornello desiderato."
    Private Const MSG_CONNECTION_ERROR As String = "Errore di connessione. Riprovare."
    Private Const TEXT_NO_COM_SELECTED As String = "----"

    Public myDb As MyDatabase

    Public appSettings As Impostazioni

    Public mySP As MySerialPort

    Public turnstileState As MyTurnstile.TurnstileState
    Public turnstileProgPram As MyTurnstile.TurnstileProgParam
    Public turnstileFree As Boolean = False

    'Flag per indicare che è scaduto il tempo per l'arrivo del pacchetto da parte del tornello.
    Private isTimeout As Boolean = False

    'Ultimo pacchetto estratto dall'elenco dei pacchetti ricevuti.
    Private lastSolmemexPacketDequeued As SolmemexPacket

    'Coda dei comandi per l'interfaccia.
    Private queueInterfaceCmdToExecute As New Queue(Of InterfaceComdToExe)
    Enum InterfaceComdToExe
        OrarioSingleUnblock
        OrarioPermanentUnblock
        AntiorSingleUnblock
        AntiorPermanentUnblock
        UnblockAll
        BlockAll
        AvvisoSonoro
        OutOfService
        Settings
        InfoProg
    End Enum

    '----=== Stringhe di avviso ===----
    Private Const MSG_NO_INFO As String = "Nessuna informazione."
    Private Const MSG_NO_MIDDLE As String = "L'utente è ancora all'inizio della sequenza di ingresso/uscita."
    Private Const MSG_NO_CONF_MOV As String = "L'utente è ancora a metà della sequenza di ingresso/uscita."
    Private Const MSG_NO_END As String = "L'utente deve ancora terminare la sequenza di ingresso/uscita."

    'Variabile per abilitare la stampa delle info di ricezione/invio dei pckt sul log seriale.
    Private putInfoOnLogSeriale As Boolean = True

    'Coda dei pacchetti SOLMEMEX da inviare:
    Private queueSolmemexPacketsToSend As New Queue(Of SolmemexPacket)

    'Lista dei pacchetti SOLMEMEX ricevuti:
    Private lstReadBytesFromTurnstile As New List(Of Byte)

    'Coda dei pacchetti SOLMEMEX ricevuti:
    Private queueSolmemexPacketsReceived As New Queue(Of SolmemexPacket)

    Public Sub New()
        InitializeComponent()

        Me.Text = My.Application.Info.ProductName & " - " & Utility.GetProjectVersion()

        groupInfoDebug.Visible = False

        ' Equal minimum and maximum heights fix the window at 320 px. The debug group placed lower
        ' on the form is cut off, as well as hidden above.
        MinimumSize = New System.Drawing.Size(MinimumSize.Width, 320)
        MaximumSize = New System.Drawing.Size(MaximumSize.Width, 320)

        myDb = New MyDatabase()

        ' The port name is overwritten during the scan. The other serial settings stay fixed for
        ' every port tried.
        mySP = New MySerialPort("COM1", MySerialPort.BaudRateValue.BR_9600, IO.Ports.Parity.None, IO.Ports.StopBits.One, 8, 1)

        turnstileState = New MyTurnstile.TurnstileState()
        turnstileProgPram = New MyTurnstile.TurnstileProgParam()

        appSettings = myDb.getSettings()
        ' With no stored settings, the defaults are used only in memory. They are not written back
        ' here.
        If appSettings Is Nothing Then
            'Creo delle impostazioni di default ed avviso l'utente:
            appSettings = New Impostazioni()
            MessageBox.Show("Errore caricamento impostazioni. Saranno caricati i valori di default.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        timerCheckBuffer.Start()

        timerCheckSolmemexPcktToTx.Start()

        ' The first scan runs at once instead of after the 3000 ms interval. The receive and send
        ' timers must already be running, because this scan waits for replies.
        timerCheckPortsConnected_Tick(Nothing, Nothing)
        timerCheckPortsConnected.Start()

        '---- Controllo parametri di programmazione versus database ----
        If mySP.IsOpen() AndAlso turnstileFree Then
            ' Parameters are read and compared only when the scan found a turnstile answering the
            ' presence check, not one in programming.
            If GetProgParam(turnstileProgPram) Then
                With turnstileProgPram
                    If (.secTempoAttesa <> appSettings.TempoAttesaSecondi OrElse
                   .BaseDeiTempi <> appSettings.BaseDeiTempi OrElse
                   .CicalinaDecSec <> appSettings.CicalinaDecSec OrElse
                   .AbilitaCapacitaMassima <> appSettings.AbilitaCapacitaMassima OrElse
                   .CapacitaMassima <> appSettings.CapacitaMassima OrElse
                   .AbilitaAntiscavalco <> appSettings.AbilitaAntiscavalco OrElse
                   Not .DirezioneIncDecCapMax.Equals(appSettings.DirezioneIncDecCapMax) OrElse
                   Not .DirezioneAbilitazioneGettone.Equals(appSettings.DirezioneAbilitazioneGettone) OrElse
                   .AbilitaSilenzioso <> appSettings.AbilitaSilenzioso) OrElse
                   .AbilitaRiprStato <> appSettings.AbilitaRipristinoStato Then

                        If MessageBox.Show("I valori presenti nel database non sono coerenti rispetto a quelli rilevati nel tornello!" & vbCrLf &
                                            "Programmare nel tornello i valori presenti nel database?",
                                            "Attenzione",
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

                            turnstileProgPram = MyTurnstile.TurnstileProgParam.FromSettings(appSettings)

                            Me.Cursor = Cursors.WaitCursor

                            ' The current people count read from the turnstile is passed as the
                            ' initial value for the capacity counter.
                            If SetProgParam(turnstileProgPram, turnstileState.numPersonePresenti) Then
                                Windows.Forms.MessageBox.Show("Programmazione eseguita correttamente.", "Informazione", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                            Else
                                Windows.Forms.MessageBox.Show("Errore programmazione tornello.", "Errore", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            End If

                            Me.Cursor = Cursors.Default

                        End If

                    End If

                End With
            End If
        End If

        '---- Aggiornamento label interfaccia ----
        UpdateInterfaceIngressoUscita()

        ' The command timer starts last so menu commands cannot run before the startup scan and
        ' the parameter comparison have finished.
        timerInterfaceCmdToExecute.Start()
    End Sub

    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        timerCheckPortsConnected.Stop()

        timerCheckBuffer.Stop()

        timerCheckSolmemexPcktToTx.Stop()

        timerInterfaceCmdToExecute.Stop()

        ' Environment.Exit ends the process immediately after the timers are stopped, without
        ' completing the normal form close.
        Environment.Exit(0)

    End Sub

    '****************************************************
    '
    '   Procedure per la gestione dell'interfaccia.
    '
    '****************************************************

    Public Sub UpdateInterfaceIngressoUscita()
        'Modifica label sblocchi direzione.
        If appSettings.DirezioneIngressoUscita = MyTurnstile.Direction.Orario Then
            ' The entry direction comes from the settings. When clockwise is entry, the clockwise
            ' items are labelled INGRESSO and the anticlockwise ones USCITA, and the reverse
            ' otherwise.
            ToolStripUnblockOrarioSingle.Text = "Sblocco [INGRESSO] singolo"
            ToolStripUnblockOrarioPerm.Text = "Sblocco [INGRESSO] permanente"
            ToolStripUnblockAntiorSingle.Text = "Sblocco [USCITA] singolo"
            ToolStripUnblockAntiorPerm.Text = "Sblocco [USCITA] permanente"
        Else
            ToolStripUnblockOrarioSingle.Text = "Sblocco [USCITA] singolo"
            ToolStripUnblockOrarioPerm.Text = "Sblocco [USCITA] permanente"
            ToolStripUnblockAntiorSingle.Text = "Sblocco [INGRESSO] singolo"
            ToolStripUnblockAntiorPerm.Text = "Sblocco [INGRESSO] permanente"
        End If
    End Sub

    ''' <summary>
    ''' The port selector is not touched here. Every caller sets tsDropBtnPort.Enabled separately.
    ''' </summary>
    Private Sub _enableInterface(enable As Boolean)
        menuMain.Enabled = enable
        groupInfoGraficheStatoTornello.Enabled = enable
    End Sub

    Private Sub _updateInterfaceFromTurnstileState()
        With turnstileState
            '---- Abilitazione sblocchi direzione singoli e permanenti ----
            If Not (Not (.outOfService) AndAlso Not (.direzioneOrariaSbloccata)) OrElse
               Not _ctrlIfRestValue(.sensoreInizioFineMovimento, .sensoreStartOrarioEndAntiorario, .sensoreStartAntiorarioEndOrario) Then
                ToolStripUnblockOrario.Enabled = False
                ToolStripUnblockOrarioSingle.Enabled = False
                ToolStripUnblockOrarioPerm.Enabled = False
            Else
                ToolStripUnblockOrario.Enabled = True
                ToolStripUnblockOrarioSingle.Enabled = True
                ToolStripUnblockOrarioPerm.Enabled = True
            End If
            If Not (Not (.outOfService) AndAlso Not (.direzioneAntiorariaSbloccata)) OrElse
               Not _ctrlIfRestValue(.sensoreInizioFineMovimento, .sensoreStartOrarioEndAntiorario, .sensoreStartAntiorarioEndOrario) Then
                ToolStripUnblockAntior.Enabled = False
                ToolStripUnblockAntiorSingle.Enabled = False
                ToolStripUnblockAntiorPerm.Enabled = False
            Else
                ToolStripUnblockAntior.Enabled = True
                ToolStripUnblockAntiorSingle.Enabled = True
                ToolStripUnblockAntiorPerm.Enabled = True
            End If

            '---- Abilitazione sblocco e blocco direzioni ----
            If (.outOfService OrElse _ctrlIfRestValue(.sensoreInizioFineMovimento, .sensoreStartOrarioEndAntiorario, .sensoreStartAntiorarioEndOrario) = False) Then
                ToolStripUnblockAll.Enabled = False
                ToolStripBlockAll.Enabled = False
            Else
                ' When both directions are unblocked, only Block All is offered; otherwise only
                ' Unblock All is offered. The two are never enabled together.
                If .direzioneOrariaSbloccata AndAlso .direzioneAntiorariaSbloccata Then
                    ToolStripUnblockAll.Enabled = False
                    ToolStripBlockAll.Enabled = True
                Else
                    ToolStripUnblockAll.Enabled = True
                    ToolStripBlockAll.Enabled = False
                End If
            End If

            '---- Colore pannello sensore a riposo ----
            If turnstileFree = False Then
                panelAtRestValue.BackColor = Color.Gray
                panelSensoreAntiscavalco.BackColor = Color.Gray
                panelCapMaxRaggiunta.BackColor = Color.Gray
                panelOutOfService.BackColor = Color.Gray
            Else
                ' IIf evaluates both branches and returns Object, so the result is cast back to
                ' Color.
                panelAtRestValue.BackColor = CType(IIf(_ctrlIfRestValue(.sensoreInizioFineMovimento, .sensoreStartOrarioEndAntiorario, .sensoreStartAntiorarioEndOrario),
                                                    Color.Green, Color.Red), Drawing.Color)

                panelSensoreAntiscavalco.BackColor = CType(IIf(.sensoreAntiscavalco = True, Color.Green, Color.Red), Drawing.Color)
                ' Here red means the limit is reached, the opposite polarity of the antiscavalco
                ' panel.
                panelCapMaxRaggiunta.BackColor = CType(IIf(.capacitaMassimaRaggiunta = True, Color.Red, Color.Green), Drawing.Color)
                panelOutOfService.BackColor = CType(IIf(.outOfService = True, Color.Red, Color.Green), Drawing.Color)
            End If

        End With
    End Sub

    '****************************************************
    '
    '   Procedure per la gestione del tornello.
    '
    '****************************************************

    Private Function _ctrlIfRestValue(sensoreInizioFineMovimento As Boolean, sensoreStartOrarioEndAntiorario As Boolean, sensoreStartAntiorarioEndOrario As Boolean) As Boolean
        ' At rest means the movement sensor is off and both start/end sensors are on. Any other
        ' combination counts as a passage in progress.
        If sensoreInizioFineMovimento = False AndAlso
           sensoreStartOrarioEndAntiorario = True AndAlso
           sensoreStartAntiorarioEndOrario = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Ad ogni Tick del timer, se non è aperta una porta, vengono controllate tutte le porte libere per determinare se è connesso qualche tornello.
    ''' Se è aperta una porta, viene effettuato un controllo sulla porte aperta per determinare se il tornello è sempre attaccato.
    ''' </summary>
    Private Sub timerCheckPortsConnected_Tick(sender As Object, e As EventArgs) Handles timerCheckPortsConnected.Tick

        ' The timer is stopped for the whole check because the waits pump messages through
        ' DoEvents. Otherwise another tick could start a second scan inside the first.
        timerCheckPortsConnected.Stop()

        If Not (mySP.IsOpen()) Then
            _checkPortsDetected()
        Else
            'Se la porta è aperta, non metto le info sul log seriale (in quanto tali informazioni sono già state aggiunte all'apertura della porta).
            putInfoOnLogSeriale = False
            _controllaPortaApertaCorrente()
            putInfoOnLogSeriale = True
        End If

        timerCheckPortsConnected.Start()

    End Sub

    Private Sub _checkPortsDetected()
        Dim listOfAllPorts As String() = mySP.getPortsConnected()

        Dim turnstileInPausePortsDetected As New List(Of KeyValuePair(Of String, Boolean))

        tsDropBtnPort.DropDownItems.Clear()

        If listOfAllPorts.Count > 0 Then
            'Controllo per ogni porta se è occupata.
            For Each myCurrentPort As String In listOfAllPorts
                mySP.PortName = myCurrentPort

                ' An empty string from OpenPort is treated as a successful open.
                If mySP.OpenPort().Equals(String.Empty) Then
                    If IsPortWithTurnstileConnected(mySP) Then
                        turnstileInPausePortsDetected.Add(New KeyValuePair(Of String, Boolean)(myCurrentPort, True))
                    Else
                        ' GetValues lists every status, so any packet at all arriving within 4 s
                        ' counts as a match. A port that answers anything but the presence check
                        ' is taken as a turnstile in programming.
                        If _waitDesiredPcktStatuses([Enum].GetValues(GetType(SolmemexPacket.Statuses)), True, 4) Then
                            turnstileInPausePortsDetected.Add(New KeyValuePair(Of String, Boolean)(myCurrentPort, False))
                        Else
                            'Altrimenti si è verificato un errore dopo l'ingresso in programmazione, quindi non inserisco la porta nella lista delle porte.
                        End If
                    End If
                End If
                ' Every probed port is closed after the probe. Only the single detected port is
                ' reopened below.
                mySP.ClosePort()
            Next

            If turnstileInPausePortsDetected.Count > 0 Then
                'Aggiornamento dropDownPort e label.
                For Each kvp As KeyValuePair(Of String, Boolean) In turnstileInPausePortsDetected
                    tsDropBtnPort.DropDownItems.Add(kvp.Key, My.Resources.usb_24, New EventHandler(AddressOf cmdCheckConnection_Click))
                Next
                ' A lone turnstile is connected automatically. With several, every port stays
                ' closed and the operator picks one from the drop-down.
                If turnstileInPausePortsDetected.Count = 1 Then
                    'Apro la porta in attesa ed aggiorno l'interfaccia.
                    mySP.PortName = turnstileInPausePortsDetected.First.Key
                    If mySP.OpenPort().Equals(String.Empty) Then
                        If turnstileInPausePortsDetected.First().Value Then
                            'Aggiorno interfaccia.
                            _updateConnectedStatus()
                            ' turnstileFree must be set before the state refresh, because
                            ' _updateInterfaceFromTurnstileState uses it to choose the sensor
                            ' panel colours.
                            turnstileFree = True
                            If _updateTurnstileState() Then
                                _updateInterfaceFromTurnstileState()
                            End If
                        Else
                            'Aggiorno interfaccia (programmazione intento).
                            turnstileFree = False
                            tsDropBtnPort.Image = My.Resources.usb_connected_24
                            tsDropBtnPort.Text = mySP.PortName
                            tsLblStatusTurnstile.Text = MSG_TURNSTILE_CONNECTED
                            _enableInterface(False)
                            tsDropBtnPort.Enabled = True
                        End If
                    Else
                        'Errore di apertura. La porta non è più disponibile.
                        mySP.ClosePort()
                        'Aggiorno interfaccia.
                        turnstileFree = False
                        tsDropBtnPort.Image = My.Resources.usb_disconnected_24
                        tsDropBtnPort.Text = TEXT_NO_COM_SELECTED
                        tsLblStatusTurnstile.Text = MSG_CONNECTION_ERROR
                        _enableInterface(False)
                        tsDropBtnPort.Enabled = True
                    End If
                Else
                    'Altrimenti ci sono più tornelli collegati e non so quale scegliere.
                    turnstileFree = False
                    tsDropBtnPort.Image = My.Resources.usb_disconnected_24
                    tsDropBtnPort.Text = TEXT_NO_COM_SELECTED
                    tsLblStatusTurnstile.Text = MSG_MORE_TURNSTILE_CONNECTED
                    _enableInterface(False)
                    tsDropBtnPort.Enabled = True
                End If
            Else
                'Sono state rilevate delle porte ma non è connesso nessun tornello.
                For Each myCurrentPort As String In listOfAllPorts
                    tsDropBtnPort.DropDownItems.Add(myCurrentPort, My.Resources.usb_24, New EventHandler(AddressOf cmdCheckConnection_Click))
                Next
                'Aggiorno interfaccia.
                _updateNoConnectedStatus()
            End If
        Else
            'Non sono state rilevate porte. Non è collegato nessun tornello.
            'Aggiorno interfaccia.
            turnstileFree = False
            tsDropBtnPort.Image = My.Resources.usb_disconnected_24
            tsDropBtnPort.Text = TEXT_NO_COM_SELECTED
            tsLblStatusTurnstile.Text = MSG_NO_CONNECTIONS
            _enableInterface(False)
            ' The selector is disabled because it has no items to offer.
            tsDropBtnPort.Enabled = False
        End If

    End Sub

    Private Sub _updateNoConnectedStatus()
        tsDropBtnPort.Image = My.Resources.usb_disconnected_24
        tsDropBtnPort.Text = TEXT_NO_COM_SELECTED
        tsLblStatusTurnstile.Text = MSG_NO_TURNSTILE_CONNECTED
        _enableInterface(False)
        tsDropBtnPort.Enabled = True
    End Sub

    Private Sub _updateConnectedStatus()
        tsDropBtnPort.Image = My.Resources.usb_connected_24
        tsDropBtnPort.Text = mySP.PortName
        tsLblStatusTurnstile.Text = MSG_TURNSTILE_CONNECTED
        _enableInterface(True)
        tsDropBtnPort.Enabled = True
    End Sub

    ''' <summary>
    ''' Controllo se effetivamente c'è un tornello connesso.
    ''' </summary>
    Private Sub cmdCheckConnection_Click(sender As Object, e As EventArgs)

        ' Port checking is suspended so a periodic scan cannot change PortName during the manual
        ' check.
        timerCheckPortsConnected.Stop()

        Dim selectedPort As ToolStripDropDownItem = TryCast(sender, ToolStripDropDownItem)
        If selectedPort IsNot Nothing Then
            Me.Cursor = Cursors.WaitCursor

            mySP.ClosePort()
            mySP.PortName = selectedPort.Text
            mySP.OpenPort()

            _controllaPortaApertaCorrente()

            Me.Cursor = Cursors.Default
        End If

        timerCheckPortsConnected.Start()

    End Sub

    Private Sub _controllaPortaApertaCorrente()
        If IsPortWithTurnstileConnected(mySP) Then
            turnstileFree = True
            If _updateTurnstileState() Then
                _updateInterfaceFromTurnstileState()
            End If
            _updateConnectedStatus()
        Else
            '---- Tornello o non connesso, oppure installato con matematica ----
            'Siccome non è ancora instaurata una comunicazione con il SOLMEMEX, non è ancora noto se quello riscontrato sia il pacchetto di risposta
            '   di un tornello che non dispone di USCITA USB.
            'Quindi attendo un'informazione che in un determinato tempo arriverà oppure no (con questo controllo distinguo fra tornelli o senza USB,
            '   tornelli non connessi o installati con matematica).
            'Nota: se un tornello è in fase di programmazione, di default esso risponde allo stato "STS" con parametro di default.
            If _waitDesiredPcktStatuses([Enum].GetValues(GetType(SolmemexPacket.Statuses)), True, 4) Then
                '---- Tornello connesso, e trovato in attesa di programmazione ----
                turnstileFree = False
                ' Unlike the scan path, the port selector is also disabled here.
                _enableInterface(False)
                tsDropBtnPort.Enabled = False
            Else
                '---- Tornello non connesso, oppure installato con matematica ----
                'Significa che o non è connesso nessun tornello con USCITA USB, o è installato con la funzionalità MATEMATICA.
                'Quindi chiudo la porta, e lascio attiva solo la selezione delle porte, in modo da poter riprovare a collegarsi con un'altra porta (magari
                '   sarà connesso un altro tornello, senza matematica quindi).
                mySP.ClosePort()
                'Aggiorno l'interfaccia.
                turnstileFree = False
                ' After closing the port, a full rescan rebuilds the port list and the status
                ' labels.
                _checkPortsDetected()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Metodo che restituisce vero se la porta passata come parametro è collegata ad un tornello.
    ''' Questo metodo viene utilizzato 2 volte: una utilizzando un oggetto SP utilizzato nel metodo principale della form,
    '''   per vedere quale delle porte libere sia collegata al tornello;
    ''' l'altra utilizzando un oggetto SP utilizzato nel controllo in TimerCheckPort, per vedere se la porta aperta al boot sia ancora collegata.
    ''' </summary>
    ''' <param name="serialPortToCheck"></param>
    ''' <returns></returns>
    Private Function IsPortWithTurnstileConnected(serialPortToCheck As MySerialPort) As Boolean
        ' Presence needs two packets in order: the command acknowledgement, then STS_SI_DEVICE,
        ' each within 2 s. IsConnected then decides on the second packet's content.
        Dim turnstileConnected As Boolean = False
        SyncLock queueSolmemexPacketsToSend
            queueSolmemexPacketsToSend.Enqueue(MyTurnstile.Cmd_GetPresenceUART())
        End SyncLock
        If _waitDesiredPcktStatuses({Statuses.STS_CMD_RECEIVED}, True, 2) Then
            If _waitDesiredPcktStatuses({Statuses.STS_SI_DEVICE}, True, 2) Then
                'Se il tornello ha risposto dopo aver comunicato che ha ricevuto il comando di conferma presenza UART, la presenza UART specifica è confermata.
                '(è anche il primo "if" a conferma il comando di conferma presenza UART).
                turnstileConnected = MyTurnstile.IsConnected(lastSolmemexPacketDequeued)
            End If
        End If
        Return turnstileConnected
    End Function

    ''' <summary>
    ''' Metodo che rimane in attesa che un pacchetto <paramref name="desiredStatuses"/> sia ricevuto e con un tempo massimo <paramref name="secondsToTimeout"/>.
    ''' Questo metodo deve essere utilizzato con pacchetti non in broadcast di cui è conosciuto lo stato.
    ''' E' possibile non gestire il timeout con <paramref name="manageTimeout"/>; in tal caso rimane in attesa "indefinita" del pacchetto desiderato.
    ''' </summary>
    ''' <param name="desiredStatuses"></param>
    ''' <param name="manageTimeout">Se vero indica che devo gestire il timeout, se falso indica che devo attendere il pacchetto senza limiti di time out.</param>
    ''' <param name="secondsToTimeout">Se <paramref name="manageTimeout"/> è VERO nel suo formato in secondi.</param>
    ''' <returns>True se ha atteso con successo pacchetto <paramref name="desiredStatuses"/> entro il tempo <paramref name="secondsToTimeout"/>.</returns>
    Private Function _waitDesiredPcktStatuses(desiredStatuses As SolmemexPacket.Statuses(), Optional manageTimeout As Boolean = False, Optional secondsToTimeout As Integer = 2) As Boolean
        ' A Nothing or empty status array returns False at once, without waiting or sending
        ' anything.
        If desiredStatuses IsNot Nothing AndAlso Not (desiredStatuses.Count < 1) Then
            Dim received As Boolean = False
            'In teoria dovrebbe essere ad una unità ogni 50 millisecondi.
            'Devo iniziare il tempo di timeout:
            isTimeout = False
            Dim callbackTime As New System.Threading.TimerCallback(AddressOf callbackTimeout)
            ' This is a one-shot timer, because the period is Infinite. The due time is seconds
            ' times 1000 ms, for example 2 -> 2000 ms. It fires on a thread-pool thread, which
            ' only sets isTimeout.
            Dim timeoutTimer As New System.Threading.Timer(callbackTime, Nothing, secondsToTimeout * 1000, Threading.Timeout.Infinite)
            ' The loop ends on a matching packet, on timeout (only when manageTimeout is True), or
            ' as soon as the port closes. With manageTimeout False and the port open, it waits
            ' without limit.
            While received = False AndAlso (isTimeout = False OrElse manageTimeout = False) AndAlso mySP.IsOpen()
                If queueSolmemexPacketsReceived.Count > 0 Then
                    'Se la coda dei pacchetti ricevuti (oltre al cleanup del buffer) contiene almeno un pacchetto, estraggo il primo e controllo lo stato:
                    SyncLock queueSolmemexPacketsReceived
                        ' Every dequeued packet that does not match is discarded. Replies that
                        ' arrive early or out of order are lost to any later wait.
                        ' lastSolmemexPacketDequeued keeps the last packet taken, even when the wait
                        ' fails.
                        lastSolmemexPacketDequeued = queueSolmemexPacketsReceived.Dequeue()
                    End SyncLock
                    For Each currentDesiredStatus As SolmemexPacket.Statuses In desiredStatuses
                        If lastSolmemexPacketDequeued.Status = currentDesiredStatus Then
                            received = True
                        End If
                    Next
                End If
                ' DoEvents is what keeps this wait alive. The send, receive and port-check timers
                ' are Windows Forms timers that run on this same UI thread. Without it, the queued
                ' command would never be transmitted and no reply would be parsed, so every wait
                ' would end in timeout.
                Application.DoEvents()
                System.Threading.Thread.Sleep(50)
            End While
            If Not (mySP.IsOpen()) Then
                'Nel caso in cui durante l'attesa dello stato voluto la porta venisse chiusa, non eseguo il controllo di timeout perché potrebbe
                '   falsare l'informazione sulla comunicazione con il tornello.
                'In altre parole, fermo la comunicazione anche se non ho ricevuto il pacchetto voluto.
            Else
                If manageTimeout AndAlso isTimeout = True AndAlso putInfoOnLogSeriale = True Then
                    Dim desiredStatusName As String = String.Empty
                    For Each currentDesiredStatus As Statuses In desiredStatuses
                        desiredStatusName &= [Enum].GetName(GetType(SolmemexPacket.Statuses), currentDesiredStatus) & " "
                    Next
                    SyncLock listBoxLogSeriale
                        listBoxLogSeriale.Items.Add("Timeout: nessuno dei seguenti stati ricevuti: [" & desiredStatusName.Trim & "]")
                    End SyncLock
                End If
            End If
            'Disabilito il timer con il comando di dispose.
            timeoutTimer.Dispose()
            timeoutTimer = Nothing
            ' A matching packet counts only if the timeout has not also fired and the port is
            ' still open. A packet dequeued in the same pass in which the timer fired still yields
            ' False.
            Return (received AndAlso (isTimeout = False OrElse manageTimeout = False)) AndAlso mySP.IsOpen()
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' This runs on a thread-pool thread and only raises the flag read by the wait loop.
    ''' </summary>
    Private Sub callbackTimeout()
        isTimeout = True
    End Sub

    ''' <summary>
    ''' Metodo utilizzato per raccolta di informazioni dal tornello.
    ''' Viene inviato il comando di richiesta dello stato e, al primo pacchetto di conferma ricezione comando, viene letto quell'ultimo stato e 
    ''' salvato come stato corrente del tornello.
    ''' </summary>
    ''' <returns>Vero se ricezione avvenuta, falso altrimenti.</returns>
    Private Function _updateTurnstileState() As Boolean
        Dim turnstileStateUpdated As Boolean = False
        'Interrogazione apparato sullo stato attuale.
        SyncLock queueSolmemexPacketsToSend
            queueSolmemexPacketsToSend.Enqueue(MyTurnstile.Cmd_GetState())
        End SyncLock
        '---- Attesa primo pacchetto (conferma ricezione comando) ----
        If _waitDesiredPcktStatuses({STS_CMD_RECEIVED}, True, 2) Then
            '---- Attesa secondo pacchetto (stato tornello) ----
            Dim otherPacketSTSReceived As Boolean = False
            ' New Statuses(0) {} is a one-element array holding the zero value of Statuses. This
            ' wait therefore matches only a packet whose status equals that value.
            If _waitDesiredPcktStatuses(New Statuses(0) {}, True, 2) Then
                '---- Secondo pacchetto ricevuto ----
                Dim myRcvTurnstileState As New MyTurnstile.TurnstileState()
                ' The cached state is replaced only when extraction succeeds. Otherwise the
                ' previous state is kept.
                If MyTurnstile.ExtractState(lastSolmemexPacketDequeued, myRcvTurnstileState) Then
                    turnstileState = myRcvTurnstileState
                    turnstileStateUpdated = True
                End If
            End If
        End If
        Return turnstileStateUpdated
    End Function

    Private Sub ToolStripUnblockOrarioSingle_Click(sender As Object, e As EventArgs) Handles ToolStripUnblockOrarioSingle.Click
        ' Menu clicks only enqueue a command. All turnstile traffic is then serialized through
        ' timerInterfaceCmdToExecute, so a click made during a running exchange is executed
        ' afterwards.
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.OrarioSingleUnblock)
        End SyncLock
    End Sub

    Private Sub ToolStripUnblockOrarioPerm_Click(sender As Object, e As EventArgs) Handles ToolStripUnblockOrarioPerm.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.OrarioPermanentUnblock)
        End SyncLock
    End Sub

    Private Sub ToolStripUnblockAntiorSingle_Click(sender As Object, e As EventArgs) Handles ToolStripUnblockAntiorSingle.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.AntiorSingleUnblock)
        End SyncLock
    End Sub

    Private Sub ToolStripUnblockAntiorPerm_Click(sender As Object, e As EventArgs) Handles ToolStripUnblockAntiorPerm.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.AntiorPermanentUnblock)
        End SyncLock
    End Sub

    Private Sub ToolStripUnblockAll_Click(sender As Object, e As EventArgs) Handles ToolStripUnblockAll.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.UnblockAll)
        End SyncLock
    End Sub

    Private Sub ToolStripBlockAll_Click(sender As Object, e As EventArgs) Handles ToolStripBlockAll.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.BlockAll)
        End SyncLock
    End Sub

    Private Sub ToolStripAvvisoSonoro_Click(sender As Object, e As EventArgs) Handles ToolStripAvvisoSonoro.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.AvvisoSonoro)
        End SyncLock
    End Sub

    Private Sub ToolStripOutOfService_Click(sender As Object, e As EventArgs) Handles ToolStripOutOfService.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.OutOfService)
        End SyncLock
    End Sub

    Private Sub ToolStripProgrammazione_Click(sender As Object, e As EventArgs) Handles ToolStripProgrammazione.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.Settings)
        End SyncLock
    End Sub

    Private Sub ToolStripAbout_Click(sender As Object, e As EventArgs) Handles ToolStripAbout.Click
        SyncLock queueInterfaceCmdToExecute
            queueInterfaceCmdToExecute.Enqueue(InterfaceComdToExe.InfoProg)
        End SyncLock
    End Sub

    Private Sub timerInterfaceCmdToExecute_Tick(sender As Object, e As EventArgs) Handles timerInterfaceCmdToExecute.Tick
        ' Commands run only while timerCheckPortsConnected is enabled. That timer is stopped
        ' during a port scan and during any exchange, so queued clicks wait until those finish.
        ' One command is executed per tick.
        If timerCheckPortsConnected.Enabled _
        AndAlso queueInterfaceCmdToExecute.Count > 0 Then
            ' This runs before the dequeue so the received queue is emptied and the interface
            ' locked before any command is sent.
            _prepForStartCommunication()
            Select Case queueInterfaceCmdToExecute.Dequeue()
                Case InterfaceComdToExe.Settings
                    '---- Aggiorno lo stato dello tornello (programmazione potrebbe essere cambiato) ----
                    If _updateTurnstileState() Then
                        _updateInterfaceFromTurnstileState()
                    End If
                    '---- Apertura impostazioni ----
                    Dim toSet As New Settings()
                    toSet.ShowDialog()

                Case InterfaceComdToExe.InfoProg
                    Dim firmwareVersion As String = "Non rilevata"
                    Dim serialNumber As String = "Non rilevato"
                    SyncLock queueSolmemexPacketsToSend
                        queueSolmemexPacketsToSend.Enqueue(MyTurnstile.Cmd_GetInfoFirwmare())
                    End SyncLock
                    If _waitDesiredPcktStatuses({STS_CMD_RECEIVED}, True, 5) Then
                        If _waitDesiredPcktStatuses(New Statuses(0) {}, True, 5) Then
                            With lastSolmemexPacketDequeued
                                ' The firmware version is packed into two bytes. A = bits 7..1 of
                                ' Data(0). B = bit 0 of Data(0) shifted to bit 3, OR'ed with bits
                                ' 7..5 of Data(1). D = bits 4..0 of Data(1). For example,
                                ' Data(0)=&H03 and Data(1)=&H45 give A=1, B=8 Or 2=10, D=5, which
                                ' prints as "01.10.05".
                                Dim firmwareVersionDataA As Byte = CByte((.Data(0) And &HFE) >> 1)
                                Dim firmwareVersionDataB As Byte = CByte((.Data(1) And &HE0) >> 5)
                                Dim firmwareVersionDataC As Byte = CByte((.Data(0) And &H1) << 3)
                                firmwareVersionDataB = firmwareVersionDataC Or firmwareVersionDataB
                                Dim firmwareVersionDataD As Byte = CByte(.Data(1) And &H1F)
                                firmwareVersion = firmwareVersionDataA.ToString("D2") & "." & firmwareVersionDataB.ToString("D2") & "." & firmwareVersionDataD.ToString("D2")

                                Dim serialNumberMSB As Byte = .Data(2)
                                Dim serialNumberLSB As Byte = .Data(3)
                                ' Data(2) is the high byte and Data(3) the low byte. BitConverter
                                ' reads the array in machine order, so on a little-endian machine
                                ' {&H2C, &H01} gives 300.
                                serialNumber = BitConverter.ToUInt16(New Byte() {serialNumberLSB, serialNumberMSB}, 0).ToString 'L'ordine dovrebbe essere lsb, seguito da msb.
                            End With
                        End If
                    End If
                    Dim infoProgForm As New About(firmwareVersion, serialNumber)
                    infoProgForm.ShowDialog()

                Case InterfaceComdToExe.OutOfService
                    SyncLock queueSolmemexPacketsToSend
                        ' The requested value is the negation of the last state read. The command
                        ' toggles relative to the cached turnstileState, not to the device.
                        queueSolmemexPacketsToSend.Enqueue(MyTurnstile.Cmd_OutOfService(Not (turnstileState.outOfService)))
                    End SyncLock
                    If _waitDesiredPcktStatuses({STS_CMD_RECEIVED}, True, 5) Then
                        ' The outcome is not checked. The state is re-read below whether or not
                        ' the turnstile confirmed the command.
                        _waitDesiredPcktStatuses({STS_NO_PRECOND, STS_OPERATION_SUCCEED}, True, 5)
                    End If
                    ' This refresh runs even when STS_CMD_RECEIVED never arrived, unlike the block
                    ' and unblock paths.
                    If _updateTurnstileState() Then
                        _updateInterfaceFromTurnstileState()
                    End If

                Case InterfaceComdToExe.AvvisoSonoro
                    'Vedo se è possibile invocare con successo il comando:
                    SyncLock queueSolmemexPacketsToSend
                        With appSettings
                            queueSolmemexPacketsToSend.Enqueue(MyTurnstile.Cmd_AvvisoSonoro(.AvvisoSonoroDecSecOn, .AvvisoSonoroDecSecOff, .AvvisoSonoroNumRipetizioni))
                        End With
                    End SyncLock
                    If _waitDesiredPcktStatuses({STS_CMD_RECEIVED}, True, 2) Then
                        Dim toWaitSeconds As Integer
                        With appSettings
                            ' This converts the alarm duration to whole seconds plus a 2 s margin.
                            ' For example, On=5, Off=5 and 3 repetitions give (5+5)*3 = 30, then
                            ' 30/10 = 3, then 3+2 = 5 s. The product is worked out in Integer, as it
                            ' can pass 255. The "/" is floating division, and CInt rounds the quotient.
                            toWaitSeconds = CInt((CInt(.AvvisoSonoroDecSecOn) + .AvvisoSonoroDecSecOff) * .AvvisoSonoroNumRipetizioni / 10) + 2
                        End With
                        'Infine vedo il risultato del comando.
                        Call _waitDesiredPcktStatuses({STS_WRONG_PARAM, STS_OPERATION_SUCCEED}, True, toWaitSeconds)
                    End If


                Case InterfaceComdToExe.BlockAll
                    'Blocco entrambi le direzioni:
                    _manageUnblockDirectionBoth(MyTurnstile.BlockUnblockOperation.BlockAll)
                Case InterfaceComdToExe.UnblockAll
                    'Sblocco entrambi le direzioni:
                    _manageUnblockDirectionBoth(MyTurnstile.BlockUnblockOperation.UnblockAll)
                Case InterfaceComdToExe.OrarioSingleUnblock
                    _manageUnblockDirectionSingleOrPermanent(MyTurnstile.Direction.Orario, MyTurnstile.UnblockType.SingleUnblock)
                Case InterfaceComdToExe.OrarioPermanentUnblock
                    _manageUnblockDirectionSingleOrPermanent(MyTurnstile.Direction.Orario, MyTurnstile.UnblockType.Permanent)
                Case InterfaceComdToExe.AntiorSingleUnblock
                    _manageUnblockDirectionSingleOrPermanent(MyTurnstile.Direction.Antiorario, MyTurnstile.UnblockType.SingleUnblock)
                Case InterfaceComdToExe.AntiorPermanentUnblock
                    _manageUnblockDirectionSingleOrPermanent(MyTurnstile.Direction.Antiorario, MyTurnstile.UnblockType.Permanent)
            End Select
            ' This also discards any packets still waiting to be sent. A command abandoned on
            ' timeout cannot be transmitted later.
            _prepForEndCommunication()
        End If
    End Sub

    Private Sub _manageUnblockDirectionBoth(operation As MyTurnstile.BlockUnblockOperation)
        'Invio comando sblocco di entrambe le direzioni:
        SyncLock queueSolmemexPacketsToSend
            queueSolmemexPacketsToSend.Enqueue(MyTurnstile.Cmd_BlockUnblockAll(operation))
        End SyncLock
        '---- Controllo comunicazione con tornello ----
        'Breve attesa per la ricezione del pacchetto di comando ricevuto.
        If _waitDesiredPcktStatuses({STS_CMD_RECEIVED}, True, 2) Then
            'Attesa per l'arrivo di un pacchetto con esito del comando:
            Call _waitDesiredPcktStatuses({STS_NO_PRECOND, STS_OPERATION_SUCCEED, STS_CMD_IGNORED}, True, 2)
            If _updateTurnstileState() Then
                _updateInterfaceFromTurnstileState()
            End If
        End If
    End Sub

    Private Sub _manageUnblockDirectionSingleOrPermanent(direction As MyTurnstile.Direction, unblockType As MyTurnstile.UnblockType)
        'Invio comando per lo sblocco.
        SyncLock queueSolmemexPacketsToSend
            queueSolmemexPacketsToSend.Enqueue(MyTurnstile.Cmd_UnblockDirection(direction, unblockType))
        End SyncLock
        '---- Controllo comunicazione con tornello ----
        'Breve attesa per la ricezione del pacchetto di comando ricevuto.
        If _waitDesiredPcktStatuses({STS_CMD_RECEIVED}, True, 2) Then
            'Attesa del pacchetto che riporta il risultato del comando (in quanto quasi certamente non si tratta di un semplice comando ACK).
            'Faccio più tentativi di ricezione del pacchetto. Un tentativo per ogni pacchetto che mi indica che la sequenza di ingresso è errata.
            'Al termine del ciclo, se nessun tentativo ha avuto successo, allora è scattato il timeout e si è verificato un errore nella comunicazione.
            While _waitDesiredPcktStatuses({STS_NO_PRECOND, STS_OPERATION_SUCCEED, STS_CMD_IGNORED}, True, 2) = False
                If _waitDesiredPcktStatuses({STS_WRONG_ENTRANCE_SEQ}, True, 4) Then
                    'Aggiornamento lable dell'errore appena verificato.
                    Dim alertToShow As MyTurnstile.AlertEntranceSeq
                    ' Enum.TryParse accepts any numeric string, including values not defined in
                    ' AlertEntranceSeq. Every Data(0) therefore parses, and any value other than
                    ' the two named cases shows MSG_NO_END.
                    If System.Enum.TryParse(lastSolmemexPacketDequeued.Data(0).ToString, alertToShow) Then
                        'Lo stato dovrebbe coincidere con uno dei vari controlli sequenza di ingresso/uscita:
                        Select Case alertToShow
                            Case MyTurnstile.AlertEntranceSeq.NO_MIDDLE
                                lblInfoSbloccoDirezione.Text = MSG_NO_MIDDLE
                            Case MyTurnstile.AlertEntranceSeq.NO_CONF_MOVIM
                                lblInfoSbloccoDirezione.Text = MSG_NO_CONF_MOV
                            Case Else
                                lblInfoSbloccoDirezione.Text = MSG_NO_END
                        End Select
                    Else
                        'Se lo stato non è quello atteso, metto la lable su MSG_NO_INFO e tento di nuovo l'attesa del pacchetto.
                        lblInfoSbloccoDirezione.Text = MSG_NO_INFO
                    End If
                Else
                    'Esce perché si è verificato un timeout in quanto non ha ricevuto il pacchetto (con quello stato) entro il timeout.
                    Exit While
                End If
            End While
            'Aggiornamento dello stato del tornello.
            If _updateTurnstileState() Then
                _updateInterfaceFromTurnstileState()
            End If
        End If
        'Di default nascondo l'label che indica il vero per la sequenza di ingresso/uscita.
        lblInfoSbloccoDirezione.Text = MSG_NO_INFO
    End Sub

    ''' <summary>
    ''' Metodo utilizzato per ottenere i parametri programmabili correnti.
    ''' </summary>
    ''' <param name="turnstileProgParam">Formato in cui ritorna i parametri programmabili.</param>
    ''' <returns>Vero se chiamato con successo.</returns>
    Public Function GetProgParam(ByRef turnstileProgParam As MyTurnstile.TurnstileProgParam) As Boolean
        Dim resultProgParam As Boolean = False

        _prepForStartCommunication()

        ' Extraction runs only if the command succeeded. It reads the second packet of the last
        ' attempt.
        resultProgParam = _tryToSendASingleStepCommand(MyTurnstile.Cmd_GetParam()) AndAlso MyTurnstile.ExtractProgParam(lastSolmemexPacketDequeued, turnstileProgParam)

        _prepForEndCommunication()

        Return resultProgParam

    End Function

    Private Function _tryToSendASingleStepCommand(cmdToExec As SolmemexPacket) As Boolean
        ' There are up to 5 attempts, each waiting up to 2 s for the acknowledgement and 2 s for
        ' the follow-up packet. A silent device blocks for about 20 s.
        Dim remainingTries As Byte = 5
        Dim commandSuccess As Boolean = False

        While commandSuccess = False AndAlso remainingTries > 0
            SyncLock queueSolmemexPacketsToSend
                queueSolmemexPacketsToSend.Enqueue(cmdToExec)
            End SyncLock
            '---- Attesa chiamata ordine con successo ----
            If _waitDesiredPcktStatuses({Statuses.STS_CMD_RECEIVED}, True, 2) = False Then
                'Non viene gestito il comando STS_CMD_PARAM_NOT_CHANGED, in quanto non mi importa di verificare se i valori siano cambiati o no.
            Else
                '---- Attesa secondo pacchetto (stato tornello) ----
                If _waitDesiredPcktStatuses(New Statuses(0) {}, True, 2) Then
                    '---- Secondo pacchetto ricevuto ----
                    'Non controllo oltre l'arrivo di un pacchetto di stato. L'importante è che il comando sia stato ricevuto dal tornello.
                    commandSuccess = True
                End If
            End If
            ' The counter decrements after a success too. It never goes below 0, because the loop
            ' stops at 0.
            remainingTries -= 1
        End While

        Return commandSuccess

    End Function

    ''' <summary>
    ''' Metodo che programma nel tornello tutti i parametri programmabili.
    ''' </summary>
    ''' <param name="turnstileProgParam"></param>
    ''' <param name="initialValueCapMax"></param>
    ''' <returns></returns>
    Public Function SetProgParam(turnstileProgParam As MyTurnstile.TurnstileProgParam, initialValueCapMax As UInt16) As Boolean
        ' All ten flags are True, so every parameter is sent, in the order fixed in
        ' _updateProgValue.
        Return _updateProgValue(turnstileProgParam, initialValueCapMax, True, True, True, True, True, True, True, True, True, True)
    End Function

    ''' <summary>
    ''' Metodo usato per aggiornare i valori selezionati.
    ''' Per ogni campo modificato, deve essere passato VERO.
    ''' </summary>
    ''' <param name="turnstileProgParam"></param>
    ''' <returns></returns>
    Public Function SetChangedProgParam(turnstileProgParam As MyTurnstile.TurnstileProgParam, initialValueCapMax As UInt16,
                                        oldTurnstileProgParam As MyTurnstile.TurnstileProgParam, oldInitialValueCapMax As UInt16) As Boolean
        ' Only fields that differ from the old values are sent. The capacity-enable command is
        ' also resent when only the initial counter value changed, since that command carries it.
        Dim newSecTempoAttesa As Boolean = turnstileProgParam.secTempoAttesa <> oldTurnstileProgParam.secTempoAttesa
        Dim newAbilitaCapMax As Boolean = turnstileProgParam.AbilitaCapacitaMassima <> oldTurnstileProgParam.AbilitaCapacitaMassima OrElse
                                          initialValueCapMax <> oldInitialValueCapMax
        Dim newCapMax As Boolean = turnstileProgParam.CapacitaMassima <> oldTurnstileProgParam.CapacitaMassima
        Dim newDirIncDec As Boolean = turnstileProgParam.DirezioneIncDecCapMax <> oldTurnstileProgParam.DirezioneIncDecCapMax
        Dim newAbilitAntiscav As Boolean = turnstileProgParam.AbilitaAntiscavalco <> oldTurnstileProgParam.AbilitaAntiscavalco
        Dim newDirezioneGettone As Boolean = turnstileProgParam.DirezioneAbilitazioneGettone <> oldTurnstileProgParam.DirezioneAbilitazioneGettone
        Dim newAbilitazioneSilenzioso As Boolean = turnstileProgParam.AbilitaSilenzioso <> oldTurnstileProgParam.AbilitaSilenzioso
        Dim newAbilitaRiprStato As Boolean = turnstileProgParam.AbilitaRiprStato <> oldTurnstileProgParam.AbilitaRiprStato
        Dim newBaseDeiTempi As Boolean = turnstileProgParam.BaseDeiTempi <> oldTurnstileProgParam.BaseDeiTempi
        Dim newCicalina As Boolean = turnstileProgParam.CicalinaDecSec <> oldTurnstileProgParam.CicalinaDecSec

        Return _updateProgValue(turnstileProgParam, initialValueCapMax, newSecTempoAttesa, newAbilitaCapMax, newCapMax, newDirIncDec, newAbilitAntiscav,
                                newDirezioneGettone, newAbilitazioneSilenzioso, newAbilitaRiprStato, newBaseDeiTempi, newCicalina)
    End Function

    Private Function _updateProgValue(turnstileProgParam As MyTurnstile.TurnstileProgParam, initialValueCapMax As UInt16,
                                      updateSecTempoAttesa As Boolean, updateAbilitaCapMax As Boolean, updateCapMax As Boolean, updateDirezioneIncDec As Boolean,
                                      updateAbilitaAntiscav As Boolean, updateDirezioneGettone As Boolean, updateAbilitaSilenzioso As Boolean, updateAbilitaRiprStato As Boolean,
                                      updateBaseDeiTempi As Boolean, updateCicalina As Boolean) As Boolean
        Dim resultProgValue As Boolean = False

        _prepForStartCommunication()

        ' AndAlso stops at the first command that fails after its retries. Earlier parameters stay
        ' programmed and later ones are not sent. The result is False, with the device partly
        ' updated.
        resultProgValue =
            (Not updateSecTempoAttesa OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_SetTempoAttesa(turnstileProgParam.secTempoAttesa))) AndAlso
            (Not updateAbilitaCapMax OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_AbilitaCapacitaMax(turnstileProgParam.AbilitaCapacitaMassima, initialValueCapMax))) AndAlso
            (Not updateCapMax OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_SetCapacitaMassima(turnstileProgParam.CapacitaMassima))) AndAlso
            (Not updateDirezioneIncDec OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_SetDirezioneIncrementoDecremento(turnstileProgParam.DirezioneIncDecCapMax))) AndAlso
            (Not updateAbilitaAntiscav OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_AbilitaSensoreAntiscavalco(turnstileProgParam.AbilitaAntiscavalco))) AndAlso
            (Not updateDirezioneGettone OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_SetDirezioneGettone(turnstileProgParam.DirezioneAbilitazioneGettone))) AndAlso
            (Not updateAbilitaSilenzioso OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_AbilitaSilenzioso(turnstileProgParam.AbilitaSilenzioso))) AndAlso
            (Not updateAbilitaRiprStato OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_AbilitaRipristinoStato(turnstileProgParam.AbilitaRiprStato))) AndAlso
            (Not updateBaseDeiTempi OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_SetBaseDeiTempi(turnstileProgParam.BaseDeiTempi))) AndAlso
            (Not updateCicalina OrElse _tryToSendASingleStepCommand(MyTurnstile.Cmd_SetCicalina(turnstileProgParam.CicalinaDecSec)))

        _prepForEndCommunication()

        Return resultProgValue

    End Function

    '****************************************************
    '
    '   Procedure e funzioni per la comunicazione.
    '
    '****************************************************

    Private Sub _prepForStartCommunication()
        'Disabilito il check delle porte.
        timerCheckPortsConnected.Stop()
        'Disabilito l'interfaccia.
        _enableInterface(False)
        ' The port selector is locked so the port cannot be changed during an exchange.
        tsDropBtnPort.Enabled = False
        'Pulisco coda dei pacchetti ricevuti:
        queueSolmemexPacketsReceived = New Queue(Of SolmemexPacket)()
    End Sub

    Private Sub _prepForEndCommunication()
        'Abilito il check delle porte.
        timerCheckPortsConnected.Start()
        'Abilito l'interfaccia.
        _enableInterface(True)
        tsDropBtnPort.Enabled = True
        'Pulisco coda dei pacchetti da inviare:
        queueSolmemexPacketsToSend = New Queue(Of SolmemexPacket)()
    End Sub

    Private Sub timerCheckSolmemexPcktToTx_Tick(sender As Object, e As EventArgs) Handles timerCheckSolmemexPcktToTx.Tick
        ' Stopping the timer during the handler prevents a second tick from running while TxBytes
        ' is in progress. One packet is sent per tick.
        timerCheckSolmemexPcktToTx.Stop()
        '---- Verifica presenza pacchetti da inviare ----
        If queueSolmemexPacketsToSend.Count > 0 Then
            '---- Primo elemento della coda da inviare ----
            Dim mySolmemexPacketToTx As SolmemexPacket
            SyncLock queueSolmemexPacketsToSend
                mySolmemexPacketToTx = queueSolmemexPacketsToSend.Dequeue()
            End SyncLock
            If putInfoOnLogSeriale Then
                SyncLock listBoxLogSeriale
                    listBoxLogSeriale.Items.Add("PC | " & mySolmemexPacketToTx.ToString() & " | " & Now().ToString("yyyy\/MM\/dd HH\:mm\:ss\.fff"))
                End SyncLock
            End If
            '---- Invio ----
            mySP.TxBytes(mySolmemexPacketToTx.GetArrayPacketToTx())
        End If
        timerCheckSolmemexPcktToTx.Start()
    End Sub

    ''' <summary>
    ''' Metodo che controlla se è arrivato nel buffer uno pacchetto SOLMEMEX.
    ''' Viene continuamente controllato se nel buffer vi è almeno un pacchetto SOLMEMEX.
    ''' Se nel buffer non è presente lo start id dei pacchetti SOLMEMEX (l'elemento utilizzato in questa reception è 7F), viene pulito il buffer.
    ''' Quando viene trovato un pacchetto SOLMEMEX, questo viene estratto dal buffer e inserito nella coda dei pacchetti ricevuti.
    ''' In questa funzione non viene inserito o utilizzato il concetto di timeout: ogni controllo per la ricezione avverrà entro un timeout ben preciso.
    ''' </summary>
    Private Sub timerCheckBuffer_Tick(sender As Object, e As EventArgs) Handles timerCheckBuffer.Tick
        timerCheckBuffer.Stop()
        If mySP.areThereDataToRead() Then
            lstReadBytesFromTurnstile.AddRange(mySP.ReadAllRxBytes())
        End If
        '---- Controllo contenuto buffer ----
        Dim startPacketIndex As Integer = lstReadBytesFromTurnstile.IndexOf(PREAMBLE_VALUE)
        If startPacketIndex > -1 Then
            '---- C'è lo start packet! Elimino i byte che lo precedono ----
            If startPacketIndex > 0 Then
                ' This removes the bytes before the start byte so &H7F ends up at index 0. For
                ' example, a start byte at index 3 removes 3 bytes.
                lstReadBytesFromTurnstile.RemoveRange(0, startPacketIndex)
            End If
            ' A packet is always 16 bytes starting with &H7F. Count > 15 means at least one full
            ' packet is buffered. Only one packet is extracted per tick; any further bytes wait
            ' for the next tick.
            If lstReadBytesFromTurnstile.Count > 15 Then
                '---- C'è un pacchetto! Lo estraggo e lo inserisco nella coda ----
                Dim currentSolmemexPckStream As Byte() = lstReadBytesFromTurnstile.GetRange(0, 16).ToArray
                ' The 16 bytes leave the buffer before validation. A packet that
                ' SetPacketFromArray rejects is dropped rather than rescanned for a later &H7F.
                lstReadBytesFromTurnstile.RemoveRange(0, 16)
                Dim mySolmemexPacket As New SolmemexPacket()
                If mySolmemexPacket.SetPacketFromArray(currentSolmemexPckStream) Then
                    SyncLock queueSolmemexPacketsReceived
                        queueSolmemexPacketsReceived.Enqueue(mySolmemexPacket)
                    End SyncLock
                    If putInfoOnLogSeriale Then
                        SyncLock listBoxLogSeriale
                            listBoxLogSeriale.Items.Add("ST | " & mySolmemexPacket.ToString() & " | " & Now().ToString("yyyy\/MM\/dd HH\:mm\:ss\.fff"))
                        End SyncLock
                    End If
                End If
            End If
        End If
        timerCheckBuffer.Start()
    End Sub

    Private Sub btnClearLogSeriale_Click(sender As Object, e As EventArgs) Handles btnClearLogSeriale.Click
        listBoxLogSeriale.Items.Clear()
    End Sub

    Private Sub listBoxLogSeriale_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listBoxLogSeriale.SelectedIndexChanged
        If listBoxLogSeriale.SelectedItem IsNot Nothing Then
            'Divido il testo in pezzi, così da ricavarne la lenght:
            Dim arrayText As String() = listBoxLogSeriale.SelectedItem.ToString.Split()
            ' Each log line is "PC | " or "ST | ", then the packet text, then " | " and a
            ' two-token timestamp. A count of 21 tokens leaves 16 for the packet. Token 3 is read
            ' as the command byte and token 8 as the status byte, both parsed as hex. Timeout
            ' lines have another count and are skipped.
            If arrayText.Length = 21 Then
                cboStatus.DataSource = [Enum].GetValues(GetType(SolmemexPacket.Statuses))
                cboStatus.SelectedItem = [Enum].Parse(GetType(SolmemexPacket.Statuses), Byte.Parse(arrayText(8), System.Globalization.NumberStyles.HexNumber).ToString())
                cboCommand.DataSource = [Enum].GetValues(GetType(SolmemexPacket.Commands))
                cboCommand.SelectedItem = [Enum].Parse(GetType(SolmemexPacket.Commands), Byte.Parse(arrayText(3), System.Globalization.NumberStyles.HexNumber).ToString())
            End If
        End If
    End Sub

End Class
