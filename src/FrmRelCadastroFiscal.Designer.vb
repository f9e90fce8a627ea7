<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelCadastroFiscal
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
        Me.TxtCodigoFin = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCodigoIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaNome = New System.Windows.Forms.RadioButton()
        Me.RaCodigo = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaVisita = New System.Windows.Forms.RadioButton()
        Me.RaResumida = New System.Windows.Forms.RadioButton()
        Me.RaDet = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RaAtivos = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmbRegime = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CmbLogradouro = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.CmbBairro = New System.Windows.Forms.ComboBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.CmbTipoCadastro = New System.Windows.Forms.ComboBox()
        Me.RaNotaSim = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.CmbCnae = New System.Windows.Forms.ComboBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.RaAberturaSomente = New System.Windows.Forms.RadioButton()
        Me.RaAberturaAte = New System.Windows.Forms.RadioButton()
        Me.TxtAbertura = New System.Windows.Forms.TextBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.RaSimplesNaoOptante = New System.Windows.Forms.RadioButton()
        Me.RaSimplesOptante = New System.Windows.Forms.RadioButton()
        Me.RaSimplesTodos = New System.Windows.Forms.RadioButton()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.cmbTodas = New System.Windows.Forms.RadioButton()
        Me.cmbOutras = New System.Windows.Forms.RadioButton()
        Me.cmbAtual = New System.Windows.Forms.RadioButton()
        Me.RaInativo = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtCodigoFin
        '
        Me.TxtCodigoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoFin.Location = New System.Drawing.Point(212, 26)
        Me.TxtCodigoFin.MaxLength = 9
        Me.TxtCodigoFin.Name = "TxtCodigoFin"
        Me.TxtCodigoFin.Size = New System.Drawing.Size(114, 24)
        Me.TxtCodigoFin.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(224, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Código Final"
        '
        'TxtCodigoIni
        '
        Me.TxtCodigoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoIni.Location = New System.Drawing.Point(63, 26)
        Me.TxtCodigoIni.MaxLength = 9
        Me.TxtCodigoIni.Name = "TxtCodigoIni"
        Me.TxtCodigoIni.Size = New System.Drawing.Size(114, 24)
        Me.TxtCodigoIni.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(77, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Código Inicial"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaNome)
        Me.GroupBox1.Controls.Add(Me.RaCodigo)
        Me.GroupBox1.Location = New System.Drawing.Point(200, 441)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(169, 47)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ordenação"
        '
        'RaNome
        '
        Me.RaNome.AutoSize = True
        Me.RaNome.Location = New System.Drawing.Point(79, 19)
        Me.RaNome.Name = "RaNome"
        Me.RaNome.Size = New System.Drawing.Size(88, 17)
        Me.RaNome.TabIndex = 1
        Me.RaNome.Text = "Razão Social"
        Me.RaNome.UseVisualStyleBackColor = True
        '
        'RaCodigo
        '
        Me.RaCodigo.AutoSize = True
        Me.RaCodigo.Checked = True
        Me.RaCodigo.Location = New System.Drawing.Point(17, 19)
        Me.RaCodigo.Name = "RaCodigo"
        Me.RaCodigo.Size = New System.Drawing.Size(58, 17)
        Me.RaCodigo.TabIndex = 0
        Me.RaCodigo.TabStop = True
        Me.RaCodigo.Text = "Código"
        Me.RaCodigo.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(242, 494)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(127, 31)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaVisita)
        Me.GroupBox2.Controls.Add(Me.RaResumida)
        Me.GroupBox2.Controls.Add(Me.RaDet)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 383)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(242, 48)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tipo"
        '
        'RaVisita
        '
        Me.RaVisita.AutoSize = True
        Me.RaVisita.Location = New System.Drawing.Point(159, 19)
        Me.RaVisita.Name = "RaVisita"
        Me.RaVisita.Size = New System.Drawing.Size(82, 17)
        Me.RaVisita.TabIndex = 2
        Me.RaVisita.Text = "Termo visita"
        Me.RaVisita.UseVisualStyleBackColor = True
        '
        'RaResumida
        '
        Me.RaResumida.AutoSize = True
        Me.RaResumida.Location = New System.Drawing.Point(84, 19)
        Me.RaResumida.Name = "RaResumida"
        Me.RaResumida.Size = New System.Drawing.Size(72, 17)
        Me.RaResumida.TabIndex = 1
        Me.RaResumida.Text = "Resumida"
        Me.RaResumida.UseVisualStyleBackColor = True
        '
        'RaDet
        '
        Me.RaDet.AutoSize = True
        Me.RaDet.Checked = True
        Me.RaDet.Location = New System.Drawing.Point(6, 19)
        Me.RaDet.Name = "RaDet"
        Me.RaDet.Size = New System.Drawing.Size(74, 17)
        Me.RaDet.TabIndex = 0
        Me.RaDet.TabStop = True
        Me.RaDet.Text = "Detalhada"
        Me.RaDet.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RaInativo)
        Me.GroupBox3.Controls.Add(Me.RaAtivos)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 441)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(183, 46)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Situação"
        '
        'RaAtivos
        '
        Me.RaAtivos.AutoSize = True
        Me.RaAtivos.Location = New System.Drawing.Point(67, 19)
        Me.RaAtivos.Name = "RaAtivos"
        Me.RaAtivos.Size = New System.Drawing.Size(54, 17)
        Me.RaAtivos.TabIndex = 2
        Me.RaAtivos.Text = "Ativos"
        Me.RaAtivos.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(55, 17)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Todos"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CmbRegime)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 54)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(358, 50)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Regime"
        '
        'CmbRegime
        '
        Me.CmbRegime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRegime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbRegime.FormattingEnabled = True
        Me.CmbRegime.Items.AddRange(New Object() {"MEI", "OUTROS", "FIXO ANUAL", "AUTONOMO", "MICROEMPRESA MUNICIPAL", "ESTIMATIVA", "SOCIEDADE DE PROFISSIONAIS", "COOPERATIVA", "MICROEMPRESÁRIO E EMPRESA DE PEQUENO PORTE (ME EPP)"})
        Me.CmbRegime.Location = New System.Drawing.Point(6, 18)
        Me.CmbRegime.Name = "CmbRegime"
        Me.CmbRegime.Size = New System.Drawing.Size(344, 24)
        Me.CmbRegime.TabIndex = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CmbLogradouro)
        Me.GroupBox5.Location = New System.Drawing.Point(11, 207)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(358, 55)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Logradouro"
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbLogradouro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLogradouro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.Location = New System.Drawing.Point(8, 20)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(342, 24)
        Me.CmbLogradouro.TabIndex = 1
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CmbBairro)
        Me.GroupBox7.Location = New System.Drawing.Point(11, 266)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(358, 55)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Bairro"
        '
        'CmbBairro
        '
        Me.CmbBairro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbBairro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbBairro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBairro.FormattingEnabled = True
        Me.CmbBairro.Location = New System.Drawing.Point(8, 20)
        Me.CmbBairro.Name = "CmbBairro"
        Me.CmbBairro.Size = New System.Drawing.Size(342, 24)
        Me.CmbBairro.TabIndex = 1
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.CmbTipoCadastro)
        Me.GroupBox8.Location = New System.Drawing.Point(11, 154)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(211, 50)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Tipo do Cadastro"
        '
        'CmbTipoCadastro
        '
        Me.CmbTipoCadastro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipoCadastro.FormattingEnabled = True
        Me.CmbTipoCadastro.Items.AddRange(New Object() {"EPP", "ME", "MEI", "OUTROS", "SIMPLES NACIONAL", "FIXO ANUAL", "AUTONOMO"})
        Me.CmbTipoCadastro.Location = New System.Drawing.Point(6, 18)
        Me.CmbTipoCadastro.Name = "CmbTipoCadastro"
        Me.CmbTipoCadastro.Size = New System.Drawing.Size(199, 24)
        Me.CmbTipoCadastro.TabIndex = 1
        '
        'RaNotaSim
        '
        Me.RaNotaSim.AutoSize = True
        Me.RaNotaSim.Location = New System.Drawing.Point(6, 19)
        Me.RaNotaSim.Name = "RaNotaSim"
        Me.RaNotaSim.Size = New System.Drawing.Size(42, 17)
        Me.RaNotaSim.TabIndex = 0
        Me.RaNotaSim.Text = "Sim"
        Me.RaNotaSim.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(54, 19)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(55, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Todos"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioButton2)
        Me.GroupBox6.Controls.Add(Me.RaNotaSim)
        Me.GroupBox6.Location = New System.Drawing.Point(259, 383)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(110, 48)
        Me.GroupBox6.TabIndex = 10
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Nota Eletrônica"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CmbCnae)
        Me.GroupBox9.Location = New System.Drawing.Point(11, 323)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(358, 55)
        Me.GroupBox9.TabIndex = 8
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "CNAE"
        '
        'CmbCnae
        '
        Me.CmbCnae.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCnae.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCnae.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCnae.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCnae.FormattingEnabled = True
        Me.CmbCnae.Location = New System.Drawing.Point(8, 20)
        Me.CmbCnae.Name = "CmbCnae"
        Me.CmbCnae.Size = New System.Drawing.Size(342, 24)
        Me.CmbCnae.TabIndex = 1
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RaAberturaSomente)
        Me.GroupBox10.Controls.Add(Me.RaAberturaAte)
        Me.GroupBox10.Controls.Add(Me.TxtAbertura)
        Me.GroupBox10.Location = New System.Drawing.Point(228, 154)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(141, 50)
        Me.GroupBox10.TabIndex = 5
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Abertura no Exercício:"
        '
        'RaAberturaSomente
        '
        Me.RaAberturaSomente.AutoSize = True
        Me.RaAberturaSomente.Location = New System.Drawing.Point(7, 30)
        Me.RaAberturaSomente.Name = "RaAberturaSomente"
        Me.RaAberturaSomente.Size = New System.Drawing.Size(65, 17)
        Me.RaAberturaSomente.TabIndex = 4
        Me.RaAberturaSomente.Text = "somente"
        Me.RaAberturaSomente.UseVisualStyleBackColor = True
        '
        'RaAberturaAte
        '
        Me.RaAberturaAte.AutoSize = True
        Me.RaAberturaAte.Checked = True
        Me.RaAberturaAte.Location = New System.Drawing.Point(7, 13)
        Me.RaAberturaAte.Name = "RaAberturaAte"
        Me.RaAberturaAte.Size = New System.Drawing.Size(40, 17)
        Me.RaAberturaAte.TabIndex = 3
        Me.RaAberturaAte.TabStop = True
        Me.RaAberturaAte.Text = "até"
        Me.RaAberturaAte.UseVisualStyleBackColor = True
        '
        'TxtAbertura
        '
        Me.TxtAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAbertura.Location = New System.Drawing.Point(84, 19)
        Me.TxtAbertura.MaxLength = 4
        Me.TxtAbertura.Name = "TxtAbertura"
        Me.TxtAbertura.Size = New System.Drawing.Size(41, 24)
        Me.TxtAbertura.TabIndex = 2
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.RaSimplesNaoOptante)
        Me.GroupBox11.Controls.Add(Me.RaSimplesOptante)
        Me.GroupBox11.Controls.Add(Me.RaSimplesTodos)
        Me.GroupBox11.Location = New System.Drawing.Point(11, 106)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(358, 41)
        Me.GroupBox11.TabIndex = 3
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Simples Nacional"
        '
        'RaSimplesNaoOptante
        '
        Me.RaSimplesNaoOptante.AutoSize = True
        Me.RaSimplesNaoOptante.Location = New System.Drawing.Point(254, 18)
        Me.RaSimplesNaoOptante.Name = "RaSimplesNaoOptante"
        Me.RaSimplesNaoOptante.Size = New System.Drawing.Size(86, 17)
        Me.RaSimplesNaoOptante.TabIndex = 6
        Me.RaSimplesNaoOptante.Text = "Não Optante"
        Me.RaSimplesNaoOptante.UseVisualStyleBackColor = True
        '
        'RaSimplesOptante
        '
        Me.RaSimplesOptante.AutoSize = True
        Me.RaSimplesOptante.Location = New System.Drawing.Point(134, 18)
        Me.RaSimplesOptante.Name = "RaSimplesOptante"
        Me.RaSimplesOptante.Size = New System.Drawing.Size(63, 17)
        Me.RaSimplesOptante.TabIndex = 5
        Me.RaSimplesOptante.Text = "Optante"
        Me.RaSimplesOptante.UseVisualStyleBackColor = True
        '
        'RaSimplesTodos
        '
        Me.RaSimplesTodos.AutoSize = True
        Me.RaSimplesTodos.Checked = True
        Me.RaSimplesTodos.Location = New System.Drawing.Point(17, 18)
        Me.RaSimplesTodos.Name = "RaSimplesTodos"
        Me.RaSimplesTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaSimplesTodos.TabIndex = 4
        Me.RaSimplesTodos.TabStop = True
        Me.RaSimplesTodos.Text = "Todos"
        Me.RaSimplesTodos.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.cmbTodas)
        Me.GroupBox12.Controls.Add(Me.cmbOutras)
        Me.GroupBox12.Controls.Add(Me.cmbAtual)
        Me.GroupBox12.Location = New System.Drawing.Point(10, 489)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(226, 36)
        Me.GroupBox12.TabIndex = 10
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Tipo Cidade"
        '
        'cmbTodas
        '
        Me.cmbTodas.AutoSize = True
        Me.cmbTodas.Location = New System.Drawing.Point(157, 16)
        Me.cmbTodas.Name = "cmbTodas"
        Me.cmbTodas.Size = New System.Drawing.Size(55, 17)
        Me.cmbTodas.TabIndex = 2
        Me.cmbTodas.Text = "Todas"
        Me.cmbTodas.UseVisualStyleBackColor = True
        '
        'cmbOutras
        '
        Me.cmbOutras.AutoSize = True
        Me.cmbOutras.Location = New System.Drawing.Point(84, 16)
        Me.cmbOutras.Name = "cmbOutras"
        Me.cmbOutras.Size = New System.Drawing.Size(56, 17)
        Me.cmbOutras.TabIndex = 1
        Me.cmbOutras.Text = "Outras"
        Me.cmbOutras.UseVisualStyleBackColor = True
        '
        'cmbAtual
        '
        Me.cmbAtual.AutoSize = True
        Me.cmbAtual.Checked = True
        Me.cmbAtual.Location = New System.Drawing.Point(18, 16)
        Me.cmbAtual.Name = "cmbAtual"
        Me.cmbAtual.Size = New System.Drawing.Size(49, 17)
        Me.cmbAtual.TabIndex = 0
        Me.cmbAtual.TabStop = True
        Me.cmbAtual.Text = "Atual"
        Me.cmbAtual.UseVisualStyleBackColor = True
        '
        'RaInativo
        '
        Me.RaInativo.AutoSize = True
        Me.RaInativo.Location = New System.Drawing.Point(123, 19)
        Me.RaInativo.Name = "RaInativo"
        Me.RaInativo.Size = New System.Drawing.Size(57, 17)
        Me.RaInativo.TabIndex = 3
        Me.RaInativo.Text = "Inativo"
        Me.RaInativo.UseVisualStyleBackColor = True
        '
        'FrmRelCadastroFiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(381, 529)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TxtCodigoFin)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCodigoIni)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelCadastroFiscal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RELATÓRIO - Cadastro Fiscal"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtCodigoFin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCodigoIni As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaNome As System.Windows.Forms.RadioButton
    Friend WithEvents RaCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaResumida As System.Windows.Forms.RadioButton
    Friend WithEvents RaDet As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RaAtivos As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbRegime As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbLogradouro As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbBairro As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbTipoCadastro As System.Windows.Forms.ComboBox
    Friend WithEvents RaVisita As System.Windows.Forms.RadioButton
    Friend WithEvents RaNotaSim As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbCnae As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtAbertura As System.Windows.Forms.TextBox
    Friend WithEvents RaAberturaSomente As System.Windows.Forms.RadioButton
    Friend WithEvents RaAberturaAte As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents RaSimplesNaoOptante As System.Windows.Forms.RadioButton
    Friend WithEvents RaSimplesOptante As System.Windows.Forms.RadioButton
    Friend WithEvents RaSimplesTodos As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTodas As System.Windows.Forms.RadioButton
    Friend WithEvents cmbOutras As System.Windows.Forms.RadioButton
    Friend WithEvents cmbAtual As System.Windows.Forms.RadioButton
    Friend WithEvents RaInativo As System.Windows.Forms.RadioButton
End Class
