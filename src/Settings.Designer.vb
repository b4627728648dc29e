<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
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
        Me.lblTempoAttesa = New System.Windows.Forms.Label()
        Me.numTempoAttesa = New System.Windows.Forms.NumericUpDown()
        Me.lblBaseDeiTempi = New System.Windows.Forms.Label()
        Me.numBaseDeiTempi = New System.Windows.Forms.NumericUpDown()
        Me.lblCicalina = New System.Windows.Forms.Label()
        Me.numCicalina = New System.Windows.Forms.NumericUpDown()
        Me.chkAbilitaCapMax = New System.Windows.Forms.CheckBox()
        Me.lblCapMax = New System.Windows.Forms.Label()
        Me.numCapMax = New System.Windows.Forms.NumericUpDown()
        Me.lblPersonePresenti = New System.Windows.Forms.Label()
        Me.numPersonePresenti = New System.Windows.Forms.NumericUpDown()
        Me.lblDirezioneIncDec = New System.Windows.Forms.Label()
        Me.cboDirezioneIncDec = New System.Windows.Forms.ComboBox()
        Me.chkAbilitaAntiscavalco = New System.Windows.Forms.CheckBox()
        Me.lblDirezioneGettone = New System.Windows.Forms.Label()
        Me.cboDirezioneGettone = New System.Windows.Forms.ComboBox()
        Me.chkAbilitaSilenzioso = New System.Windows.Forms.CheckBox()
        Me.chkAbilitaRiprStato = New System.Windows.Forms.CheckBox()
        Me.lblDirezioneIngresso = New System.Windows.Forms.Label()
        Me.cboDirezioneIngresso = New System.Windows.Forms.ComboBox()
        Me.lblAvvisoOn = New System.Windows.Forms.Label()
        Me.numAvvisoOn = New System.Windows.Forms.NumericUpDown()
        Me.lblAvvisoOff = New System.Windows.Forms.Label()
        Me.numAvvisoOff = New System.Windows.Forms.NumericUpDown()
        Me.lblAvvisoRipetizioni = New System.Windows.Forms.Label()
        Me.numAvvisoRipetizioni = New System.Windows.Forms.NumericUpDown()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        CType(Me.numTempoAttesa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBaseDeiTempi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCicalina, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCapMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPersonePresenti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAvvisoOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAvvisoOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAvvisoRipetizioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTempoAttesa
        '
        Me.lblTempoAttesa.AutoSize = True
        Me.lblTempoAttesa.Location = New System.Drawing.Point(12, 16)
        Me.lblTempoAttesa.Name = "lblTempoAttesa"
        Me.lblTempoAttesa.Size = New System.Drawing.Size(200, 13)
        Me.lblTempoAttesa.TabIndex = 0
        Me.lblTempoAttesa.Text = "Tempo di attesa (s)"
        '
        'numTempoAttesa
        '
        Me.numTempoAttesa.Location = New System.Drawing.Point(240, 12)
        Me.numTempoAttesa.Name = "numTempoAttesa"
        Me.numTempoAttesa.Size = New System.Drawing.Size(120, 20)
        Me.numTempoAttesa.TabIndex = 1
        '
        'lblBaseDeiTempi
        '
        Me.lblBaseDeiTempi.AutoSize = True
        Me.lblBaseDeiTempi.Location = New System.Drawing.Point(12, 44)
        Me.lblBaseDeiTempi.Name = "lblBaseDeiTempi"
        Me.lblBaseDeiTempi.Size = New System.Drawing.Size(200, 13)
        Me.lblBaseDeiTempi.TabIndex = 2
        Me.lblBaseDeiTempi.Text = "Base dei tempi"
        '
        'numBaseDeiTempi
        '
        Me.numBaseDeiTempi.Location = New System.Drawing.Point(240, 40)
        Me.numBaseDeiTempi.Name = "numBaseDeiTempi"
        Me.numBaseDeiTempi.Size = New System.Drawing.Size(120, 20)
        Me.numBaseDeiTempi.TabIndex = 3
        '
        'lblCicalina
        '
        Me.lblCicalina.AutoSize = True
        Me.lblCicalina.Location = New System.Drawing.Point(12, 72)
        Me.lblCicalina.Name = "lblCicalina"
        Me.lblCicalina.Size = New System.Drawing.Size(200, 13)
        Me.lblCicalina.TabIndex = 4
        Me.lblCicalina.Text = "Cicalina (decimi di s)"
        '
        'numCicalina
        '
        Me.numCicalina.Location = New System.Drawing.Point(240, 68)
        Me.numCicalina.Name = "numCicalina"
        Me.numCicalina.Size = New System.Drawing.Size(120, 20)
        Me.numCicalina.TabIndex = 5
        '
        'chkAbilitaCapMax
        '
        Me.chkAbilitaCapMax.AutoSize = True
        Me.chkAbilitaCapMax.Location = New System.Drawing.Point(12, 98)
        Me.chkAbilitaCapMax.Name = "chkAbilitaCapMax"
        Me.chkAbilitaCapMax.Size = New System.Drawing.Size(220, 17)
        Me.chkAbilitaCapMax.TabIndex = 6
        Me.chkAbilitaCapMax.Text = "Abilita capacità massima"
        Me.chkAbilitaCapMax.UseVisualStyleBackColor = True
        '
        'lblCapMax
        '
        Me.lblCapMax.AutoSize = True
        Me.lblCapMax.Location = New System.Drawing.Point(12, 128)
        Me.lblCapMax.Name = "lblCapMax"
        Me.lblCapMax.Size = New System.Drawing.Size(200, 13)
        Me.lblCapMax.TabIndex = 7
        Me.lblCapMax.Text = "Capacità massima"
        '
        'numCapMax
        '
        Me.numCapMax.Location = New System.Drawing.Point(240, 124)
        Me.numCapMax.Name = "numCapMax"
        Me.numCapMax.Size = New System.Drawing.Size(120, 20)
        Me.numCapMax.TabIndex = 8
        '
        'lblPersonePresenti
        '
        Me.lblPersonePresenti.AutoSize = True
        Me.lblPersonePresenti.Location = New System.Drawing.Point(12, 156)
        Me.lblPersonePresenti.Name = "lblPersonePresenti"
        Me.lblPersonePresenti.Size = New System.Drawing.Size(200, 13)
        Me.lblPersonePresenti.TabIndex = 9
        Me.lblPersonePresenti.Text = "Persone presenti (valore iniziale)"
        '
        'numPersonePresenti
        '
        Me.numPersonePresenti.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numPersonePresenti.Location = New System.Drawing.Point(240, 152)
        Me.numPersonePresenti.Name = "numPersonePresenti"
        Me.numPersonePresenti.Size = New System.Drawing.Size(120, 20)
        Me.numPersonePresenti.TabIndex = 10
        '
        'lblDirezioneIncDec
        '
        Me.lblDirezioneIncDec.AutoSize = True
        Me.lblDirezioneIncDec.Location = New System.Drawing.Point(12, 184)
        Me.lblDirezioneIncDec.Name = "lblDirezioneIncDec"
        Me.lblDirezioneIncDec.Size = New System.Drawing.Size(200, 13)
        Me.lblDirezioneIncDec.TabIndex = 11
        Me.lblDirezioneIncDec.Text = "Direzione di incremento capacità"
        '
        'cboDirezioneIncDec
        '
        Me.cboDirezioneIncDec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirezioneIncDec.Items.AddRange(New Object() {"Orario", "Antiorario"})
        Me.cboDirezioneIncDec.Location = New System.Drawing.Point(240, 180)
        Me.cboDirezioneIncDec.Name = "cboDirezioneIncDec"
        Me.cboDirezioneIncDec.Size = New System.Drawing.Size(120, 20)
        Me.cboDirezioneIncDec.TabIndex = 12
        '
        'chkAbilitaAntiscavalco
        '
        Me.chkAbilitaAntiscavalco.AutoSize = True
        Me.chkAbilitaAntiscavalco.Location = New System.Drawing.Point(12, 210)
        Me.chkAbilitaAntiscavalco.Name = "chkAbilitaAntiscavalco"
        Me.chkAbilitaAntiscavalco.Size = New System.Drawing.Size(220, 17)
        Me.chkAbilitaAntiscavalco.TabIndex = 13
        Me.chkAbilitaAntiscavalco.Text = "Abilita sensore antiscavalco"
        Me.chkAbilitaAntiscavalco.UseVisualStyleBackColor = True
        '
        'lblDirezioneGettone
        '
        Me.lblDirezioneGettone.AutoSize = True
        Me.lblDirezioneGettone.Location = New System.Drawing.Point(12, 240)
        Me.lblDirezioneGettone.Name = "lblDirezioneGettone"
        Me.lblDirezioneGettone.Size = New System.Drawing.Size(200, 13)
        Me.lblDirezioneGettone.TabIndex = 14
        Me.lblDirezioneGettone.Text = "Direzione abilitata dal gettone"
        '
        'cboDirezioneGettone
        '
        Me.cboDirezioneGettone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirezioneGettone.Items.AddRange(New Object() {"Orario", "Antiorario"})
        Me.cboDirezioneGettone.Location = New System.Drawing.Point(240, 236)
        Me.cboDirezioneGettone.Name = "cboDirezioneGettone"
        Me.cboDirezioneGettone.Size = New System.Drawing.Size(120, 20)
        Me.cboDirezioneGettone.TabIndex = 15
        '
        'chkAbilitaSilenzioso
        '
        Me.chkAbilitaSilenzioso.AutoSize = True
        Me.chkAbilitaSilenzioso.Location = New System.Drawing.Point(12, 266)
        Me.chkAbilitaSilenzioso.Name = "chkAbilitaSilenzioso"
        Me.chkAbilitaSilenzioso.Size = New System.Drawing.Size(220, 17)
        Me.chkAbilitaSilenzioso.TabIndex = 16
        Me.chkAbilitaSilenzioso.Text = "Abilita silenzioso"
        Me.chkAbilitaSilenzioso.UseVisualStyleBackColor = True
        '
        'chkAbilitaRiprStato
        '
        Me.chkAbilitaRiprStato.AutoSize = True
        Me.chkAbilitaRiprStato.Location = New System.Drawing.Point(12, 294)
        Me.chkAbilitaRiprStato.Name = "chkAbilitaRiprStato"
        Me.chkAbilitaRiprStato.Size = New System.Drawing.Size(220, 17)
        Me.chkAbilitaRiprStato.TabIndex = 17
        Me.chkAbilitaRiprStato.Text = "Abilita ripristino stato"
        Me.chkAbilitaRiprStato.UseVisualStyleBackColor = True
        '
        'lblDirezioneIngresso
        '
        Me.lblDirezioneIngresso.AutoSize = True
        Me.lblDirezioneIngresso.Location = New System.Drawing.Point(12, 324)
        Me.lblDirezioneIngresso.Name = "lblDirezioneIngresso"
        Me.lblDirezioneIngresso.Size = New System.Drawing.Size(200, 13)
        Me.lblDirezioneIngresso.TabIndex = 18
        Me.lblDirezioneIngresso.Text = "Direzione di ingresso"
        '
        'cboDirezioneIngresso
        '
        Me.cboDirezioneIngresso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirezioneIngresso.Items.AddRange(New Object() {"Orario", "Antiorario"})
        Me.cboDirezioneIngresso.Location = New System.Drawing.Point(240, 320)
        Me.cboDirezioneIngresso.Name = "cboDirezioneIngresso"
        Me.cboDirezioneIngresso.Size = New System.Drawing.Size(120, 20)
        Me.cboDirezioneIngresso.TabIndex = 19
        '
        'lblAvvisoOn
        '
        Me.lblAvvisoOn.AutoSize = True
        Me.lblAvvisoOn.Location = New System.Drawing.Point(12, 352)
        Me.lblAvvisoOn.Name = "lblAvvisoOn"
        Me.lblAvvisoOn.Size = New System.Drawing.Size(200, 13)
        Me.lblAvvisoOn.TabIndex = 20
        Me.lblAvvisoOn.Text = "Avviso sonoro: acceso (decimi di s)"
        '
        'numAvvisoOn
        '
        Me.numAvvisoOn.Location = New System.Drawing.Point(240, 348)
        Me.numAvvisoOn.Name = "numAvvisoOn"
        Me.numAvvisoOn.Size = New System.Drawing.Size(120, 20)
        Me.numAvvisoOn.TabIndex = 21
        '
        'lblAvvisoOff
        '
        Me.lblAvvisoOff.AutoSize = True
        Me.lblAvvisoOff.Location = New System.Drawing.Point(12, 380)
        Me.lblAvvisoOff.Name = "lblAvvisoOff"
        Me.lblAvvisoOff.Size = New System.Drawing.Size(200, 13)
        Me.lblAvvisoOff.TabIndex = 22
        Me.lblAvvisoOff.Text = "Avviso sonoro: spento (decimi di s)"
        '
        'numAvvisoOff
        '
        Me.numAvvisoOff.Location = New System.Drawing.Point(240, 376)
        Me.numAvvisoOff.Name = "numAvvisoOff"
        Me.numAvvisoOff.Size = New System.Drawing.Size(120, 20)
        Me.numAvvisoOff.TabIndex = 23
        '
        'lblAvvisoRipetizioni
        '
        Me.lblAvvisoRipetizioni.AutoSize = True
        Me.lblAvvisoRipetizioni.Location = New System.Drawing.Point(12, 408)
        Me.lblAvvisoRipetizioni.Name = "lblAvvisoRipetizioni"
        Me.lblAvvisoRipetizioni.Size = New System.Drawing.Size(200, 13)
        Me.lblAvvisoRipetizioni.TabIndex = 24
        Me.lblAvvisoRipetizioni.Text = "Avviso sonoro: ripetizioni"
        '
        'numAvvisoRipetizioni
        '
        Me.numAvvisoRipetizioni.Location = New System.Drawing.Point(240, 404)
        Me.numAvvisoRipetizioni.Name = "numAvvisoRipetizioni"
        Me.numAvvisoRipetizioni.Size = New System.Drawing.Size(120, 20)
        Me.numAvvisoRipetizioni.TabIndex = 25
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(204, 440)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 26
        Me.btnOk.Text = "Salva"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Location = New System.Drawing.Point(285, 440)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(75, 23)
        Me.btnAnnulla.TabIndex = 27
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'Settings
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(372, 475)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.numAvvisoRipetizioni)
        Me.Controls.Add(Me.lblAvvisoRipetizioni)
        Me.Controls.Add(Me.numAvvisoOff)
        Me.Controls.Add(Me.lblAvvisoOff)
        Me.Controls.Add(Me.numAvvisoOn)
        Me.Controls.Add(Me.lblAvvisoOn)
        Me.Controls.Add(Me.cboDirezioneIngresso)
        Me.Controls.Add(Me.lblDirezioneIngresso)
        Me.Controls.Add(Me.chkAbilitaRiprStato)
        Me.Controls.Add(Me.chkAbilitaSilenzioso)
        Me.Controls.Add(Me.cboDirezioneGettone)
        Me.Controls.Add(Me.lblDirezioneGettone)
        Me.Controls.Add(Me.chkAbilitaAntiscavalco)
        Me.Controls.Add(Me.cboDirezioneIncDec)
        Me.Controls.Add(Me.lblDirezioneIncDec)
        Me.Controls.Add(Me.numPersonePresenti)
        Me.Controls.Add(Me.lblPersonePresenti)
        Me.Controls.Add(Me.numCapMax)
        Me.Controls.Add(Me.lblCapMax)
        Me.Controls.Add(Me.chkAbilitaCapMax)
        Me.Controls.Add(Me.numCicalina)
        Me.Controls.Add(Me.lblCicalina)
        Me.Controls.Add(Me.numBaseDeiTempi)
        Me.Controls.Add(Me.lblBaseDeiTempi)
        Me.Controls.Add(Me.numTempoAttesa)
        Me.Controls.Add(Me.lblTempoAttesa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Settings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Programmazione"
        CType(Me.numTempoAttesa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBaseDeiTempi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCicalina, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCapMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPersonePresenti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAvvisoOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAvvisoOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAvvisoRipetizioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTempoAttesa As System.Windows.Forms.Label
    Friend WithEvents numTempoAttesa As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBaseDeiTempi As System.Windows.Forms.Label
    Friend WithEvents numBaseDeiTempi As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCicalina As System.Windows.Forms.Label
    Friend WithEvents numCicalina As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkAbilitaCapMax As System.Windows.Forms.CheckBox
    Friend WithEvents lblCapMax As System.Windows.Forms.Label
    Friend WithEvents numCapMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPersonePresenti As System.Windows.Forms.Label
    Friend WithEvents numPersonePresenti As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDirezioneIncDec As System.Windows.Forms.Label
    Friend WithEvents cboDirezioneIncDec As System.Windows.Forms.ComboBox
    Friend WithEvents chkAbilitaAntiscavalco As System.Windows.Forms.CheckBox
    Friend WithEvents lblDirezioneGettone As System.Windows.Forms.Label
    Friend WithEvents cboDirezioneGettone As System.Windows.Forms.ComboBox
    Friend WithEvents chkAbilitaSilenzioso As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbilitaRiprStato As System.Windows.Forms.CheckBox
    Friend WithEvents lblDirezioneIngresso As System.Windows.Forms.Label
    Friend WithEvents cboDirezioneIngresso As System.Windows.Forms.ComboBox
    Friend WithEvents lblAvvisoOn As System.Windows.Forms.Label
    Friend WithEvents numAvvisoOn As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAvvisoOff As System.Windows.Forms.Label
    Friend WithEvents numAvvisoOff As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAvvisoRipetizioni As System.Windows.Forms.Label
    Friend WithEvents numAvvisoRipetizioni As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
End Class
