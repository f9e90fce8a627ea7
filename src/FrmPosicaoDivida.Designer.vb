<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPosicaoDivida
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChAjuizados = New System.Windows.Forms.CheckBox()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChPrescrito = New System.Windows.Forms.CheckBox()
        Me.ChCertidao = New System.Windows.Forms.CheckBox()
        Me.ChAtualizado = New System.Windows.Forms.CheckBox()
        Me.lblreferencia = New System.Windows.Forms.Label()
        Me.ChExercicio = New System.Windows.Forms.CheckBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaPar = New System.Windows.Forms.RadioButton()
        Me.RaParcelamentoNao = New System.Windows.Forms.RadioButton()
        Me.RaParcelamentoSim = New System.Windows.Forms.RadioButton()
        Me.ChAgrupado = New System.Windows.Forms.CheckBox()
        Me.CmbTipo = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ChSimplificado = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChAjuizados)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ChPrescrito)
        Me.GroupBox1.Controls.Add(Me.ChCertidao)
        Me.GroupBox1.Controls.Add(Me.ChAtualizado)
        Me.GroupBox1.Controls.Add(Me.lblreferencia)
        Me.GroupBox1.Controls.Add(Me.ChExercicio)
        Me.GroupBox1.Controls.Add(Me.PictureCarregando)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.ChAgrupado)
        Me.GroupBox1.Controls.Add(Me.CmbTipo)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CmbSistema)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtDataFinal)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.TxtDataInicial)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(615, 192)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'ChAjuizados
        '
        Me.ChAjuizados.AutoSize = True
        Me.ChAjuizados.Location = New System.Drawing.Point(454, 143)
        Me.ChAjuizados.Name = "ChAjuizados"
        Me.ChAjuizados.Size = New System.Drawing.Size(71, 17)
        Me.ChAjuizados.TabIndex = 153
        Me.ChAjuizados.Text = "Ajuizados"
        Me.ChAjuizados.UseVisualStyleBackColor = True
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.White
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(182, 74)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(44, 24)
        Me.TxtExercicio.TabIndex = 152
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(167, 16)
        Me.Label3.TabIndex = 151
        Me.Label3.Text = "Filtrar somente o exercício:"
        '
        'ChPrescrito
        '
        Me.ChPrescrito.AutoSize = True
        Me.ChPrescrito.Location = New System.Drawing.Point(454, 163)
        Me.ChPrescrito.Name = "ChPrescrito"
        Me.ChPrescrito.Size = New System.Drawing.Size(156, 17)
        Me.ChPrescrito.TabIndex = 150
        Me.ChPrescrito.Text = "Somente Débitos Prescritos"
        Me.ChPrescrito.UseVisualStyleBackColor = True
        '
        'ChCertidao
        '
        Me.ChCertidao.AutoSize = True
        Me.ChCertidao.Location = New System.Drawing.Point(454, 124)
        Me.ChCertidao.Name = "ChCertidao"
        Me.ChCertidao.Size = New System.Drawing.Size(122, 17)
        Me.ChCertidao.TabIndex = 149
        Me.ChCertidao.Text = "Contém N.º Certidão"
        Me.ChCertidao.UseVisualStyleBackColor = True
        '
        'ChAtualizado
        '
        Me.ChAtualizado.AutoSize = True
        Me.ChAtualizado.Location = New System.Drawing.Point(454, 69)
        Me.ChAtualizado.Name = "ChAtualizado"
        Me.ChAtualizado.Size = New System.Drawing.Size(105, 17)
        Me.ChAtualizado.TabIndex = 148
        Me.ChAtualizado.Text = "Atualizar Débitos"
        Me.ChAtualizado.UseVisualStyleBackColor = True
        '
        'lblreferencia
        '
        Me.lblreferencia.AutoSize = True
        Me.lblreferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblreferencia.Location = New System.Drawing.Point(155, 15)
        Me.lblreferencia.Name = "lblreferencia"
        Me.lblreferencia.Size = New System.Drawing.Size(125, 16)
        Me.lblreferencia.TabIndex = 147
        Me.lblreferencia.Text = "Data de Referência"
        Me.lblreferencia.Visible = False
        '
        'ChExercicio
        '
        Me.ChExercicio.AutoSize = True
        Me.ChExercicio.Location = New System.Drawing.Point(454, 106)
        Me.ChExercicio.Name = "ChExercicio"
        Me.ChExercicio.Size = New System.Drawing.Size(138, 17)
        Me.ChExercicio.TabIndex = 146
        Me.ChExercicio.Text = "Agrupado por Exercício"
        Me.ChExercicio.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = Global.Arrecadacao.My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(268, 74)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaPar)
        Me.GroupBox2.Controls.Add(Me.RaParcelamentoNao)
        Me.GroupBox2.Controls.Add(Me.RaParcelamentoSim)
        Me.GroupBox2.Location = New System.Drawing.Point(262, 87)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(183, 45)
        Me.GroupBox2.TabIndex = 145
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Parcelamento(s)"
        '
        'RaPar
        '
        Me.RaPar.AutoSize = True
        Me.RaPar.Location = New System.Drawing.Point(110, 18)
        Me.RaPar.Name = "RaPar"
        Me.RaPar.Size = New System.Drawing.Size(67, 17)
        Me.RaPar.TabIndex = 2
        Me.RaPar.Text = "Somente"
        Me.RaPar.UseVisualStyleBackColor = True
        '
        'RaParcelamentoNao
        '
        Me.RaParcelamentoNao.AutoSize = True
        Me.RaParcelamentoNao.Location = New System.Drawing.Point(59, 18)
        Me.RaParcelamentoNao.Name = "RaParcelamentoNao"
        Me.RaParcelamentoNao.Size = New System.Drawing.Size(45, 17)
        Me.RaParcelamentoNao.TabIndex = 1
        Me.RaParcelamentoNao.Text = "Não"
        Me.RaParcelamentoNao.UseVisualStyleBackColor = True
        '
        'RaParcelamentoSim
        '
        Me.RaParcelamentoSim.AutoSize = True
        Me.RaParcelamentoSim.Checked = True
        Me.RaParcelamentoSim.Location = New System.Drawing.Point(6, 18)
        Me.RaParcelamentoSim.Name = "RaParcelamentoSim"
        Me.RaParcelamentoSim.Size = New System.Drawing.Size(42, 17)
        Me.RaParcelamentoSim.TabIndex = 0
        Me.RaParcelamentoSim.TabStop = True
        Me.RaParcelamentoSim.Text = "Sim"
        Me.RaParcelamentoSim.UseVisualStyleBackColor = True
        '
        'ChAgrupado
        '
        Me.ChAgrupado.AutoSize = True
        Me.ChAgrupado.Location = New System.Drawing.Point(454, 88)
        Me.ChAgrupado.Name = "ChAgrupado"
        Me.ChAgrupado.Size = New System.Drawing.Size(141, 17)
        Me.ChAgrupado.TabIndex = 144
        Me.ChAgrupado.Text = "Agrupado por Receita(s)"
        Me.ChAgrupado.UseVisualStyleBackColor = True
        '
        'CmbTipo
        '
        Me.CmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipo.FormattingEnabled = True
        Me.CmbTipo.Items.AddRange(New Object() {"à receber", "Paga(s)", "Cancelada(s)", "Cancelada(s) Parcelamento Menor Valor", "Inscrita(s)"})
        Me.CmbTipo.Location = New System.Drawing.Point(13, 137)
        Me.CmbTipo.Name = "CmbTipo"
        Me.CmbTipo.Size = New System.Drawing.Size(235, 24)
        Me.CmbTipo.TabIndex = 142
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 16)
        Me.Label11.TabIndex = 143
        Me.Label11.Text = "Tipo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(286, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 16)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(289, 35)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(320, 24)
        Me.CmbSistema.TabIndex = 44
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Período"
        '
        'TxtDataFinal
        '
        Me.TxtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFinal.Location = New System.Drawing.Point(158, 35)
        Me.TxtDataFinal.Name = "TxtDataFinal"
        Me.TxtDataFinal.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataFinal.TabIndex = 42
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(136, 39)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 16)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "a"
        '
        'TxtDataInicial
        '
        Me.TxtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataInicial.Location = New System.Drawing.Point(13, 35)
        Me.TxtDataInicial.Name = "TxtDataInicial"
        Me.TxtDataInicial.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataInicial.TabIndex = 40
        '
        'Button1
        '
        Me.Button1.Image = Global.Arrecadacao.My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(499, 201)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(121, 31)
        Me.Button1.TabIndex = 28
        Me.Button1.Text = "Gerar / Imprimir"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ChSimplificado
        '
        Me.ChSimplificado.AutoSize = True
        Me.ChSimplificado.Checked = True
        Me.ChSimplificado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChSimplificado.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChSimplificado.Location = New System.Drawing.Point(398, 209)
        Me.ChSimplificado.Name = "ChSimplificado"
        Me.ChSimplificado.Size = New System.Drawing.Size(82, 17)
        Me.ChSimplificado.TabIndex = 29
        Me.ChSimplificado.Text = "Simplificado"
        Me.ChSimplificado.UseVisualStyleBackColor = True
        '
        'FrmPosicaoDivida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(626, 238)
        Me.Controls.Add(Me.ChSimplificado)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmPosicaoDivida"
        Me.Text = "DÍVIDA ATIVA - Posição"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents CmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents ChAgrupado As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaPar As System.Windows.Forms.RadioButton
    Friend WithEvents RaParcelamentoNao As System.Windows.Forms.RadioButton
    Friend WithEvents RaParcelamentoSim As System.Windows.Forms.RadioButton
    Friend WithEvents ChExercicio As System.Windows.Forms.CheckBox
    Friend WithEvents lblreferencia As System.Windows.Forms.Label
    Friend WithEvents ChAtualizado As System.Windows.Forms.CheckBox
    Friend WithEvents ChCertidao As System.Windows.Forms.CheckBox
    Friend WithEvents ChSimplificado As System.Windows.Forms.CheckBox
    Friend WithEvents ChPrescrito As System.Windows.Forms.CheckBox
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChAjuizados As System.Windows.Forms.CheckBox
End Class
