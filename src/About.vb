Public Class About

    Public Sub New(ByVal versionFirmware As String, ByVal serialNumberFirmware As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblVersionFwValue.Text = versionFirmware
        ' The firmware strings are shown exactly as given.
        lblSnFwValue.Text = serialNumberFirmware

    End Sub

    Private Sub About_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Escape is the only key handled here.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblVersionSwValue.Text = Utility.GetProjectVersion()

        With My.Application.Info
            lblCompanyNameValue.Text = .CompanyName
            lblCopyrightValue.Text = .Copyright
        End With

        ' Each label copies the display string of a Main menu item, so a shortcut text changed
        ' there shows here too; if the item's display string is not set, its label stays blank.
        lblSbloccoSingoloOrario.Text = Main.ToolStripUnblockOrarioSingle.ShortcutKeyDisplayString
        lblSbloccoPermOrario.Text = Main.ToolStripUnblockOrarioPerm.ShortcutKeyDisplayString
        lblSbloccoSingoloAntior.Text = Main.ToolStripUnblockAntiorSingle.ShortcutKeyDisplayString
        lblSbloccoPermAntior.Text = Main.ToolStripUnblockAntiorPerm.ShortcutKeyDisplayString
        lblSbloccoEntrambi.Text = Main.ToolStripUnblockAll.ShortcutKeyDisplayString
        lblBloccoEntrambi.Text = Main.ToolStripBlockAll.ShortcutKeyDisplayString
        lblAvvisoSonoro.Text = Main.ToolStripAvvisoSonoro.ShortcutKeyDisplayString
        lblFuoriServizio.Text = Main.ToolStripOutOfService.ShortcutKeyDisplayString

    End Sub

End Class
