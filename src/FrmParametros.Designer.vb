<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmParametros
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmParametros))
        Me.BtUltimo = New System.Windows.Forms.ToolStripButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.BtPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.BtAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtProximo = New System.Windows.Forms.ToolStripButton()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtConsExerc = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.TxtBase_legal_parcelamento = New System.Windows.Forms.TextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtValorHonorarios = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.CmbHonorariosDAM = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.CmbHonorariosParc = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.CmbCodBar = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.CmbCepUnico = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.RaClassItemFiscalA = New System.Windows.Forms.RadioButton()
        Me.RaClassItemFiscalN = New System.Windows.Forms.RadioButton()
        Me.TxtAlvaraTributo = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtAlvaraSistema = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.CmbFiscalRazaoBloq = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbVinculoAgua = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbParcFaturaAgua = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtValorAlvara = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CmbTributoAlvara = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.CmbContribUsuario = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtMinimoAgua = New System.Windows.Forms.TextBox()
        Me.CmbCadligHerdar = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CmbCalculoAgua = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RaMobilProporNao = New System.Windows.Forms.RadioButton()
        Me.RaMobilProporSim = New System.Windows.Forms.RadioButton()
        Me.TxtMensagemDam = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RaNaoDAM = New System.Windows.Forms.RadioButton()
        Me.RaSimDAM = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaDAFContrib = New System.Windows.Forms.RadioButton()
        Me.RaDafFiscal = New System.Windows.Forms.RadioButton()
        Me.TxtTexto_Certidao_Negativa_Contribuinte = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtValorCertidoes = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CmbTributoCertidao = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtRecimentoAlvara = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbNao = New System.Windows.Forms.RadioButton()
        Me.rbSim = New System.Windows.Forms.RadioButton()
        Me.txtCertidaoAlteracao = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CmbAcumulaMulta = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtRodape_Notific = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtCabecalho_Notific = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtTextoMulta_Juros = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtTextoCertidaoPositiva = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtTexto_Certidao_Negativa = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtCondicoes_parcelamento = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtParcelamento_juros_m_parcela = New System.Windows.Forms.TextBox()
        Me.TxtParcelamento_juros_moratorio = New System.Windows.Forms.TextBox()
        Me.CmbTipo_correcao = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.CmbProcessoAutomatico = New System.Windows.Forms.ComboBox()
        Me.TxtRodapePeticao = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtCabecalho_Peticao = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtTextoParagrafoIniPeti = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtTexto_Rodape_Certidao = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.CmbProtestoBaixaAut = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TxtProtestoIDBancoBaixa = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolBotoes.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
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
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.Label6)
        Me.PainelConsulta.Controls.Add(Me.TxtConsExerc)
        Me.PainelConsulta.Controls.Add(Me.Button1)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(662, 64)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(653, 545)
        Me.PainelConsulta.TabIndex = 17
        Me.PainelConsulta.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 16)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Exercício"
        '
        'TxtConsExerc
        '
        Me.TxtConsExerc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TxtConsExerc.Location = New System.Drawing.Point(76, 10)
        Me.TxtConsExerc.MaxLength = 4
        Me.TxtConsExerc.Name = "TxtConsExerc"
        Me.TxtConsExerc.Size = New System.Drawing.Size(47, 20)
        Me.TxtConsExerc.TabIndex = 13
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(566, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(77, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Consultar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(10, 37)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(634, 503)
        Me.DtGrid.TabIndex = 6
        '
        'TxtBase_legal_parcelamento
        '
        Me.TxtBase_legal_parcelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBase_legal_parcelamento.Location = New System.Drawing.Point(134, 72)
        Me.TxtBase_legal_parcelamento.MaxLength = 255
        Me.TxtBase_legal_parcelamento.Name = "TxtBase_legal_parcelamento"
        Me.TxtBase_legal_parcelamento.Size = New System.Drawing.Size(338, 24)
        Me.TxtBase_legal_parcelamento.TabIndex = 5
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(131, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(164, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Base Legal Parcelamento"
        '
        'Frame
        '
        Me.Frame.AutoScroll = True
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.Panel2)
        Me.Frame.Controls.Add(Me.Panel1)
        Me.Frame.Location = New System.Drawing.Point(4, 28)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(652, 584)
        Me.Frame.TabIndex = 15
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.GroupBox10)
        Me.Panel2.Controls.Add(Me.GroupBox9)
        Me.Panel2.Controls.Add(Me.GroupBox8)
        Me.Panel2.Controls.Add(Me.CmbCepUnico)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.GroupBox6)
        Me.Panel2.Controls.Add(Me.CmbVinculoAgua)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.CmbParcFaturaAgua)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.TxtValorAlvara)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.CmbTributoAlvara)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.GroupBox5)
        Me.Panel2.Controls.Add(Me.GroupBox4)
        Me.Panel2.Controls.Add(Me.TxtMensagemDam)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.TxtTexto_Certidao_Negativa_Contribuinte)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.TxtValorCertidoes)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.CmbTributoCertidao)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.txtRecimentoAlvara)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.txtCertidaoAlteracao)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.CmbAcumulaMulta)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.TxtRodape_Notific)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.TxtCabecalho_Notific)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.TxtTextoMulta_Juros)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.TxtTextoCertidaoPositiva)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.TxtTexto_Certidao_Negativa)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.TxtCondicoes_parcelamento)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.TxtParcelamento_juros_m_parcela)
        Me.Panel2.Controls.Add(Me.TxtParcelamento_juros_moratorio)
        Me.Panel2.Controls.Add(Me.CmbTipo_correcao)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.TxtBase_legal_parcelamento)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.TxtExercicio)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(2, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(645, 462)
        Me.Panel2.TabIndex = 67
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label46)
        Me.GroupBox9.Controls.Add(Me.TxtValorHonorarios)
        Me.GroupBox9.Controls.Add(Me.Label45)
        Me.GroupBox9.Controls.Add(Me.CmbHonorariosDAM)
        Me.GroupBox9.Controls.Add(Me.Label44)
        Me.GroupBox9.Controls.Add(Me.CmbHonorariosParc)
        Me.GroupBox9.Controls.Add(Me.Label43)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 911)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(612, 92)
        Me.GroupBox9.TabIndex = 90
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Parametros de Honorários"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(583, 43)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(20, 16)
        Me.Label46.TabIndex = 97
        Me.Label46.Text = "%"
        '
        'TxtValorHonorarios
        '
        Me.TxtValorHonorarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorHonorarios.Location = New System.Drawing.Point(526, 38)
        Me.TxtValorHonorarios.MaxLength = 15
        Me.TxtValorHonorarios.Name = "TxtValorHonorarios"
        Me.TxtValorHonorarios.Size = New System.Drawing.Size(56, 24)
        Me.TxtValorHonorarios.TabIndex = 3
        Me.TxtValorHonorarios.Text = "0,00"
        Me.TxtValorHonorarios.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(495, 19)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(110, 16)
        Me.Label45.TabIndex = 96
        Me.Label45.Text = "Valor Honorários"
        '
        'CmbHonorariosDAM
        '
        Me.CmbHonorariosDAM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbHonorariosDAM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbHonorariosDAM.FormattingEnabled = True
        Me.CmbHonorariosDAM.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbHonorariosDAM.Location = New System.Drawing.Point(229, 38)
        Me.CmbHonorariosDAM.Name = "CmbHonorariosDAM"
        Me.CmbHonorariosDAM.Size = New System.Drawing.Size(68, 24)
        Me.CmbHonorariosDAM.TabIndex = 2
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(226, 19)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(201, 16)
        Me.Label44.TabIndex = 94
        Me.Label44.Text = "Gerar Honorários Emissão DAM"
        '
        'CmbHonorariosParc
        '
        Me.CmbHonorariosParc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbHonorariosParc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbHonorariosParc.FormattingEnabled = True
        Me.CmbHonorariosParc.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbHonorariosParc.Location = New System.Drawing.Point(10, 38)
        Me.CmbHonorariosParc.Name = "CmbHonorariosParc"
        Me.CmbHonorariosParc.Size = New System.Drawing.Size(68, 24)
        Me.CmbHonorariosParc.TabIndex = 1
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(7, 19)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(217, 16)
        Me.Label43.TabIndex = 92
        Me.Label43.Text = "Gerar Honorários no Parcelamento"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.CmbCodBar)
        Me.GroupBox8.Controls.Add(Me.Label37)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 798)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(169, 112)
        Me.GroupBox8.TabIndex = 93
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Configurando"
        '
        'CmbCodBar
        '
        Me.CmbCodBar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodBar.FormattingEnabled = True
        Me.CmbCodBar.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbCodBar.Location = New System.Drawing.Point(9, 35)
        Me.CmbCodBar.Name = "CmbCodBar"
        Me.CmbCodBar.Size = New System.Drawing.Size(68, 24)
        Me.CmbCodBar.TabIndex = 89
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(6, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(156, 16)
        Me.Label37.TabIndex = 90
        Me.Label37.Text = "Codigo de Barras Inativo"
        '
        'CmbCepUnico
        '
        Me.CmbCepUnico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCepUnico.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCepUnico.FormattingEnabled = True
        Me.CmbCepUnico.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbCepUnico.Location = New System.Drawing.Point(552, 23)
        Me.CmbCepUnico.Name = "CmbCepUnico"
        Me.CmbCepUnico.Size = New System.Drawing.Size(68, 24)
        Me.CmbCepUnico.TabIndex = 91
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(552, 4)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(73, 16)
        Me.Label33.TabIndex = 92
        Me.Label33.Text = "CEP Único"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.TxtAlvaraTributo)
        Me.GroupBox6.Controls.Add(Me.Label36)
        Me.GroupBox6.Controls.Add(Me.TxtAlvaraSistema)
        Me.GroupBox6.Controls.Add(Me.Label35)
        Me.GroupBox6.Controls.Add(Me.Label34)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Controls.Add(Me.CmbFiscalRazaoBloq)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Location = New System.Drawing.Point(184, 798)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(436, 112)
        Me.GroupBox6.TabIndex = 89
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Cadastro Fiscal"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RaClassItemFiscalA)
        Me.GroupBox7.Controls.Add(Me.RaClassItemFiscalN)
        Me.GroupBox7.Location = New System.Drawing.Point(219, 63)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(212, 44)
        Me.GroupBox7.TabIndex = 95
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Ordem Cons. Item Fiscal"
        '
        'RaClassItemFiscalA
        '
        Me.RaClassItemFiscalA.AutoSize = True
        Me.RaClassItemFiscalA.Checked = True
        Me.RaClassItemFiscalA.Location = New System.Drawing.Point(112, 19)
        Me.RaClassItemFiscalA.Name = "RaClassItemFiscalA"
        Me.RaClassItemFiscalA.Size = New System.Drawing.Size(72, 17)
        Me.RaClassItemFiscalA.TabIndex = 1
        Me.RaClassItemFiscalA.TabStop = True
        Me.RaClassItemFiscalA.Text = "Alfabética"
        Me.RaClassItemFiscalA.UseVisualStyleBackColor = True
        '
        'RaClassItemFiscalN
        '
        Me.RaClassItemFiscalN.AutoSize = True
        Me.RaClassItemFiscalN.Location = New System.Drawing.Point(36, 19)
        Me.RaClassItemFiscalN.Name = "RaClassItemFiscalN"
        Me.RaClassItemFiscalN.Size = New System.Drawing.Size(70, 17)
        Me.RaClassItemFiscalN.TabIndex = 0
        Me.RaClassItemFiscalN.Text = "Numérica"
        Me.RaClassItemFiscalN.UseVisualStyleBackColor = True
        '
        'TxtAlvaraTributo
        '
        Me.TxtAlvaraTributo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAlvaraTributo.Location = New System.Drawing.Point(384, 35)
        Me.TxtAlvaraTributo.MaxLength = 15
        Me.TxtAlvaraTributo.Name = "TxtAlvaraTributo"
        Me.TxtAlvaraTributo.Size = New System.Drawing.Size(47, 24)
        Me.TxtAlvaraTributo.TabIndex = 94
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(329, 38)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(53, 16)
        Me.Label36.TabIndex = 93
        Me.Label36.Text = "Tributo:"
        '
        'TxtAlvaraSistema
        '
        Me.TxtAlvaraSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAlvaraSistema.Location = New System.Drawing.Point(278, 35)
        Me.TxtAlvaraSistema.MaxLength = 15
        Me.TxtAlvaraSistema.Name = "TxtAlvaraSistema"
        Me.TxtAlvaraSistema.Size = New System.Drawing.Size(47, 24)
        Me.TxtAlvaraSistema.TabIndex = 92
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(216, 38)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 16)
        Me.Label35.TabIndex = 91
        Me.Label35.Text = "Sistema:"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(216, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(171, 16)
        Me.Label34.TabIndex = 90
        Me.Label34.Text = "Vincular Pagamento Alvará"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(8, 62)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(177, 9)
        Me.Label30.TabIndex = 89
        Me.Label30.Text = "*obrigatório Razão Social igual campo Contribuinte"
        '
        'CmbFiscalRazaoBloq
        '
        Me.CmbFiscalRazaoBloq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFiscalRazaoBloq.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbFiscalRazaoBloq.FormattingEnabled = True
        Me.CmbFiscalRazaoBloq.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbFiscalRazaoBloq.Location = New System.Drawing.Point(9, 35)
        Me.CmbFiscalRazaoBloq.Name = "CmbFiscalRazaoBloq"
        Me.CmbFiscalRazaoBloq.Size = New System.Drawing.Size(68, 24)
        Me.CmbFiscalRazaoBloq.TabIndex = 87
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 16)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Bloquear Campo Razão Social"
        '
        'CmbVinculoAgua
        '
        Me.CmbVinculoAgua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbVinculoAgua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbVinculoAgua.FormattingEnabled = True
        Me.CmbVinculoAgua.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbVinculoAgua.Location = New System.Drawing.Point(394, 23)
        Me.CmbVinculoAgua.Name = "CmbVinculoAgua"
        Me.CmbVinculoAgua.Size = New System.Drawing.Size(68, 24)
        Me.CmbVinculoAgua.TabIndex = 87
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(310, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 16)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "Vínculo Água Obrigatório"
        '
        'CmbParcFaturaAgua
        '
        Me.CmbParcFaturaAgua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbParcFaturaAgua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParcFaturaAgua.FormattingEnabled = True
        Me.CmbParcFaturaAgua.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbParcFaturaAgua.Location = New System.Drawing.Point(552, 261)
        Me.CmbParcFaturaAgua.Name = "CmbParcFaturaAgua"
        Me.CmbParcFaturaAgua.Size = New System.Drawing.Size(68, 24)
        Me.CmbParcFaturaAgua.TabIndex = 85
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(480, 242)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(140, 16)
        Me.Label29.TabIndex = 86
        Me.Label29.Text = "Incluir Parc. Fatura Ag."
        '
        'TxtValorAlvara
        '
        Me.TxtValorAlvara.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorAlvara.Location = New System.Drawing.Point(502, 585)
        Me.TxtValorAlvara.MaxLength = 15
        Me.TxtValorAlvara.Name = "TxtValorAlvara"
        Me.TxtValorAlvara.Size = New System.Drawing.Size(119, 24)
        Me.TxtValorAlvara.TabIndex = 18
        Me.TxtValorAlvara.Text = "0,00"
        Me.TxtValorAlvara.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(527, 566)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 16)
        Me.Label27.TabIndex = 84
        Me.Label27.Text = "Valor Emissão"
        '
        'CmbTributoAlvara
        '
        Me.CmbTributoAlvara.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbTributoAlvara.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbTributoAlvara.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTributoAlvara.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTributoAlvara.FormattingEnabled = True
        Me.CmbTributoAlvara.Location = New System.Drawing.Point(6, 584)
        Me.CmbTributoAlvara.Name = "CmbTributoAlvara"
        Me.CmbTributoAlvara.Size = New System.Drawing.Size(490, 24)
        Me.CmbTributoAlvara.TabIndex = 17
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(3, 565)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(313, 16)
        Me.Label28.TabIndex = 83
        Me.Label28.Text = "Vincular Taxa p/ Emissão Alvará (Tributo Diversos)"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label41)
        Me.GroupBox5.Controls.Add(Me.Label40)
        Me.GroupBox5.Controls.Add(Me.Label38)
        Me.GroupBox5.Controls.Add(Me.CmbContribUsuario)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.TxtMinimoAgua)
        Me.GroupBox5.Controls.Add(Me.CmbCadligHerdar)
        Me.GroupBox5.Controls.Add(Me.Label26)
        Me.GroupBox5.Controls.Add(Me.Label32)
        Me.GroupBox5.Controls.Add(Me.CmbCalculoAgua)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 615)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(613, 164)
        Me.GroupBox5.TabIndex = 80
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Módulo Água \ Saneamento"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(11, 147)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(127, 9)
        Me.Label41.TabIndex = 94
        Me.Label41.Text = "as descricoes dos campos nas telas"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(11, 137)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(214, 9)
        Me.Label40.TabIndex = 93
        Me.Label40.Text = "campo compromissario seria proprietario do Imovel alterando"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(8, 126)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(223, 9)
        Me.Label38.TabIndex = 92
        Me.Label38.Text = "*Sim quando contribuinte passa ser o compromissario do imovel"
        '
        'CmbContribUsuario
        '
        Me.CmbContribUsuario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContribUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribUsuario.FormattingEnabled = True
        Me.CmbContribUsuario.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbContribUsuario.Location = New System.Drawing.Point(10, 99)
        Me.CmbContribUsuario.Name = "CmbContribUsuario"
        Me.CmbContribUsuario.Size = New System.Drawing.Size(68, 24)
        Me.CmbContribUsuario.TabIndex = 90
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(7, 80)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(128, 16)
        Me.Label39.TabIndex = 91
        Me.Label39.Text = "Contribuinte Usuário"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(387, 67)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(215, 9)
        Me.Label31.TabIndex = 89
        Me.Label31.Text = "*alterando contribuinte o mesmo assume os débitos anteriores"
        '
        'TxtMinimoAgua
        '
        Me.TxtMinimoAgua.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinimoAgua.Location = New System.Drawing.Point(283, 40)
        Me.TxtMinimoAgua.MaxLength = 15
        Me.TxtMinimoAgua.Name = "TxtMinimoAgua"
        Me.TxtMinimoAgua.Size = New System.Drawing.Size(78, 24)
        Me.TxtMinimoAgua.TabIndex = 80
        Me.TxtMinimoAgua.Text = "0"
        Me.TxtMinimoAgua.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmbCadligHerdar
        '
        Me.CmbCadligHerdar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCadligHerdar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCadligHerdar.FormattingEnabled = True
        Me.CmbCadligHerdar.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbCadligHerdar.Location = New System.Drawing.Point(389, 40)
        Me.CmbCadligHerdar.Name = "CmbCadligHerdar"
        Me.CmbCadligHerdar.Size = New System.Drawing.Size(68, 24)
        Me.CmbCadligHerdar.TabIndex = 87
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(204, 21)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(159, 16)
        Me.Label26.TabIndex = 81
        Me.Label26.Text = "Qtd. Minima Consumo M2"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(386, 21)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(161, 16)
        Me.Label32.TabIndex = 88
        Me.Label32.Text = "Herdar débitos anteriores"
        '
        'CmbCalculoAgua
        '
        Me.CmbCalculoAgua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCalculoAgua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCalculoAgua.FormattingEnabled = True
        Me.CmbCalculoAgua.Items.AddRange(New Object() {"", "Cálculo Interno", "Tabela Cobrança"})
        Me.CmbCalculoAgua.Location = New System.Drawing.Point(10, 40)
        Me.CmbCalculoAgua.Name = "CmbCalculoAgua"
        Me.CmbCalculoAgua.Size = New System.Drawing.Size(202, 24)
        Me.CmbCalculoAgua.TabIndex = 78
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(7, 21)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(103, 16)
        Me.Label25.TabIndex = 79
        Me.Label25.Text = "Tipo de Cálculo"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RaMobilProporNao)
        Me.GroupBox4.Controls.Add(Me.RaMobilProporSim)
        Me.GroupBox4.Location = New System.Drawing.Point(478, 196)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(142, 41)
        Me.GroupBox4.TabIndex = 77
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Calc. Propor. Mobiliário"
        '
        'RaMobilProporNao
        '
        Me.RaMobilProporNao.AutoSize = True
        Me.RaMobilProporNao.Checked = True
        Me.RaMobilProporNao.Location = New System.Drawing.Point(74, 19)
        Me.RaMobilProporNao.Name = "RaMobilProporNao"
        Me.RaMobilProporNao.Size = New System.Drawing.Size(48, 17)
        Me.RaMobilProporNao.TabIndex = 66
        Me.RaMobilProporNao.TabStop = True
        Me.RaMobilProporNao.Text = "NÃO"
        Me.RaMobilProporNao.UseVisualStyleBackColor = True
        '
        'RaMobilProporSim
        '
        Me.RaMobilProporSim.AutoSize = True
        Me.RaMobilProporSim.Location = New System.Drawing.Point(15, 19)
        Me.RaMobilProporSim.Name = "RaMobilProporSim"
        Me.RaMobilProporSim.Size = New System.Drawing.Size(44, 17)
        Me.RaMobilProporSim.TabIndex = 65
        Me.RaMobilProporSim.Text = "SIM"
        Me.RaMobilProporSim.UseVisualStyleBackColor = True
        '
        'TxtMensagemDam
        '
        Me.TxtMensagemDam.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMensagemDam.Location = New System.Drawing.Point(322, 347)
        Me.TxtMensagemDam.Multiline = True
        Me.TxtMensagemDam.Name = "TxtMensagemDam"
        Me.TxtMensagemDam.Size = New System.Drawing.Size(298, 22)
        Me.TxtMensagemDam.TabIndex = 75
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(319, 328)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(109, 16)
        Me.Label24.TabIndex = 76
        Me.Label24.Text = "Mensagem DAM"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RaNaoDAM)
        Me.GroupBox3.Controls.Add(Me.RaSimDAM)
        Me.GroupBox3.Location = New System.Drawing.Point(478, 149)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(142, 41)
        Me.GroupBox3.TabIndex = 74
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Parâmetros Parc. DAM"
        '
        'RaNaoDAM
        '
        Me.RaNaoDAM.AutoSize = True
        Me.RaNaoDAM.Location = New System.Drawing.Point(74, 19)
        Me.RaNaoDAM.Name = "RaNaoDAM"
        Me.RaNaoDAM.Size = New System.Drawing.Size(48, 17)
        Me.RaNaoDAM.TabIndex = 66
        Me.RaNaoDAM.TabStop = True
        Me.RaNaoDAM.Text = "NÃO"
        Me.RaNaoDAM.UseVisualStyleBackColor = True
        '
        'RaSimDAM
        '
        Me.RaSimDAM.AutoSize = True
        Me.RaSimDAM.Checked = True
        Me.RaSimDAM.Location = New System.Drawing.Point(15, 19)
        Me.RaSimDAM.Name = "RaSimDAM"
        Me.RaSimDAM.Size = New System.Drawing.Size(44, 17)
        Me.RaSimDAM.TabIndex = 65
        Me.RaSimDAM.TabStop = True
        Me.RaSimDAM.Text = "SIM"
        Me.RaSimDAM.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaDAFContrib)
        Me.GroupBox2.Controls.Add(Me.RaDafFiscal)
        Me.GroupBox2.Location = New System.Drawing.Point(478, 102)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(142, 41)
        Me.GroupBox2.TabIndex = 73
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Origem DAF"
        '
        'RaDAFContrib
        '
        Me.RaDAFContrib.AutoSize = True
        Me.RaDAFContrib.Location = New System.Drawing.Point(74, 19)
        Me.RaDAFContrib.Name = "RaDAFContrib"
        Me.RaDAFContrib.Size = New System.Drawing.Size(61, 17)
        Me.RaDAFContrib.TabIndex = 66
        Me.RaDAFContrib.TabStop = True
        Me.RaDAFContrib.Text = "Contrib."
        Me.RaDAFContrib.UseVisualStyleBackColor = True
        '
        'RaDafFiscal
        '
        Me.RaDafFiscal.AutoSize = True
        Me.RaDafFiscal.Checked = True
        Me.RaDafFiscal.Location = New System.Drawing.Point(15, 19)
        Me.RaDafFiscal.Name = "RaDafFiscal"
        Me.RaDafFiscal.Size = New System.Drawing.Size(52, 17)
        Me.RaDafFiscal.TabIndex = 65
        Me.RaDafFiscal.TabStop = True
        Me.RaDafFiscal.Text = "Fiscal"
        Me.RaDafFiscal.UseVisualStyleBackColor = True
        '
        'TxtTexto_Certidao_Negativa_Contribuinte
        '
        Me.TxtTexto_Certidao_Negativa_Contribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTexto_Certidao_Negativa_Contribuinte.Location = New System.Drawing.Point(6, 212)
        Me.TxtTexto_Certidao_Negativa_Contribuinte.Multiline = True
        Me.TxtTexto_Certidao_Negativa_Contribuinte.Name = "TxtTexto_Certidao_Negativa_Contribuinte"
        Me.TxtTexto_Certidao_Negativa_Contribuinte.Size = New System.Drawing.Size(463, 22)
        Me.TxtTexto_Certidao_Negativa_Contribuinte.TabIndex = 8
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(3, 193)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(352, 16)
        Me.Label23.TabIndex = 72
        Me.Label23.Text = "Corpo do Texto -Certidão Negativa de Débito Contribuinte"
        '
        'TxtValorCertidoes
        '
        Me.TxtValorCertidoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorCertidoes.Location = New System.Drawing.Point(502, 536)
        Me.TxtValorCertidoes.MaxLength = 15
        Me.TxtValorCertidoes.Name = "TxtValorCertidoes"
        Me.TxtValorCertidoes.Size = New System.Drawing.Size(119, 24)
        Me.TxtValorCertidoes.TabIndex = 16
        Me.TxtValorCertidoes.Text = "0,00"
        Me.TxtValorCertidoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(529, 517)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(96, 16)
        Me.Label22.TabIndex = 70
        Me.Label22.Text = "Valor Emissão"
        '
        'CmbTributoCertidao
        '
        Me.CmbTributoCertidao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbTributoCertidao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbTributoCertidao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTributoCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTributoCertidao.FormattingEnabled = True
        Me.CmbTributoCertidao.Location = New System.Drawing.Point(8, 535)
        Me.CmbTributoCertidao.Name = "CmbTributoCertidao"
        Me.CmbTributoCertidao.Size = New System.Drawing.Size(488, 24)
        Me.CmbTributoCertidao.TabIndex = 15
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(5, 516)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(325, 16)
        Me.Label21.TabIndex = 68
        Me.Label21.Text = "Vincular Taxa p/ Emissão Certidão (Tributo Diversos)"
        '
        'txtRecimentoAlvara
        '
        Me.txtRecimentoAlvara.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecimentoAlvara.Location = New System.Drawing.Point(6, 484)
        Me.txtRecimentoAlvara.Multiline = True
        Me.txtRecimentoAlvara.Name = "txtRecimentoAlvara"
        Me.txtRecimentoAlvara.Size = New System.Drawing.Size(615, 22)
        Me.txtRecimentoAlvara.TabIndex = 14
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(5, 465)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(215, 16)
        Me.Label20.TabIndex = 66
        Me.Label20.Text = "Corpo Texto - Recebimento Alvará"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbNao)
        Me.GroupBox1.Controls.Add(Me.rbSim)
        Me.GroupBox1.Location = New System.Drawing.Point(479, 55)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(142, 41)
        Me.GroupBox1.TabIndex = 64
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Desconto Automático"
        '
        'rbNao
        '
        Me.rbNao.AutoSize = True
        Me.rbNao.Location = New System.Drawing.Point(74, 19)
        Me.rbNao.Name = "rbNao"
        Me.rbNao.Size = New System.Drawing.Size(45, 17)
        Me.rbNao.TabIndex = 66
        Me.rbNao.TabStop = True
        Me.rbNao.Text = "Não"
        Me.rbNao.UseVisualStyleBackColor = True
        '
        'rbSim
        '
        Me.rbSim.AutoSize = True
        Me.rbSim.Location = New System.Drawing.Point(15, 19)
        Me.rbSim.Name = "rbSim"
        Me.rbSim.Size = New System.Drawing.Size(42, 17)
        Me.rbSim.TabIndex = 65
        Me.rbSim.TabStop = True
        Me.rbSim.Text = "Sim"
        Me.rbSim.UseVisualStyleBackColor = True
        '
        'txtCertidaoAlteracao
        '
        Me.txtCertidaoAlteracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCertidaoAlteracao.Location = New System.Drawing.Point(6, 303)
        Me.txtCertidaoAlteracao.Multiline = True
        Me.txtCertidaoAlteracao.Name = "txtCertidaoAlteracao"
        Me.txtCertidaoAlteracao.Size = New System.Drawing.Size(615, 22)
        Me.txtCertidaoAlteracao.TabIndex = 10
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(3, 284)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(320, 16)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "Corpo do Texto -Certidão de Alteração de Endereço"
        '
        'CmbAcumulaMulta
        '
        Me.CmbAcumulaMulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAcumulaMulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAcumulaMulta.FormattingEnabled = True
        Me.CmbAcumulaMulta.Items.AddRange(New Object() {"0 - Sim", "1 - Não"})
        Me.CmbAcumulaMulta.Location = New System.Drawing.Point(6, 72)
        Me.CmbAcumulaMulta.Name = "CmbAcumulaMulta"
        Me.CmbAcumulaMulta.Size = New System.Drawing.Size(77, 24)
        Me.CmbAcumulaMulta.TabIndex = 57
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 53)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(118, 16)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "Acumulando Multa"
        '
        'TxtRodape_Notific
        '
        Me.TxtRodape_Notific.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRodape_Notific.Location = New System.Drawing.Point(6, 437)
        Me.TxtRodape_Notific.Multiline = True
        Me.TxtRodape_Notific.Name = "TxtRodape_Notific"
        Me.TxtRodape_Notific.Size = New System.Drawing.Size(615, 22)
        Me.TxtRodape_Notific.TabIndex = 13
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(3, 418)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(166, 16)
        Me.Label17.TabIndex = 56
        Me.Label17.Text = "Texto Rodapé Notificação"
        '
        'TxtCabecalho_Notific
        '
        Me.TxtCabecalho_Notific.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCabecalho_Notific.Location = New System.Drawing.Point(6, 391)
        Me.TxtCabecalho_Notific.Multiline = True
        Me.TxtCabecalho_Notific.Name = "TxtCabecalho_Notific"
        Me.TxtCabecalho_Notific.Size = New System.Drawing.Size(615, 22)
        Me.TxtCabecalho_Notific.TabIndex = 12
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(3, 372)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(182, 16)
        Me.Label16.TabIndex = 54
        Me.Label16.Text = "Texto Cabeçalho Notificação"
        '
        'TxtTextoMulta_Juros
        '
        Me.TxtTextoMulta_Juros.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTextoMulta_Juros.Location = New System.Drawing.Point(6, 347)
        Me.TxtTextoMulta_Juros.Multiline = True
        Me.TxtTextoMulta_Juros.Name = "TxtTextoMulta_Juros"
        Me.TxtTextoMulta_Juros.Size = New System.Drawing.Size(298, 22)
        Me.TxtTextoMulta_Juros.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 328)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(309, 16)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "Texto Cobranca Após o Vencimento - Multa / Juros"
        '
        'TxtTextoCertidaoPositiva
        '
        Me.TxtTextoCertidaoPositiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTextoCertidaoPositiva.Location = New System.Drawing.Point(6, 259)
        Me.TxtTextoCertidaoPositiva.Multiline = True
        Me.TxtTextoCertidaoPositiva.Name = "TxtTextoCertidaoPositiva"
        Me.TxtTextoCertidaoPositiva.Size = New System.Drawing.Size(463, 22)
        Me.TxtTextoCertidaoPositiva.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 240)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(334, 16)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Corpo do Texto -Certidão Positiva com Efeito Negativa"
        '
        'TxtTexto_Certidao_Negativa
        '
        Me.TxtTexto_Certidao_Negativa.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTexto_Certidao_Negativa.Location = New System.Drawing.Point(6, 163)
        Me.TxtTexto_Certidao_Negativa.Multiline = True
        Me.TxtTexto_Certidao_Negativa.Name = "TxtTexto_Certidao_Negativa"
        Me.TxtTexto_Certidao_Negativa.Size = New System.Drawing.Size(463, 22)
        Me.TxtTexto_Certidao_Negativa.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(279, 16)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "Corpo do Texto -Certidão Negativa de Débito"
        '
        'TxtCondicoes_parcelamento
        '
        Me.TxtCondicoes_parcelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCondicoes_parcelamento.Location = New System.Drawing.Point(6, 118)
        Me.TxtCondicoes_parcelamento.Multiline = True
        Me.TxtCondicoes_parcelamento.Name = "TxtCondicoes_parcelamento"
        Me.TxtCondicoes_parcelamento.Size = New System.Drawing.Size(466, 22)
        Me.TxtCondicoes_parcelamento.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(281, 16)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Corpo do Texto - Condições no Parcelamento"
        '
        'TxtParcelamento_juros_m_parcela
        '
        Me.TxtParcelamento_juros_m_parcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcelamento_juros_m_parcela.Location = New System.Drawing.Point(322, 31)
        Me.TxtParcelamento_juros_m_parcela.MaxLength = 10
        Me.TxtParcelamento_juros_m_parcela.Name = "TxtParcelamento_juros_m_parcela"
        Me.TxtParcelamento_juros_m_parcela.Size = New System.Drawing.Size(42, 24)
        Me.TxtParcelamento_juros_m_parcela.TabIndex = 4
        Me.TxtParcelamento_juros_m_parcela.Visible = False
        '
        'TxtParcelamento_juros_moratorio
        '
        Me.TxtParcelamento_juros_moratorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcelamento_juros_moratorio.Location = New System.Drawing.Point(327, 34)
        Me.TxtParcelamento_juros_moratorio.MaxLength = 15
        Me.TxtParcelamento_juros_moratorio.Name = "TxtParcelamento_juros_moratorio"
        Me.TxtParcelamento_juros_moratorio.Size = New System.Drawing.Size(44, 24)
        Me.TxtParcelamento_juros_moratorio.TabIndex = 3
        Me.TxtParcelamento_juros_moratorio.Text = "0,00"
        Me.TxtParcelamento_juros_moratorio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtParcelamento_juros_moratorio.Visible = False
        '
        'CmbTipo_correcao
        '
        Me.CmbTipo_correcao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipo_correcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipo_correcao.FormattingEnabled = True
        Me.CmbTipo_correcao.Items.AddRange(New Object() {"0 - Indice de Atualizações", "1 - Inflação Acumulada"})
        Me.CmbTipo_correcao.Location = New System.Drawing.Point(76, 23)
        Me.CmbTipo_correcao.Name = "CmbTipo_correcao"
        Me.CmbTipo_correcao.Size = New System.Drawing.Size(228, 24)
        Me.CmbTipo_correcao.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(73, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 16)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Tipo de Correção"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(5, 23)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(44, 24)
        Me.TxtExercicio.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Exercício"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.CmbProcessoAutomatico)
        Me.Panel1.Controls.Add(Me.TxtRodapePeticao)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.TxtCabecalho_Peticao)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.TxtTextoParagrafoIniPeti)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.TxtTexto_Rodape_Certidao)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(9, 474)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(630, 102)
        Me.Panel1.TabIndex = 53
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(354, 26)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(176, 16)
        Me.Label42.TabIndex = 87
        Me.Label42.Text = "Gerar Processo Automático:"
        '
        'CmbProcessoAutomatico
        '
        Me.CmbProcessoAutomatico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbProcessoAutomatico.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbProcessoAutomatico.FormattingEnabled = True
        Me.CmbProcessoAutomatico.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbProcessoAutomatico.Location = New System.Drawing.Point(533, 18)
        Me.CmbProcessoAutomatico.Name = "CmbProcessoAutomatico"
        Me.CmbProcessoAutomatico.Size = New System.Drawing.Size(68, 24)
        Me.CmbProcessoAutomatico.TabIndex = 86
        '
        'TxtRodapePeticao
        '
        Me.TxtRodapePeticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRodapePeticao.Location = New System.Drawing.Point(5, 215)
        Me.TxtRodapePeticao.Multiline = True
        Me.TxtRodapePeticao.Name = "TxtRodapePeticao"
        Me.TxtRodapePeticao.Size = New System.Drawing.Size(596, 38)
        Me.TxtRodapePeticao.TabIndex = 60
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(2, 196)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(151, 16)
        Me.Label15.TabIndex = 59
        Me.Label15.Text = "Texto Rodapé - Petição"
        '
        'TxtCabecalho_Peticao
        '
        Me.TxtCabecalho_Peticao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCabecalho_Peticao.Location = New System.Drawing.Point(5, 151)
        Me.TxtCabecalho_Peticao.Multiline = True
        Me.TxtCabecalho_Peticao.Name = "TxtCabecalho_Peticao"
        Me.TxtCabecalho_Peticao.Size = New System.Drawing.Size(596, 41)
        Me.TxtCabecalho_Peticao.TabIndex = 58
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(2, 132)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(167, 16)
        Me.Label14.TabIndex = 57
        Me.Label14.Text = "Cabeçalho Inicial - Petição"
        '
        'TxtTextoParagrafoIniPeti
        '
        Me.TxtTextoParagrafoIniPeti.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTextoParagrafoIniPeti.Location = New System.Drawing.Point(5, 104)
        Me.TxtTextoParagrafoIniPeti.Name = "TxtTextoParagrafoIniPeti"
        Me.TxtTextoParagrafoIniPeti.Size = New System.Drawing.Size(596, 24)
        Me.TxtTextoParagrafoIniPeti.TabIndex = 56
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(2, 85)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(495, 16)
        Me.Label13.TabIndex = 55
        Me.Label13.Text = "Texto Inicial Petição - EXCELENTÍSSIMO SENHOR DOUTOR JUIZ DE DIREITO..."
        '
        'TxtTexto_Rodape_Certidao
        '
        Me.TxtTexto_Rodape_Certidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTexto_Rodape_Certidao.Location = New System.Drawing.Point(5, 45)
        Me.TxtTexto_Rodape_Certidao.Multiline = True
        Me.TxtTexto_Rodape_Certidao.Name = "TxtTexto_Rodape_Certidao"
        Me.TxtTexto_Rodape_Certidao.Size = New System.Drawing.Size(596, 38)
        Me.TxtTexto_Rodape_Certidao.TabIndex = 54
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(2, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(231, 16)
        Me.Label11.TabIndex = 53
        Me.Label11.Text = "Texto Rodapé - Certidão Dívida Ativa"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(295, 16)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Informações Execução da Dívida Ativa / Petição"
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
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(659, 25)
        Me.ToolBotoes.TabIndex = 16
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
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.TxtProtestoIDBancoBaixa)
        Me.GroupBox10.Controls.Add(Me.Label48)
        Me.GroupBox10.Controls.Add(Me.CmbProtestoBaixaAut)
        Me.GroupBox10.Controls.Add(Me.Label47)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 1009)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(613, 78)
        Me.GroupBox10.TabIndex = 98
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Parametros Protesto"
        '
        'CmbProtestoBaixaAut
        '
        Me.CmbProtestoBaixaAut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbProtestoBaixaAut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbProtestoBaixaAut.FormattingEnabled = True
        Me.CmbProtestoBaixaAut.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbProtestoBaixaAut.Location = New System.Drawing.Point(10, 38)
        Me.CmbProtestoBaixaAut.Name = "CmbProtestoBaixaAut"
        Me.CmbProtestoBaixaAut.Size = New System.Drawing.Size(68, 24)
        Me.CmbProtestoBaixaAut.TabIndex = 93
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(7, 19)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(209, 16)
        Me.Label47.TabIndex = 94
        Me.Label47.Text = "Baixa Automatica Serviço Externo"
        '
        'TxtProtestoIDBancoBaixa
        '
        Me.TxtProtestoIDBancoBaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProtestoIDBancoBaixa.Location = New System.Drawing.Point(165, 38)
        Me.TxtProtestoIDBancoBaixa.MaxLength = 15
        Me.TxtProtestoIDBancoBaixa.Name = "TxtProtestoIDBancoBaixa"
        Me.TxtProtestoIDBancoBaixa.Size = New System.Drawing.Size(47, 24)
        Me.TxtProtestoIDBancoBaixa.TabIndex = 96
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(110, 41)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(53, 16)
        Me.Label48.TabIndex = 95
        Me.Label48.Text = "Tributo:"
        '
        'FrmParametros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(659, 616)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmParametros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Parâmetros do Sistema"
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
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
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtUltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPrimeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtProximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents PainelConsulta As System.Windows.Forms.Panel
    Friend WithEvents TxtConsExerc As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TxtBase_legal_parcelamento As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtCancela As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBotoes As System.Windows.Forms.ToolStrip
    Friend WithEvents BtNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAlterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmbTipo_correcao As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtCondicoes_parcelamento As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtParcelamento_juros_m_parcela As System.Windows.Forms.TextBox
    Friend WithEvents TxtParcelamento_juros_moratorio As System.Windows.Forms.TextBox
    Friend WithEvents TxtTexto_Certidao_Negativa As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtTextoCertidaoPositiva As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtTextoMulta_Juros As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtTexto_Rodape_Certidao As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtRodapePeticao As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtCabecalho_Peticao As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtTextoParagrafoIniPeti As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtRodape_Notific As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtCabecalho_Notific As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CmbAcumulaMulta As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtCertidaoAlteracao As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbNao As System.Windows.Forms.RadioButton
    Friend WithEvents rbSim As System.Windows.Forms.RadioButton
    Friend WithEvents txtRecimentoAlvara As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmbTributoCertidao As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtValorCertidoes As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtTexto_Certidao_Negativa_Contribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaDAFContrib As System.Windows.Forms.RadioButton
    Friend WithEvents RaDafFiscal As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RaNaoDAM As System.Windows.Forms.RadioButton
    Friend WithEvents RaSimDAM As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMensagemDam As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RaMobilProporNao As System.Windows.Forms.RadioButton
    Friend WithEvents RaMobilProporSim As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMinimoAgua As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CmbCalculoAgua As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtValorAlvara As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CmbTributoAlvara As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents CmbParcFaturaAgua As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CmbVinculoAgua As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbFiscalRazaoBloq As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents CmbCadligHerdar As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CmbCepUnico As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtAlvaraTributo As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtAlvaraSistema As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbCodBar As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents CmbContribUsuario As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents CmbProcessoAutomatico As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RaClassItemFiscalA As System.Windows.Forms.RadioButton
    Friend WithEvents RaClassItemFiscalN As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbHonorariosDAM As System.Windows.Forms.ComboBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents CmbHonorariosParc As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TxtValorHonorarios As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbProtestoBaixaAut As System.Windows.Forms.ComboBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TxtProtestoIDBancoBaixa As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
End Class
