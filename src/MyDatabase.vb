Imports System.Data.OleDb

''' <summary>
''' Plain in-memory holder for the turnstile settings row. getSettings builds it from the database
''' and setSettings writes every property back, so adding a setting means changing the constructor,
''' a property, the UPDATE text, the parameter list and the column index in getSettings together.
''' </summary>
Public Class Impostazioni
    ''' <summary>
    ''' Defaults used by the optional constructor parameters, so New Impostazioni() with no
    ''' arguments yields a complete default set. Each default lies inside the matching MIN/MAX range
    ''' declared in MyDatabase.
    ''' </summary>
    Public Const SEC_TEMPO_ATTESA_DEF_VALUE As Byte = 5
    Public Const ABILITA_CAP_MAX_DEF_VALUE As Boolean = False
    Public Const ABILITA_ANTISCAVALCO_DEF_VALUE As Boolean = False
    Public Const DIREZIONE_GETTONE_DEF_VALUE As MyTurnstile.Direction = MyTurnstile.Direction.Orario
    Public Const SENSO_INC_DEC_CAP_MAX_DEF_VALUE As MyTurnstile.Direction = MyTurnstile.Direction.Orario
    Public Const ABILITA_SILENZIOSO_DEF_VALUE As Boolean = False
    Public Const ABILITA_RIPR_STATO_DEF_VALUE As Boolean = False
    Public Const CAP_MAX_DEF_VALUE As UShort = 50
    Public Const BASETEMP_DEF_VALUE As Byte = 10
    Public Const DEC_SEC_CICALINA_DEF_VALUE As Byte = 1
    Public Const DIREZIONE_INGRESSO_USCITA_DEF_VALUE As MyTurnstile.Direction = MyTurnstile.Direction.Orario
    Public Const AVVISO_SONORO_DEC_SEC_ON_DEF_VALUE As Byte = 2
    Public Const AVVISO_SONORO_DEC_SEC_OFF_DEF_VALUE As Byte = 2
    Public Const AVVISO_SONORO_NUM_RIPETIZIONI As Byte = 4

    ''' <summary>
    ''' Backing fields. The properties perform no validation, so any value of the field's type is
    ''' accepted and stored.
    ''' </summary>
    Private _secTempoAttesa As Byte
    Private _abilitaCapMax As Boolean
    Private _abilitaAntiscavalco As Boolean
    Private _dirAbilitazioneGettone As MyTurnstile.Direction
    Private _abilitaSilenzioso As Boolean
    Private _abilitaRiprStato As Boolean
    Private _dirIncDecCapmax As MyTurnstile.Direction
    Private _capMax As UShort
    Private _basetemp As Byte
    Private _decSecCicalina As Byte
    Private _dirIngressoUscita As MyTurnstile.Direction
    Private _avvisoSonoroDecSecOn As Byte
    Private _avvisoSonoroDecSecOff As Byte
    Private _avvisoSonoroNumRipetizioni As Byte

    ''' <summary>
    ''' The parameter order here differs from the table's column order; for example, the silence and
    ''' state-restore flags are the seventh and eighth parameters but columns 1 and 2. getSettings
    ''' therefore passes columns positionally in a shuffled order, and reordering these parameters
    ''' would silently swap values of the same type.
    ''' </summary>
    Public Sub New(Optional ByVal SecTempoAttesa As Byte = Impostazioni.SEC_TEMPO_ATTESA_DEF_VALUE, Optional ByVal AbilitaCapacitaMassima As Boolean = Impostazioni.ABILITA_CAP_MAX_DEF_VALUE, Optional ByVal CapacitaMassima As UShort = Impostazioni.CAP_MAX_DEF_VALUE, Optional ByVal AbilitaAntiscavalco As Boolean = Impostazioni.ABILITA_ANTISCAVALCO_DEF_VALUE, Optional ByVal DirezioneAbilitazioneGettone As MyTurnstile.Direction = Impostazioni.DIREZIONE_GETTONE_DEF_VALUE, Optional ByVal DirezioneIncDecCapMax As MyTurnstile.Direction = Impostazioni.SENSO_INC_DEC_CAP_MAX_DEF_VALUE, Optional ByVal AbilitaSilenzioso As Boolean = Impostazioni.ABILITA_SILENZIOSO_DEF_VALUE, Optional ByVal AbilitaRiprStato As Boolean = Impostazioni.ABILITA_RIPR_STATO_DEF_VALUE, Optional ByVal BaseDeiTempi As Byte = Impostazioni.BASETEMP_DEF_VALUE, Optional ByVal CicalinaDecSec As Byte = Impostazioni.DEC_SEC_CICALINA_DEF_VALUE, Optional ByVal DirezioneIngressoUscita As MyTurnstile.Direction = Impostazioni.DIREZIONE_INGRESSO_USCITA_DEF_VALUE, Optional ByVal AvvisoSonoroDecSecOn As Byte = Impostazioni.AVVISO_SONORO_DEC_SEC_ON_DEF_VALUE, Optional ByVal AvvisoSonoroDecSecOff As Byte = Impostazioni.AVVISO_SONORO_DEC_SEC_OFF_DEF_VALUE, Optional ByVal AvvisoSonoroNumRipetizioni As Byte = Impostazioni.AVVISO_SONORO_NUM_RIPETIZIONI)
        _secTempoAttesa = SecTempoAttesa
        _abilitaCapMax = AbilitaCapacitaMassima
        _capMax = CapacitaMassima
        _abilitaAntiscavalco = AbilitaAntiscavalco
        _dirAbilitazioneGettone = DirezioneAbilitazioneGettone
        _dirIncDecCapmax = DirezioneIncDecCapMax
        _abilitaSilenzioso = AbilitaSilenzioso
        _abilitaRiprStato = AbilitaRiprStato
        _basetemp = BaseDeiTempi
        _decSecCicalina = CicalinaDecSec
        _dirIngressoUscita = DirezioneIngressoUscita
        _avvisoSonoroDecSecOn = AvvisoSonoroDecSecOn
        _avvisoSonoroDecSecOff = AvvisoSonoroDecSecOff
        _avvisoSonoroNumRipetizioni = AvvisoSonoroNumRipetizioni
    End Sub

    ''' <summary>
    ''' Stores any Byte, including 0. The MyDatabase limits are not applied here.
    ''' </summary>
    Public Property TempoAttesaSecondi() As Byte
        Get
            Return _secTempoAttesa
        End Get
        Set(ByVal value As Byte)
            _secTempoAttesa = value
        End Set
    End Property
    Public Property AbilitaCapacitaMassima() As Boolean
        Get
            Return _abilitaCapMax
        End Get
        Set(ByVal value As Boolean)
            _abilitaCapMax = value
        End Set
    End Property
    Public Property AbilitaAntiscavalco() As Boolean
        Get
            Return _abilitaAntiscavalco
        End Get
        Set(ByVal value As Boolean)
            _abilitaAntiscavalco = value
        End Set
    End Property
    Public Property DirezioneAbilitazioneGettone() As MyTurnstile.Direction
        Get
            Return _dirAbilitazioneGettone
        End Get
        Set(ByVal value As MyTurnstile.Direction)
            _dirAbilitazioneGettone = value
        End Set
    End Property
    Public Property AbilitaSilenzioso() As Boolean
        Get
            Return _abilitaSilenzioso
        End Get
        Set(ByVal value As Boolean)
            _abilitaSilenzioso = value
        End Set
    End Property
    Public Property AbilitaRipristinoStato() As Boolean
        Get
            Return _abilitaRiprStato
        End Get
        Set(ByVal value As Boolean)
            _abilitaRiprStato = value
        End Set
    End Property
    Public Property DirezioneIncDecCapMax() As MyTurnstile.Direction
        Get
            Return _dirIncDecCapmax
        End Get
        Set(ByVal value As MyTurnstile.Direction)
            _dirIncDecCapmax = value
        End Set
    End Property
    ''' <summary>
    ''' UShort holds the full 0–65535 span, and nothing here rejects 0 even though CAP_MAX_MIN_VALUE
    ''' is 1.
    ''' </summary>
    Public Property CapacitaMassima() As UShort
        Get
            Return _capMax
        End Get
        Set(ByVal value As UShort)
            _capMax = value
        End Set
    End Property
    Public Property BaseDeiTempi() As Byte
        Get
            Return _basetemp
        End Get
        Set(ByVal value As Byte)
            _basetemp = value
        End Set
    End Property
    Public Property CicalinaDecSec() As Byte
        Get
            Return _decSecCicalina
        End Get
        Set(ByVal value As Byte)
            _decSecCicalina = value
        End Set
    End Property
    Public Property DirezioneIngressoUscita() As MyTurnstile.Direction
        Get
            Return _dirIngressoUscita
        End Get
        Set(ByVal value As MyTurnstile.Direction)
            _dirIngressoUscita = value
        End Set
    End Property
    Public Property AvvisoSonoroDecSecOn() As Byte
        Get
            Return _avvisoSonoroDecSecOn
        End Get
        Set(ByVal value As Byte)
            _avvisoSonoroDecSecOn = value
        End Set
    End Property
    Public Property AvvisoSonoroDecSecOff() As Byte
        Get
            Return _avvisoSonoroDecSecOff
        End Get
        Set(ByVal value As Byte)
            _avvisoSonoroDecSecOff = value
        End Set
    End Property
    Public Property AvvisoSonoroNumRipetizioni() As Byte
        Get
            Return _avvisoSonoroNumRipetizioni
        End Get
        Set(ByVal value As Byte)
            _avvisoSonoroNumRipetizioni = value
        End Set
    End Property
End Class

''' <summary>
''' Reads and writes the settings table through one OleDbConnection that each method opens and
''' closes itself. Because the same connection object is reused, calls must not overlap, since
''' opening an already open connection throws. Errors are shown to the user in a message box and
''' signalled through the return value instead of being rethrown.
''' </summary>
Public Class MyDatabase

    Private conn As OleDbConnection = Nothing
    ''' <summary>
    ''' Replaced on every getSettings call, so after a call they still hold that call's adapter and
    ''' data.
    ''' </summary>
    Private ds As DataSet = Nothing
    Private da As OleDbDataAdapter = Nothing
    Private sql As String = String.Empty

    ''' <summary>
    ''' The Jet 4.0 provider is 32-bit only, so the process must run as 32-bit to open the file. The
    ''' relative Data Source is resolved against the current working directory.
    ''' </summary>
    Private Const DB_PROVIDER As String = "PROVIDER=Microsoft.Jet.OLEDB.4.0;"
    Private Const DB_SOURCE As String = "Data Source = .\data\dbTornello.mdb"
    ''' <summary>
    ''' Limits for the settings values. Neither setSettings nor getSettings compares values against
    ''' them, so values must be range-checked before saving. CAP_MAX_MAX_VALUE equals
    ''' UShort.MaxValue.
    ''' </summary>
    Public Const TEMPO_ATTESA_SEC_MIN_VALUE As Byte = 1
    Public Const TEMPO_ATTESA_SEC_MAX_VALUE As Byte = 15
    Public Const CAP_MAX_MIN_VALUE As UShort = 1
    Public Const CAP_MAX_MAX_VALUE As UShort = 65535
    Public Const BASETEMP_MIN_VALUE As Byte = 1
    Public Const BASETEMP_MAX_VALUE As Byte = 19
    Public Const CICALINA_DEC_SEC_MIN_VALUE As Byte = 0
    Public Const CICALINA_DEC_SEC_MAX_VALUE As Byte = 7
    Public Const AVVISO_SONORO_DEC_SEC_ON_OFF_MIN_VALUE As Byte = 0
    Public Const AVVISO_SONORO_DEC_SEC_ON_OFF_MAX_VALUE As Byte = 3
    Public Const AVVISO_SONORO_NUM_RIPETIZIONI_MIN_VALUE As Byte = 1
    Public Const AVVISO_SONORO_NUM_RIPETIZIONI_MAX_VALUE As Byte = 15

    ''' <summary>
    ''' Only the connection string is set here; the file is first touched when a method opens the
    ''' connection, so a missing database shows up there as a message box.
    ''' </summary>
    Public Sub New()
        conn = New OleDbConnection()
        conn.ConnectionString = DB_PROVIDER + DB_SOURCE
    End Sub

    ''' <summary>
    ''' Writes all fourteen settings with one UPDATE. Returns True on success, or False after
    ''' showing the error, and closes the connection in Finally whether or not the statement ran.
    ''' </summary>
    Public Function setSettings(ByVal newSettings As Impostazioni) As Boolean
        Dim result As Boolean = True
        Dim oleCmd As New OleDbCommand
        ' The UPDATE has no WHERE clause, so every row of Impostazioni receives these values.
        ' getSettings in turn accepts the table only when it holds exactly one row.
        oleCmd.CommandText = "UPDATE Impostazioni SET Impostazioni.TempoAttesaSecondi=@newTempoAttesaSecondi,Impostazioni.AbilitaSilenzioso=@newAbilitaSilenzioso,Impostazioni.AbilitaRiprStato=@newAbilitaRiprStato,Impostazioni.AbilitaCapacitaMassima=@newAbilitaCapacitaMassima,Impostazioni.CapacitaMassima=@newCapacitaMassima,Impostazioni.AbilitaAntiscavalco=@newAbilitaAntiscavalco,Impostazioni.DirezioneAbilitazioneGettone=@newDirezioneAbilitazioneGettone,Impostazioni.DirezioneIncDecCapMax=@newDirezioneIncDecCapMax,Impostazioni.BaseDeiTempi=@newBaseDeiTempi,Impostazioni.CicalinaDecSec=@newCicalinaDecSec,Impostazioni.DirezioneIngressoUscita=@newDirezioneIngressoUscita,Impostazioni.AvvisoSonoroDecSecOn=@newAvvisoSonoroDecSecOn,Impostazioni.AvvisoSonoroDecSecOff=@newAvvisoSonoroDecSecOff,Impostazioni.AvvisoSonoroNumRipetizioni=@newAvvisoSonoroNumRipetizioni "
        oleCmd.Parameters.Clear()
        ' OleDb binds parameters by position, not by name, so these AddWithValue calls must follow
        ' the order of the @ placeholders in the SET list; the names only aid reading.
        oleCmd.Parameters.AddWithValue("@newTempoAttesaSecondi", newSettings.TempoAttesaSecondi)
        oleCmd.Parameters.AddWithValue("@newAbilitaSilenzioso", newSettings.AbilitaSilenzioso)
        oleCmd.Parameters.AddWithValue("@newAbilitaRiprStato", newSettings.AbilitaRipristinoStato)
        oleCmd.Parameters.AddWithValue("@newAbilitaCapacitaMassima", newSettings.AbilitaCapacitaMassima)
        oleCmd.Parameters.AddWithValue("@newCapacitaMassima", newSettings.CapacitaMassima)
        oleCmd.Parameters.AddWithValue("@newAbilitaAntiscavalco", newSettings.AbilitaAntiscavalco)
        oleCmd.Parameters.AddWithValue("@newDirezioneAbilitazioneGettone", newSettings.DirezioneAbilitazioneGettone)
        oleCmd.Parameters.AddWithValue("@newDirezioneIncDecCapMax", newSettings.DirezioneIncDecCapMax)
        oleCmd.Parameters.AddWithValue("@newBaseDeiTempi", newSettings.BaseDeiTempi)
        oleCmd.Parameters.AddWithValue("@newCicalinaDecSec", newSettings.CicalinaDecSec)
        oleCmd.Parameters.AddWithValue("@newDirezioneIngressoUscita", newSettings.DirezioneIngressoUscita)
        oleCmd.Parameters.AddWithValue("@newAvvisoSonoroDecSecOn", newSettings.AvvisoSonoroDecSecOn)
        oleCmd.Parameters.AddWithValue("@newAvvisoSonoroDecSecOff", newSettings.AvvisoSonoroDecSecOff)
        oleCmd.Parameters.AddWithValue("@newAvvisoSonoroNumRipetizioni", newSettings.AvvisoSonoroNumRipetizioni)
        Try
            ' Open sits inside Try, so a missing file or provider is caught and reported like a
            ' failed UPDATE. Close in Finally then runs on a connection that never opened, which
            ' does nothing.
            conn.Open()
            oleCmd.Connection = conn
            oleCmd.ExecuteNonQuery()
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reads the single settings row into an Impostazioni. Returns Nothing when the table has zero
    ''' or several rows, or when reading or converting any column fails, so callers must test for
    ''' Nothing.
    ''' </summary>
    Public Function getSettings() As Impostazioni
        Dim imp As Impostazioni = Nothing
        Dim oleCmd As New OleDbCommand
        oleCmd.CommandText = "SELECT * FROM Impostazioni"

        Try
            conn.Open()
            oleCmd.Connection = conn
            da = New OleDbDataAdapter(oleCmd)
            ds = New DataSet
            da.Fill(ds, "impostazioni")

            ' Exactly one row is required. An empty table or duplicate rows leave imp as Nothing
            ' and show no message.
            If ds.Tables("impostazioni").Rows.Count() = 1 Then
                Dim current As DataRow = ds.Tables("impostazioni").Rows(0)
                ' Columns are read by ordinal and assume the table order of the UPDATE's SET list
                ' (0 waiting time, 1 silence, 2 state restore, 3 capacity flag, 4 capacity, and so
                ' on), then passed in the constructor's own order. Enum.Parse on ToString accepts
                ' either a numeric string such as "1" or a member name. A DBNull, an unparsable
                ' text or a number outside Byte/UShort range makes the conversion throw, and the
                ' Catch turns that into Nothing.
                imp = New Impostazioni(CByte(current(0)), CBool(current(3)), CUShort(current(4)), CBool(current(5)), CType([Enum].Parse(GetType(MyTurnstile.Direction), current(6).ToString()), MyTurnstile.Direction), CType([Enum].Parse(GetType(MyTurnstile.Direction), current(7).ToString()), MyTurnstile.Direction), CBool(current(1)), CBool(current(2)), CByte(current(8)), CByte(current(9)), CType([Enum].Parse(GetType(MyTurnstile.Direction), current(10).ToString()), MyTurnstile.Direction), CByte(current(11)), CByte(current(12)), CByte(current(13)))
                current = Nothing
            End If

        Catch ex As Exception
            imp = Nothing
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try
        Return imp
    End Function


End Class
