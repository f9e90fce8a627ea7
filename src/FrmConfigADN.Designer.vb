<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfigADN
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConfigADN))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.certificadoButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.certificadoLabel = New System.Windows.Forms.Label()
        Me.validadeLabel = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dataLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.situacaoLabel = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.meiCheckBox = New System.Windows.Forms.CheckBox()
        Me.conveniadoCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.dataConveniadoTextBox = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.homologacaoComboBox = New System.Windows.Forms.ComboBox()
        Me.producaoComboBox = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.sincronizarCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.salvarButton = New System.Windows.Forms.Button()
        Me.CmbEmissorNota = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(297, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Configuração do certificado digital"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(393, 49)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'certificadoButton
        '
        Me.certificadoButton.Location = New System.Drawing.Point(15, 113)
        Me.certificadoButton.Name = "certificadoButton"
        Me.certificadoButton.Size = New System.Drawing.Size(171, 23)
        Me.certificadoButton.TabIndex = 2
        Me.certificadoButton.Text = "IMPORTAR CERTIFICADO A1"
        Me.certificadoButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Nota Nacional"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(297, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "CERTIFICADO"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'certificadoLabel
        '
        Me.certificadoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.certificadoLabel.Location = New System.Drawing.Point(12, 165)
        Me.certificadoLabel.Name = "certificadoLabel"
        Me.certificadoLabel.Size = New System.Drawing.Size(297, 16)
        Me.certificadoLabel.TabIndex = 5
        Me.certificadoLabel.Text = "--"
        Me.certificadoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'validadeLabel
        '
        Me.validadeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.validadeLabel.Location = New System.Drawing.Point(317, 165)
        Me.validadeLabel.Name = "validadeLabel"
        Me.validadeLabel.Size = New System.Drawing.Size(165, 16)
        Me.validadeLabel.TabIndex = 7
        Me.validadeLabel.Text = "--"
        Me.validadeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(317, 149)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(165, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "VALIDADE"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dataLabel
        '
        Me.dataLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataLabel.Location = New System.Drawing.Point(488, 165)
        Me.dataLabel.Name = "dataLabel"
        Me.dataLabel.Size = New System.Drawing.Size(138, 16)
        Me.dataLabel.TabIndex = 9
        Me.dataLabel.Text = "--"
        Me.dataLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(488, 149)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(138, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "DATA DO CADASTRO"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'situacaoLabel
        '
        Me.situacaoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.situacaoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.situacaoLabel.Location = New System.Drawing.Point(632, 165)
        Me.situacaoLabel.Name = "situacaoLabel"
        Me.situacaoLabel.Size = New System.Drawing.Size(80, 16)
        Me.situacaoLabel.TabIndex = 11
        Me.situacaoLabel.Text = "--"
        Me.situacaoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(632, 149)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "SITUAÇÃO"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(10, 173)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(703, 16)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "_____________________________________________________________________________________________________________________"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 199)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(297, 21)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Sincronizar NFS-e MEI"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(12, 215)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(393, 23)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Busca as notas fiscais MEI na Nota Nacional, registra-as na Nota Fiscal MILELOR."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'meiCheckBox
        '
        Me.meiCheckBox.AutoSize = True
        Me.meiCheckBox.Location = New System.Drawing.Point(416, 206)
        Me.meiCheckBox.Name = "meiCheckBox"
        Me.meiCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.meiCheckBox.TabIndex = 15
        Me.meiCheckBox.UseVisualStyleBackColor = True
        '
        'conveniadoCheckBox
        '
        Me.conveniadoCheckBox.AutoSize = True
        Me.conveniadoCheckBox.Location = New System.Drawing.Point(416, 256)
        Me.conveniadoCheckBox.Name = "conveniadoCheckBox"
        Me.conveniadoCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.conveniadoCheckBox.TabIndex = 18
        Me.conveniadoCheckBox.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 249)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(297, 21)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Município conveniado com a nota nacional"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(12, 265)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(393, 23)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Determina se a entidade está conveniada com o sistema da Nota Fiscal Nacional."
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dataConveniadoTextBox
        '
        Me.dataConveniadoTextBox.Enabled = False
        Me.dataConveniadoTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataConveniadoTextBox.Location = New System.Drawing.Point(15, 311)
        Me.dataConveniadoTextBox.Name = "dataConveniadoTextBox"
        Me.dataConveniadoTextBox.Size = New System.Drawing.Size(100, 22)
        Me.dataConveniadoTextBox.TabIndex = 19
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(12, 295)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(101, 16)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Data do convênio *"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(114, 311)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(16, 22)
        Me.DateTimePicker1.TabIndex = 21
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(10, 232)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(703, 16)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "_____________________________________________________________________________________________________________________"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(10, 333)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(703, 16)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "_____________________________________________________________________________________________________________________"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(12, 352)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(297, 21)
        Me.Label20.TabIndex = 24
        Me.Label20.Text = "Situação do convênio"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(12, 376)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(101, 16)
        Me.Label21.TabIndex = 26
        Me.Label21.Text = "Em homologação"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'homologacaoComboBox
        '
        Me.homologacaoComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.homologacaoComboBox.Enabled = False
        Me.homologacaoComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homologacaoComboBox.FormattingEnabled = True
        Me.homologacaoComboBox.Items.AddRange(New Object() {"NÃO_CONVENIADO", "CONVENIADO"})
        Me.homologacaoComboBox.Location = New System.Drawing.Point(15, 395)
        Me.homologacaoComboBox.Name = "homologacaoComboBox"
        Me.homologacaoComboBox.Size = New System.Drawing.Size(152, 24)
        Me.homologacaoComboBox.TabIndex = 27
        '
        'producaoComboBox
        '
        Me.producaoComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.producaoComboBox.Enabled = False
        Me.producaoComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.producaoComboBox.FormattingEnabled = True
        Me.producaoComboBox.Items.AddRange(New Object() {"NÃO_CONVENIADO", "CONVENIADO"})
        Me.producaoComboBox.Location = New System.Drawing.Point(173, 395)
        Me.producaoComboBox.Name = "producaoComboBox"
        Me.producaoComboBox.Size = New System.Drawing.Size(150, 24)
        Me.producaoComboBox.TabIndex = 29
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(170, 376)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(101, 16)
        Me.Label22.TabIndex = 28
        Me.Label22.Text = "Em produção"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(10, 420)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(703, 16)
        Me.Label23.TabIndex = 30
        Me.Label23.Text = "_____________________________________________________________________________________________________________________"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sincronizarCheckBox
        '
        Me.sincronizarCheckBox.AutoSize = True
        Me.sincronizarCheckBox.Enabled = False
        Me.sincronizarCheckBox.Location = New System.Drawing.Point(416, 446)
        Me.sincronizarCheckBox.Name = "sincronizarCheckBox"
        Me.sincronizarCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.sincronizarCheckBox.TabIndex = 33
        Me.sincronizarCheckBox.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(12, 439)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(297, 21)
        Me.Label24.TabIndex = 31
        Me.Label24.Text = "Sincronizar NFS-e com ADN"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(12, 455)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(393, 32)
        Me.Label25.TabIndex = 32
        Me.Label25.Text = "Ao marcar este parâmetro o sistema inicia o envio das notas fiscais para o Ambien" & _
    "te de Dados Nacional (ADN), conforme layout da Nota Nacional."
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'salvarButton
        '
        Me.salvarButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.salvarButton.Image = My.Resources.Resources.check
        Me.salvarButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.salvarButton.Location = New System.Drawing.Point(604, 18)
        Me.salvarButton.Name = "salvarButton"
        Me.salvarButton.Size = New System.Drawing.Size(108, 82)
        Me.salvarButton.TabIndex = 34
        Me.salvarButton.Text = "APLICAR CONFIGURAÇÕES"
        Me.salvarButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.salvarButton.UseVisualStyleBackColor = True
        '
        'CmbEmissorNota
        '
        Me.CmbEmissorNota.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEmissorNota.Enabled = False
        Me.CmbEmissorNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbEmissorNota.FormattingEnabled = True
        Me.CmbEmissorNota.Items.AddRange(New Object() {"EMISSOR_PROPRIO", "EMISSOR_NACIONAL"})
        Me.CmbEmissorNota.Location = New System.Drawing.Point(352, 395)
        Me.CmbEmissorNota.Name = "CmbEmissorNota"
        Me.CmbEmissorNota.Size = New System.Drawing.Size(360, 24)
        Me.CmbEmissorNota.TabIndex = 30
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(349, 376)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 16)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Emissor Nota Fiscal"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmConfigADN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 497)
        Me.Controls.Add(Me.CmbEmissorNota)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.salvarButton)
        Me.Controls.Add(Me.sincronizarCheckBox)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.producaoComboBox)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.homologacaoComboBox)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.dataConveniadoTextBox)
        Me.Controls.Add(Me.conveniadoCheckBox)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.meiCheckBox)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.situacaoLabel)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.dataLabel)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.validadeLabel)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.certificadoLabel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.certificadoButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label19)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmConfigADN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração Nota Nacional"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents certificadoButton As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents certificadoLabel As Label
    Friend WithEvents validadeLabel As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents dataLabel As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents situacaoLabel As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents meiCheckBox As CheckBox
    Friend WithEvents conveniadoCheckBox As CheckBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents dataConveniadoTextBox As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents homologacaoComboBox As ComboBox
    Friend WithEvents producaoComboBox As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents sincronizarCheckBox As CheckBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents salvarButton As Button
    Friend WithEvents CmbEmissorNota As ComboBox
    Friend WithEvents Label5 As Label
End Class
