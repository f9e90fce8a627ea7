''' <summary>
''' The maintenance screen's designer part: New, which also creates its data object, Dispose, and
''' InitializeComponent for the fields declared in FrmNotaEletronica_ManutencaoNFS.vb and .designer.vb:
''' the toolbar and the frame with the note and its taker, the services and the invoices with their
''' grids, the federal taxes, the note's amounts and the further remarks.
''' </summary>
Partial Public Class FrmNotaEletronica_ManutencaoNFS

    Public Sub New()
        InitializeComponent()
        objNotaEletronica_ManutencaoNFS = New dbNotaEletronica_ManutencaoNFS
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The Finally makes sure the base form is disposed even when disposing the container
            ' throws.
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Me.Frame = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtNumeroControle = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dtDataEmissao = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCPFCNPJ = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtInscMun = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtInscEst = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtEndereco = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtComplemento = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBairro = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCEP = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CmbUf = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CmbCidade = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTelefone = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDescServico = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbAtividade = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtValorServico = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtAliquota = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtVlrISSQN = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbUFServico = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmbCidadeServico = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cbRetencaoFonte = New System.Windows.Forms.CheckBox()
        Me.btnAddServico = New System.Windows.Forms.Button()
        Me.txtIDServico = New System.Windows.Forms.TextBox()
        Me.dtGridServico = New System.Windows.Forms.DataGridView()
        Me.excluirServico = New System.Windows.Forms.DataGridViewImageColumn()
        Me.descricao_servico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_servico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.atividade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.aliquota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valorissqn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.retencao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idservico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtFatura = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtVencimento = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.btnAddFatura = New System.Windows.Forms.Button()
        Me.txtIDFatura = New System.Windows.Forms.TextBox()
        Me.dtGridFatura = New System.Windows.Forms.DataGridView()
        Me.excluirFatura = New System.Windows.Forms.DataGridViewImageColumn()
        Me.fatura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idfatura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtBaseCalculoPIS = New System.Windows.Forms.TextBox()
        Me.txtAliquotaPIS = New System.Windows.Forms.TextBox()
        Me.txtValorPIS = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtBaseCalculoCOFINS = New System.Windows.Forms.TextBox()
        Me.txtAliquotaCOFINS = New System.Windows.Forms.TextBox()
        Me.txtValorCOFINS = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtBaseCalculoCSLL = New System.Windows.Forms.TextBox()
        Me.txtAliquotaCSLL = New System.Windows.Forms.TextBox()
        Me.txtValorCSLL = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtBaseCalculoINSS = New System.Windows.Forms.TextBox()
        Me.txtAliquotaINSS = New System.Windows.Forms.TextBox()
        Me.txtValorINSS = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtBaseCalculoIRFF = New System.Windows.Forms.TextBox()
        Me.txtAliquotaIRFF = New System.Windows.Forms.TextBox()
        Me.txtValorIRFF = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtValor_BaseCalculo = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtValorDescIncodicional = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtValorOutrasRetencoes = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtValorISSQN = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtValorLiquidoNotaFiscal = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtValor_ISSQN = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtValor_Retido = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtValor_Recolher = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtObsCompl = New System.Windows.Forms.TextBox()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.dtGridServico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtGridFatura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Name = "ToolBotoes"
        '
        'BtNovo
        '
        Me.BtNovo.Name = "BtNovo"
        Me.BtNovo.Text = "Novo"
        Me.BtNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtAlterar
        '
        Me.BtAlterar.Name = "BtAlterar"
        Me.BtAlterar.Text = "Alterar"
        Me.BtAlterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtSalvar
        '
        Me.BtSalvar.Name = "BtSalvar"
        Me.BtSalvar.Text = "Salvar"
        Me.BtSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtExcluir
        '
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Text = "Excluir"
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtCancela
        '
        Me.BtCancela.Name = "BtCancela"
        Me.BtCancela.Text = "Cancelar"
        Me.BtCancela.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'BtUltimo
        '
        Me.BtUltimo.Name = "BtUltimo"
        Me.BtUltimo.Text = "Último"
        Me.BtUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtProximo
        '
        Me.BtProximo.Name = "BtProximo"
        Me.BtProximo.Text = "Próximo"
        Me.BtProximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtAnterior
        '
        Me.BtAnterior.Name = "BtAnterior"
        Me.BtAnterior.Text = "Anterior"
        Me.BtAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtPrimeiro
        '
        Me.BtPrimeiro.Name = "BtPrimeiro"
        Me.BtPrimeiro.Text = "Primeiro"
        Me.BtPrimeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtPesquisar
        '
        Me.BtPesquisar.Name = "BtPesquisar"
        Me.BtPesquisar.Text = "Pesquisar"
        Me.BtPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'Frame
        '
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.GroupBox2)
        Me.Frame.Controls.Add(Me.GroupBox3)
        Me.Frame.Controls.Add(Me.GroupBox4)
        Me.Frame.Controls.Add(Me.GroupBox5)
        Me.Frame.Controls.Add(Me.Label26)
        Me.Frame.Controls.Add(Me.txtObsCompl)
        Me.Frame.Location = New System.Drawing.Point(2, 28)
        Me.Frame.Size = New System.Drawing.Size(984, 660)
        Me.Frame.Name = "Frame"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.txtNumeroControle)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.dtDataEmissao)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txtCPFCNPJ)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtInscMun)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtInscEst)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtRazaoSocial)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtEndereco)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtNumero)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtComplemento)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtBairro)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtCEP)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.CmbUf)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.CmbCidade)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtTelefone)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(972, 150)
        Me.GroupBox1.Text = "Nota e Tomador do Serviço"
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.txtDescServico)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbAtividade)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txtValorServico)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txtAliquota)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.txtVlrISSQN)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.cmbUFServico)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.cmbCidadeServico)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.cbRetencaoFonte)
        Me.GroupBox2.Controls.Add(Me.btnAddServico)
        Me.GroupBox2.Controls.Add(Me.txtIDServico)
        Me.GroupBox2.Controls.Add(Me.dtGridServico)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 156)
        Me.GroupBox2.Size = New System.Drawing.Size(600, 262)
        Me.GroupBox2.Text = "Serviços"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.txtFatura)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txtVencimento)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.txtValor)
        Me.GroupBox3.Controls.Add(Me.btnAddFatura)
        Me.GroupBox3.Controls.Add(Me.txtIDFatura)
        Me.GroupBox3.Controls.Add(Me.dtGridFatura)
        Me.GroupBox3.Location = New System.Drawing.Point(612, 156)
        Me.GroupBox3.Size = New System.Drawing.Size(366, 262)
        Me.GroupBox3.Text = "Faturas"
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label43)
        Me.GroupBox4.Controls.Add(Me.Label44)
        Me.GroupBox4.Controls.Add(Me.Label45)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Controls.Add(Me.txtBaseCalculoPIS)
        Me.GroupBox4.Controls.Add(Me.txtAliquotaPIS)
        Me.GroupBox4.Controls.Add(Me.txtValorPIS)
        Me.GroupBox4.Controls.Add(Me.Label39)
        Me.GroupBox4.Controls.Add(Me.txtBaseCalculoCOFINS)
        Me.GroupBox4.Controls.Add(Me.txtAliquotaCOFINS)
        Me.GroupBox4.Controls.Add(Me.txtValorCOFINS)
        Me.GroupBox4.Controls.Add(Me.Label40)
        Me.GroupBox4.Controls.Add(Me.txtBaseCalculoCSLL)
        Me.GroupBox4.Controls.Add(Me.txtAliquotaCSLL)
        Me.GroupBox4.Controls.Add(Me.txtValorCSLL)
        Me.GroupBox4.Controls.Add(Me.Label41)
        Me.GroupBox4.Controls.Add(Me.txtBaseCalculoINSS)
        Me.GroupBox4.Controls.Add(Me.txtAliquotaINSS)
        Me.GroupBox4.Controls.Add(Me.txtValorINSS)
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.txtBaseCalculoIRFF)
        Me.GroupBox4.Controls.Add(Me.txtAliquotaIRFF)
        Me.GroupBox4.Controls.Add(Me.txtValorIRFF)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 422)
        Me.GroupBox4.Size = New System.Drawing.Size(400, 172)
        Me.GroupBox4.Text = "Tributos Federais"
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabIndex = 3
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.txtValor_BaseCalculo)
        Me.GroupBox5.Controls.Add(Me.Label46)
        Me.GroupBox5.Controls.Add(Me.txtValorDescIncodicional)
        Me.GroupBox5.Controls.Add(Me.Label47)
        Me.GroupBox5.Controls.Add(Me.txtValorOutrasRetencoes)
        Me.GroupBox5.Controls.Add(Me.Label48)
        Me.GroupBox5.Controls.Add(Me.txtValorISSQN)
        Me.GroupBox5.Controls.Add(Me.Label49)
        Me.GroupBox5.Controls.Add(Me.txtValorLiquidoNotaFiscal)
        Me.GroupBox5.Controls.Add(Me.Label36)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.Label32)
        Me.GroupBox5.Controls.Add(Me.txtValor_ISSQN)
        Me.GroupBox5.Controls.Add(Me.Label33)
        Me.GroupBox5.Controls.Add(Me.txtValor_Retido)
        Me.GroupBox5.Controls.Add(Me.Label34)
        Me.GroupBox5.Controls.Add(Me.txtValor_Recolher)
        Me.GroupBox5.Controls.Add(Me.Label50)
        Me.GroupBox5.Location = New System.Drawing.Point(412, 422)
        Me.GroupBox5.Size = New System.Drawing.Size(566, 172)
        Me.GroupBox5.Text = "Valores da Nota"
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabIndex = 4
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(10, 18)
        Me.Label51.AutoSize = True
        Me.Label51.Text = "Nº Controle"
        Me.Label51.Name = "Label51"
        Me.Label51.TabIndex = 0
        '
        'txtNumeroControle
        '
        Me.txtNumeroControle.Location = New System.Drawing.Point(10, 34)
        Me.txtNumeroControle.Size = New System.Drawing.Size(90, 20)
        Me.txtNumeroControle.Name = "txtNumeroControle"
        Me.txtNumeroControle.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(110, 18)
        Me.Label11.AutoSize = True
        Me.Label11.Text = "Data de Emissão"
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 2
        '
        'dtDataEmissao
        '
        Me.dtDataEmissao.Location = New System.Drawing.Point(110, 34)
        Me.dtDataEmissao.Size = New System.Drawing.Size(110, 20)
        Me.dtDataEmissao.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtDataEmissao.Name = "dtDataEmissao"
        Me.dtDataEmissao.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(230, 18)
        Me.Label13.AutoSize = True
        Me.Label13.Text = "CPF/CNPJ"
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 4
        '
        'txtCPFCNPJ
        '
        Me.txtCPFCNPJ.Location = New System.Drawing.Point(230, 34)
        Me.txtCPFCNPJ.Size = New System.Drawing.Size(130, 20)
        Me.txtCPFCNPJ.Name = "txtCPFCNPJ"
        Me.txtCPFCNPJ.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(370, 18)
        Me.Label14.AutoSize = True
        Me.Label14.Text = "Inscrição Municipal"
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 6
        '
        'txtInscMun
        '
        Me.txtInscMun.Location = New System.Drawing.Point(370, 34)
        Me.txtInscMun.Size = New System.Drawing.Size(110, 20)
        Me.txtInscMun.Name = "txtInscMun"
        Me.txtInscMun.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(490, 18)
        Me.Label15.AutoSize = True
        Me.Label15.Text = "Inscrição Estadual"
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 8
        '
        'txtInscEst
        '
        Me.txtInscEst.Location = New System.Drawing.Point(490, 34)
        Me.txtInscEst.Size = New System.Drawing.Size(110, 20)
        Me.txtInscEst.Name = "txtInscEst"
        Me.txtInscEst.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(610, 18)
        Me.Label3.AutoSize = True
        Me.Label3.Text = "Razão Social"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 10
        '
        'txtRazaoSocial
        '
        Me.txtRazaoSocial.Location = New System.Drawing.Point(610, 34)
        Me.txtRazaoSocial.Size = New System.Drawing.Size(350, 20)
        Me.txtRazaoSocial.Name = "txtRazaoSocial"
        Me.txtRazaoSocial.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 60)
        Me.Label4.AutoSize = True
        Me.Label4.Text = "Endereço"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 12
        '
        'txtEndereco
        '
        Me.txtEndereco.Location = New System.Drawing.Point(10, 76)
        Me.txtEndereco.Size = New System.Drawing.Size(330, 20)
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(350, 60)
        Me.Label5.AutoSize = True
        Me.Label5.Text = "Número"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 14
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(350, 76)
        Me.txtNumero.Size = New System.Drawing.Size(70, 20)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(430, 60)
        Me.Label6.AutoSize = True
        Me.Label6.Text = "Complemento"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 16
        '
        'txtComplemento
        '
        Me.txtComplemento.Location = New System.Drawing.Point(430, 76)
        Me.txtComplemento.Size = New System.Drawing.Size(150, 20)
        Me.txtComplemento.Name = "txtComplemento"
        Me.txtComplemento.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(590, 60)
        Me.Label7.AutoSize = True
        Me.Label7.Text = "Bairro"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 18
        '
        'txtBairro
        '
        Me.txtBairro.Location = New System.Drawing.Point(590, 76)
        Me.txtBairro.Size = New System.Drawing.Size(180, 20)
        Me.txtBairro.Name = "txtBairro"
        Me.txtBairro.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(780, 60)
        Me.Label9.AutoSize = True
        Me.Label9.Text = "CEP"
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 20
        '
        'txtCEP
        '
        Me.txtCEP.Location = New System.Drawing.Point(780, 76)
        Me.txtCEP.Size = New System.Drawing.Size(90, 20)
        Me.txtCEP.Name = "txtCEP"
        Me.txtCEP.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(10, 102)
        Me.Label28.AutoSize = True
        Me.Label28.Text = "UF"
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 22
        '
        'CmbUf
        '
        Me.CmbUf.Location = New System.Drawing.Point(10, 118)
        Me.CmbUf.Size = New System.Drawing.Size(60, 21)
        Me.CmbUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUf.Name = "CmbUf"
        Me.CmbUf.TabIndex = 23
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(80, 102)
        Me.Label29.AutoSize = True
        Me.Label29.Text = "Cidade"
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 24
        '
        'CmbCidade
        '
        Me.CmbCidade.Location = New System.Drawing.Point(80, 118)
        Me.CmbCidade.Size = New System.Drawing.Size(220, 21)
        Me.CmbCidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidade.Name = "CmbCidade"
        Me.CmbCidade.TabIndex = 25
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(310, 102)
        Me.Label8.AutoSize = True
        Me.Label8.Text = "Telefone"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 26
        '
        'txtTelefone
        '
        Me.txtTelefone.Location = New System.Drawing.Point(310, 118)
        Me.txtTelefone.Size = New System.Drawing.Size(120, 20)
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.TabIndex = 27
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(440, 102)
        Me.Label10.AutoSize = True
        Me.Label10.Text = "E-mail"
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 28
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(440, 118)
        Me.txtEmail.Size = New System.Drawing.Size(300, 20)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.TabIndex = 29
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(10, 18)
        Me.Label21.AutoSize = True
        Me.Label21.Text = "Descrição do Serviço"
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 0
        '
        'txtDescServico
        '
        Me.txtDescServico.Location = New System.Drawing.Point(10, 34)
        Me.txtDescServico.Size = New System.Drawing.Size(580, 20)
        Me.txtDescServico.Name = "txtDescServico"
        Me.txtDescServico.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 60)
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Atividade"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 2
        '
        'cmbAtividade
        '
        Me.cmbAtividade.Location = New System.Drawing.Point(10, 76)
        Me.cmbAtividade.Size = New System.Drawing.Size(300, 21)
        Me.cmbAtividade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtividade.Name = "cmbAtividade"
        Me.cmbAtividade.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(320, 60)
        Me.Label22.AutoSize = True
        Me.Label22.Text = "Valor do Serviço"
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 4
        '
        'txtValorServico
        '
        Me.txtValorServico.Location = New System.Drawing.Point(320, 76)
        Me.txtValorServico.Size = New System.Drawing.Size(90, 20)
        Me.txtValorServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorServico.Name = "txtValorServico"
        Me.txtValorServico.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(420, 60)
        Me.Label23.AutoSize = True
        Me.Label23.Text = "Alíquota (%)"
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 6
        '
        'txtAliquota
        '
        Me.txtAliquota.Location = New System.Drawing.Point(420, 76)
        Me.txtAliquota.Size = New System.Drawing.Size(70, 20)
        Me.txtAliquota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliquota.Name = "txtAliquota"
        Me.txtAliquota.TabIndex = 7
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(500, 60)
        Me.Label24.AutoSize = True
        Me.Label24.Text = "Valor ISSQN"
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 8
        '
        'txtVlrISSQN
        '
        Me.txtVlrISSQN.Location = New System.Drawing.Point(500, 76)
        Me.txtVlrISSQN.Size = New System.Drawing.Size(90, 20)
        Me.txtVlrISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVlrISSQN.Name = "txtVlrISSQN"
        Me.txtVlrISSQN.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 121)
        Me.Label2.AutoSize = True
        Me.Label2.Text = "Local da Prestação"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 10
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(120, 102)
        Me.Label27.AutoSize = True
        Me.Label27.Text = "UF"
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 11
        '
        'cmbUFServico
        '
        Me.cmbUFServico.Location = New System.Drawing.Point(120, 118)
        Me.cmbUFServico.Size = New System.Drawing.Size(60, 21)
        Me.cmbUFServico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUFServico.Name = "cmbUFServico"
        Me.cmbUFServico.TabIndex = 12
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(190, 102)
        Me.Label30.AutoSize = True
        Me.Label30.Text = "Cidade"
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 13
        '
        'cmbCidadeServico
        '
        Me.cmbCidadeServico.Location = New System.Drawing.Point(190, 118)
        Me.cmbCidadeServico.Size = New System.Drawing.Size(200, 21)
        Me.cmbCidadeServico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCidadeServico.Name = "cmbCidadeServico"
        Me.cmbCidadeServico.TabIndex = 14
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(400, 102)
        Me.Label25.AutoSize = True
        Me.Label25.Text = "Retenção na Fonte"
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 15
        '
        'cbRetencaoFonte
        '
        Me.cbRetencaoFonte.Location = New System.Drawing.Point(400, 119)
        Me.cbRetencaoFonte.AutoSize = True
        Me.cbRetencaoFonte.Text = "ISS Retido"
        Me.cbRetencaoFonte.Name = "cbRetencaoFonte"
        Me.cbRetencaoFonte.TabIndex = 16
        '
        'btnAddServico
        '
        Me.btnAddServico.Location = New System.Drawing.Point(500, 115)
        Me.btnAddServico.Size = New System.Drawing.Size(90, 25)
        Me.btnAddServico.Text = "Adicionar"
        Me.btnAddServico.Name = "btnAddServico"
        Me.btnAddServico.TabIndex = 17
        '
        'txtIDServico
        '
        Me.txtIDServico.Location = New System.Drawing.Point(10, 150)
        Me.txtIDServico.Size = New System.Drawing.Size(40, 20)
        Me.txtIDServico.Visible = False
        Me.txtIDServico.Name = "txtIDServico"
        Me.txtIDServico.TabIndex = 18
        '
        'dtGridServico
        '
        Me.dtGridServico.Location = New System.Drawing.Point(10, 148)
        Me.dtGridServico.Size = New System.Drawing.Size(580, 106)
        Me.dtGridServico.Name = "dtGridServico"
        Me.dtGridServico.TabIndex = 19
        Me.dtGridServico.AllowUserToAddRows = False
        Me.dtGridServico.AllowUserToDeleteRows = False
        Me.dtGridServico.ReadOnly = True
        Me.dtGridServico.RowHeadersVisible = False
        Me.dtGridServico.MultiSelect = False
        Me.dtGridServico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtGridServico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtGridServico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.excluirServico, Me.descricao_servico, Me.valor_servico, Me.atividade, Me.aliquota, Me.valorissqn, Me.retencao, Me.cidade, Me.idservico})
        '
        'excluirServico
        '
        Me.excluirServico.HeaderText = ""
        Me.excluirServico.Name = "excluirServico"
        Me.excluirServico.Width = 30
        '
        'descricao_servico
        '
        Me.descricao_servico.HeaderText = "Descrição"
        Me.descricao_servico.Name = "descricao_servico"
        Me.descricao_servico.Width = 170
        '
        'valor_servico
        '
        Me.valor_servico.HeaderText = "Valor"
        Me.valor_servico.Name = "valor_servico"
        Me.valor_servico.Width = 70
        '
        'atividade
        '
        Me.atividade.HeaderText = "Atividade"
        Me.atividade.Name = "atividade"
        Me.atividade.Width = 110
        '
        'aliquota
        '
        Me.aliquota.HeaderText = "Alíquota"
        Me.aliquota.Name = "aliquota"
        Me.aliquota.Width = 55
        '
        'valorissqn
        '
        Me.valorissqn.HeaderText = "ISSQN"
        Me.valorissqn.Name = "valorissqn"
        Me.valorissqn.Width = 60
        '
        'retencao
        '
        Me.retencao.HeaderText = "Retido"
        Me.retencao.Name = "retencao"
        Me.retencao.Width = 45
        '
        'cidade
        '
        Me.cidade.HeaderText = "Local"
        Me.cidade.Name = "cidade"
        Me.cidade.Width = 110
        '
        'idservico
        '
        Me.idservico.HeaderText = "ID"
        Me.idservico.Name = "idservico"
        Me.idservico.Width = 40
        Me.idservico.Visible = False
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 18)
        Me.Label19.AutoSize = True
        Me.Label19.Text = "Fatura"
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 0
        '
        'txtFatura
        '
        Me.txtFatura.Location = New System.Drawing.Point(10, 34)
        Me.txtFatura.Size = New System.Drawing.Size(60, 20)
        Me.txtFatura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFatura.Name = "txtFatura"
        Me.txtFatura.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(80, 18)
        Me.Label18.AutoSize = True
        Me.Label18.Text = "Vencimento"
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 2
        '
        'txtVencimento
        '
        Me.txtVencimento.Location = New System.Drawing.Point(80, 34)
        Me.txtVencimento.Size = New System.Drawing.Size(90, 20)
        Me.txtVencimento.Name = "txtVencimento"
        Me.txtVencimento.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(180, 18)
        Me.Label17.AutoSize = True
        Me.Label17.Text = "Valor"
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 4
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(180, 34)
        Me.txtValor.Size = New System.Drawing.Size(80, 20)
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValor.Name = "txtValor"
        Me.txtValor.TabIndex = 5
        '
        'btnAddFatura
        '
        Me.btnAddFatura.Location = New System.Drawing.Point(270, 31)
        Me.btnAddFatura.Size = New System.Drawing.Size(86, 25)
        Me.btnAddFatura.Text = "Adicionar"
        Me.btnAddFatura.Name = "btnAddFatura"
        Me.btnAddFatura.TabIndex = 6
        '
        'txtIDFatura
        '
        Me.txtIDFatura.Location = New System.Drawing.Point(10, 66)
        Me.txtIDFatura.Size = New System.Drawing.Size(40, 20)
        Me.txtIDFatura.Visible = False
        Me.txtIDFatura.Name = "txtIDFatura"
        Me.txtIDFatura.TabIndex = 7
        '
        'dtGridFatura
        '
        Me.dtGridFatura.Location = New System.Drawing.Point(10, 64)
        Me.dtGridFatura.Size = New System.Drawing.Size(346, 190)
        Me.dtGridFatura.Name = "dtGridFatura"
        Me.dtGridFatura.TabIndex = 8
        Me.dtGridFatura.AllowUserToAddRows = False
        Me.dtGridFatura.AllowUserToDeleteRows = False
        Me.dtGridFatura.ReadOnly = True
        Me.dtGridFatura.RowHeadersVisible = False
        Me.dtGridFatura.MultiSelect = False
        Me.dtGridFatura.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtGridFatura.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtGridFatura.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.excluirFatura, Me.fatura, Me.vencimento, Me.valor, Me.idfatura})
        '
        'excluirFatura
        '
        Me.excluirFatura.HeaderText = ""
        Me.excluirFatura.Name = "excluirFatura"
        Me.excluirFatura.Width = 30
        '
        'fatura
        '
        Me.fatura.HeaderText = "Fatura"
        Me.fatura.Name = "fatura"
        Me.fatura.Width = 60
        '
        'vencimento
        '
        Me.vencimento.HeaderText = "Vencimento"
        Me.vencimento.Name = "vencimento"
        Me.vencimento.Width = 110
        '
        'valor
        '
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.Width = 100
        '
        'idfatura
        '
        Me.idfatura.HeaderText = "ID"
        Me.idfatura.Name = "idfatura"
        Me.idfatura.Width = 40
        Me.idfatura.Visible = False
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(80, 18)
        Me.Label43.AutoSize = True
        Me.Label43.Text = "Base de Cálculo"
        Me.Label43.Name = "Label43"
        Me.Label43.TabIndex = 0
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(190, 18)
        Me.Label44.AutoSize = True
        Me.Label44.Text = "Alíquota (%)"
        Me.Label44.Name = "Label44"
        Me.Label44.TabIndex = 1
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(300, 18)
        Me.Label45.AutoSize = True
        Me.Label45.Text = "Valor"
        Me.Label45.Name = "Label45"
        Me.Label45.TabIndex = 2
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(10, 39)
        Me.Label38.AutoSize = True
        Me.Label38.Text = "PIS"
        Me.Label38.Name = "Label38"
        Me.Label38.TabIndex = 3
        '
        'txtBaseCalculoPIS
        '
        Me.txtBaseCalculoPIS.Location = New System.Drawing.Point(80, 36)
        Me.txtBaseCalculoPIS.Size = New System.Drawing.Size(100, 20)
        Me.txtBaseCalculoPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBaseCalculoPIS.Name = "txtBaseCalculoPIS"
        Me.txtBaseCalculoPIS.TabIndex = 4
        '
        'txtAliquotaPIS
        '
        Me.txtAliquotaPIS.Location = New System.Drawing.Point(190, 36)
        Me.txtAliquotaPIS.Size = New System.Drawing.Size(100, 20)
        Me.txtAliquotaPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliquotaPIS.Name = "txtAliquotaPIS"
        Me.txtAliquotaPIS.TabIndex = 5
        '
        'txtValorPIS
        '
        Me.txtValorPIS.Location = New System.Drawing.Point(300, 36)
        Me.txtValorPIS.Size = New System.Drawing.Size(90, 20)
        Me.txtValorPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorPIS.Text = "0,00"
        Me.txtValorPIS.Name = "txtValorPIS"
        Me.txtValorPIS.TabIndex = 6
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(10, 65)
        Me.Label39.AutoSize = True
        Me.Label39.Text = "COFINS"
        Me.Label39.Name = "Label39"
        Me.Label39.TabIndex = 7
        '
        'txtBaseCalculoCOFINS
        '
        Me.txtBaseCalculoCOFINS.Location = New System.Drawing.Point(80, 62)
        Me.txtBaseCalculoCOFINS.Size = New System.Drawing.Size(100, 20)
        Me.txtBaseCalculoCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBaseCalculoCOFINS.Name = "txtBaseCalculoCOFINS"
        Me.txtBaseCalculoCOFINS.TabIndex = 8
        '
        'txtAliquotaCOFINS
        '
        Me.txtAliquotaCOFINS.Location = New System.Drawing.Point(190, 62)
        Me.txtAliquotaCOFINS.Size = New System.Drawing.Size(100, 20)
        Me.txtAliquotaCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliquotaCOFINS.Name = "txtAliquotaCOFINS"
        Me.txtAliquotaCOFINS.TabIndex = 9
        '
        'txtValorCOFINS
        '
        Me.txtValorCOFINS.Location = New System.Drawing.Point(300, 62)
        Me.txtValorCOFINS.Size = New System.Drawing.Size(90, 20)
        Me.txtValorCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorCOFINS.Text = "0,00"
        Me.txtValorCOFINS.Name = "txtValorCOFINS"
        Me.txtValorCOFINS.TabIndex = 10
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(10, 91)
        Me.Label40.AutoSize = True
        Me.Label40.Text = "CSLL"
        Me.Label40.Name = "Label40"
        Me.Label40.TabIndex = 11
        '
        'txtBaseCalculoCSLL
        '
        Me.txtBaseCalculoCSLL.Location = New System.Drawing.Point(80, 88)
        Me.txtBaseCalculoCSLL.Size = New System.Drawing.Size(100, 20)
        Me.txtBaseCalculoCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBaseCalculoCSLL.Name = "txtBaseCalculoCSLL"
        Me.txtBaseCalculoCSLL.TabIndex = 12
        '
        'txtAliquotaCSLL
        '
        Me.txtAliquotaCSLL.Location = New System.Drawing.Point(190, 88)
        Me.txtAliquotaCSLL.Size = New System.Drawing.Size(100, 20)
        Me.txtAliquotaCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliquotaCSLL.Name = "txtAliquotaCSLL"
        Me.txtAliquotaCSLL.TabIndex = 13
        '
        'txtValorCSLL
        '
        Me.txtValorCSLL.Location = New System.Drawing.Point(300, 88)
        Me.txtValorCSLL.Size = New System.Drawing.Size(90, 20)
        Me.txtValorCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorCSLL.Text = "0,00"
        Me.txtValorCSLL.Name = "txtValorCSLL"
        Me.txtValorCSLL.TabIndex = 14
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(10, 117)
        Me.Label41.AutoSize = True
        Me.Label41.Text = "INSS"
        Me.Label41.Name = "Label41"
        Me.Label41.TabIndex = 15
        '
        'txtBaseCalculoINSS
        '
        Me.txtBaseCalculoINSS.Location = New System.Drawing.Point(80, 114)
        Me.txtBaseCalculoINSS.Size = New System.Drawing.Size(100, 20)
        Me.txtBaseCalculoINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBaseCalculoINSS.Name = "txtBaseCalculoINSS"
        Me.txtBaseCalculoINSS.TabIndex = 16
        '
        'txtAliquotaINSS
        '
        Me.txtAliquotaINSS.Location = New System.Drawing.Point(190, 114)
        Me.txtAliquotaINSS.Size = New System.Drawing.Size(100, 20)
        Me.txtAliquotaINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliquotaINSS.Name = "txtAliquotaINSS"
        Me.txtAliquotaINSS.TabIndex = 17
        '
        'txtValorINSS
        '
        Me.txtValorINSS.Location = New System.Drawing.Point(300, 114)
        Me.txtValorINSS.Size = New System.Drawing.Size(90, 20)
        Me.txtValorINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorINSS.Text = "0,00"
        Me.txtValorINSS.Name = "txtValorINSS"
        Me.txtValorINSS.TabIndex = 18
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(10, 143)
        Me.Label42.AutoSize = True
        Me.Label42.Text = "IRFF"
        Me.Label42.Name = "Label42"
        Me.Label42.TabIndex = 19
        '
        'txtBaseCalculoIRFF
        '
        Me.txtBaseCalculoIRFF.Location = New System.Drawing.Point(80, 140)
        Me.txtBaseCalculoIRFF.Size = New System.Drawing.Size(100, 20)
        Me.txtBaseCalculoIRFF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBaseCalculoIRFF.Name = "txtBaseCalculoIRFF"
        Me.txtBaseCalculoIRFF.TabIndex = 20
        '
        'txtAliquotaIRFF
        '
        Me.txtAliquotaIRFF.Location = New System.Drawing.Point(190, 140)
        Me.txtAliquotaIRFF.Size = New System.Drawing.Size(100, 20)
        Me.txtAliquotaIRFF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliquotaIRFF.Name = "txtAliquotaIRFF"
        Me.txtAliquotaIRFF.TabIndex = 21
        '
        'txtValorIRFF
        '
        Me.txtValorIRFF.Location = New System.Drawing.Point(300, 140)
        Me.txtValorIRFF.Size = New System.Drawing.Size(90, 20)
        Me.txtValorIRFF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorIRFF.Text = "0,00"
        Me.txtValorIRFF.Name = "txtValorIRFF"
        Me.txtValorIRFF.TabIndex = 22
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(10, 23)
        Me.Label31.AutoSize = True
        Me.Label31.Text = "Valor do Documento"
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 0
        '
        'txtValor_BaseCalculo
        '
        Me.txtValor_BaseCalculo.Location = New System.Drawing.Point(170, 20)
        Me.txtValor_BaseCalculo.Size = New System.Drawing.Size(110, 20)
        Me.txtValor_BaseCalculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValor_BaseCalculo.Text = "0,00"
        Me.txtValor_BaseCalculo.Name = "txtValor_BaseCalculo"
        Me.txtValor_BaseCalculo.TabIndex = 1
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(10, 49)
        Me.Label46.AutoSize = True
        Me.Label46.Text = "(-) Desconto Incondicional"
        Me.Label46.Name = "Label46"
        Me.Label46.TabIndex = 2
        '
        'txtValorDescIncodicional
        '
        Me.txtValorDescIncodicional.Location = New System.Drawing.Point(170, 46)
        Me.txtValorDescIncodicional.Size = New System.Drawing.Size(110, 20)
        Me.txtValorDescIncodicional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorDescIncodicional.Text = "0,00"
        Me.txtValorDescIncodicional.Name = "txtValorDescIncodicional"
        Me.txtValorDescIncodicional.TabIndex = 3
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(10, 75)
        Me.Label47.AutoSize = True
        Me.Label47.Text = "(-) Outras Retenções"
        Me.Label47.Name = "Label47"
        Me.Label47.TabIndex = 4
        '
        'txtValorOutrasRetencoes
        '
        Me.txtValorOutrasRetencoes.Location = New System.Drawing.Point(170, 72)
        Me.txtValorOutrasRetencoes.Size = New System.Drawing.Size(110, 20)
        Me.txtValorOutrasRetencoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorOutrasRetencoes.Text = "0,00"
        Me.txtValorOutrasRetencoes.Name = "txtValorOutrasRetencoes"
        Me.txtValorOutrasRetencoes.TabIndex = 5
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(10, 101)
        Me.Label48.AutoSize = True
        Me.Label48.Text = "(-) Valor ISSQN"
        Me.Label48.Name = "Label48"
        Me.Label48.TabIndex = 6
        '
        'txtValorISSQN
        '
        Me.txtValorISSQN.Location = New System.Drawing.Point(170, 98)
        Me.txtValorISSQN.Size = New System.Drawing.Size(110, 20)
        Me.txtValorISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorISSQN.Text = "0,00"
        Me.txtValorISSQN.Name = "txtValorISSQN"
        Me.txtValorISSQN.TabIndex = 7
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(10, 127)
        Me.Label49.AutoSize = True
        Me.Label49.Text = "(=) Valor Líquido da Nota"
        Me.Label49.Name = "Label49"
        Me.Label49.TabIndex = 8
        '
        'txtValorLiquidoNotaFiscal
        '
        Me.txtValorLiquidoNotaFiscal.Location = New System.Drawing.Point(170, 124)
        Me.txtValorLiquidoNotaFiscal.Size = New System.Drawing.Size(110, 20)
        Me.txtValorLiquidoNotaFiscal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValorLiquidoNotaFiscal.Text = "0,00"
        Me.txtValorLiquidoNotaFiscal.Name = "txtValorLiquidoNotaFiscal"
        Me.txtValorLiquidoNotaFiscal.TabIndex = 9
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(10, 151)
        Me.Label36.AutoSize = True
        Me.Label36.Text = "(-) Tributos federais ao lado"
        Me.Label36.Name = "Label36"
        Me.Label36.TabIndex = 10
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(300, 23)
        Me.Label35.AutoSize = True
        Me.Label35.Text = "Apuração do ISSQN"
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 11
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(300, 49)
        Me.Label32.AutoSize = True
        Me.Label32.Text = "Valor ISSQN"
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 12
        '
        'txtValor_ISSQN
        '
        Me.txtValor_ISSQN.Location = New System.Drawing.Point(446, 46)
        Me.txtValor_ISSQN.Size = New System.Drawing.Size(110, 20)
        Me.txtValor_ISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValor_ISSQN.Text = "0,00"
        Me.txtValor_ISSQN.Name = "txtValor_ISSQN"
        Me.txtValor_ISSQN.TabIndex = 13
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(300, 75)
        Me.Label33.AutoSize = True
        Me.Label33.Text = "(-) Valor Retido"
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 14
        '
        'txtValor_Retido
        '
        Me.txtValor_Retido.Location = New System.Drawing.Point(446, 72)
        Me.txtValor_Retido.Size = New System.Drawing.Size(110, 20)
        Me.txtValor_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValor_Retido.Text = "0,00"
        Me.txtValor_Retido.Name = "txtValor_Retido"
        Me.txtValor_Retido.TabIndex = 15
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(300, 101)
        Me.Label34.AutoSize = True
        Me.Label34.Text = "(=) Valor a Recolher"
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 16
        '
        'txtValor_Recolher
        '
        Me.txtValor_Recolher.Location = New System.Drawing.Point(446, 98)
        Me.txtValor_Recolher.Size = New System.Drawing.Size(110, 20)
        Me.txtValor_Recolher.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtValor_Recolher.Text = "0,00"
        Me.txtValor_Recolher.Name = "txtValor_Recolher"
        Me.txtValor_Recolher.TabIndex = 17
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(300, 151)
        Me.Label50.AutoSize = True
        Me.Label50.Text = "Valores em R$"
        Me.Label50.Name = "Label50"
        Me.Label50.TabIndex = 18
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 598)
        Me.Label26.AutoSize = True
        Me.Label26.Text = "Observação Complementar"
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 5
        '
        'txtObsCompl
        '
        Me.txtObsCompl.Location = New System.Drawing.Point(8, 614)
        Me.txtObsCompl.Size = New System.Drawing.Size(970, 40)
        Me.txtObsCompl.Multiline = True
        Me.txtObsCompl.Name = "txtObsCompl"
        Me.txtObsCompl.TabIndex = 6
        '
        'FrmNotaEletronica_ManutencaoNFS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 690)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Name = "FrmNotaEletronica_ManutencaoNFS"
        Me.Text = "Nota Eletrônica de Serviços - Manutenção da Nota"
        CType(Me.dtGridServico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtGridFatura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
