<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.ToolStripUnblockOrario = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripUnblockOrarioSingle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripUnblockOrarioPerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripUnblockAntior = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripUnblockAntiorSingle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripUnblockAntiorPerm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripUnblockAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuImpostazioni = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripProgrammazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMain = New System.Windows.Forms.MenuStrip()
        Me.ToolStripBlockAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripAvvisoSonoro = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripOutOfService = New System.Windows.Forms.ToolStripMenuItem()
        Me.stripStatusPrinter = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsDropBtnPort = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsLblStatusTurnstile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.timerCheckPortsConnected = New System.Windows.Forms.Timer(Me.components)
        Me.timerCheckBuffer = New System.Windows.Forms.Timer(Me.components)
        Me.timerCheckSolmemexPcktToTx = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panelAtRestValue = New System.Windows.Forms.Panel()
        Me.panelSensoreAntiscavalco = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.panelCapMaxRaggiunta = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.groupInfoGraficheStatoTornello = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.panelOutOfService = New System.Windows.Forms.Panel()
        Me.groupInfoDebug = New System.Windows.Forms.GroupBox()
        Me.cboCommand = New System.Windows.Forms.ComboBox()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.btnClearLogSeriale = New System.Windows.Forms.Button()
        Me.listBoxLogSeriale = New System.Windows.Forms.ListBox()
        Me.lblInfoSbloccoDirezione = New System.Windows.Forms.Label()
        Me.timerInterfaceCmdToExecute = New System.Windows.Forms.Timer(Me.components)
        Me.menuMain.SuspendLayout()
        Me.stripStatusPrinter.SuspendLayout()
        Me.groupInfoGraficheStatoTornello.SuspendLayout()
        Me.groupInfoDebug.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripUnblockOrario
        '
        Me.ToolStripUnblockOrario.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripUnblockOrario.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripUnblockOrarioSingle, Me.ToolStripUnblockOrarioPerm})
        Me.ToolStripUnblockOrario.Image = CType(resources.GetObject("ToolStripUnblockOrario.Image"), System.Drawing.Image)
        Me.ToolStripUnblockOrario.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripUnblockOrario.Name = "ToolStripUnblockOrario"
        Me.ToolStripUnblockOrario.Size = New System.Drawing.Size(108, 100)
        Me.ToolStripUnblockOrario.Text = "Direzione oraria"
        Me.ToolStripUnblockOrario.ToolTipText = "Sblocca direzione"
        '
        'ToolStripUnblockOrarioSingle
        '
        Me.ToolStripUnblockOrarioSingle.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripUnblockOrarioSingle.Image = CType(resources.GetObject("ToolStripUnblockOrarioSingle.Image"), System.Drawing.Image)
        Me.ToolStripUnblockOrarioSingle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripUnblockOrarioSingle.Name = "ToolStripUnblockOrarioSingle"
        Me.ToolStripUnblockOrarioSingle.ShortcutKeyDisplayString = "Ctrl+Freccia Destra"
        Me.ToolStripUnblockOrarioSingle.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.ToolStripUnblockOrarioSingle.Size = New System.Drawing.Size(574, 102)
        Me.ToolStripUnblockOrarioSingle.Text = "Sblocco [INGRESSO] singolo"
        '
        'ToolStripUnblockOrarioPerm
        '
        Me.ToolStripUnblockOrarioPerm.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripUnblockOrarioPerm.Image = CType(resources.GetObject("ToolStripUnblockOrarioPerm.Image"), System.Drawing.Image)
        Me.ToolStripUnblockOrarioPerm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripUnblockOrarioPerm.Name = "ToolStripUnblockOrarioPerm"
        Me.ToolStripUnblockOrarioPerm.ShortcutKeyDisplayString = "Ctrl+Shift+Freccia Destra"
        Me.ToolStripUnblockOrarioPerm.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.ToolStripUnblockOrarioPerm.Size = New System.Drawing.Size(574, 102)
        Me.ToolStripUnblockOrarioPerm.Text = "Sblocco [INGRESSO] permanente"
        '
        'ToolStripUnblockAntior
        '
        Me.ToolStripUnblockAntior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripUnblockAntior.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripUnblockAntiorSingle, Me.ToolStripUnblockAntiorPerm})
        Me.ToolStripUnblockAntior.Image = CType(resources.GetObject("ToolStripUnblockAntior.Image"), System.Drawing.Image)
        Me.ToolStripUnblockAntior.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripUnblockAntior.Name = "ToolStripUnblockAntior"
        Me.ToolStripUnblockAntior.Size = New System.Drawing.Size(108, 100)
        Me.ToolStripUnblockAntior.Text = "Direzione antioraria"
        Me.ToolStripUnblockAntior.ToolTipText = "Sblocca direzione"
        '
        'ToolStripUnblockAntiorSingle
        '
        Me.ToolStripUnblockAntiorSingle.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripUnblockAntiorSingle.Image = CType(resources.GetObject("ToolStripUnblockAntiorSingle.Image"), System.Drawing.Image)
        Me.ToolStripUnblockAntiorSingle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripUnblockAntiorSingle.Name = "ToolStripUnblockAntiorSingle"
        Me.ToolStripUnblockAntiorSingle.ShortcutKeyDisplayString = "Ctrl+Freccia Sinistra"
        Me.ToolStripUnblockAntiorSingle.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.ToolStripUnblockAntiorSingle.Size = New System.Drawing.Size(559, 102)
        Me.ToolStripUnblockAntiorSingle.Text = "Sblocco [USCITA] singolo"
        '
        'ToolStripUnblockAntiorPerm
        '
        Me.ToolStripUnblockAntiorPerm.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripUnblockAntiorPerm.Image = CType(resources.GetObject("ToolStripUnblockAntiorPerm.Image"), System.Drawing.Image)
        Me.ToolStripUnblockAntiorPerm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripUnblockAntiorPerm.Name = "ToolStripUnblockAntiorPerm"
        Me.ToolStripUnblockAntiorPerm.ShortcutKeyDisplayString = "Ctrl+Shift+Freccia Sinistra"
        Me.ToolStripUnblockAntiorPerm.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.ToolStripUnblockAntiorPerm.Size = New System.Drawing.Size(559, 102)
        Me.ToolStripUnblockAntiorPerm.Text = "Sblocco [USCITA] permanente"
        '
        'ToolStripUnblockAll
        '
        Me.ToolStripUnblockAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripUnblockAll.Image = CType(resources.GetObject("ToolStripUnblockAll.Image"), System.Drawing.Image)
        Me.ToolStripUnblockAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripUnblockAll.Name = "ToolStripUnblockAll"
        Me.ToolStripUnblockAll.ShortcutKeyDisplayString = "Ctrl+Freccia Su"
        Me.ToolStripUnblockAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up), System.Windows.Forms.Keys)
        Me.ToolStripUnblockAll.Size = New System.Drawing.Size(108, 100)
        Me.ToolStripUnblockAll.Text = "Sblocca direzioni"
        Me.ToolStripUnblockAll.ToolTipText = "Sblocca direzioni"
        '
        'ToolStripMenuImpostazioni
        '
        Me.ToolStripMenuImpostazioni.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuImpostazioni.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgrammazione, Me.ToolStripAbout})
        Me.ToolStripMenuImpostazioni.Image = CType(resources.GetObject("ToolStripMenuImpostazioni.Image"), System.Drawing.Image)
        Me.ToolStripMenuImpostazioni.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuImpostazioni.Name = "ToolStripMenuImpostazioni"
        Me.ToolStripMenuImpostazioni.Size = New System.Drawing.Size(108, 100)
        Me.ToolStripMenuImpostazioni.Text = "Impostazioni"
        Me.ToolStripMenuImpostazioni.ToolTipText = "Configurazione"
        '
        'ToolStripProgrammazione
        '
        Me.ToolStripProgrammazione.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripProgrammazione.Image = CType(resources.GetObject("ToolStripProgrammazione.Image"), System.Drawing.Image)
        Me.ToolStripProgrammazione.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripProgrammazione.Name = "ToolStripProgrammazione"
        Me.ToolStripProgrammazione.Size = New System.Drawing.Size(276, 102)
        Me.ToolStripProgrammazione.Text = "Programmazione"
        '
        'ToolStripAbout
        '
        Me.ToolStripAbout.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripAbout.Image = CType(resources.GetObject("ToolStripAbout.Image"), System.Drawing.Image)
        Me.ToolStripAbout.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripAbout.Name = "ToolStripAbout"
        Me.ToolStripAbout.Size = New System.Drawing.Size(276, 102)
        Me.ToolStripAbout.Text = "Info applicazione"
        '
        'menuMain
        '
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripUnblockOrario, Me.ToolStripUnblockAntior, Me.ToolStripUnblockAll, Me.ToolStripBlockAll, Me.ToolStripAvvisoSonoro, Me.ToolStripOutOfService, Me.ToolStripMenuImpostazioni})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(764, 104)
        Me.menuMain.TabIndex = 0
        Me.menuMain.Text = "MenuStrip1"
        '
        'ToolStripBlockAll
        '
        Me.ToolStripBlockAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBlockAll.Image = CType(resources.GetObject("ToolStripBlockAll.Image"), System.Drawing.Image)
        Me.ToolStripBlockAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripBlockAll.Name = "ToolStripBlockAll"
        Me.ToolStripBlockAll.ShortcutKeyDisplayString = "Ctrl+Freccia Giù"
        Me.ToolStripBlockAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys)
        Me.ToolStripBlockAll.Size = New System.Drawing.Size(108, 100)
        Me.ToolStripBlockAll.Text = "Blocca direzioni"
        '
        'ToolStripAvvisoSonoro
        '
        Me.ToolStripAvvisoSonoro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripAvvisoSonoro.Image = CType(resources.GetObject("ToolStripAvvisoSonoro.Image"), System.Drawing.Image)
        Me.ToolStripAvvisoSonoro.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripAvvisoSonoro.Name = "ToolStripAvvisoSonoro"
        Me.ToolStripAvvisoSonoro.ShortcutKeyDisplayString = "Ctrl+A"
        Me.ToolStripAvvisoSonoro.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ToolStripAvvisoSonoro.Size = New System.Drawing.Size(108, 100)
        Me.ToolStripAvvisoSonoro.Text = "Avviso sonoro"
        Me.ToolStripAvvisoSonoro.ToolTipText = "Ctrl+A"
        '
        'ToolStripOutOfService
        '
        Me.ToolStripOutOfService.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripOutOfService.Image = CType(resources.GetObject("ToolStripOutOfService.Image"), System.Drawing.Image)
        Me.ToolStripOutOfService.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripOutOfService.Name = "ToolStripOutOfService"
        Me.ToolStripOutOfService.ShortcutKeyDisplayString = "Ctrl+Alt+Spazio"
        Me.ToolStripOutOfService.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys)
        Me.ToolStripOutOfService.Size = New System.Drawing.Size(108, 100)
        Me.ToolStripOutOfService.Text = "Attiva/disattiva tornello"
        '
        'stripStatusPrinter
        '
        Me.stripStatusPrinter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tsDropBtnPort, Me.ToolStripStatusLabel3, Me.tsLblStatusTurnstile})
        Me.stripStatusPrinter.Location = New System.Drawing.Point(0, 539)
        Me.stripStatusPrinter.Name = "stripStatusPrinter"
        Me.stripStatusPrinter.Size = New System.Drawing.Size(764, 22)
        Me.stripStatusPrinter.SizingGrip = False
        Me.stripStatusPrinter.TabIndex = 55
        Me.stripStatusPrinter.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(38, 17)
        Me.ToolStripStatusLabel1.Text = "Porta:"
        '
        'tsDropBtnPort
        '
        Me.tsDropBtnPort.Image = My.Resources.Resources.usb_disconnected_24
        Me.tsDropBtnPort.Name = "tsDropBtnPort"
        Me.tsDropBtnPort.Size = New System.Drawing.Size(56, 20)
        Me.tsDropBtnPort.Text = "----"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel3.Text = "|"
        '
        'tsLblStatusTurnstile
        '
        Me.tsLblStatusTurnstile.Name = "tsLblStatusTurnstile"
        Me.tsLblStatusTurnstile.Size = New System.Drawing.Size(85, 17)
        Me.tsLblStatusTurnstile.Text = "Status turnstile"
        Me.tsLblStatusTurnstile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'timerCheckPortsConnected
        '
        Me.timerCheckPortsConnected.Interval = 3000
        '
        'timerCheckBuffer
        '
        '
        'timerCheckSolmemexPcktToTx
        '
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 16)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "Tornello a riposo"
        '
        'panelAtRestValue
        '
        Me.panelAtRestValue.BackColor = System.Drawing.Color.Gray
        Me.panelAtRestValue.Location = New System.Drawing.Point(9, 47)
        Me.panelAtRestValue.Name = "panelAtRestValue"
        Me.panelAtRestValue.Size = New System.Drawing.Size(124, 29)
        Me.panelAtRestValue.TabIndex = 68
        '
        'panelSensoreAntiscavalco
        '
        Me.panelSensoreAntiscavalco.BackColor = System.Drawing.Color.Gray
        Me.panelSensoreAntiscavalco.Location = New System.Drawing.Point(194, 47)
        Me.panelSensoreAntiscavalco.Name = "panelSensoreAntiscavalco"
        Me.panelSensoreAntiscavalco.Size = New System.Drawing.Size(124, 29)
        Me.panelSensoreAntiscavalco.TabIndex = 69
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(178, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(158, 16)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Sensore antiscavalco"
        '
        'panelCapMaxRaggiunta
        '
        Me.panelCapMaxRaggiunta.BackColor = System.Drawing.Color.Gray
        Me.panelCapMaxRaggiunta.Location = New System.Drawing.Point(383, 47)
        Me.panelCapMaxRaggiunta.Name = "panelCapMaxRaggiunta"
        Me.panelCapMaxRaggiunta.Size = New System.Drawing.Size(124, 29)
        Me.panelCapMaxRaggiunta.TabIndex = 70
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(346, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(205, 16)
        Me.Label3.TabIndex = 71
        Me.Label3.Text = "Capacità massima raggiunta"
        '
        'groupInfoGraficheStatoTornello
        '
        Me.groupInfoGraficheStatoTornello.Controls.Add(Me.Label4)
        Me.groupInfoGraficheStatoTornello.Controls.Add(Me.panelOutOfService)
        Me.groupInfoGraficheStatoTornello.Controls.Add(Me.Label1)
        Me.groupInfoGraficheStatoTornello.Controls.Add(Me.Label3)
        Me.groupInfoGraficheStatoTornello.Controls.Add(Me.panelAtRestValue)
        Me.groupInfoGraficheStatoTornello.Controls.Add(Me.panelCapMaxRaggiunta)
        Me.groupInfoGraficheStatoTornello.Controls.Add(Me.panelSensoreAntiscavalco)
        Me.groupInfoGraficheStatoTornello.Controls.Add(Me.Label2)
        Me.groupInfoGraficheStatoTornello.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupInfoGraficheStatoTornello.Location = New System.Drawing.Point(12, 117)
        Me.groupInfoGraficheStatoTornello.Name = "groupInfoGraficheStatoTornello"
        Me.groupInfoGraficheStatoTornello.Size = New System.Drawing.Size(740, 94)
        Me.groupInfoGraficheStatoTornello.TabIndex = 72
        Me.groupInfoGraficheStatoTornello.TabStop = False
        Me.groupInfoGraficheStatoTornello.Text = "Informazioni sullo stato del tornello"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(618, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 16)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Fuori servizio"
        '
        'panelOutOfService
        '
        Me.panelOutOfService.BackColor = System.Drawing.Color.Gray
        Me.panelOutOfService.Location = New System.Drawing.Point(607, 47)
        Me.panelOutOfService.Name = "panelOutOfService"
        Me.panelOutOfService.Size = New System.Drawing.Size(124, 29)
        Me.panelOutOfService.TabIndex = 72
        '
        'groupInfoDebug
        '
        Me.groupInfoDebug.Controls.Add(Me.cboCommand)
        Me.groupInfoDebug.Controls.Add(Me.cboStatus)
        Me.groupInfoDebug.Controls.Add(Me.btnClearLogSeriale)
        Me.groupInfoDebug.Controls.Add(Me.listBoxLogSeriale)
        Me.groupInfoDebug.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupInfoDebug.Location = New System.Drawing.Point(12, 274)
        Me.groupInfoDebug.Name = "groupInfoDebug"
        Me.groupInfoDebug.Size = New System.Drawing.Size(740, 262)
        Me.groupInfoDebug.TabIndex = 73
        Me.groupInfoDebug.TabStop = False
        Me.groupInfoDebug.Text = "Informazioni debug"
        '
        'cboCommand
        '
        Me.cboCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCommand.FormattingEnabled = True
        Me.cboCommand.Location = New System.Drawing.Point(182, 25)
        Me.cboCommand.Name = "cboCommand"
        Me.cboCommand.Size = New System.Drawing.Size(191, 21)
        Me.cboCommand.TabIndex = 66
        '
        'cboStatus
        '
        Me.cboStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Location = New System.Drawing.Point(379, 26)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(191, 21)
        Me.cboStatus.TabIndex = 65
        '
        'btnClearLogSeriale
        '
        Me.btnClearLogSeriale.AutoSize = True
        Me.btnClearLogSeriale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearLogSeriale.Location = New System.Drawing.Point(9, 24)
        Me.btnClearLogSeriale.Name = "btnClearLogSeriale"
        Me.btnClearLogSeriale.Size = New System.Drawing.Size(158, 23)
        Me.btnClearLogSeriale.TabIndex = 64
        Me.btnClearLogSeriale.Text = "Clear log seriale"
        Me.btnClearLogSeriale.UseVisualStyleBackColor = True
        '
        'listBoxLogSeriale
        '
        Me.listBoxLogSeriale.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listBoxLogSeriale.FormattingEnabled = True
        Me.listBoxLogSeriale.ItemHeight = 14
        Me.listBoxLogSeriale.Location = New System.Drawing.Point(9, 54)
        Me.listBoxLogSeriale.Name = "listBoxLogSeriale"
        Me.listBoxLogSeriale.Size = New System.Drawing.Size(725, 200)
        Me.listBoxLogSeriale.TabIndex = 63
        '
        'lblInfoSbloccoDirezione
        '
        Me.lblInfoSbloccoDirezione.AutoSize = True
        Me.lblInfoSbloccoDirezione.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoSbloccoDirezione.Location = New System.Drawing.Point(18, 224)
        Me.lblInfoSbloccoDirezione.Name = "lblInfoSbloccoDirezione"
        Me.lblInfoSbloccoDirezione.Size = New System.Drawing.Size(177, 18)
        Me.lblInfoSbloccoDirezione.TabIndex = 74
        Me.lblInfoSbloccoDirezione.Text = "Nessuna informazione"
        Me.lblInfoSbloccoDirezione.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'timerInterfaceCmdToExecute
        '
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(764, 561)
        Me.Controls.Add(Me.lblInfoSbloccoDirezione)
        Me.Controls.Add(Me.groupInfoDebug)
        Me.Controls.Add(Me.groupInfoGraficheStatoTornello)
        Me.Controls.Add(Me.stripStatusPrinter)
        Me.Controls.Add(Me.menuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuMain
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(780, 600)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(780, 600)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tornello"
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.stripStatusPrinter.ResumeLayout(False)
        Me.stripStatusPrinter.PerformLayout()
        Me.groupInfoGraficheStatoTornello.ResumeLayout(False)
        Me.groupInfoGraficheStatoTornello.PerformLayout()
        Me.groupInfoDebug.ResumeLayout(False)
        Me.groupInfoDebug.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripUnblockOrario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripUnblockAntior As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripUnblockAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuImpostazioni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripUnblockOrarioSingle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripUnblockOrarioPerm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripUnblockAntiorSingle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripUnblockAntiorPerm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripBlockAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripAvvisoSonoro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stripStatusPrinter As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsDropBtnPort As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsLblStatusTurnstile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents timerCheckPortsConnected As System.Windows.Forms.Timer
    Friend WithEvents timerCheckBuffer As System.Windows.Forms.Timer
    Friend WithEvents timerCheckSolmemexPcktToTx As System.Windows.Forms.Timer
    Friend WithEvents ToolStripProgrammazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripOutOfService As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents panelAtRestValue As System.Windows.Forms.Panel
    Friend WithEvents panelSensoreAntiscavalco As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents panelCapMaxRaggiunta As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents groupInfoGraficheStatoTornello As System.Windows.Forms.GroupBox
    Friend WithEvents groupInfoDebug As System.Windows.Forms.GroupBox
    Friend WithEvents cboCommand As System.Windows.Forms.ComboBox
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents btnClearLogSeriale As System.Windows.Forms.Button
    Friend WithEvents listBoxLogSeriale As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents panelOutOfService As System.Windows.Forms.Panel
    Friend WithEvents lblInfoSbloccoDirezione As System.Windows.Forms.Label
    Friend WithEvents timerInterfaceCmdToExecute As System.Windows.Forms.Timer

End Class
