<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAlteraContriFinan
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ano = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcela = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cddivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cdsubdivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_pago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pagamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.divida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcelamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nossonumero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cancelada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ncertidao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.najuizamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tipopagto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_inclusao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.certidao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.credito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.banco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_desconto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_correcao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_multa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_juros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_outros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaReceber = New System.Windows.Forms.RadioButton()
        Me.RaPago = New System.Windows.Forms.RadioButton()
        Me.RaTodos = New System.Windows.Forms.RadioButton()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.TxtCadastroFinal = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtAnoFinal = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtConsulta = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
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
        Me.pnParcelamento = New System.Windows.Forms.ComboBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.buscarButton = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CmbContribuinteNovo = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinteNovo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.contribuinte, Me.sistema, Me.cadastro, Me.ano, Me.mes, Me.parcela, Me.cddivida, Me.cdsubdivida, Me.valor, Me.vencimento, Me.valor_pago, Me.pagamento, Me.corrigido, Me.divida, Me.parcelamento, Me.nossonumero, Me.cancelada, Me.ncertidao, Me.najuizamento, Me.tipopagto, Me.data_inclusao, Me.certidao, Me.credito, Me.banco, Me.valor_desconto, Me.valor_correcao, Me.valor_multa, Me.valor_juros, Me.valor_outros})
        Me.GridItens.Location = New System.Drawing.Point(3, 128)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(764, 278)
        Me.GridItens.TabIndex = 118
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'contribuinte
        '
        Me.contribuinte.HeaderText = "Contrib."
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.ReadOnly = True
        Me.contribuinte.Width = 60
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
        Me.cadastro.Width = 90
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
        Me.cddivida.ToolTipText = "0 - Dívida do Exercício / 1 - Parcelada / 2 - Reparcelada " &
    "3 - Reparcela..."
        Me.cddivida.Width = 30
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
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle8
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 70
        '
        'vencimento
        '
        Me.vencimento.HeaderText = "Vencimento"
        Me.vencimento.Name = "vencimento"
        Me.vencimento.ReadOnly = True
        Me.vencimento.Width = 75
        '
        'valor_pago
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor_pago.DefaultCellStyle = DataGridViewCellStyle9
        Me.valor_pago.HeaderText = "Vlr. Pago"
        Me.valor_pago.Name = "valor_pago"
        Me.valor_pago.ReadOnly = True
        Me.valor_pago.Width = 75
        '
        'pagamento
        '
        Me.pagamento.HeaderText = "Pagamento"
        Me.pagamento.Name = "pagamento"
        Me.pagamento.ReadOnly = True
        Me.pagamento.Width = 75
        '
        'corrigido
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.corrigido.DefaultCellStyle = DataGridViewCellStyle10
        Me.corrigido.HeaderText = "Vlr. Corrigido"
        Me.corrigido.Name = "corrigido"
        Me.corrigido.ReadOnly = True
        Me.corrigido.Width = 90
        '
        'divida
        '
        Me.divida.HeaderText = "Dívida"
        Me.divida.Name = "divida"
        Me.divida.ReadOnly = True
        Me.divida.Width = 80
        '
        'parcelamento
        '
        Me.parcelamento.HeaderText = "Parcelado em"
        Me.parcelamento.Name = "parcelamento"
        Me.parcelamento.ReadOnly = True
        '
        'nossonumero
        '
        Me.nossonumero.HeaderText = "Nosso Número"
        Me.nossonumero.Name = "nossonumero"
        Me.nossonumero.ReadOnly = True
        '
        'cancelada
        '
        Me.cancelada.HeaderText = "Cancelada"
        Me.cancelada.Name = "cancelada"
        Me.cancelada.ReadOnly = True
        '
        'ncertidao
        '
        Me.ncertidao.HeaderText = "N.º Certidão"
        Me.ncertidao.Name = "ncertidao"
        '
        'najuizamento
        '
        Me.najuizamento.HeaderText = "N.º Ajuizamento"
        Me.najuizamento.Name = "najuizamento"
        Me.najuizamento.Width = 120
        '
        'tipopagto
        '
        Me.tipopagto.HeaderText = "Tipo Baixa:"
        Me.tipopagto.Name = "tipopagto"
        '
        'data_inclusao
        '
        Me.data_inclusao.HeaderText = "Data Inclusão"
        Me.data_inclusao.Name = "data_inclusao"
        '
        'certidao
        '
        Me.certidao.HeaderText = "Certidão N.º"
        Me.certidao.Name = "certidao"
        '
        'credito
        '
        Me.credito.HeaderText = "Data do Crédito"
        Me.credito.Name = "credito"
        '
        'banco
        '
        Me.banco.HeaderText = "Cód. Banco."
        Me.banco.Name = "banco"
        '
        'valor_desconto
        '
        Me.valor_desconto.HeaderText = "valor_desconto"
        Me.valor_desconto.Name = "valor_desconto"
        Me.valor_desconto.Visible = False
        '
        'valor_correcao
        '
        Me.valor_correcao.HeaderText = "valor_correcao"
        Me.valor_correcao.Name = "valor_correcao"
        Me.valor_correcao.Visible = False
        '
        'valor_multa
        '
        Me.valor_multa.HeaderText = "valor_multa"
        Me.valor_multa.Name = "valor_multa"
        Me.valor_multa.Visible = False
        '
        'valor_juros
        '
        Me.valor_juros.HeaderText = "valor_juros"
        Me.valor_juros.Name = "valor_juros"
        Me.valor_juros.Visible = False
        '
        'valor_outros
        '
        Me.valor_outros.HeaderText = "valor_outros"
        Me.valor_outros.Name = "valor_outros"
        Me.valor_outros.Visible = False
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.btnImprimir)
        Me.Frame.Controls.Add(Me.TxtCadastroFinal)
        Me.Frame.Controls.Add(Me.Label18)
        Me.Frame.Controls.Add(Me.TxtAnoFinal)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.TxtConsulta)
        Me.Frame.Controls.Add(Me.Button1)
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
        Me.Frame.Controls.Add(Me.pnParcelamento)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Location = New System.Drawing.Point(3, 7)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(764, 113)
        Me.Frame.TabIndex = 117
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaReceber)
        Me.GroupBox1.Controls.Add(Me.RaPago)
        Me.GroupBox1.Controls.Add(Me.RaTodos)
        Me.GroupBox1.Location = New System.Drawing.Point(476, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(228, 43)
        Me.GroupBox1.TabIndex = 79
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Classificações"
        '
        'RaReceber
        '
        Me.RaReceber.AutoSize = True
        Me.RaReceber.Location = New System.Drawing.Point(136, 17)
        Me.RaReceber.Name = "RaReceber"
        Me.RaReceber.Size = New System.Drawing.Size(75, 17)
        Me.RaReceber.TabIndex = 2
        Me.RaReceber.Text = "à Receber"
        Me.RaReceber.UseVisualStyleBackColor = True
        '
        'RaPago
        '
        Me.RaPago.AutoSize = True
        Me.RaPago.Location = New System.Drawing.Point(71, 17)
        Me.RaPago.Name = "RaPago"
        Me.RaPago.Size = New System.Drawing.Size(55, 17)
        Me.RaPago.TabIndex = 1
        Me.RaPago.Text = "Pagos"
        Me.RaPago.UseVisualStyleBackColor = True
        '
        'RaTodos
        '
        Me.RaTodos.AutoSize = True
        Me.RaTodos.Checked = True
        Me.RaTodos.Location = New System.Drawing.Point(6, 17)
        Me.RaTodos.Name = "RaTodos"
        Me.RaTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaTodos.TabIndex = 0
        Me.RaTodos.TabStop = True
        Me.RaTodos.Text = "Todos"
        Me.RaTodos.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(409, 23)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 78
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'TxtCadastroFinal
        '
        Me.TxtCadastroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFinal.Location = New System.Drawing.Point(117, 75)
        Me.TxtCadastroFinal.MaxLength = 0
        Me.TxtCadastroFinal.Name = "TxtCadastroFinal"
        Me.TxtCadastroFinal.Size = New System.Drawing.Size(106, 24)
        Me.TxtCadastroFinal.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(116, 56)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(95, 16)
        Me.Label18.TabIndex = 77
        Me.Label18.Text = "Cadastro Final"
        '
        'TxtAnoFinal
        '
        Me.TxtAnoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoFinal.Location = New System.Drawing.Point(277, 75)
        Me.TxtAnoFinal.MaxLength = 4
        Me.TxtAnoFinal.Name = "TxtAnoFinal"
        Me.TxtAnoFinal.Size = New System.Drawing.Size(43, 24)
        Me.TxtAnoFinal.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(274, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 16)
        Me.Label16.TabIndex = 72
        Me.Label16.Text = "Ano F."
        '
        'TxtConsulta
        '
        Me.TxtConsulta.Location = New System.Drawing.Point(661, 3)
        Me.TxtConsulta.Name = "TxtConsulta"
        Me.TxtConsulta.Size = New System.Drawing.Size(20, 20)
        Me.TxtConsulta.TabIndex = 70
        Me.TxtConsulta.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(710, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 44)
        Me.Button1.TabIndex = 14
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(325, 75)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 8
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(436, 75)
        Me.TxtCodSubDivida.MaxLength = 10
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodSubDivida.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(438, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 16)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "SD"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodDivida.Location = New System.Drawing.Point(399, 75)
        Me.TxtCodDivida.MaxLength = 10
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodDivida.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(406, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "D"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(362, 75)
        Me.TxtParcela.MaxLength = 10
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(31, 24)
        Me.TxtParcela.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(356, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 16)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Parc."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(323, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 16)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Mês"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(228, 75)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(225, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Ano Ini."
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(7, 75)
        Me.TxtCadastro.MaxLength = 0
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(106, 24)
        Me.TxtCadastro.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Cadastro Ini."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(437, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Sistema (Módulo)"
        '
        'pnParcelamento
        '
        Me.pnParcelamento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.pnParcelamento.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.pnParcelamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.pnParcelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnParcelamento.FormattingEnabled = True
        Me.pnParcelamento.Location = New System.Drawing.Point(440, 23)
        Me.pnParcelamento.Name = "pnParcelamento"
        Me.pnParcelamento.Size = New System.Drawing.Size(264, 24)
        Me.pnParcelamento.TabIndex = 3
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(114, 24)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(292, 24)
        Me.CmbContribuinte.TabIndex = 2
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(7, 24)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Contribuinte"
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Location = New System.Drawing.Point(3, 410)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(44, 17)
        Me.ch_sel.TabIndex = 142
        Me.ch_sel.Text = "Sel."
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(345, 216)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 143
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Silver
        Me.GroupBox2.Controls.Add(Me.buscarButton)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.CmbContribuinteNovo)
        Me.GroupBox2.Controls.Add(Me.TxtContribuinteNovo)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 429)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(764, 67)
        Me.GroupBox2.TabIndex = 144
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "T R A N S F E R Ê N C I A"
        '
        'buscarButton
        '
        Me.buscarButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.buscarButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.buscarButton.FlatAppearance.BorderSize = 0
        Me.buscarButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buscarButton.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buscarButton.ForeColor = System.Drawing.Color.White
        Me.buscarButton.Location = New System.Drawing.Point(513, 24)
        Me.buscarButton.Name = "buscarButton"
        Me.buscarButton.Size = New System.Drawing.Size(156, 29)
        Me.buscarButton.TabIndex = 83
        Me.buscarButton.Text = "Confirmar Transferência"
        Me.buscarButton.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.pesquisa
        Me.Button2.Location = New System.Drawing.Point(411, 37)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 25)
        Me.Button2.TabIndex = 82
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CmbContribuinteNovo
        '
        Me.CmbContribuinteNovo.DropDownHeight = 200
        Me.CmbContribuinteNovo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinteNovo.FormattingEnabled = True
        Me.CmbContribuinteNovo.IntegralHeight = False
        Me.CmbContribuinteNovo.Location = New System.Drawing.Point(116, 37)
        Me.CmbContribuinteNovo.Name = "CmbContribuinteNovo"
        Me.CmbContribuinteNovo.Size = New System.Drawing.Size(292, 24)
        Me.CmbContribuinteNovo.TabIndex = 80
        '
        'TxtContribuinteNovo
        '
        Me.TxtContribuinteNovo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinteNovo.Location = New System.Drawing.Point(9, 37)
        Me.TxtContribuinteNovo.MaxLength = 10
        Me.TxtContribuinteNovo.Name = "TxtContribuinteNovo"
        Me.TxtContribuinteNovo.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinteNovo.TabIndex = 79
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(213, 16)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Transferir o(s) lançamento(s) para:"
        '
        'FrmAlteraContriFinan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 506)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAlteraContriFinan"
        Me.Text = "Financeiro - ALTERAÇÃO DE CONTRIBUINTE"
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
