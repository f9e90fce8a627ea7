Partial Class FrmParcelamento
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmParcelamento))
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtValorCorrigido = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtJuros = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtMulta = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCorrecao = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.ChRepetir = New System.Windows.Forms.CheckBox()
        Me.TxtCadastroFinal = New System.Windows.Forms.TextBox()
        Me.TxtValorLimite = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.BtAdcContribuinte = New System.Windows.Forms.Button()
        Me.ChCorrente = New System.Windows.Forms.CheckBox()
        Me.TxtAnoFinal = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtDesconto = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtNrParcelamento = New System.Windows.Forms.TextBox()
        Me.txtprimeira = New System.Windows.Forms.TextBox()
        Me.TxtWcdsubdivida = New System.Windows.Forms.TextBox()
        Me.TxtWcddivida = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtDataParcelamento = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GrCorrecoes = New System.Windows.Forms.GroupBox()
        Me.ChJuros = New System.Windows.Forms.CheckBox()
        Me.ChMulta = New System.Windows.Forms.CheckBox()
        Me.ChCorrecao = New System.Windows.Forms.CheckBox()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.TxtCodSubDivida = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtCodDivida = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ano = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcela = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cddivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cdsubdivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.correcao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.multa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.juros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.divida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ano_certidao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.numero_certidao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.desconto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_desconto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.correcao_original = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.multa_original = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.juros_original = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.correcao_origem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.multa_origem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.juros_origem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nova_corre_parcto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nova_multa_parcto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nova_juros_parcto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.honorario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ajuizamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtQtdParcela = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.BtConfirma = New System.Windows.Forms.Button()
        Me.BtLimpar = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtVlDesc = New System.Windows.Forms.TextBox()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.txtvalor_desconto = New System.Windows.Forms.TextBox()
        Me.TxtCorrecao_Original = New System.Windows.Forms.TextBox()
        Me.TxtMulta_Original = New System.Windows.Forms.TextBox()
        Me.TxtJuros_Original = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtHonorario = New System.Windows.Forms.TextBox()
        Me.FrameAlteraValor = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.PainelSimulacao = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.BtSimulacao = New System.Windows.Forms.Button()
        Me.GridSimulacao = New System.Windows.Forms.DataGridView()
        Me.n_parcela = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.p_valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtNovoValor = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtVlrAtual = New System.Windows.Forms.TextBox()
        Me.BtAlteraValor = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.FraHonorario = New BlueActivity.Controls.AlphaGradientPanel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtVlrHonorario = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.FrameEntrada = New BlueActivity.Controls.AlphaGradientPanel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtVlrEntrada = New System.Windows.Forms.TextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.BtGerar = New System.Windows.Forms.Button()
        Me.BtCancela = New System.Windows.Forms.Button()
        Me.BtCarne = New System.Windows.Forms.Button()
        Me.BtRequerimento = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TxtUnifica = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Frame.SuspendLayout()
        Me.GrCorrecoes.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtQtdParcela, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameAlteraValor.SuspendLayout()
        Me.PainelSimulacao.SuspendLayout()
        CType(Me.GridSimulacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FraHonorario.SuspendLayout()
        Me.FrameEntrada.SuspendLayout()
        Me.FrameConfirma.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(619, 398)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 13)
        Me.Label15.TabIndex = 141
        Me.Label15.Text = "Valor Corrigido"
        '
        'TxtValorCorrigido
        '
        Me.TxtValorCorrigido.Enabled = False
        Me.TxtValorCorrigido.Location = New System.Drawing.Point(610, 413)
        Me.TxtValorCorrigido.MaxLength = 15
        Me.TxtValorCorrigido.Name = "TxtValorCorrigido"
        Me.TxtValorCorrigido.Size = New System.Drawing.Size(80, 20)
        Me.TxtValorCorrigido.TabIndex = 140
        Me.TxtValorCorrigido.Text = "0,00"
        Me.TxtValorCorrigido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(416, 398)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 139
        Me.Label14.Text = "Juros"
        '
        'TxtJuros
        '
        Me.TxtJuros.Enabled = False
        Me.TxtJuros.Location = New System.Drawing.Point(385, 413)
        Me.TxtJuros.MaxLength = 15
        Me.TxtJuros.Name = "TxtJuros"
        Me.TxtJuros.Size = New System.Drawing.Size(62, 20)
        Me.TxtJuros.TabIndex = 138
        Me.TxtJuros.Text = "0,00"
        Me.TxtJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(343, 398)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 137
        Me.Label13.Text = "Multa"
        '
        'TxtMulta
        '
        Me.TxtMulta.Enabled = False
        Me.TxtMulta.Location = New System.Drawing.Point(312, 413)
        Me.TxtMulta.MaxLength = 15
        Me.TxtMulta.Name = "TxtMulta"
        Me.TxtMulta.Size = New System.Drawing.Size(62, 20)
        Me.TxtMulta.TabIndex = 136
        Me.TxtMulta.Text = "0,00"
        Me.TxtMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(254, 398)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 135
        Me.Label12.Text = "Correção"
        '
        'TxtCorrecao
        '
        Me.TxtCorrecao.Enabled = False
        Me.TxtCorrecao.Location = New System.Drawing.Point(239, 413)
        Me.TxtCorrecao.MaxLength = 15
        Me.TxtCorrecao.Name = "TxtCorrecao"
        Me.TxtCorrecao.Size = New System.Drawing.Size(62, 20)
        Me.TxtCorrecao.TabIndex = 134
        Me.TxtCorrecao.Text = "0,00"
        Me.TxtCorrecao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(201, 398)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 133
        Me.Label11.Text = "Valor"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(154, 398)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 13)
        Me.Label10.TabIndex = 132
        Me.Label10.Text = "Soma"
        '
        'TxtValor
        '
        Me.TxtValor.Enabled = False
        Me.TxtValor.Location = New System.Drawing.Point(157, 413)
        Me.TxtValor.MaxLength = 15
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(72, 20)
        Me.TxtValor.TabIndex = 131
        Me.TxtValor.Text = "0,00"
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.btnImprimir)
        Me.Frame.Controls.Add(Me.ChRepetir)
        Me.Frame.Controls.Add(Me.TxtCadastroFinal)
        Me.Frame.Controls.Add(Me.TxtValorLimite)
        Me.Frame.Controls.Add(Me.Label27)
        Me.Frame.Controls.Add(Me.BtAdcContribuinte)
        Me.Frame.Controls.Add(Me.ChCorrente)
        Me.Frame.Controls.Add(Me.TxtAnoFinal)
        Me.Frame.Controls.Add(Me.Label23)
        Me.Frame.Controls.Add(Me.TxtDesconto)
        Me.Frame.Controls.Add(Me.Label19)
        Me.Frame.Controls.Add(Me.TxtNrParcelamento)
        Me.Frame.Controls.Add(Me.txtprimeira)
        Me.Frame.Controls.Add(Me.TxtWcdsubdivida)
        Me.Frame.Controls.Add(Me.TxtWcddivida)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.TxtDataParcelamento)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.GrCorrecoes)
        Me.Frame.Controls.Add(Me.TxtMes)
        Me.Frame.Controls.Add(Me.TxtCodSubDivida)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.TxtCodDivida)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.TxtParcela)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.TxtAno)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbSistema)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtVencimento)
        Me.Frame.Controls.Add(Me.ShapeContainer1)
        Me.Frame.Location = New System.Drawing.Point(0, 5)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(764, 152)
        Me.Frame.TabIndex = 0
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(435, 56)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 164
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'ChRepetir
        '
        Me.ChRepetir.AutoSize = True
        Me.ChRepetir.Location = New System.Drawing.Point(616, 134)
        Me.ChRepetir.Name = "ChRepetir"
        Me.ChRepetir.Size = New System.Drawing.Size(97, 17)
        Me.ChRepetir.TabIndex = 184
        Me.ChRepetir.Text = "Repetir Vencto"
        Me.ChRepetir.UseVisualStyleBackColor = True
        '
        'TxtCadastroFinal
        '
        Me.TxtCadastroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFinal.Location = New System.Drawing.Point(100, 108)
        Me.TxtCadastroFinal.MaxLength = 0
        Me.TxtCadastroFinal.Name = "TxtCadastroFinal"
        Me.TxtCadastroFinal.Size = New System.Drawing.Size(86, 24)
        Me.TxtCadastroFinal.TabIndex = 7
        Me.TxtCadastroFinal.Visible = False
        '
        'TxtValorLimite
        '
        Me.TxtValorLimite.Location = New System.Drawing.Point(201, 10)
        Me.TxtValorLimite.Name = "TxtValorLimite"
        Me.TxtValorLimite.Size = New System.Drawing.Size(39, 20)
        Me.TxtValorLimite.TabIndex = 162
        Me.TxtValorLimite.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(97, 89)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(95, 16)
        Me.Label27.TabIndex = 183
        Me.Label27.Text = "Cadastro Final"
        Me.Label27.Visible = False
        '
        'BtAdcContribuinte
        '
        Me.BtAdcContribuinte.Image = My.Resources.Resources.incluir_off
        Me.BtAdcContribuinte.Location = New System.Drawing.Point(94, 56)
        Me.BtAdcContribuinte.Name = "BtAdcContribuinte"
        Me.BtAdcContribuinte.Size = New System.Drawing.Size(24, 25)
        Me.BtAdcContribuinte.TabIndex = 181
        Me.BtAdcContribuinte.UseVisualStyleBackColor = True
        '
        'ChCorrente
        '
        Me.ChCorrente.AutoSize = True
        Me.ChCorrente.Location = New System.Drawing.Point(460, 107)
        Me.ChCorrente.Name = "ChCorrente"
        Me.ChCorrente.Size = New System.Drawing.Size(66, 17)
        Me.ChCorrente.TabIndex = 14
        Me.ChCorrente.Text = "Corrente"
        Me.ChCorrente.UseVisualStyleBackColor = True
        '
        'TxtAnoFinal
        '
        Me.TxtAnoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoFinal.Location = New System.Drawing.Point(246, 108)
        Me.TxtAnoFinal.MaxLength = 4
        Me.TxtAnoFinal.Name = "TxtAnoFinal"
        Me.TxtAnoFinal.Size = New System.Drawing.Size(43, 24)
        Me.TxtAnoFinal.TabIndex = 9
        Me.TxtAnoFinal.Text = "9999"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(243, 89)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(46, 16)
        Me.Label23.TabIndex = 76
        Me.Label23.Text = "Ano F."
        '
        'TxtDesconto
        '
        Me.TxtDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDesconto.Location = New System.Drawing.Point(631, 108)
        Me.TxtDesconto.MaxLength = 10
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(53, 24)
        Me.TxtDesconto.TabIndex = 16
        Me.TxtDesconto.Text = "0,00"
        Me.TxtDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(611, 89)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(99, 16)
        Me.Label19.TabIndex = 74
        Me.Label19.Text = "Desc. % Jur. M."
        '
        'TxtNrParcelamento
        '
        Me.TxtNrParcelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNrParcelamento.Location = New System.Drawing.Point(149, 6)
        Me.TxtNrParcelamento.MaxLength = 4
        Me.TxtNrParcelamento.Name = "TxtNrParcelamento"
        Me.TxtNrParcelamento.Size = New System.Drawing.Size(43, 24)
        Me.TxtNrParcelamento.TabIndex = 72
        Me.TxtNrParcelamento.Text = "TxtNrParcelamento"
        Me.TxtNrParcelamento.Visible = False
        '
        'txtprimeira
        '
        Me.txtprimeira.Location = New System.Drawing.Point(246, 31)
        Me.txtprimeira.Name = "txtprimeira"
        Me.txtprimeira.Size = New System.Drawing.Size(29, 20)
        Me.txtprimeira.TabIndex = 153
        Me.txtprimeira.Visible = False
        '
        'TxtWcdsubdivida
        '
        Me.TxtWcdsubdivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWcdsubdivida.Location = New System.Drawing.Point(77, 6)
        Me.TxtWcdsubdivida.MaxLength = 4
        Me.TxtWcdsubdivida.Name = "TxtWcdsubdivida"
        Me.TxtWcdsubdivida.Size = New System.Drawing.Size(43, 24)
        Me.TxtWcdsubdivida.TabIndex = 71
        Me.TxtWcdsubdivida.Text = "TxtWcdsubdivida"
        Me.TxtWcdsubdivida.Visible = False
        '
        'TxtWcddivida
        '
        Me.TxtWcddivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWcddivida.Location = New System.Drawing.Point(11, 6)
        Me.TxtWcddivida.MaxLength = 4
        Me.TxtWcddivida.Name = "TxtWcddivida"
        Me.TxtWcddivida.Size = New System.Drawing.Size(43, 24)
        Me.TxtWcddivida.TabIndex = 70
        Me.TxtWcddivida.Text = "TxtWcddivida"
        Me.TxtWcddivida.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(279, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 16)
        Me.Label16.TabIndex = 69
        Me.Label16.Text = "Parcelado em:"
        '
        'TxtDataParcelamento
        '
        Me.TxtDataParcelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataParcelamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataParcelamento.Location = New System.Drawing.Point(392, 6)
        Me.TxtDataParcelamento.Name = "TxtDataParcelamento"
        Me.TxtDataParcelamento.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataParcelamento.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(710, 94)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 17
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GrCorrecoes
        '
        Me.GrCorrecoes.Controls.Add(Me.ChJuros)
        Me.GrCorrecoes.Controls.Add(Me.ChMulta)
        Me.GrCorrecoes.Controls.Add(Me.ChCorrecao)
        Me.GrCorrecoes.Location = New System.Drawing.Point(529, 82)
        Me.GrCorrecoes.Name = "GrCorrecoes"
        Me.GrCorrecoes.Size = New System.Drawing.Size(77, 67)
        Me.GrCorrecoes.TabIndex = 15
        Me.GrCorrecoes.TabStop = False
        Me.GrCorrecoes.Text = "Calcular"
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChJuros.Location = New System.Drawing.Point(6, 48)
        Me.ChJuros.Name = "ChJuros"
        Me.ChJuros.Size = New System.Drawing.Size(51, 17)
        Me.ChJuros.TabIndex = 2
        Me.ChJuros.Text = "Juros"
        Me.ChJuros.UseVisualStyleBackColor = True
        '
        'ChMulta
        '
        Me.ChMulta.AutoSize = True
        Me.ChMulta.Checked = True
        Me.ChMulta.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChMulta.Location = New System.Drawing.Point(6, 32)
        Me.ChMulta.Name = "ChMulta"
        Me.ChMulta.Size = New System.Drawing.Size(52, 17)
        Me.ChMulta.TabIndex = 1
        Me.ChMulta.Text = "Multa"
        Me.ChMulta.UseVisualStyleBackColor = True
        '
        'ChCorrecao
        '
        Me.ChCorrecao.AutoSize = True
        Me.ChCorrecao.Checked = True
        Me.ChCorrecao.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChCorrecao.Location = New System.Drawing.Point(6, 15)
        Me.ChCorrecao.Name = "ChCorrecao"
        Me.ChCorrecao.Size = New System.Drawing.Size(69, 17)
        Me.ChCorrecao.TabIndex = 0
        Me.ChCorrecao.Text = "Correção"
        Me.ChCorrecao.UseVisualStyleBackColor = True
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(301, 108)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 10
        Me.TxtMes.Text = "99"
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(425, 108)
        Me.TxtCodSubDivida.MaxLength = 10
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodSubDivida.TabIndex = 13
        Me.TxtCodSubDivida.Text = "99"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(426, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 16)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "SD"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodDivida.Location = New System.Drawing.Point(390, 108)
        Me.TxtCodDivida.MaxLength = 10
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodDivida.TabIndex = 12
        Me.TxtCodDivida.Text = "99"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(395, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "D"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(350, 108)
        Me.TxtParcela.MaxLength = 10
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(31, 24)
        Me.TxtParcela.TabIndex = 11
        Me.TxtParcela.Text = "99"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(339, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 16)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Parcela"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(299, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 16)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Mês"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(196, 108)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 8
        Me.TxtAno.Text = "9999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(193, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Ano I."
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(8, 108)
        Me.TxtCadastro.MaxLength = 0
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(178, 24)
        Me.TxtCadastro.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Cadastro"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(462, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(465, 57)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(290, 24)
        Me.CmbSistema.TabIndex = 5
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(120, 57)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(314, 24)
        Me.CmbContribuinte.TabIndex = 4
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(7, 57)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(87, 24)
        Me.TxtContribuinte.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Contribuinte"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(540, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 16)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Vencimento:"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(636, 6)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 2
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(762, 150)
        Me.ShapeContainer1.TabIndex = 67
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.Gray
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 0
        Me.LineShape1.X2 = 761
        Me.LineShape1.Y1 = 33
        Me.LineShape1.Y2 = 33
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.sistema, Me.cadastro, Me.ano, Me.mes, Me.parcela, Me.cddivida, Me.cdsubdivida, Me.valor, Me.correcao, Me.multa, Me.juros, Me.corrigido, Me.vencimento, Me.divida, Me.ano_certidao, Me.numero_certidao, Me.desconto, Me.valor_desconto, Me.correcao_original, Me.multa_original, Me.juros_original, Me.correcao_origem, Me.multa_origem, Me.juros_origem, Me.nova_corre_parcto, Me.nova_multa_parcto, Me.nova_juros_parcto, Me.honorario, Me.ajuizamento})
        Me.GridItens.Location = New System.Drawing.Point(0, 161)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(764, 234)
        Me.GridItens.TabIndex = 130
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'sistema
        '
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.ReadOnly = True
        Me.sistema.Width = 50
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro/Guia"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.ReadOnly = True
        Me.cadastro.Width = 80
        '
        'ano
        '
        Me.ano.HeaderText = "Ano"
        Me.ano.Name = "ano"
        Me.ano.ReadOnly = True
        Me.ano.Width = 40
        '
        'mes
        '
        Me.mes.HeaderText = "Mês"
        Me.mes.Name = "mes"
        Me.mes.ReadOnly = True
        Me.mes.Width = 30
        '
        'parcela
        '
        Me.parcela.HeaderText = "Parcela"
        Me.parcela.Name = "parcela"
        Me.parcela.ReadOnly = True
        Me.parcela.Width = 50
        '
        'cddivida
        '
        Me.cddivida.HeaderText = "D"
        Me.cddivida.Name = "cddivida"
        Me.cddivida.ReadOnly = True
        Me.cddivida.Width = 25
        '
        'cdsubdivida
        '
        Me.cdsubdivida.HeaderText = "SB"
        Me.cdsubdivida.Name = "cdsubdivida"
        Me.cdsubdivida.ReadOnly = True
        Me.cdsubdivida.Width = 30
        '
        'valor
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle5
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 80
        '
        'correcao
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.correcao.DefaultCellStyle = DataGridViewCellStyle6
        Me.correcao.HeaderText = "Correção"
        Me.correcao.Name = "correcao"
        Me.correcao.ReadOnly = True
        Me.correcao.Width = 60
        '
        'multa
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.multa.DefaultCellStyle = DataGridViewCellStyle7
        Me.multa.HeaderText = "Multa"
        Me.multa.Name = "multa"
        Me.multa.ReadOnly = True
        Me.multa.Width = 60
        '
        'juros
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.juros.DefaultCellStyle = DataGridViewCellStyle1
        Me.juros.HeaderText = "Juros"
        Me.juros.Name = "juros"
        Me.juros.ReadOnly = True
        Me.juros.Width = 60
        '
        'corrigido
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.corrigido.DefaultCellStyle = DataGridViewCellStyle2
        Me.corrigido.HeaderText = "Vlr. Corrigido"
        Me.corrigido.Name = "corrigido"
        Me.corrigido.ReadOnly = True
        Me.corrigido.Width = 90
        '
        'vencimento
        '
        Me.vencimento.HeaderText = "Vencimento"
        Me.vencimento.Name = "vencimento"
        Me.vencimento.ReadOnly = True
        Me.vencimento.Width = 80
        '
        'divida
        '
        Me.divida.HeaderText = "Dívida"
        Me.divida.Name = "divida"
        Me.divida.ReadOnly = True
        Me.divida.Width = 80
        '
        'ano_certidao
        '
        Me.ano_certidao.HeaderText = "Ano Certidão"
        Me.ano_certidao.Name = "ano_certidao"
        Me.ano_certidao.ReadOnly = True
        '
        'numero_certidao
        '
        Me.numero_certidao.HeaderText = "Certidão N.º"
        Me.numero_certidao.Name = "numero_certidao"
        Me.numero_certidao.ReadOnly = True
        Me.numero_certidao.Width = 90
        '
        'desconto
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.desconto.DefaultCellStyle = DataGridViewCellStyle3
        Me.desconto.HeaderText = "Desconto"
        Me.desconto.Name = "desconto"
        Me.desconto.Width = 60
        '
        'valor_desconto
        '
        Me.valor_desconto.HeaderText = "valor_desconto"
        Me.valor_desconto.Name = "valor_desconto"
        Me.valor_desconto.Visible = False
        '
        'correcao_original
        '
        Me.correcao_original.HeaderText = "correcao_original"
        Me.correcao_original.Name = "correcao_original"
        Me.correcao_original.Visible = False
        '
        'multa_original
        '
        Me.multa_original.HeaderText = "multa_original"
        Me.multa_original.Name = "multa_original"
        Me.multa_original.Visible = False
        '
        'juros_original
        '
        Me.juros_original.HeaderText = "juros_original"
        Me.juros_original.Name = "juros_original"
        Me.juros_original.Visible = False
        '
        'correcao_origem
        '
        Me.correcao_origem.HeaderText = "correcao_origem"
        Me.correcao_origem.Name = "correcao_origem"
        Me.correcao_origem.Visible = False
        '
        'multa_origem
        '
        Me.multa_origem.HeaderText = "multa_origem"
        Me.multa_origem.Name = "multa_origem"
        Me.multa_origem.Visible = False
        '
        'juros_origem
        '
        Me.juros_origem.HeaderText = "juros_origem"
        Me.juros_origem.Name = "juros_origem"
        Me.juros_origem.Visible = False
        '
        'nova_corre_parcto
        '
        Me.nova_corre_parcto.HeaderText = "nova_corre_parcto"
        Me.nova_corre_parcto.Name = "nova_corre_parcto"
        Me.nova_corre_parcto.Visible = False
        '
        'nova_multa_parcto
        '
        Me.nova_multa_parcto.HeaderText = "nova_multa_parcto"
        Me.nova_multa_parcto.Name = "nova_multa_parcto"
        Me.nova_multa_parcto.Visible = False
        '
        'nova_juros_parcto
        '
        Me.nova_juros_parcto.HeaderText = "nova_juros_parcto"
        Me.nova_juros_parcto.Name = "nova_juros_parcto"
        Me.nova_juros_parcto.Visible = False
        '
        'honorario
        '
        Me.honorario.HeaderText = "honorario"
        Me.honorario.Name = "honorario"
        '
        'ajuizamento
        '
        Me.ajuizamento.HeaderText = "Ajuizamento"
        Me.ajuizamento.Name = "ajuizamento"
        '
        'TxtQtdParcela
        '
        Me.TxtQtdParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtdParcela.Location = New System.Drawing.Point(704, 413)
        Me.TxtQtdParcela.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.TxtQtdParcela.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TxtQtdParcela.Name = "TxtQtdParcela"
        Me.TxtQtdParcela.Size = New System.Drawing.Size(43, 20)
        Me.TxtQtdParcela.TabIndex = 143
        Me.TxtQtdParcela.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(701, 398)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(54, 13)
        Me.Label17.TabIndex = 144
        Me.Label17.Text = "Parcela(s)"
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.editar2
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(218, 437)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 30)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Altera Vlr."
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'BtConfirma
        '
        Me.BtConfirma.Image = My.Resources.Resources.icon_primary_confirma
        Me.BtConfirma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtConfirma.Location = New System.Drawing.Point(549, 437)
        Me.BtConfirma.Name = "BtConfirma"
        Me.BtConfirma.Size = New System.Drawing.Size(80, 30)
        Me.BtConfirma.TabIndex = 1
        Me.BtConfirma.Text = "Confirma"
        Me.BtConfirma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtConfirma.UseVisualStyleBackColor = True
        '
        'BtLimpar
        '
        Me.BtLimpar.Image = My.Resources.Resources.limpar
        Me.BtLimpar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtLimpar.Location = New System.Drawing.Point(468, 437)
        Me.BtLimpar.Name = "BtLimpar"
        Me.BtLimpar.Size = New System.Drawing.Size(80, 30)
        Me.BtLimpar.TabIndex = 6
        Me.BtLimpar.Text = "Limpar"
        Me.BtLimpar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtLimpar.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(471, 398)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 13)
        Me.Label24.TabIndex = 151
        Me.Label24.Text = "Desconto"
        '
        'TxtVlDesc
        '
        Me.TxtVlDesc.Enabled = False
        Me.TxtVlDesc.Location = New System.Drawing.Point(459, 413)
        Me.TxtVlDesc.MaxLength = 15
        Me.TxtVlDesc.Name = "TxtVlDesc"
        Me.TxtVlDesc.Size = New System.Drawing.Size(62, 20)
        Me.TxtVlDesc.TabIndex = 150
        Me.TxtVlDesc.Text = "0,00"
        Me.TxtVlDesc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Checked = True
        Me.ch_sel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_sel.Location = New System.Drawing.Point(4, 413)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(109, 17)
        Me.ch_sel.TabIndex = 152
        Me.ch_sel.Text = "Selecionar Todos"
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'txtvalor_desconto
        '
        Me.txtvalor_desconto.Location = New System.Drawing.Point(301, 361)
        Me.txtvalor_desconto.Name = "txtvalor_desconto"
        Me.txtvalor_desconto.Size = New System.Drawing.Size(48, 20)
        Me.txtvalor_desconto.TabIndex = 154
        Me.txtvalor_desconto.Visible = False
        '
        'TxtCorrecao_Original
        '
        Me.TxtCorrecao_Original.Location = New System.Drawing.Point(355, 361)
        Me.TxtCorrecao_Original.Name = "TxtCorrecao_Original"
        Me.TxtCorrecao_Original.Size = New System.Drawing.Size(48, 20)
        Me.TxtCorrecao_Original.TabIndex = 155
        Me.TxtCorrecao_Original.Visible = False
        '
        'TxtMulta_Original
        '
        Me.TxtMulta_Original.Location = New System.Drawing.Point(409, 361)
        Me.TxtMulta_Original.Name = "TxtMulta_Original"
        Me.TxtMulta_Original.Size = New System.Drawing.Size(48, 20)
        Me.TxtMulta_Original.TabIndex = 156
        Me.TxtMulta_Original.Visible = False
        '
        'TxtJuros_Original
        '
        Me.TxtJuros_Original.Location = New System.Drawing.Point(463, 361)
        Me.TxtJuros_Original.Name = "TxtJuros_Original"
        Me.TxtJuros_Original.Size = New System.Drawing.Size(48, 20)
        Me.TxtJuros_Original.TabIndex = 157
        Me.TxtJuros_Original.Visible = False
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(384, 437)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(80, 30)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "Hononário"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(547, 398)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 13)
        Me.Label25.TabIndex = 160
        Me.Label25.Text = "Honorário"
        '
        'TxtHonorario
        '
        Me.TxtHonorario.Enabled = False
        Me.TxtHonorario.Location = New System.Drawing.Point(535, 413)
        Me.TxtHonorario.MaxLength = 15
        Me.TxtHonorario.Name = "TxtHonorario"
        Me.TxtHonorario.Size = New System.Drawing.Size(62, 20)
        Me.TxtHonorario.TabIndex = 159
        Me.TxtHonorario.Text = "0,00"
        Me.TxtHonorario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrameAlteraValor
        '
        Me.FrameAlteraValor.BackColor = System.Drawing.Color.Transparent
        Me.FrameAlteraValor.Border = True
        Me.FrameAlteraValor.BorderColor = System.Drawing.Color.Black
        Me.FrameAlteraValor.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameAlteraValor.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameAlteraValor.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameAlteraValor.Controls.Add(Me.Label22)
        Me.FrameAlteraValor.Controls.Add(Me.TxtNovoValor)
        Me.FrameAlteraValor.Controls.Add(Me.Label21)
        Me.FrameAlteraValor.Controls.Add(Me.TxtVlrAtual)
        Me.FrameAlteraValor.Controls.Add(Me.BtAlteraValor)
        Me.FrameAlteraValor.Controls.Add(Me.Button3)
        Me.FrameAlteraValor.Controls.Add(Me.Label20)
        Me.FrameAlteraValor.CornerRadius = 20
        Me.FrameAlteraValor.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameAlteraValor.Gradient = True
        Me.FrameAlteraValor.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameAlteraValor.GradientOffset = 1.0!
        Me.FrameAlteraValor.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameAlteraValor.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameAlteraValor.Grayscale = False
        Me.FrameAlteraValor.Image = My.Resources.Resources.cifrao
        Me.FrameAlteraValor.ImageAlpha = 85
        Me.FrameAlteraValor.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameAlteraValor.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.FrameAlteraValor.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameAlteraValor.Location = New System.Drawing.Point(463, 184)
        Me.FrameAlteraValor.Name = "FrameAlteraValor"
        Me.FrameAlteraValor.Rounded = True
        Me.FrameAlteraValor.Size = New System.Drawing.Size(284, 179)
        Me.FrameAlteraValor.TabIndex = 149
        Me.FrameAlteraValor.Visible = False
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.FrameConfirma
        '
        'PainelSimulacao
        '
        Me.PainelSimulacao.BackColor = System.Drawing.Color.Transparent
        Me.PainelSimulacao.Border = True
        Me.PainelSimulacao.BorderColor = System.Drawing.Color.Black
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha1)
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha2)
        Me.PainelSimulacao.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.PainelSimulacao.Controls.Add(Me.BtSimulacao)
        Me.PainelSimulacao.Controls.Add(Me.GridSimulacao)
        Me.PainelSimulacao.Controls.Add(Me.Label18)
        Me.PainelSimulacao.CornerRadius = 20
        Me.PainelSimulacao.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.PainelSimulacao.Gradient = True
        Me.PainelSimulacao.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PainelSimulacao.GradientOffset = 1.0!
        Me.PainelSimulacao.GradientSize = New System.Drawing.Size(0, 0)
        Me.PainelSimulacao.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.PainelSimulacao.Grayscale = False
        Me.PainelSimulacao.Image = My.Resources.Resources.cifrao
        Me.PainelSimulacao.ImageAlpha = 85
        Me.PainelSimulacao.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.PainelSimulacao.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.PainelSimulacao.ImageSize = New System.Drawing.Size(48, 48)
        Me.PainelSimulacao.Location = New System.Drawing.Point(52, 113)
        Me.PainelSimulacao.Name = "PainelSimulacao"
        Me.PainelSimulacao.Rounded = True
        Me.PainelSimulacao.Size = New System.Drawing.Size(189, 280)
        Me.PainelSimulacao.TabIndex = 147
        Me.PainelSimulacao.Visible = False
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 100
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'BtSimulacao
        '
        Me.BtSimulacao.Image = My.Resources.Resources.cancelar3
        Me.BtSimulacao.Location = New System.Drawing.Point(74, 246)
        Me.BtSimulacao.Name = "BtSimulacao"
        Me.BtSimulacao.Size = New System.Drawing.Size(39, 22)
        Me.BtSimulacao.TabIndex = 38
        Me.BtSimulacao.UseVisualStyleBackColor = True
        '
        'GridSimulacao
        '
        Me.GridSimulacao.AllowUserToAddRows = False
        Me.GridSimulacao.AllowUserToDeleteRows = False
        Me.GridSimulacao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridSimulacao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.n_parcela, Me.p_valor})
        Me.GridSimulacao.Location = New System.Drawing.Point(16, 36)
        Me.GridSimulacao.Name = "GridSimulacao"
        Me.GridSimulacao.RowHeadersVisible = False
        Me.GridSimulacao.Size = New System.Drawing.Size(156, 208)
        Me.GridSimulacao.TabIndex = 37
        '
        'n_parcela
        '
        Me.n_parcela.HeaderText = "Parcela"
        Me.n_parcela.Name = "n_parcela"
        Me.n_parcela.Width = 50
        '
        'p_valor
        '
        Me.p_valor.HeaderText = "Valor"
        Me.p_valor.Name = "p_valor"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(22, 13)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(141, 16)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "Simulação de Valores"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(189, 33)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 16)
        Me.Label22.TabIndex = 145
        Me.Label22.Text = "Novo Valor"
        '
        'TxtNovoValor
        '
        Me.TxtNovoValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNovoValor.Location = New System.Drawing.Point(156, 52)
        Me.TxtNovoValor.MaxLength = 15
        Me.TxtNovoValor.Name = "TxtNovoValor"
        Me.TxtNovoValor.Size = New System.Drawing.Size(103, 26)
        Me.TxtNovoValor.TabIndex = 144
        Me.TxtNovoValor.Text = "0,00"
        Me.TxtNovoValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(11, 33)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(131, 16)
        Me.Label21.TabIndex = 143
        Me.Label21.Text = "Valor Corrigido Atual"
        '
        'TxtVlrAtual
        '
        Me.TxtVlrAtual.Enabled = False
        Me.TxtVlrAtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVlrAtual.Location = New System.Drawing.Point(34, 51)
        Me.TxtVlrAtual.MaxLength = 15
        Me.TxtVlrAtual.Name = "TxtVlrAtual"
        Me.TxtVlrAtual.Size = New System.Drawing.Size(103, 26)
        Me.TxtVlrAtual.TabIndex = 142
        Me.TxtVlrAtual.Text = "0,00"
        Me.TxtVlrAtual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtAlteraValor
        '
        Me.BtAlteraValor.Image = My.Resources.Resources.icon_primary_confirma
        Me.BtAlteraValor.Location = New System.Drawing.Point(147, 136)
        Me.BtAlteraValor.Name = "BtAlteraValor"
        Me.BtAlteraValor.Size = New System.Drawing.Size(65, 22)
        Me.BtAlteraValor.TabIndex = 145
        Me.BtAlteraValor.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.cancelar3
        Me.Button3.Location = New System.Drawing.Point(76, 136)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(65, 22)
        Me.Button3.TabIndex = 146
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(85, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 16)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Alteração de Valor"
        '
        'FraHonorario
        '
        Me.FraHonorario.BackColor = System.Drawing.Color.Transparent
        Me.FraHonorario.Border = True
        Me.FraHonorario.BorderColor = System.Drawing.Color.Black
        Me.FraHonorario.Colors.Add(Me.ColorWithAlpha1)
        Me.FraHonorario.Colors.Add(Me.ColorWithAlpha2)
        Me.FraHonorario.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FraHonorario.Controls.Add(Me.Label26)
        Me.FraHonorario.Controls.Add(Me.TxtVlrHonorario)
        Me.FraHonorario.Controls.Add(Me.Button5)
        Me.FraHonorario.Controls.Add(Me.Button6)
        Me.FraHonorario.Controls.Add(Me.Label28)
        Me.FraHonorario.CornerRadius = 20
        Me.FraHonorario.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FraHonorario.Gradient = True
        Me.FraHonorario.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FraHonorario.GradientOffset = 1.0!
        Me.FraHonorario.GradientSize = New System.Drawing.Size(0, 0)
        Me.FraHonorario.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FraHonorario.Grayscale = False
        Me.FraHonorario.Image = My.Resources.Resources.cifrao
        Me.FraHonorario.ImageAlpha = 85
        Me.FraHonorario.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FraHonorario.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.FraHonorario.ImageSize = New System.Drawing.Size(48, 48)
        Me.FraHonorario.Location = New System.Drawing.Point(310, 215)
        Me.FraHonorario.Name = "FraHonorario"
        Me.FraHonorario.Rounded = True
        Me.FraHonorario.Size = New System.Drawing.Size(284, 179)
        Me.FraHonorario.TabIndex = 161
        Me.FraHonorario.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(29, 58)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(106, 16)
        Me.Label26.TabIndex = 145
        Me.Label26.Text = "Valor Honorário:"
        '
        'TxtVlrHonorario
        '
        Me.TxtVlrHonorario.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVlrHonorario.Location = New System.Drawing.Point(156, 52)
        Me.TxtVlrHonorario.MaxLength = 15
        Me.TxtVlrHonorario.Name = "TxtVlrHonorario"
        Me.TxtVlrHonorario.Size = New System.Drawing.Size(103, 26)
        Me.TxtVlrHonorario.TabIndex = 144
        Me.TxtVlrHonorario.Text = "0,00"
        Me.TxtVlrHonorario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.icon_primary_confirma
        Me.Button5.Location = New System.Drawing.Point(147, 136)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(65, 22)
        Me.Button5.TabIndex = 145
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = My.Resources.Resources.cancelar3
        Me.Button6.Location = New System.Drawing.Point(76, 136)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(65, 22)
        Me.Button6.TabIndex = 146
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(67, 13)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(147, 16)
        Me.Label28.TabIndex = 36
        Me.Label28.Text = "Inclusão de Honorários"
        '
        'FrameEntrada
        '
        Me.FrameEntrada.BackColor = System.Drawing.Color.Transparent
        Me.FrameEntrada.Border = True
        Me.FrameEntrada.BorderColor = System.Drawing.Color.Black
        Me.FrameEntrada.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameEntrada.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameEntrada.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameEntrada.Controls.Add(Me.Label30)
        Me.FrameEntrada.Controls.Add(Me.TxtVlrEntrada)
        Me.FrameEntrada.Controls.Add(Me.Button9)
        Me.FrameEntrada.Controls.Add(Me.Button10)
        Me.FrameEntrada.Controls.Add(Me.Label31)
        Me.FrameEntrada.CornerRadius = 20
        Me.FrameEntrada.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameEntrada.Gradient = True
        Me.FrameEntrada.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameEntrada.GradientOffset = 1.0!
        Me.FrameEntrada.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameEntrada.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameEntrada.Grayscale = False
        Me.FrameEntrada.Image = My.Resources.Resources.cifrao
        Me.FrameEntrada.ImageAlpha = 85
        Me.FrameEntrada.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameEntrada.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.FrameEntrada.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameEntrada.Location = New System.Drawing.Point(327, 147)
        Me.FrameEntrada.Name = "FrameEntrada"
        Me.FrameEntrada.Rounded = True
        Me.FrameEntrada.Size = New System.Drawing.Size(284, 179)
        Me.FrameEntrada.TabIndex = 165
        Me.FrameEntrada.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(89, 58)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 16)
        Me.Label30.TabIndex = 143
        Me.Label30.Text = "Valor R$ Entrada"
        '
        'TxtVlrEntrada
        '
        Me.TxtVlrEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVlrEntrada.Location = New System.Drawing.Point(92, 76)
        Me.TxtVlrEntrada.MaxLength = 15
        Me.TxtVlrEntrada.Name = "TxtVlrEntrada"
        Me.TxtVlrEntrada.Size = New System.Drawing.Size(103, 26)
        Me.TxtVlrEntrada.TabIndex = 142
        Me.TxtVlrEntrada.Text = "0,00"
        Me.TxtVlrEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button9
        '
        Me.Button9.Image = My.Resources.Resources.icon_primary_confirma
        Me.Button9.Location = New System.Drawing.Point(147, 136)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(65, 22)
        Me.Button9.TabIndex = 145
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Image = My.Resources.Resources.cancelar3
        Me.Button10.Location = New System.Drawing.Point(76, 136)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(65, 22)
        Me.Button10.TabIndex = 146
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(61, 13)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(162, 16)
        Me.Label31.TabIndex = 36
        Me.Label31.Text = "Valor da Primeira Parcela"
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.BtGerar)
        Me.FrameConfirma.Controls.Add(Me.BtCancela)
        Me.FrameConfirma.Controls.Add(Me.BtCarne)
        Me.FrameConfirma.Controls.Add(Me.BtRequerimento)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.ico_exclamacao
        Me.FrameConfirma.ImageAlpha = 85
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(196, 180)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(359, 175)
        Me.FrameConfirma.TabIndex = 145
        Me.FrameConfirma.Visible = False
        '
        'BtGerar
        '
        Me.BtGerar.Image = My.Resources.Resources.incluir_off3
        Me.BtGerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGerar.Location = New System.Drawing.Point(87, 15)
        Me.BtGerar.Name = "BtGerar"
        Me.BtGerar.Size = New System.Drawing.Size(178, 31)
        Me.BtGerar.TabIndex = 1
        Me.BtGerar.Text = "Gerar Parcelamento"
        Me.BtGerar.UseVisualStyleBackColor = True
        '
        'BtCancela
        '
        Me.BtCancela.Image = My.Resources.Resources.cancelar2
        Me.BtCancela.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancela.Location = New System.Drawing.Point(87, 125)
        Me.BtCancela.Name = "BtCancela"
        Me.BtCancela.Size = New System.Drawing.Size(178, 31)
        Me.BtCancela.TabIndex = 4
        Me.BtCancela.Text = "Cancela\Volta\Novo"
        Me.BtCancela.UseVisualStyleBackColor = True
        '
        'BtCarne
        '
        Me.BtCarne.Enabled = False
        Me.BtCarne.Image = My.Resources.Resources.ico_imprimir3
        Me.BtCarne.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCarne.Location = New System.Drawing.Point(87, 88)
        Me.BtCarne.Name = "BtCarne"
        Me.BtCarne.Size = New System.Drawing.Size(178, 31)
        Me.BtCarne.TabIndex = 3
        Me.BtCarne.Text = "Geração Guia\Carne"
        Me.BtCarne.UseVisualStyleBackColor = True
        '
        'BtRequerimento
        '
        Me.BtRequerimento.Enabled = False
        Me.BtRequerimento.Image = My.Resources.Resources.ico_imprimir3
        Me.BtRequerimento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRequerimento.Location = New System.Drawing.Point(87, 51)
        Me.BtRequerimento.Name = "BtRequerimento"
        Me.BtRequerimento.Size = New System.Drawing.Size(178, 31)
        Me.BtRequerimento.TabIndex = 2
        Me.BtRequerimento.Text = "Geração Requerimento"
        Me.BtRequerimento.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(350, 199)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 163
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'Button7
        '
        Me.Button7.Image = My.Resources.Resources.ico_imprimir1
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(133, 437)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(80, 30)
        Me.Button7.TabIndex = 2
        Me.Button7.Text = "Simulação"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.UseVisualStyleBackColor = True
        '
        'TxtUnifica
        '
        Me.TxtUnifica.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUnifica.Location = New System.Drawing.Point(8, 443)
        Me.TxtUnifica.MaxLength = 10
        Me.TxtUnifica.Name = "TxtUnifica"
        Me.TxtUnifica.Size = New System.Drawing.Size(31, 24)
        Me.TxtUnifica.TabIndex = 164
        Me.TxtUnifica.Visible = False
        '
        'Button8
        '
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(301, 437)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(80, 30)
        Me.Button8.TabIndex = 4
        Me.Button8.Text = "Vlr. Entrada"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button8.UseVisualStyleBackColor = True
        '
        'FrmParcelamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(766, 473)
        Me.Controls.Add(Me.FrameEntrada)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.TxtUnifica)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.FrameAlteraValor)
        Me.Controls.Add(Me.FraHonorario)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TxtHonorario)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.TxtJuros_Original)
        Me.Controls.Add(Me.TxtMulta_Original)
        Me.Controls.Add(Me.TxtCorrecao_Original)
        Me.Controls.Add(Me.txtvalor_desconto)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TxtVlDesc)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.PainelSimulacao)
        Me.Controls.Add(Me.FrameConfirma)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TxtQtdParcela)
        Me.Controls.Add(Me.BtConfirma)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtValorCorrigido)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtJuros)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TxtMulta)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtCorrecao)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.BtLimpar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmParcelamento"
        Me.Text = "PARCELAMENTO - Parcelamento de Dívida Ativa"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GrCorrecoes.ResumeLayout(False)
        Me.GrCorrecoes.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtQtdParcela, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameAlteraValor.ResumeLayout(False)
        Me.FrameAlteraValor.PerformLayout()
        Me.PainelSimulacao.ResumeLayout(False)
        Me.PainelSimulacao.PerformLayout()
        CType(Me.GridSimulacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraHonorario.ResumeLayout(False)
        Me.FraHonorario.PerformLayout()
        Me.FrameEntrada.ResumeLayout(False)
        Me.FrameEntrada.PerformLayout()
        Me.FrameConfirma.ResumeLayout(False)
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
