Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports Tornello.SolmemexPacket

''' <summary>
''' Every test class marked Collection("Program") shares one ProgramFixture, so all of them drive
''' the same running program. xUnit runs the tests of one collection one after another, never in
''' parallel, which keeps two tests from clicking in Main at once.
''' </summary>
<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

''' <summary>What the operator does with Main, run on the program as it starts, then the branches it rests on.</summary>
<Collection("Program")>
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' Compared exactly with the status label, so this must match Main's text character for
    ''' character; three tests wait on it.
    ''' </summary>
    Private Const MSG_NO_TURNSTILE As String = "Nessun tornello rilevato. Cambiare la porta e riprovare."

    'The ten parameter commands, in the order that Main sends them.
    Private Shared ReadOnly Setters As Commands() = {Commands.CMD_SET_T_ATTESA, Commands.CMD_ABILITA_CAP_MAX, Commands.CMD_SET_CAP_MAX, Commands.CMD_SENSO_INC_DEC_CAP_MAX,
                                                     Commands.CMD_ABILITA_ANTISCAV, Commands.CMD_SET_IN_GETT, Commands.CMD_ABILITA_SILENZIOSO, Commands.CMD_ABILITA_RIPR_STATO,
                                                     Commands.CMD_SET_BASETEMP, Commands.CMD_SET_T_CICALINA}

    ''' <summary>
    ''' This is the same fixture for every test in the collection, so Main keeps its state from one
    ''' test to the next. Each test therefore waits for the condition it needs rather than assuming
    ''' a fresh start.
    ''' </summary>
    Private ReadOnly program As ProgramFixture

    Public Sub New(program As ProgramFixture)
        Me.program = program
    End Sub

    ''' <summary>A dialog left open by a failed test would hold the program in its loop: it is closed.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the class after each test, so this runs even when the test failed. Every
        ' open form except Main gets DialogResult Cancel on the program's thread, which closes a
        ' modal dialog. ToList copies Application.OpenForms first, because closing forms changes
        ' that collection while the loop runs.
        program.OnUi(Function(m)
                         For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot m).ToList()
                             dialog.DialogResult = DialogResult.Cancel
                         Next
                         Return True
                     End Function)
    End Sub

    ''' <summary>
    ''' Registers one turnstile on COM3 and returns only once Main has connected to it, so the
    ''' caller starts with a connected turnstile it can Tell and inspect.
    ''' </summary>
    Private Function ConnectedTurnstile() As StandIn
        Dim turnstile As StandIn = program.UseTurnstiles("COM3")(0)
        program.WaitConnectedTo(turnstile)
        Return turnstile
    End Function

    ''' <summary>
    ''' The item is looked up inside WhenIdle, from the Main it is handed, so the lambda reads
    ''' Main's controls there and not on the test thread.
    ''' </summary>
    Private Sub Click(item As Func(Of Main, ToolStripItem))
        program.WhenIdle(Sub(m) item(m).PerformClick())
    End Sub

    ''' <summary>Opens a dialog through its menu item, as the operator does, and acts on it on the program's thread.</summary>
    Private Function InDialog(Of TDialog As Form, TResult)(menuItem As Func(Of Main, ToolStripItem), action As Func(Of TDialog, TResult)) As TResult
        Click(menuItem)
        ' The click only starts the dialog, so the test polls until a form of that type is open.
        ' It then runs the action on the first such form on the program's thread and returns the
        ' action's result.
        program.WaitUntil(Function(m) Application.OpenForms.OfType(Of TDialog)().Any())
        Return program.OnUi(Function(m) action(Application.OpenForms.OfType(Of TDialog)().First()))
    End Function

    Private Sub WaitDialogClosed()
        ' A dialog counts as closed only when Main is the sole open form and the port-check timer
        ' runs again. The next step then starts with the periodic check active.
        program.WaitUntil(Function(m) Application.OpenForms.Count = 1 AndAlso m.timerCheckPortsConnected.Enabled)
    End Sub

    Private Function DataOf(packet As SolmemexPacket, count As Integer) As Byte()
        ' Data is the packet's whole data field. Unused bytes are zero, as the round-trip test in
        ' MyTurnstileTests shows. Take(count) keeps only the bytes a command uses, so comparisons
        ' ignore the padding.
        Return packet.Data.Take(count).ToArray()
    End Function

    '---- Start ----
    <Fact>
    Public Sub Start_opens_Main_with_its_title_and_the_settings_of_the_data_file()
        ' The version in the title, 01.00.00, is also the software version that About must show.
        Assert.Equal("Tornello - 01.00.00", program.OnUi(Function(m) m.Text))
        Assert.Equal(3, program.StartSettings.AvvisoSonoroNumRipetizioni)
        ' No error box arose while the fixture started; compare the next test, where unreadable
        ' settings raise two.
        Assert.DoesNotContain("Errore", program.StartupMessageBoxes)
    End Sub

    <Fact>
    Public Sub Settings_that_cannot_be_read_give_the_defaults_and_an_error_box()
        ' MessageBoxCount marks where this test's boxes begin, so MessageBoxesSince returns only
        ' the boxes raised after it.
        Dim mark As Integer = program.MessageBoxCount
        ' The folder gets a fresh GUID in its name, so nothing left by an earlier run can be found
        ' in it.
        Dim emptyFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "tornello-empty-" & Guid.NewGuid().ToString("N"))).FullName
        Dim settings As Impostazioni = program.OnUi(Function(m)
                                                        ' A second Main is built on the program's thread
                                                        ' while the current directory points at the empty
                                                        ' folder, so it finds nothing to read. Finally
                                                        ' restores the directory even if the constructor
                                                        ' throws, so later tests run from the original
                                                        ' folder.
                                                        Dim folder As String = Environment.CurrentDirectory
                                                        Environment.CurrentDirectory = emptyFolder
                                                        Try
                                                            Using other As New Main()
                                                                Return other.appSettings
                                                            End Using
                                                        Finally
                                                            Environment.CurrentDirectory = folder
                                                        End Try
                                                    End Function)
        ' With nothing to read, the wait-count setting falls back to the Impostazioni constant.
        Assert.Equal(Impostazioni.AVVISO_SONORO_NUM_RIPETIZIONI, settings.AvvisoSonoroNumRipetizioni)
        ' Exactly two error boxes come from that one construction, and nothing else appears in
        ' between.
        Assert.Equal({"Errore", "Errore"}, program.MessageBoxesSince(mark))
    End Sub

    '---- Finding the turnstile ----
    <Fact>
    Public Sub A_free_turnstile_is_found_and_its_going_away_noticed_at_the_next_check()
        Dim turnstile As StandIn = ConnectedTurnstile()
        ' Connected means three things at once: the port button shows COM3, the main menu is
        ' enabled and the at-rest panel is green.
        program.WaitUntil(Function(m) m.tsDropBtnPort.Text = "COM3" AndAlso m.menuMain.Enabled AndAlso m.panelAtRestValue.BackColor = Color.Green)

        ' After Stop the turnstile no longer answers. At the next periodic check Main shows the
        ' no-turnstile text, disables the menu and closes its serial port.
        turnstile.Stop()
        program.WaitUntil(Function(m) m.tsLblStatusTurnstile.Text = MSG_NO_TURNSTILE AndAlso Not m.menuMain.Enabled AndAlso Not m.mySP.IsOpen())
    End Sub

    <Fact>
    Public Sub A_turnstile_in_programming_is_shown_with_the_menus_disabled_until_it_leaves_programming()
        ' The turnstile is told to enter programming before any wait for a connection; the same
        ' "prog" message at the second Tell takes it out again.
        Dim turnstile As StandIn = program.UseTurnstiles("COM3")(0)
        turnstile.Tell("prog")
        ' Main must have polled with CMD_GET_PRESENCE_UART, shown the connected text and kept the
        ' port open, yet left turnstileFree false and the menu disabled. The call passes 60 as its
        ' wait limit.
        program.WaitUntil(Function(m) turnstile.Received(Commands.CMD_GET_PRESENCE_UART).Count > 0 AndAlso m.timerCheckPortsConnected.Enabled AndAlso
                                      m.tsLblStatusTurnstile.Text = ProgramFixture.MSG_CONNECTED AndAlso m.mySP.IsOpen() AndAlso
                                      Not m.turnstileFree AndAlso Not m.menuMain.Enabled, 60)

        turnstile.Tell("prog")
        ' Once the turnstile leaves programming, the same connection becomes free and the menu is
        ' enabled, with no reconnection needed.
        program.WaitUntil(Function(m) m.turnstileFree AndAlso m.menuMain.Enabled)
    End Sub

    <Fact>
    Public Sub Ports_without_a_turnstile_are_listed_and_no_port_at_all_is_told()
        ' COM9 is mapped to a TCP port taken from FreeTcpPort, so the port exists but no turnstile
        ' answers on it.
        program.SetPorts("COM9=" & StandIn.FreeTcpPort())
        ' The port that gave no answer is still the only item listed, and the drop-down stays
        ' enabled for another choice.
        program.WaitUntil(Function(m) m.tsLblStatusTurnstile.Text = MSG_NO_TURNSTILE AndAlso m.tsDropBtnPort.Enabled AndAlso
                                      m.tsDropBtnPort.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text).SequenceEqual({"COM9"}))

        program.SetPorts(String.Empty)
        ' With no ports at all the status changes to a different text, and both the drop-down and
        ' the menu are disabled.
        program.WaitUntil(Function(m) m.tsLblStatusTurnstile.Text = "Nessun collegamento rilevato." AndAlso Not m.tsDropBtnPort.Enabled AndAlso Not m.menuMain.Enabled)
    End Sub

    '---- Choosing a port ----
    <Fact>
    Public Sub Several_turnstiles_are_listed_and_the_port_chosen_by_hand_is_connected()
        Dim turnstiles As StandIn() = program.UseTurnstiles("COM3", "COM4")
        ' With two answering ports Main picks neither: it asks for a choice and lists both in port
        ' order. The call passes 60 as the wait limit.
        program.WaitUntil(Function(m) m.tsLblStatusTurnstile.Text = "Rilevati più tornello. Selezionare il tornello desiderato." AndAlso
                                      m.tsDropBtnPort.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text).SequenceEqual({"COM3", "COM4"}), 60)

        ' Clicking the COM4 item is the manual choice; only then does Main connect, and to
        ' turnstiles(1).
        Click(Function(m) m.tsDropBtnPort.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "COM4"))
        program.WaitConnectedTo(turnstiles(1))
        program.WaitUntil(Function(m) m.tsDropBtnPort.Text = "COM4" AndAlso m.menuMain.Enabled)
    End Sub

    '---- Parameters compared at start ----
    <Fact>
    Public Sub At_start_the_differing_parameters_are_offered_and_all_ten_programmed()
        ' These checks rest on the program's start: a warning box offering the differing
        ' parameters, then an information box.
        Assert.Equal({"Attenzione", "Informazione"}, program.StartupMessageBoxes)
        For Each setter As Commands In Setters
            ' Each of the ten setters reached the turnstile exactly once: once accepted, all ten
            ' are sent, not only the ones that differed.
            Assert.Single(program.StartupTurnstile.Received(setter))
        Next
        ' The first data byte of the wait-time and buzzer setters carries the value from the start
        ' settings.
        Assert.Equal(program.StartSettings.TempoAttesaSecondi, program.StartupTurnstile.Received(Commands.CMD_SET_T_ATTESA)(0).Data(0))
        Assert.Equal(program.StartSettings.CicalinaDecSec, program.StartupTurnstile.Received(Commands.CMD_SET_T_CICALINA)(0).Data(0))
    End Sub

    '---- Unblocking one direction ----
    <Fact>
    Public Sub A_direction_unblocked_once_lasts_one_passage_and_one_unblocked_permanently_stays()
        Dim turnstile As StandIn = ConnectedTurnstile()

        ' A single clockwise unblock sets the direction as unblocked and disables its menu item,
        ' so it cannot be repeated before the passage.
        Click(Function(m) m.ToolStripUnblockOrarioSingle)
        program.WaitUntil(Function(m) m.turnstileState.direzioneOrariaSbloccata AndAlso Not m.ToolStripUnblockOrarioSingle.Enabled)
        turnstile.Tell("pass o")
        ' One clockwise passage ends the single unblock and re-enables the item.
        program.WaitUntil(Function(m) Not m.turnstileState.direzioneOrariaSbloccata AndAlso m.ToolStripUnblockOrarioSingle.Enabled)

        Click(Function(m) m.ToolStripUnblockAntiorPerm)
        program.WaitUntil(Function(m) m.turnstileState.direzioneAntiorariaSbloccata AndAlso Not m.ToolStripUnblockAntiorPerm.Enabled)
        turnstile.Tell("pass a")
        ' LineCount marks the traffic so far, so Received(..., mark) sees only GET_STATE polls
        ' sent after the passage. Waiting for one proves Main has read the state after the passage
        ' before the permanent unblock is checked.
        Dim mark As Integer = turnstile.LineCount
        program.WaitUntil(Function(m) turnstile.Received(Commands.CMD_GET_STATE, mark).Count > 0 AndAlso m.timerCheckPortsConnected.Enabled)
        Assert.True(program.OnUi(Function(m) m.turnstileState.direzioneAntiorariaSbloccata))

        ' The first two data bytes of the two unblock commands are direction then type. {0,0} is
        ' the clockwise single unblock and {1,1} the anticlockwise permanent one, matching
        ' Cmd_UnblockDirection(Antiorario, Permanent) in MyTurnstileTests.
        Assert.Equal({New Byte() {0, 0}, New Byte() {1, 1}}, turnstile.Received(Commands.CMD_UNBLOCK_DIRECTION).Select(Function(p) DataOf(p, 2)).ToArray())
    End Sub

    <Fact>
    Public Sub An_unblock_while_a_person_is_half_way_tells_the_entrance_sequence_alert_until_the_passage_ends()
        Dim turnstile As StandIn = ConnectedTurnstile()

        ' The half state and the click run in one WhenIdle call with 300 ms between them, so the
        ' turnstile has taken the half state before the unblock is asked for.
        program.WhenIdle(Sub(m)
                             turnstile.Tell("half")
                             Threading.Thread.Sleep(300)
                             m.ToolStripUnblockOrarioSingle.PerformClick()
                         End Sub)
        program.WaitUntil(Function(m) m.lblInfoSbloccoDirezione.Text = "L'utente è ancora a metà della sequenza di ingresso/uscita.")

        turnstile.Tell("rest")
        ' When the turnstile is back at rest the message clears and the unblock that was asked for
        ' earlier takes effect.
        program.WaitUntil(Function(m) m.lblInfoSbloccoDirezione.Text = "Nessuna informazione." AndAlso m.turnstileState.direzioneOrariaSbloccata)
    End Sub

    '---- Unblocking and blocking both ----
    <Fact>
    Public Sub Both_directions_are_unblocked_and_blocked_together()
        Dim turnstile As StandIn = ConnectedTurnstile()

        Click(Function(m) m.ToolStripUnblockAll)
        ' Unblock all sets both directions and swaps which of the two items is enabled; block all
        ' swaps them back.
        program.WaitUntil(Function(m) m.turnstileState.direzioneOrariaSbloccata AndAlso m.turnstileState.direzioneAntiorariaSbloccata AndAlso
                                      m.ToolStripBlockAll.Enabled AndAlso Not m.ToolStripUnblockAll.Enabled)

        Click(Function(m) m.ToolStripBlockAll)
        program.WaitUntil(Function(m) Not m.turnstileState.direzioneOrariaSbloccata AndAlso Not m.turnstileState.direzioneAntiorariaSbloccata AndAlso
                                      m.ToolStripUnblockAll.Enabled AndAlso Not m.ToolStripBlockAll.Enabled)
    End Sub

    '---- Sound alert ----
    <Fact>
    Public Sub The_sound_alert_sends_the_times_and_repetitions_of_the_settings()
        Dim turnstile As StandIn = ConnectedTurnstile()

        Click(Function(m) m.ToolStripAvvisoSonoro)
        ' The wait ends on the turnstile's STS_OPERATION_SUCCEED reply in its TX traffic, with the
        ' check timer running again.
        program.WaitUntil(Function(m) turnstile.Packets("TX", Commands.CMD_AVVISO_SONORO).Any(Function(p) p.Status = Statuses.STS_OPERATION_SUCCEED) AndAlso
                                      m.timerCheckPortsConnected.Enabled)

        Dim settings As Impostazioni = program.OnUi(Function(m) m.appSettings)
        ' Main sends these three bytes in this order: on, off and repetitions.
        Dim saved As Byte() = {settings.AvvisoSonoroDecSecOn, settings.AvvisoSonoroDecSecOff, settings.AvvisoSonoroNumRipetizioni}
        Assert.Equal(saved, DataOf(turnstile.Received(Commands.CMD_AVVISO_SONORO).Single(), 3))

        'An alert of over 25.5 s (on plus off, times the repetitions, past 255 tenths) is waited for to its end.
        Dim mark As Integer = turnstile.LineCount
        ' For example, (10 + 16) × 10 = 260 tenths, past the 255 that one byte holds, so this wait
        ' is given 40 as its limit. Finally restores the saved values so later tests see the
        ' settings as they were.
        settings.AvvisoSonoroDecSecOn = 10 : settings.AvvisoSonoroDecSecOff = 16 : settings.AvvisoSonoroNumRipetizioni = 10
        Try
            Click(Function(m) m.ToolStripAvvisoSonoro)
            program.WaitUntil(Function(m) turnstile.Packets("TX", Commands.CMD_AVVISO_SONORO, mark).Any(Function(p) p.Status = Statuses.STS_OPERATION_SUCCEED) AndAlso
                                          m.timerCheckPortsConnected.Enabled, 40)
        Finally
            settings.AvvisoSonoroDecSecOn = saved(0) : settings.AvvisoSonoroDecSecOff = saved(1) : settings.AvvisoSonoroNumRipetizioni = saved(2)
        End Try
    End Sub

    '---- Out of service ----
    <Fact>
    Public Sub Out_of_service_is_switched_on_and_off()
        ConnectedTurnstile()

        ' Out of service turns its panel red and disables all three unblock and block items. A
        ' second click on the same item switches it off.
        Click(Function(m) m.ToolStripOutOfService)
        program.WaitUntil(Function(m) m.turnstileState.outOfService AndAlso m.panelOutOfService.BackColor = Color.Red AndAlso
                                      Not m.ToolStripUnblockOrarioSingle.Enabled AndAlso Not m.ToolStripUnblockAll.Enabled AndAlso Not m.ToolStripBlockAll.Enabled)

        Click(Function(m) m.ToolStripOutOfService)
        program.WaitUntil(Function(m) Not m.turnstileState.outOfService AndAlso m.panelOutOfService.BackColor = Color.Green AndAlso m.ToolStripUnblockAll.Enabled)
    End Sub

    '---- State panels and menu items ----
    <Fact>
    Public Sub The_state_panels_and_the_menu_items_follow_the_turnstile()
        Dim turnstile As StandIn = ConnectedTurnstile()

        turnstile.Tell("half")
        ' Half way, the at-rest panel turns red and both unblock items are disabled.
        program.WaitUntil(Function(m) m.panelAtRestValue.BackColor = Color.Red AndAlso Not m.ToolStripUnblockAll.Enabled AndAlso Not m.ToolStripUnblockOrarioSingle.Enabled)
        turnstile.Tell("rest")
        turnstile.Tell("climb")
        ' Back at rest the panel is green and unblock all is enabled again; the anti-climb sensor
        ' panel shows red.
        program.WaitUntil(Function(m) m.panelAtRestValue.BackColor = Color.Green AndAlso m.panelSensoreAntiscavalco.BackColor = Color.Red AndAlso m.ToolStripUnblockAll.Enabled)

        ' After programming an enabled maximum capacity of 1, the capacity-reached panel turns
        ' red.
        program.WhenIdle(Sub(m) m.SetProgParam(New MyTurnstile.TurnstileProgParam() With {.secTempoAttesa = 5, .AbilitaCapacitaMassima = True, .CapacitaMassima = 1, .BaseDeiTempi = 10}, 1))
        program.WaitUntil(Function(m) m.panelCapMaxRaggiunta.BackColor = Color.Red)
    End Sub

    '---- Programmazione ----
    <Fact>
    Public Sub Programmazione_saves_the_settings_programs_only_the_changed_parameters_and_cancel_changes_nothing()
        Dim turnstile As StandIn = ConnectedTurnstile()
        ' These marks let the checks count only the packets and boxes that Programmazione caused.
        Dim mark As Integer = turnstile.LineCount
        Dim boxes As Integer = program.MessageBoxCount

        'The new stand-in has its factory values: only the changed parameters differ from the database's.
        InDialog(Function(m) m.ToolStripProgrammazione, Function(dialog As Settings)
                                                             ' Three changes are made: wait 7, buzzer 2 and entry
                                                             ' direction anticlockwise.
                                                             dialog.numTempoAttesa.Value = 7
                                                             dialog.numCicalina.Value = 2
                                                             dialog.cboDirezioneIngresso.SelectedIndex = MyTurnstile.Direction.Antiorario
                                                             dialog.btnOk.PerformClick()
                                                             Return True
                                                         End Function)
        WaitDialogClosed()

        Dim sent As List(Of SolmemexPacket) = Setters.SelectMany(Function(c) turnstile.Received(c, mark)).ToList()
        ' Only the wait and buzzer setters are sent, in Setters order, with 7 and 2 as their first
        ' data byte. The direction change sends none of the ten and shows instead in the menu
        ' texts: with entry anticlockwise, the clockwise items read USCITA and the anticlockwise
        ' ones INGRESSO.
        Assert.Equal({CByte(Commands.CMD_SET_T_ATTESA), CByte(Commands.CMD_SET_T_CICALINA)}, sent.Select(Function(p) p.Command).ToArray())
        Assert.Equal({CByte(7), CByte(2)}, sent.Select(Function(p) p.Data(0)).ToArray())
        Assert.Equal({"Informazione"}, program.MessageBoxesSince(boxes))
        Assert.Equal("Sblocco [USCITA] singolo", program.OnUi(Function(m) m.ToolStripUnblockOrarioSingle.Text))
        Assert.Equal("Sblocco [INGRESSO] permanente", program.OnUi(Function(m) m.ToolStripUnblockAntiorPerm.Text))
        ' A new MyDatabase reads the settings back from storage, so these checks see what was
        ' saved, not Main's copy in memory.
        Dim saved As Impostazioni = program.OnUi(Function(m) New MyDatabase().getSettings())
        Assert.Equal(7, saved.TempoAttesaSecondi)
        Assert.Equal(2, saved.CicalinaDecSec)
        Assert.Equal(MyTurnstile.Direction.Antiorario, saved.DirezioneIngressoUscita)

        mark = turnstile.LineCount
        ' Annulla after changing the wait to 9 leaves 7 both in Main and in storage, and reads no
        ' parameters from the turnstile.
        InDialog(Function(m) m.ToolStripProgrammazione, Function(dialog As Settings)
                                                             dialog.numTempoAttesa.Value = 9
                                                             dialog.btnAnnulla.PerformClick()
                                                             Return True
                                                         End Function)
        WaitDialogClosed()
        Assert.Equal(7, program.OnUi(Function(m) m.appSettings.TempoAttesaSecondi))
        Assert.Equal(7, program.OnUi(Function(m) New MyDatabase().getSettings().TempoAttesaSecondi))
        Assert.Empty(turnstile.Received(Commands.CMD_GET_PARAM, mark))
    End Sub

    '---- Info applicazione ----
    <Fact>
    Public Sub Info_applicazione_shows_firmware_program_and_shortcuts_and_Esc_closes_it()
        Dim turnstile As StandIn = ConnectedTurnstile()

        Dim shown As String() = InDialog(Function(m) m.ToolStripAbout,
                                         Function(about As About) {about.lblVersionFwValue.Text, about.lblSnFwValue.Text, about.lblVersionSwValue.Text, about.lblCompanyNameValue.Text,
                                                                   about.lblCopyrightValue.Text, about.lblSbloccoSingoloOrario.Text, about.lblFuoriServizio.Text})
        ' The firmware version and serial come from the connected turnstile; the software version
        ' matches the title.
        Assert.Equal({"01.10.05", "300", "01.00.00", "Sviluppatori di Tornello", "Copyright © 2026 Sviluppatori di Tornello", "Ctrl+Freccia Destra", "Ctrl+Alt+Spazio"}, shown)
        PressEscOnAbout()

        'A turnstile that does not answer leaves the firmware unknown.
        turnstile.Stop()
        ' Without an answer, both firmware labels show their not-detected texts.
        Assert.Equal({"Non rilevata", "Non rilevato"}, InDialog(Function(m) m.ToolStripAbout, Function(about As About) {about.lblVersionFwValue.Text, about.lblSnFwValue.Text}))
        PressEscOnAbout()
    End Sub

    Private Sub PressEscOnAbout()
        program.OnUi(Function(m)
                         Dim about As About = Application.OpenForms.OfType(Of About)().First()
                         ' OnKeyDown is protected on Control, so it is invoked by reflection with
                         ' Keys.Escape, as a key press reaching About would be handled. The test
                         ' then waits until About has closed.
                         GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(about, {New KeyEventArgs(Keys.Escape)})
                         Return True
                     End Function)
        WaitDialogClosed()
    End Sub

End Class
