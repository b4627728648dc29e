<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.picBoxBanner = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblVersionSwValue = New System.Windows.Forms.Label()
        Me.lblCopyrightValue = New System.Windows.Forms.Label()
        Me.lblCompanyNameValue = New System.Windows.Forms.Label()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.lblVersionSw = New System.Windows.Forms.Label()
        Me.lblVersionFwValue = New System.Windows.Forms.Label()
        Me.lblVersionFw = New System.Windows.Forms.Label()
        Me.lblSnFwValue = New System.Windows.Forms.Label()
        Me.lblSnFw = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblFuoriServizio = New System.Windows.Forms.Label()
        Me.lblAvvisoSonoro = New System.Windows.Forms.Label()
        Me.lblBloccoEntrambi = New System.Windows.Forms.Label()
        Me.lblSbloccoEntrambi = New System.Windows.Forms.Label()
        Me.lblSbloccoPermAntior = New System.Windows.Forms.Label()
        Me.lblSbloccoSingoloAntior = New System.Windows.Forms.Label()
        Me.lblSbloccoPermOrario = New System.Windows.Forms.Label()
        Me.lblSbloccoSingoloOrario = New System.Windows.Forms.Label()
        CType(Me.picBoxBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picBoxBanner
        '
        Me.picBoxBanner.Image = CType(resources.GetObject("picBoxBanner.Image"), System.Drawing.Image)
        Me.picBoxBanner.Location = New System.Drawing.Point(55, 12)
        Me.picBoxBanner.Name = "picBoxBanner"
        Me.picBoxBanner.Size = New System.Drawing.Size(126, 64)
        Me.picBoxBanner.TabIndex = 0
        Me.picBoxBanner.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 201)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label1.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 14)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Tutti i diritti riservati"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersionSwValue
        '
        Me.lblVersionSwValue.AutoSize = True
        Me.lblVersionSwValue.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionSwValue.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionSwValue.Location = New System.Drawing.Point(128, 89)
        Me.lblVersionSwValue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblVersionSwValue.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblVersionSwValue.Name = "lblVersionSwValue"
        Me.lblVersionSwValue.Size = New System.Drawing.Size(72, 16)
        Me.lblVersionSwValue.TabIndex = 13
        Me.lblVersionSwValue.Text = "xx.xx.xx"
        Me.lblVersionSwValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCopyrightValue
        '
        Me.lblCopyrightValue.AutoSize = True
        Me.lblCopyrightValue.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyrightValue.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyrightValue.Location = New System.Drawing.Point(45, 180)
        Me.lblCopyrightValue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblCopyrightValue.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblCopyrightValue.Name = "lblCopyrightValue"
        Me.lblCopyrightValue.Size = New System.Drawing.Size(40, 16)
        Me.lblCopyrightValue.TabIndex = 14
        Me.lblCopyrightValue.Text = "20xx"
        Me.lblCopyrightValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompanyNameValue
        '
        Me.lblCompanyNameValue.AutoSize = True
        Me.lblCompanyNameValue.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyNameValue.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyNameValue.Location = New System.Drawing.Point(128, 105)
        Me.lblCompanyNameValue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblCompanyNameValue.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblCompanyNameValue.Name = "lblCompanyNameValue"
        Me.lblCompanyNameValue.Size = New System.Drawing.Size(96, 16)
        Me.lblCompanyNameValue.TabIndex = 15
        Me.lblCompanyNameValue.Text = "Esempio S.n.c."
        Me.lblCompanyNameValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyName.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyName.Location = New System.Drawing.Point(15, 105)
        Me.lblCompanyName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblCompanyName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(104, 16)
        Me.lblCompanyName.TabIndex = 11
        Me.lblCompanyName.Text = "Nome società"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersionSw
        '
        Me.lblVersionSw.AutoSize = True
        Me.lblVersionSw.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionSw.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionSw.Location = New System.Drawing.Point(15, 89)
        Me.lblVersionSw.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblVersionSw.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblVersionSw.Name = "lblVersionSw"
        Me.lblVersionSw.Size = New System.Drawing.Size(96, 16)
        Me.lblVersionSw.TabIndex = 9
        Me.lblVersionSw.Text = "Versione SW"
        Me.lblVersionSw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersionFwValue
        '
        Me.lblVersionFwValue.AutoSize = True
        Me.lblVersionFwValue.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionFwValue.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionFwValue.Location = New System.Drawing.Point(128, 133)
        Me.lblVersionFwValue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblVersionFwValue.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblVersionFwValue.Name = "lblVersionFwValue"
        Me.lblVersionFwValue.Size = New System.Drawing.Size(72, 16)
        Me.lblVersionFwValue.TabIndex = 19
        Me.lblVersionFwValue.Text = "xx.xx.xx"
        Me.lblVersionFwValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersionFw
        '
        Me.lblVersionFw.AutoSize = True
        Me.lblVersionFw.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionFw.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionFw.Location = New System.Drawing.Point(15, 133)
        Me.lblVersionFw.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblVersionFw.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblVersionFw.Name = "lblVersionFw"
        Me.lblVersionFw.Size = New System.Drawing.Size(96, 16)
        Me.lblVersionFw.TabIndex = 18
        Me.lblVersionFw.Text = "Versione FW"
        Me.lblVersionFw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSnFwValue
        '
        Me.lblSnFwValue.AutoSize = True
        Me.lblSnFwValue.BackColor = System.Drawing.Color.Transparent
        Me.lblSnFwValue.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSnFwValue.Location = New System.Drawing.Point(128, 149)
        Me.lblSnFwValue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblSnFwValue.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblSnFwValue.Name = "lblSnFwValue"
        Me.lblSnFwValue.Size = New System.Drawing.Size(48, 16)
        Me.lblSnFwValue.TabIndex = 21
        Me.lblSnFwValue.Text = "xxxxx"
        Me.lblSnFwValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSnFw
        '
        Me.lblSnFw.AutoSize = True
        Me.lblSnFw.BackColor = System.Drawing.Color.Transparent
        Me.lblSnFw.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSnFw.Location = New System.Drawing.Point(15, 149)
        Me.lblSnFw.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblSnFw.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblSnFw.Name = "lblSnFw"
        Me.lblSnFw.Size = New System.Drawing.Size(104, 16)
        Me.lblSnFw.TabIndex = 20
        Me.lblSnFw.Text = "N.seriale FW"
        Me.lblSnFw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(243, 12)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label2.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(247, 17)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Scorciatoie comandi da tastiera"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(243, 44)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label3.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(165, 16)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Sblocco singolo orario"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(243, 60)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label4.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(196, 16)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Sblocco permanente orario"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(243, 92)
        Me.Label5.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label5.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(194, 16)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Sblocco permanente antior" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(243, 76)
        Me.Label6.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label6.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(190, 16)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Sblocco singolo antiorario"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(243, 132)
        Me.Label7.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label7.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(205, 16)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Blocca entrambe le direzioni"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(243, 116)
        Me.Label8.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label8.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(214, 16)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Sblocca entrambe le direzioni"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(243, 192)
        Me.Label9.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label9.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(194, 16)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Abilita/Disab. fuori servizio"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(243, 160)
        Me.Label10.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label10.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(107, 16)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Avviso sonoro"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFuoriServizio
        '
        Me.lblFuoriServizio.AutoSize = True
        Me.lblFuoriServizio.BackColor = System.Drawing.Color.Transparent
        Me.lblFuoriServizio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFuoriServizio.Location = New System.Drawing.Point(462, 192)
        Me.lblFuoriServizio.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblFuoriServizio.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblFuoriServizio.Name = "lblFuoriServizio"
        Me.lblFuoriServizio.Size = New System.Drawing.Size(165, 16)
        Me.lblFuoriServizio.TabIndex = 39
        Me.lblFuoriServizio.Text = "Abilita/Disab. fuori servizio"
        Me.lblFuoriServizio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAvvisoSonoro
        '
        Me.lblAvvisoSonoro.AutoSize = True
        Me.lblAvvisoSonoro.BackColor = System.Drawing.Color.Transparent
        Me.lblAvvisoSonoro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvvisoSonoro.Location = New System.Drawing.Point(462, 160)
        Me.lblAvvisoSonoro.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblAvvisoSonoro.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblAvvisoSonoro.Name = "lblAvvisoSonoro"
        Me.lblAvvisoSonoro.Size = New System.Drawing.Size(94, 16)
        Me.lblAvvisoSonoro.TabIndex = 38
        Me.lblAvvisoSonoro.Text = "Avviso sonoro"
        Me.lblAvvisoSonoro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBloccoEntrambi
        '
        Me.lblBloccoEntrambi.AutoSize = True
        Me.lblBloccoEntrambi.BackColor = System.Drawing.Color.Transparent
        Me.lblBloccoEntrambi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBloccoEntrambi.Location = New System.Drawing.Point(462, 132)
        Me.lblBloccoEntrambi.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblBloccoEntrambi.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblBloccoEntrambi.Name = "lblBloccoEntrambi"
        Me.lblBloccoEntrambi.Size = New System.Drawing.Size(177, 16)
        Me.lblBloccoEntrambi.TabIndex = 37
        Me.lblBloccoEntrambi.Text = "Blocca entrambe le direzioni"
        Me.lblBloccoEntrambi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSbloccoEntrambi
        '
        Me.lblSbloccoEntrambi.AutoSize = True
        Me.lblSbloccoEntrambi.BackColor = System.Drawing.Color.Transparent
        Me.lblSbloccoEntrambi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSbloccoEntrambi.Location = New System.Drawing.Point(462, 116)
        Me.lblSbloccoEntrambi.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblSbloccoEntrambi.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblSbloccoEntrambi.Name = "lblSbloccoEntrambi"
        Me.lblSbloccoEntrambi.Size = New System.Drawing.Size(185, 16)
        Me.lblSbloccoEntrambi.TabIndex = 36
        Me.lblSbloccoEntrambi.Text = "Sblocca entrambe le direzioni"
        Me.lblSbloccoEntrambi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSbloccoPermAntior
        '
        Me.lblSbloccoPermAntior.AutoSize = True
        Me.lblSbloccoPermAntior.BackColor = System.Drawing.Color.Transparent
        Me.lblSbloccoPermAntior.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSbloccoPermAntior.Location = New System.Drawing.Point(462, 92)
        Me.lblSbloccoPermAntior.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblSbloccoPermAntior.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblSbloccoPermAntior.Name = "lblSbloccoPermAntior"
        Me.lblSbloccoPermAntior.Size = New System.Drawing.Size(169, 16)
        Me.lblSbloccoPermAntior.TabIndex = 35
        Me.lblSbloccoPermAntior.Text = "Sblocco permanente antior" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblSbloccoPermAntior.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSbloccoSingoloAntior
        '
        Me.lblSbloccoSingoloAntior.AutoSize = True
        Me.lblSbloccoSingoloAntior.BackColor = System.Drawing.Color.Transparent
        Me.lblSbloccoSingoloAntior.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSbloccoSingoloAntior.Location = New System.Drawing.Point(462, 76)
        Me.lblSbloccoSingoloAntior.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblSbloccoSingoloAntior.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblSbloccoSingoloAntior.Name = "lblSbloccoSingoloAntior"
        Me.lblSbloccoSingoloAntior.Size = New System.Drawing.Size(164, 16)
        Me.lblSbloccoSingoloAntior.TabIndex = 34
        Me.lblSbloccoSingoloAntior.Text = "Sblocco singolo antiorario"
        Me.lblSbloccoSingoloAntior.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSbloccoPermOrario
        '
        Me.lblSbloccoPermOrario.AutoSize = True
        Me.lblSbloccoPermOrario.BackColor = System.Drawing.Color.Transparent
        Me.lblSbloccoPermOrario.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSbloccoPermOrario.Location = New System.Drawing.Point(462, 60)
        Me.lblSbloccoPermOrario.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblSbloccoPermOrario.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblSbloccoPermOrario.Name = "lblSbloccoPermOrario"
        Me.lblSbloccoPermOrario.Size = New System.Drawing.Size(171, 16)
        Me.lblSbloccoPermOrario.TabIndex = 33
        Me.lblSbloccoPermOrario.Text = "Sblocco permanente orario"
        Me.lblSbloccoPermOrario.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSbloccoSingoloOrario
        '
        Me.lblSbloccoSingoloOrario.AutoSize = True
        Me.lblSbloccoSingoloOrario.BackColor = System.Drawing.Color.Transparent
        Me.lblSbloccoSingoloOrario.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSbloccoSingoloOrario.Location = New System.Drawing.Point(462, 44)
        Me.lblSbloccoSingoloOrario.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblSbloccoSingoloOrario.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblSbloccoSingoloOrario.Name = "lblSbloccoSingoloOrario"
        Me.lblSbloccoSingoloOrario.Size = New System.Drawing.Size(143, 16)
        Me.lblSbloccoSingoloOrario.TabIndex = 32
        Me.lblSbloccoSingoloOrario.Text = "Sblocco singolo orario"
        Me.lblSbloccoSingoloOrario.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(664, 226)
        Me.Controls.Add(Me.lblFuoriServizio)
        Me.Controls.Add(Me.lblAvvisoSonoro)
        Me.Controls.Add(Me.lblBloccoEntrambi)
        Me.Controls.Add(Me.lblSbloccoEntrambi)
        Me.Controls.Add(Me.lblSbloccoPermAntior)
        Me.Controls.Add(Me.lblSbloccoSingoloAntior)
        Me.Controls.Add(Me.lblSbloccoPermOrario)
        Me.Controls.Add(Me.lblSbloccoSingoloOrario)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblSnFwValue)
        Me.Controls.Add(Me.lblSnFw)
        Me.Controls.Add(Me.lblVersionFwValue)
        Me.Controls.Add(Me.lblVersionFw)
        Me.Controls.Add(Me.lblCompanyNameValue)
        Me.Controls.Add(Me.lblCopyrightValue)
        Me.Controls.Add(Me.lblVersionSwValue)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.lblVersionSw)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picBoxBanner)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(680, 265)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(680, 265)
        Me.Name = "About"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        CType(Me.picBoxBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picBoxBanner As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersionSwValue As System.Windows.Forms.Label
    Friend WithEvents lblCopyrightValue As System.Windows.Forms.Label
    Friend WithEvents lblCompanyNameValue As System.Windows.Forms.Label
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents lblVersionSw As System.Windows.Forms.Label
    Friend WithEvents lblVersionFwValue As System.Windows.Forms.Label
    Friend WithEvents lblVersionFw As System.Windows.Forms.Label
    Friend WithEvents lblSnFwValue As System.Windows.Forms.Label
    Friend WithEvents lblSnFw As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblFuoriServizio As System.Windows.Forms.Label
    Friend WithEvents lblAvvisoSonoro As System.Windows.Forms.Label
    Friend WithEvents lblBloccoEntrambi As System.Windows.Forms.Label
    Friend WithEvents lblSbloccoEntrambi As System.Windows.Forms.Label
    Friend WithEvents lblSbloccoPermAntior As System.Windows.Forms.Label
    Friend WithEvents lblSbloccoSingoloAntior As System.Windows.Forms.Label
    Friend WithEvents lblSbloccoPermOrario As System.Windows.Forms.Label
    Friend WithEvents lblSbloccoSingoloOrario As System.Windows.Forms.Label
End Class
