''' <summary>
''' A settings dialog: on load it bounds each numeric field by MyDatabase's limits and fills the
''' controls from Main.appSettings and Main.turnstileState. On OK it builds an Impostazioni from the
''' controls and stores it through Main.myDb.setSettings. When the port allows, it then reprograms
''' the turnstile. Only after that does it make the new settings Main.appSettings. The dialog reads
''' and writes Main's shared fields directly, so Main's state must be set before the dialog is
''' shown.
''' </summary>
Public Class Settings

    ''' <summary>
    ''' Shows Main's settings, each number within MyDatabase's limits. Main is read through its default instance,
    ''' as About does.
    ''' </summary>
    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Ranges are set before the values below because assigning a NumericUpDown Value outside
        ' Minimum..Maximum throws ArgumentOutOfRangeException, so a stored value beyond the
        ' designer's default range would fail in the other order.
        _setRange(numTempoAttesa, MyDatabase.TEMPO_ATTESA_SEC_MIN_VALUE, MyDatabase.TEMPO_ATTESA_SEC_MAX_VALUE)
        _setRange(numBaseDeiTempi, MyDatabase.BASETEMP_MIN_VALUE, MyDatabase.BASETEMP_MAX_VALUE)
        _setRange(numCicalina, MyDatabase.CICALINA_DEC_SEC_MIN_VALUE, MyDatabase.CICALINA_DEC_SEC_MAX_VALUE)
        _setRange(numCapMax, MyDatabase.CAP_MAX_MIN_VALUE, MyDatabase.CAP_MAX_MAX_VALUE)
        _setRange(numAvvisoOn, MyDatabase.AVVISO_SONORO_DEC_SEC_ON_OFF_MIN_VALUE, MyDatabase.AVVISO_SONORO_DEC_SEC_ON_OFF_MAX_VALUE)
        _setRange(numAvvisoOff, MyDatabase.AVVISO_SONORO_DEC_SEC_ON_OFF_MIN_VALUE, MyDatabase.AVVISO_SONORO_DEC_SEC_ON_OFF_MAX_VALUE)
        _setRange(numAvvisoRipetizioni, MyDatabase.AVVISO_SONORO_NUM_RIPETIZIONI_MIN_VALUE, MyDatabase.AVVISO_SONORO_NUM_RIPETIZIONI_MAX_VALUE)

        With Main.appSettings
            numTempoAttesa.Value = .TempoAttesaSecondi
            numBaseDeiTempi.Value = .BaseDeiTempi
            numCicalina.Value = .CicalinaDecSec
            chkAbilitaCapMax.Checked = .AbilitaCapacitaMassima
            numCapMax.Value = .CapacitaMassima
            ' SelectedIndex follows the Direction value, with Orario (0) as the first item and
            ' Antiorario (1) as the second, so the combo items must stay in that order;
            ' btnOk_Click casts the index back the same way.
            cboDirezioneIncDec.SelectedIndex = .DirezioneIncDecCapMax
            chkAbilitaAntiscavalco.Checked = .AbilitaAntiscavalco
            cboDirezioneGettone.SelectedIndex = .DirezioneAbilitazioneGettone
            chkAbilitaSilenzioso.Checked = .AbilitaSilenzioso
            chkAbilitaRiprStato.Checked = .AbilitaRipristinoStato
            cboDirezioneIngresso.SelectedIndex = .DirezioneIngressoUscita
            numAvvisoOn.Value = .AvvisoSonoroDecSecOn
            numAvvisoOff.Value = .AvvisoSonoroDecSecOff
            numAvvisoRipetizioni.Value = .AvvisoSonoroNumRipetizioni
        End With
        ' The people count is not part of Impostazioni: it starts from the count in
        ' Main.turnstileState and is used only on OK, where it goes to SetChangedProgParam beside
        ' that same stored count.
        numPersonePresenti.Value = Main.turnstileState.numPersonePresenti

    End Sub

    ''' <summary>
    ''' NumericUpDown raises Maximum to a new Minimum that exceeds it, so setting Minimum first
    ''' still ends with both limits as given.
    ''' </summary>
    Private Sub _setRange(ByVal field As NumericUpDown, ByVal minValue As Decimal, ByVal maxValue As Decimal)
        field.Minimum = minValue
        field.Maximum = maxValue
    End Sub

    ''' <summary>
    ''' Saves the settings, programs into a free turnstile only the parameters that differ from its own, then
    ''' hands the settings to Main.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' The arguments follow the order of Impostazioni's constructor; each Value is already
        ' within the ranges set on load, so the casts hold as long as those limits fit a Byte or
        ' UShort.
        Dim newSettings As New Impostazioni(CByte(numTempoAttesa.Value), chkAbilitaCapMax.Checked, CUShort(numCapMax.Value), chkAbilitaAntiscavalco.Checked,
                                            CType(cboDirezioneGettone.SelectedIndex, MyTurnstile.Direction), CType(cboDirezioneIncDec.SelectedIndex, MyTurnstile.Direction),
                                            chkAbilitaSilenzioso.Checked, chkAbilitaRiprStato.Checked, CByte(numBaseDeiTempi.Value), CByte(numCicalina.Value),
                                            CType(cboDirezioneIngresso.SelectedIndex, MyTurnstile.Direction),
                                            CByte(numAvvisoOn.Value), CByte(numAvvisoOff.Value), CByte(numAvvisoRipetizioni.Value))

        'In caso di errore, setSettings lo ha già mostrato: la finestra resta aperta.
        If Not Main.myDb.setSettings(newSettings) Then
            Return
        End If

        ' The turnstile is programmed only with the port open and turnstileFree set; otherwise
        ' nothing is sent, but the settings are still saved and applied below.
        If Main.mySP.IsOpen() AndAlso Main.turnstileFree Then
            Me.Cursor = Cursors.WaitCursor

            ' GetProgParam fills oldProgParam from the turnstile's reply. AndAlso runs
            ' SetChangedProgParam only if that read succeeds, so a failed read sends no parameters
            ' and shows the error message.
            Dim oldProgParam As New MyTurnstile.TurnstileProgParam()
            Dim newProgParam As MyTurnstile.TurnstileProgParam = MyTurnstile.TurnstileProgParam.FromSettings(newSettings)

            If Main.GetProgParam(oldProgParam) AndAlso
               Main.SetChangedProgParam(newProgParam, CUShort(numPersonePresenti.Value), oldProgParam, Main.turnstileState.numPersonePresenti) Then
                MessageBox.Show("Programmazione eseguita correttamente.", "Informazione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Errore programmazione tornello.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Me.Cursor = Cursors.Default
        End If

        ' Main.appSettings is replaced even when programming failed, because the database already
        ' holds newSettings; UpdateInterfaceIngressoUscita then shows them.
        Main.appSettings = newSettings
        Main.UpdateInterfaceIngressoUscita()

        ' Setting DialogResult closes a dialog shown modally; the early Return above skips this
        ' and leaves it open.
        Me.DialogResult = DialogResult.OK

    End Sub

End Class
