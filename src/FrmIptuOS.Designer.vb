<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIptuOS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmIptuOS))
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.GrLig = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.cmbContribuinteLig = New System.Windows.Forms.ComboBox()
        Me.txtCidade = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtComplemento = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtBairro = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtLogradouro = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LblContribuinte = New System.Windows.Forms.Label()
        Me.txtCadastroLigacao = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtMesCobranca = New System.Windows.Forms.TextBox()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtAnoCobranca = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbContribuinteReq = New System.Windows.Forms.ComboBox()
        Me.txtContribuinteReq = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbPrioridade = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtDataAbertura = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtQtdParcelas = New System.Windows.Forms.TextBox()
        Me.dtPrevisaoConclusao = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtUltimo = New System.Windows.Forms.ToolStripButton()
        Me.BtProximo = New System.Windows.Forms.ToolStripButton()
        Me.BtAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.BtImprimir = New System.Windows.Forms.ToolStripButton()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.GrDiversos = New System.Windows.Forms.GroupBox()
        Me.TxtHorimetroFinal = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtHorimetroInicial = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GrOS = New System.Windows.Forms.GroupBox()
        Me.TxtQuantidade = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtValorTotal = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.txtValorServico = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbOcorrencia = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbServico = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtGuiaLancada = New System.Windows.Forms.TextBox()
        Me.GrLig.SuspendLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PainelConsulta.SuspendLayout()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.GrDiversos.SuspendLayout()
        Me.GrOS.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtObservacao
        '
        Me.txtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.Location = New System.Drawing.Point(8, 396)
        Me.txtObservacao.MaxLength = 0
        Me.txtObservacao.Multiline = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(771, 70)
        Me.txtObservacao.TabIndex = 2
        '
        'GrLig
        '
        Me.GrLig.Controls.Add(Me.Button5)
        Me.GrLig.Controls.Add(Me.cmbContribuinteLig)
        Me.GrLig.Controls.Add(Me.txtCidade)
        Me.GrLig.Controls.Add(Me.Label15)
        Me.GrLig.Controls.Add(Me.txtComplemento)
        Me.GrLig.Controls.Add(Me.Label14)
        Me.GrLig.Controls.Add(Me.txtBairro)
        Me.GrLig.Controls.Add(Me.Label13)
        Me.GrLig.Controls.Add(Me.txtLogradouro)
        Me.GrLig.Controls.Add(Me.Label12)
        Me.GrLig.Controls.Add(Me.LblContribuinte)
        Me.GrLig.Controls.Add(Me.txtCadastroLigacao)
        Me.GrLig.Controls.Add(Me.Label10)
        Me.GrLig.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrLig.Location = New System.Drawing.Point(8, 195)
        Me.GrLig.Name = "GrLig"
        Me.GrLig.Size = New System.Drawing.Size(771, 178)
        Me.GrLig.TabIndex = 1
        Me.GrLig.TabStop = False
        Me.GrLig.Text = "Dados Cadastro"
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.pesquisa
        Me.Button5.Location = New System.Drawing.Point(140, 41)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(25, 26)
        Me.Button5.TabIndex = 1
        Me.Button5.UseVisualStyleBackColor = True
        '
        'cmbContribuinteLig
        '
        Me.cmbContribuinteLig.DropDownHeight = 200
        Me.cmbContribuinteLig.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbContribuinteLig.FormattingEnabled = True
        Me.cmbContribuinteLig.IntegralHeight = False
        Me.cmbContribuinteLig.Location = New System.Drawing.Point(178, 42)
        Me.cmbContribuinteLig.Name = "cmbContribuinteLig"
        Me.cmbContribuinteLig.Size = New System.Drawing.Size(587, 24)
        Me.cmbContribuinteLig.TabIndex = 2
        '
        'txtCidade
        '
        Me.txtCidade.Enabled = False
        Me.txtCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidade.Location = New System.Drawing.Point(356, 143)
        Me.txtCidade.MaxLength = 0
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.Size = New System.Drawing.Size(409, 24)
        Me.txtCidade.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(353, 124)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 16)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "Cidade"
        '
        'txtComplemento
        '
        Me.txtComplemento.Enabled = False
        Me.txtComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComplemento.Location = New System.Drawing.Point(8, 143)
        Me.txtComplemento.MaxLength = 0
        Me.txtComplemento.Name = "txtComplemento"
        Me.txtComplemento.Size = New System.Drawing.Size(342, 24)
        Me.txtComplemento.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 124)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(92, 16)
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "Complemento"
        '
        'txtBairro
        '
        Me.txtBairro.Enabled = False
        Me.txtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBairro.Location = New System.Drawing.Point(478, 92)
        Me.txtBairro.MaxLength = 0
        Me.txtBairro.Name = "txtBairro"
        Me.txtBairro.Size = New System.Drawing.Size(287, 24)
        Me.txtBairro.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(476, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 16)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Bairro"
        '
        'txtLogradouro
        '
        Me.txtLogradouro.Enabled = False
        Me.txtLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogradouro.Location = New System.Drawing.Point(7, 92)
        Me.txtLogradouro.MaxLength = 0
        Me.txtLogradouro.Name = "txtLogradouro"
        Me.txtLogradouro.Size = New System.Drawing.Size(465, 24)
        Me.txtLogradouro.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(5, 73)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 16)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "Logradouro"
        '
        'LblContribuinte
        '
        Me.LblContribuinte.AutoSize = True
        Me.LblContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblContribuinte.Location = New System.Drawing.Point(175, 23)
        Me.LblContribuinte.Name = "LblContribuinte"
        Me.LblContribuinte.Size = New System.Drawing.Size(78, 16)
        Me.LblContribuinte.TabIndex = 33
        Me.LblContribuinte.Text = "Contribuinte"
        '
        'txtCadastroLigacao
        '
        Me.txtCadastroLigacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCadastroLigacao.Location = New System.Drawing.Point(6, 42)
        Me.txtCadastroLigacao.MaxLength = 0
        Me.txtCadastroLigacao.Name = "txtCadastroLigacao"
        Me.txtCadastroLigacao.Size = New System.Drawing.Size(132, 24)
        Me.txtCadastroLigacao.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Imóvel"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 377)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 16)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Observação"
        '
        'TxtMesCobranca
        '
        Me.TxtMesCobranca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMesCobranca.Location = New System.Drawing.Point(733, 119)
        Me.TxtMesCobranca.MaxLength = 2
        Me.TxtMesCobranca.Name = "TxtMesCobranca"
        Me.TxtMesCobranca.Size = New System.Drawing.Size(34, 24)
        Me.TxtMesCobranca.TabIndex = 6
        Me.TxtMesCobranca.Text = "0"
        Me.TxtMesCobranca.Visible = False
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(640, 12)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(41, 20)
        Me.txtID.TabIndex = 16
        Me.txtID.Visible = False
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(11, 3)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(771, 511)
        Me.GridConsulta.TabIndex = 16
        Me.GridConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridConsulta
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.GridConsulta)
        Me.PainelConsulta.Location = New System.Drawing.Point(6, 545)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(795, 524)
        Me.PainelConsulta.TabIndex = 17
        Me.PainelConsulta.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(512, 476)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 16)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Previsão de Conclusão"
        '
        'TxtAnoCobranca
        '
        Me.TxtAnoCobranca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoCobranca.Location = New System.Drawing.Point(668, 119)
        Me.TxtAnoCobranca.MaxLength = 4
        Me.TxtAnoCobranca.Name = "TxtAnoCobranca"
        Me.TxtAnoCobranca.Size = New System.Drawing.Size(60, 24)
        Me.TxtAnoCobranca.TabIndex = 5
        Me.TxtAnoCobranca.Text = "0"
        Me.TxtAnoCobranca.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(535, 124)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(127, 16)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Ano\Mês 1ª Parcela"
        Me.Label16.Visible = False
        '
        'cmbContribuinteReq
        '
        Me.cmbContribuinteReq.DropDownHeight = 200
        Me.cmbContribuinteReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbContribuinteReq.FormattingEnabled = True
        Me.cmbContribuinteReq.IntegralHeight = False
        Me.cmbContribuinteReq.Location = New System.Drawing.Point(188, 149)
        Me.cmbContribuinteReq.Name = "cmbContribuinteReq"
        Me.cmbContribuinteReq.Size = New System.Drawing.Size(577, 24)
        Me.cmbContribuinteReq.TabIndex = 11
        '
        'txtContribuinteReq
        '
        Me.txtContribuinteReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContribuinteReq.Location = New System.Drawing.Point(6, 149)
        Me.txtContribuinteReq.MaxLength = 10
        Me.txtContribuinteReq.Name = "txtContribuinteReq"
        Me.txtContribuinteReq.Size = New System.Drawing.Size(149, 24)
        Me.txtContribuinteReq.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 16)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Contribuinte Requerente"
        '
        'cmbPrioridade
        '
        Me.cmbPrioridade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrioridade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPrioridade.FormattingEnabled = True
        Me.cmbPrioridade.Items.AddRange(New Object() {"Baixa", "Média", "Alta"})
        Me.cmbPrioridade.Location = New System.Drawing.Point(660, 88)
        Me.cmbPrioridade.Name = "cmbPrioridade"
        Me.cmbPrioridade.Size = New System.Drawing.Size(105, 24)
        Me.cmbPrioridade.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 16)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Abertura OS"
        '
        'dtDataAbertura
        '
        Me.dtDataAbertura.CustomFormat = "d/MM/yyyy HH:mm:ss"
        Me.dtDataAbertura.Enabled = False
        Me.dtDataAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataAbertura.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtDataAbertura.Location = New System.Drawing.Point(5, 34)
        Me.dtDataAbertura.Name = "dtDataAbertura"
        Me.dtDataAbertura.Size = New System.Drawing.Size(215, 24)
        Me.dtDataAbertura.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(657, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 16)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Prioridade"
        '
        'txtQtdParcelas
        '
        Me.txtQtdParcelas.Enabled = False
        Me.txtQtdParcelas.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQtdParcelas.Location = New System.Drawing.Point(420, 88)
        Me.txtQtdParcelas.MaxLength = 10
        Me.txtQtdParcelas.Name = "txtQtdParcelas"
        Me.txtQtdParcelas.Size = New System.Drawing.Size(60, 24)
        Me.txtQtdParcelas.TabIndex = 6
        Me.txtQtdParcelas.Text = "1"
        '
        'dtPrevisaoConclusao
        '
        Me.dtPrevisaoConclusao.CalendarMonthBackground = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dtPrevisaoConclusao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtPrevisaoConclusao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPrevisaoConclusao.Location = New System.Drawing.Point(681, 472)
        Me.dtPrevisaoConclusao.Name = "dtPrevisaoConclusao"
        Me.dtPrevisaoConclusao.Size = New System.Drawing.Size(98, 24)
        Me.dtPrevisaoConclusao.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(418, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 16)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Qtd. Parcelas"
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.BtImprimir})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(801, 25)
        Me.ToolBotoes.TabIndex = 15
        Me.ToolBotoes.Text = "ToolStrip1"
        '
        'BtNovo
        '
        Me.BtNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtNovo.Image = CType(resources.GetObject("BtNovo.Image"), System.Drawing.Image)
        Me.BtNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtNovo.Name = "BtNovo"
        Me.BtNovo.Size = New System.Drawing.Size(23, 22)
        Me.BtNovo.Text = "ToolStripButton1"
        Me.BtNovo.ToolTipText = "Incluir Novo Registro"
        '
        'BtAlterar
        '
        Me.BtAlterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtAlterar.Image = CType(resources.GetObject("BtAlterar.Image"), System.Drawing.Image)
        Me.BtAlterar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtAlterar.Name = "BtAlterar"
        Me.BtAlterar.Size = New System.Drawing.Size(23, 22)
        Me.BtAlterar.Text = "ToolStripButton2"
        Me.BtAlterar.ToolTipText = "Alterar um registro"
        '
        'BtSalvar
        '
        Me.BtSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtSalvar.Image = CType(resources.GetObject("BtSalvar.Image"), System.Drawing.Image)
        Me.BtSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtSalvar.Name = "BtSalvar"
        Me.BtSalvar.Size = New System.Drawing.Size(23, 22)
        Me.BtSalvar.Text = "ToolStripButton3"
        Me.BtSalvar.ToolTipText = "Salvar Registro"
        '
        'BtExcluir
        '
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtExcluir.Image = CType(resources.GetObject("BtExcluir.Image"), System.Drawing.Image)
        Me.BtExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Size = New System.Drawing.Size(23, 22)
        Me.BtExcluir.Text = "ToolStripButton4"
        Me.BtExcluir.ToolTipText = "Excluir Registro"
        '
        'BtCancela
        '
        Me.BtCancela.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtCancela.Image = CType(resources.GetObject("BtCancela.Image"), System.Drawing.Image)
        Me.BtCancela.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtCancela.Name = "BtCancela"
        Me.BtCancela.Size = New System.Drawing.Size(23, 22)
        Me.BtCancela.Text = "Cancela Operação"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BtUltimo
        '
        Me.BtUltimo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtUltimo.Image = CType(resources.GetObject("BtUltimo.Image"), System.Drawing.Image)
        Me.BtUltimo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtUltimo.Name = "BtUltimo"
        Me.BtUltimo.Size = New System.Drawing.Size(23, 22)
        Me.BtUltimo.Text = "ToolStripButton1"
        Me.BtUltimo.ToolTipText = "Mover para o Último"
        '
        'BtProximo
        '
        Me.BtProximo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtProximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtProximo.Image = CType(resources.GetObject("BtProximo.Image"), System.Drawing.Image)
        Me.BtProximo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtProximo.Name = "BtProximo"
        Me.BtProximo.Size = New System.Drawing.Size(23, 22)
        Me.BtProximo.Text = "ToolStripButton2"
        Me.BtProximo.ToolTipText = "Mover para o Próximo"
        '
        'BtAnterior
        '
        Me.BtAnterior.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtAnterior.Image = CType(resources.GetObject("BtAnterior.Image"), System.Drawing.Image)
        Me.BtAnterior.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtAnterior.Name = "BtAnterior"
        Me.BtAnterior.Size = New System.Drawing.Size(23, 22)
        Me.BtAnterior.Text = "ToolStripButton3"
        Me.BtAnterior.ToolTipText = "Mover para o Anterior"
        '
        'BtPrimeiro
        '
        Me.BtPrimeiro.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtPrimeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtPrimeiro.Image = CType(resources.GetObject("BtPrimeiro.Image"), System.Drawing.Image)
        Me.BtPrimeiro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtPrimeiro.Name = "BtPrimeiro"
        Me.BtPrimeiro.Size = New System.Drawing.Size(23, 22)
        Me.BtPrimeiro.Text = "ToolStripButton4"
        Me.BtPrimeiro.ToolTipText = "Mover para o Primeiro"
        '
        'BtPesquisar
        '
        Me.BtPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtPesquisar.Image = CType(resources.GetObject("BtPesquisar.Image"), System.Drawing.Image)
        Me.BtPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtPesquisar.Name = "BtPesquisar"
        Me.BtPesquisar.Size = New System.Drawing.Size(23, 22)
        Me.BtPesquisar.Text = "ToolStripButton1"
        Me.BtPesquisar.ToolTipText = "Pesquisa Itens Cadastrado"
        '
        'BtImprimir
        '
        Me.BtImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.BtImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(23, 22)
        Me.BtImprimir.Text = "ToolStripButton1"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.GrDiversos)
        Me.Frame.Controls.Add(Me.GrOS)
        Me.Frame.Controls.Add(Me.txtObservacao)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.GrLig)
        Me.Frame.Controls.Add(Me.dtPrevisaoConclusao)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Location = New System.Drawing.Point(9, 36)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(787, 514)
        Me.Frame.TabIndex = 14
        '
        'GrDiversos
        '
        Me.GrDiversos.Controls.Add(Me.TxtHorimetroFinal)
        Me.GrDiversos.Controls.Add(Me.Label20)
        Me.GrDiversos.Controls.Add(Me.TxtHorimetroInicial)
        Me.GrDiversos.Controls.Add(Me.Label19)
        Me.GrDiversos.Enabled = False
        Me.GrDiversos.Location = New System.Drawing.Point(8, 193)
        Me.GrDiversos.Name = "GrDiversos"
        Me.GrDiversos.Size = New System.Drawing.Size(771, 181)
        Me.GrDiversos.TabIndex = 30
        Me.GrDiversos.TabStop = False
        Me.GrDiversos.Text = "Dados Diversos"
        '
        'TxtHorimetroFinal
        '
        Me.TxtHorimetroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHorimetroFinal.Location = New System.Drawing.Point(127, 45)
        Me.TxtHorimetroFinal.MaxLength = 10
        Me.TxtHorimetroFinal.Name = "TxtHorimetroFinal"
        Me.TxtHorimetroFinal.Size = New System.Drawing.Size(110, 24)
        Me.TxtHorimetroFinal.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(125, 26)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(99, 16)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "Horímetro Final"
        '
        'TxtHorimetroInicial
        '
        Me.TxtHorimetroInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHorimetroInicial.Location = New System.Drawing.Point(8, 45)
        Me.TxtHorimetroInicial.MaxLength = 10
        Me.TxtHorimetroInicial.Name = "TxtHorimetroInicial"
        Me.TxtHorimetroInicial.Size = New System.Drawing.Size(110, 24)
        Me.TxtHorimetroInicial.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(6, 26)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(104, 16)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "Horímetro Inicial"
        '
        'GrOS
        '
        Me.GrOS.Controls.Add(Me.TxtQuantidade)
        Me.GrOS.Controls.Add(Me.Label18)
        Me.GrOS.Controls.Add(Me.TxtValorTotal)
        Me.GrOS.Controls.Add(Me.Label17)
        Me.GrOS.Controls.Add(Me.TxtParcela)
        Me.GrOS.Controls.Add(Me.btnImprimir)
        Me.GrOS.Controls.Add(Me.Label11)
        Me.GrOS.Controls.Add(Me.TxtVencimento)
        Me.GrOS.Controls.Add(Me.TxtMesCobranca)
        Me.GrOS.Controls.Add(Me.TxtAnoCobranca)
        Me.GrOS.Controls.Add(Me.Label16)
        Me.GrOS.Controls.Add(Me.cmbContribuinteReq)
        Me.GrOS.Controls.Add(Me.txtContribuinteReq)
        Me.GrOS.Controls.Add(Me.Label4)
        Me.GrOS.Controls.Add(Me.cmbPrioridade)
        Me.GrOS.Controls.Add(Me.Label8)
        Me.GrOS.Controls.Add(Me.dtDataAbertura)
        Me.GrOS.Controls.Add(Me.Label7)
        Me.GrOS.Controls.Add(Me.txtQtdParcelas)
        Me.GrOS.Controls.Add(Me.Label1)
        Me.GrOS.Controls.Add(Me.txtValorServico)
        Me.GrOS.Controls.Add(Me.Label3)
        Me.GrOS.Controls.Add(Me.cmbOcorrencia)
        Me.GrOS.Controls.Add(Me.Label2)
        Me.GrOS.Controls.Add(Me.cmbServico)
        Me.GrOS.Controls.Add(Me.Label6)
        Me.GrOS.Location = New System.Drawing.Point(9, 6)
        Me.GrOS.Name = "GrOS"
        Me.GrOS.Size = New System.Drawing.Size(770, 182)
        Me.GrOS.TabIndex = 0
        Me.GrOS.TabStop = False
        Me.GrOS.Text = "OS"
        '
        'TxtQuantidade
        '
        Me.TxtQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQuantidade.Location = New System.Drawing.Point(118, 88)
        Me.TxtQuantidade.MaxLength = 10
        Me.TxtQuantidade.Name = "TxtQuantidade"
        Me.TxtQuantidade.Size = New System.Drawing.Size(60, 24)
        Me.TxtQuantidade.TabIndex = 4
        Me.TxtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(115, 69)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(104, 16)
        Me.Label18.TabIndex = 84
        Me.Label18.Text = "Qtd. Unid\Horas"
        '
        'TxtValorTotal
        '
        Me.TxtValorTotal.Enabled = False
        Me.TxtValorTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorTotal.Location = New System.Drawing.Point(226, 88)
        Me.TxtValorTotal.MaxLength = 10
        Me.TxtValorTotal.Name = "TxtValorTotal"
        Me.TxtValorTotal.Size = New System.Drawing.Size(111, 24)
        Me.TxtValorTotal.TabIndex = 5
        Me.TxtValorTotal.Text = "0,00"
        Me.TxtValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(224, 69)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 16)
        Me.Label17.TabIndex = 82
        Me.Label17.Text = "Valor Total"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(459, 118)
        Me.TxtParcela.MaxLength = 4
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(60, 24)
        Me.TxtParcela.TabIndex = 80
        Me.TxtParcela.Text = "1"
        Me.TxtParcela.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(157, 148)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 79
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(519, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 16)
        Me.Label11.TabIndex = 53
        Me.Label11.Text = "Vencimento"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(522, 88)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 7
        '
        'txtValorServico
        '
        Me.txtValorServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorServico.Location = New System.Drawing.Point(8, 88)
        Me.txtValorServico.MaxLength = 10
        Me.txtValorServico.Name = "txtValorServico"
        Me.txtValorServico.Size = New System.Drawing.Size(95, 24)
        Me.txtValorServico.TabIndex = 3
        Me.txtValorServico.Text = "0,00"
        Me.txtValorServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Valor Serviço"
        '
        'cmbOcorrencia
        '
        Me.cmbOcorrencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOcorrencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOcorrencia.FormattingEnabled = True
        Me.cmbOcorrencia.Items.AddRange(New Object() {"Imobiliário", "Diversos"})
        Me.cmbOcorrencia.Location = New System.Drawing.Point(226, 34)
        Me.cmbOcorrencia.Name = "cmbOcorrencia"
        Me.cmbOcorrencia.Size = New System.Drawing.Size(178, 24)
        Me.cmbOcorrencia.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(223, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Vínculo"
        '
        'cmbServico
        '
        Me.cmbServico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbServico.FormattingEnabled = True
        Me.cmbServico.Items.AddRange(New Object() {"", "Avenida", "Alameda", "Rua", "Viela", "Outros"})
        Me.cmbServico.Location = New System.Drawing.Point(410, 34)
        Me.cmbServico.Name = "cmbServico"
        Me.cmbServico.Size = New System.Drawing.Size(354, 24)
        Me.cmbServico.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(407, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Serviço/Tributo"
        '
        'TxtGuiaLancada
        '
        Me.TxtGuiaLancada.Location = New System.Drawing.Point(593, 12)
        Me.TxtGuiaLancada.Name = "TxtGuiaLancada"
        Me.TxtGuiaLancada.Size = New System.Drawing.Size(41, 20)
        Me.TxtGuiaLancada.TabIndex = 18
        Me.TxtGuiaLancada.Visible = False
        '
        'FrmIptuOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 555)
        Me.Controls.Add(Me.TxtGuiaLancada)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmIptuOS"
        Me.Text = "Abertura Ordem de Serviço"
        Me.GrLig.ResumeLayout(False)
        Me.GrLig.PerformLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PainelConsulta.ResumeLayout(False)
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GrDiversos.ResumeLayout(False)
        Me.GrDiversos.PerformLayout()
        Me.GrOS.ResumeLayout(False)
        Me.GrOS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtObservacao As System.Windows.Forms.TextBox
    Friend WithEvents GrLig As System.Windows.Forms.GroupBox
    Friend WithEvents cmbContribuinteLig As System.Windows.Forms.ComboBox
    Friend WithEvents txtCidade As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtComplemento As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtLogradouro As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LblContribuinte As Label
    Friend WithEvents txtCadastroLigacao As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtMesCobranca As System.Windows.Forms.TextBox
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents GridConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PainelConsulta As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtAnoCobranca As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbContribuinteReq As System.Windows.Forms.ComboBox
    Friend WithEvents txtContribuinteReq As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbPrioridade As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtDataAbertura As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtQtdParcelas As System.Windows.Forms.TextBox
    Friend WithEvents dtPrevisaoConclusao As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolBotoes As System.Windows.Forms.ToolStrip
    Friend WithEvents BtNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAlterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtCancela As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtUltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtProximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPrimeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents GrOS As System.Windows.Forms.GroupBox
    Friend WithEvents txtValorServico As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbOcorrencia As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbServico As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TxtParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtValorTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents GrDiversos As System.Windows.Forms.GroupBox
    Friend WithEvents TxtHorimetroFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtHorimetroInicial As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtGuiaLancada As System.Windows.Forms.TextBox
End Class
