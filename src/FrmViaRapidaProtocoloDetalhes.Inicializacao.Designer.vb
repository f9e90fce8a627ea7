Partial Class FrmViaRapidaProtocoloDetalhes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViaRapidaProtocoloDetalhes))
        Me.Grupo1 = New System.Windows.Forms.GroupBox()
        Me.tcDetalhesProtocolo = New System.Windows.Forms.TabControl()
        Me.tpProtocolo = New System.Windows.Forms.TabPage()
        Me.gbDadosEmpresa = New System.Windows.Forms.GroupBox()
        Me.txtEmpresaMei = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtEmpresaSimples = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtEmpresaObjetoSocial = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtEmpresaTeraEstab = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtEmpresaCapitalSocial = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtEmpresaMatriz = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtEmpresaNaturezaJuridica = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtEmpresaEnquadramento = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtEmpresaDataCriacao = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtEmpresaDataInicioOper = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtEmpresaDataSolicitacao = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtEmpresaOrgaoRegistro = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtEmpresaNumRegistro = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtEmpresaNomeFantasia = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtEmpresaCNPJ = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEmpresaNome = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.gbEventos = New System.Windows.Forms.GroupBox()
        Me.GridControlEventos = New DevExpress.XtraGrid.GridControl()
        Me.GridViewEventos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gbSituacoesInscricao = New System.Windows.Forms.GroupBox()
        Me.GridControlSituacoesInscricao = New DevExpress.XtraGrid.GridControl()
        Me.GridViewSituacoesInscricao = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gbSolicitacao = New System.Windows.Forms.GroupBox()
        Me.txtSolicitacaoFgBaixa = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSolicitacaoNumInscricao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSolicitacaoCNPJ = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSolicitacaoProtocolo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbEndereco = New System.Windows.Forms.TabPage()
        Me.gbEnderecoCorre = New System.Windows.Forms.GroupBox()
        Me.gbCompEndCorre = New System.Windows.Forms.GroupBox()
        Me.GridControlCompEndCorre = New DevExpress.XtraGrid.GridControl()
        Me.GridViewCompEndCorre = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtMunicipioCorre = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtBairroCorre = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtCEPCorre = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtNumeroCorre = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtLogradouroCorre = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtTipoLogradouroCorre = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.gbEndereco = New System.Windows.Forms.GroupBox()
        Me.gbCompEnd = New System.Windows.Forms.GroupBox()
        Me.GridControlCompEnd = New DevExpress.XtraGrid.GridControl()
        Me.GridViewCompEnd = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtMunicipio = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtBairro = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtCEP = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLogradouro = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTipoLogradouro = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tpEstabelecimento = New System.Windows.Forms.TabPage()
        Me.gbArea = New System.Windows.Forms.GroupBox()
        Me.txtTipoUnidade = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtNumeroFuncionarios = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtCumprimentoTestada = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtAreaImovel = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtAreaTerreno = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtAreaEstabelecimento = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.gbContato = New System.Windows.Forms.GroupBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtTelefone = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GridControlAtivAux = New DevExpress.XtraGrid.GridControl()
        Me.GridViewAtivAux = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GridControlAtivEco = New DevExpress.XtraGrid.GridControl()
        Me.GridViewAtivEco = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GridControlHorFunc = New DevExpress.XtraGrid.GridControl()
        Me.GridViewHorFunc = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GridControlFormaAtu = New DevExpress.XtraGrid.GridControl()
        Me.GridViewFormaAtu = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GridControlAreaPub = New DevExpress.XtraGrid.GridControl()
        Me.GridViewAreaPub = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GridControlInscricoes = New DevExpress.XtraGrid.GridControl()
        Me.GridViewInscricoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpSocio = New System.Windows.Forms.TabPage()
        Me.gbRepresentante = New System.Windows.Forms.GroupBox()
        Me.txtEmailRep = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtFaxRep = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtTel2Rep = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtCPFPreRep = New System.Windows.Forms.TextBox()
        Me.txtTel1Rep = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtNomePreRep = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtQualificacaoRep = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtCPFRep = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtNomeRep = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.gbSocios = New System.Windows.Forms.GroupBox()
        Me.GridControlSocios = New DevExpress.XtraGrid.GridControl()
        Me.GridViewSocios = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpContador = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.txtNumeroCRCContador = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtUFCRCContador = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtEmailContador = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtFaxContador = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtTelefoneContador = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtCPFCNPJContador = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtNomeContador = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.gbCompEndContador = New System.Windows.Forms.GroupBox()
        Me.GridControlCompEndContador = New DevExpress.XtraGrid.GridControl()
        Me.GridViewCompEndContador = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtMunicipioContador = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtBairroContador = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtCEPContador = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtNumeroContador = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtLogradouroContador = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtTipoLogradouroContador = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Grupo1.SuspendLayout()
        Me.tcDetalhesProtocolo.SuspendLayout()
        Me.tpProtocolo.SuspendLayout()
        Me.gbDadosEmpresa.SuspendLayout()
        Me.gbEventos.SuspendLayout()
        CType(Me.GridControlEventos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewEventos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSituacoesInscricao.SuspendLayout()
        CType(Me.GridControlSituacoesInscricao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSituacoesInscricao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSolicitacao.SuspendLayout()
        Me.tbEndereco.SuspendLayout()
        Me.gbEnderecoCorre.SuspendLayout()
        Me.gbCompEndCorre.SuspendLayout()
        CType(Me.GridControlCompEndCorre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCompEndCorre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbEndereco.SuspendLayout()
        Me.gbCompEnd.SuspendLayout()
        CType(Me.GridControlCompEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCompEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEstabelecimento.SuspendLayout()
        Me.gbArea.SuspendLayout()
        Me.gbContato.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.GridControlAtivAux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewAtivAux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.GridControlAtivEco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewAtivEco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.GridControlHorFunc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewHorFunc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.GridControlFormaAtu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewFormaAtu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.GridControlAreaPub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewAreaPub, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridControlInscricoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewInscricoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSocio.SuspendLayout()
        Me.gbRepresentante.SuspendLayout()
        Me.gbSocios.SuspendLayout()
        CType(Me.GridControlSocios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSocios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpContador.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbCompEndContador.SuspendLayout()
        CType(Me.GridControlCompEndContador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCompEndContador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Grupo1
        Me.Grupo1.Controls.Add(Me.tcDetalhesProtocolo)
        Me.Grupo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Grupo1.Location = New System.Drawing.Point(4, 3)
        Me.Grupo1.Name = "Grupo1"
        Me.Grupo1.Size = New System.Drawing.Size(952, 531)
        Me.Grupo1.TabIndex = 2
        Me.Grupo1.TabStop = False
        'tcDetalhesProtocolo
        Me.tcDetalhesProtocolo.Controls.Add(Me.tpProtocolo)
        Me.tcDetalhesProtocolo.Controls.Add(Me.tbEndereco)
        Me.tcDetalhesProtocolo.Controls.Add(Me.tpEstabelecimento)
        Me.tcDetalhesProtocolo.Controls.Add(Me.tpSocio)
        Me.tcDetalhesProtocolo.Controls.Add(Me.tpContador)
        Me.tcDetalhesProtocolo.Location = New System.Drawing.Point(5, 14)
        Me.tcDetalhesProtocolo.Name = "tcDetalhesProtocolo"
        Me.tcDetalhesProtocolo.SelectedIndex = 0
        Me.tcDetalhesProtocolo.Size = New System.Drawing.Size(943, 512)
        Me.tcDetalhesProtocolo.TabIndex = 12
        'tpProtocolo
        Me.tpProtocolo.Controls.Add(Me.gbDadosEmpresa)
        Me.tpProtocolo.Controls.Add(Me.gbEventos)
        Me.tpProtocolo.Controls.Add(Me.gbSituacoesInscricao)
        Me.tpProtocolo.Controls.Add(Me.gbSolicitacao)
        Me.tpProtocolo.Location = New System.Drawing.Point(4, 22)
        Me.tpProtocolo.Name = "tpProtocolo"
        Me.tpProtocolo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpProtocolo.Size = New System.Drawing.Size(935, 486)
        Me.tpProtocolo.TabIndex = 0
        Me.tpProtocolo.Text = "Protocolo"
        Me.tpProtocolo.UseVisualStyleBackColor = True
        'gbDadosEmpresa
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaMei)
        Me.gbDadosEmpresa.Controls.Add(Me.Label24)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaSimples)
        Me.gbDadosEmpresa.Controls.Add(Me.Label23)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaObjetoSocial)
        Me.gbDadosEmpresa.Controls.Add(Me.Label22)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaTeraEstab)
        Me.gbDadosEmpresa.Controls.Add(Me.Label21)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaCapitalSocial)
        Me.gbDadosEmpresa.Controls.Add(Me.Label20)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaMatriz)
        Me.gbDadosEmpresa.Controls.Add(Me.Label19)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaNaturezaJuridica)
        Me.gbDadosEmpresa.Controls.Add(Me.Label18)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaEnquadramento)
        Me.gbDadosEmpresa.Controls.Add(Me.Label17)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaDataCriacao)
        Me.gbDadosEmpresa.Controls.Add(Me.Label16)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaDataInicioOper)
        Me.gbDadosEmpresa.Controls.Add(Me.Label15)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaDataSolicitacao)
        Me.gbDadosEmpresa.Controls.Add(Me.Label14)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaOrgaoRegistro)
        Me.gbDadosEmpresa.Controls.Add(Me.Label13)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaNumRegistro)
        Me.gbDadosEmpresa.Controls.Add(Me.Label12)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaNomeFantasia)
        Me.gbDadosEmpresa.Controls.Add(Me.Label11)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaCNPJ)
        Me.gbDadosEmpresa.Controls.Add(Me.Label10)
        Me.gbDadosEmpresa.Controls.Add(Me.txtEmpresaNome)
        Me.gbDadosEmpresa.Controls.Add(Me.Label9)
        Me.gbDadosEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbDadosEmpresa.Location = New System.Drawing.Point(6, 205)
        Me.gbDadosEmpresa.Name = "gbDadosEmpresa"
        Me.gbDadosEmpresa.Size = New System.Drawing.Size(917, 271)
        Me.gbDadosEmpresa.TabIndex = 11
        Me.gbDadosEmpresa.TabStop = False
        Me.gbDadosEmpresa.Text = "Dados Empresa"
        'txtEmpresaMei
        Me.txtEmpresaMei.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaMei.Location = New System.Drawing.Point(775, 191)
        Me.txtEmpresaMei.MaxLength = 4
        Me.txtEmpresaMei.Name = "txtEmpresaMei"
        Me.txtEmpresaMei.ReadOnly = True
        Me.txtEmpresaMei.Size = New System.Drawing.Size(55, 20)
        Me.txtEmpresaMei.TabIndex = 36
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label24.Location = New System.Drawing.Point(772, 172)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 13)
        Me.Label24.TabIndex = 37
        Me.Label24.Text = "Mei"
        'txtEmpresaSimples
        Me.txtEmpresaSimples.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaSimples.Location = New System.Drawing.Point(836, 191)
        Me.txtEmpresaSimples.MaxLength = 4
        Me.txtEmpresaSimples.Name = "txtEmpresaSimples"
        Me.txtEmpresaSimples.ReadOnly = True
        Me.txtEmpresaSimples.Size = New System.Drawing.Size(55, 20)
        Me.txtEmpresaSimples.TabIndex = 34
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label23.Location = New System.Drawing.Point(833, 172)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(43, 13)
        Me.Label23.TabIndex = 35
        Me.Label23.Text = "Simples"
        'txtEmpresaObjetoSocial
        Me.txtEmpresaObjetoSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaObjetoSocial.Location = New System.Drawing.Point(9, 237)
        Me.txtEmpresaObjetoSocial.MaxLength = 4
        Me.txtEmpresaObjetoSocial.Name = "txtEmpresaObjetoSocial"
        Me.txtEmpresaObjetoSocial.ReadOnly = True
        Me.txtEmpresaObjetoSocial.Size = New System.Drawing.Size(880, 20)
        Me.txtEmpresaObjetoSocial.TabIndex = 32
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label22.Location = New System.Drawing.Point(7, 218)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 13)
        Me.Label22.TabIndex = 33
        Me.Label22.Text = "Objeto Social"
        'txtEmpresaTeraEstab
        Me.txtEmpresaTeraEstab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaTeraEstab.Location = New System.Drawing.Point(628, 191)
        Me.txtEmpresaTeraEstab.MaxLength = 4
        Me.txtEmpresaTeraEstab.Name = "txtEmpresaTeraEstab"
        Me.txtEmpresaTeraEstab.ReadOnly = True
        Me.txtEmpresaTeraEstab.Size = New System.Drawing.Size(138, 20)
        Me.txtEmpresaTeraEstab.TabIndex = 30
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label21.Location = New System.Drawing.Point(625, 172)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 13)
        Me.Label21.TabIndex = 31
        Me.Label21.Text = "Terá Estabelecimento"
        'txtEmpresaCapitalSocial
        Me.txtEmpresaCapitalSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaCapitalSocial.Location = New System.Drawing.Point(443, 191)
        Me.txtEmpresaCapitalSocial.MaxLength = 4
        Me.txtEmpresaCapitalSocial.Name = "txtEmpresaCapitalSocial"
        Me.txtEmpresaCapitalSocial.ReadOnly = True
        Me.txtEmpresaCapitalSocial.Size = New System.Drawing.Size(179, 20)
        Me.txtEmpresaCapitalSocial.TabIndex = 28
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label20.Location = New System.Drawing.Point(440, 172)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(71, 13)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "Capital Social"
        'txtEmpresaMatriz
        Me.txtEmpresaMatriz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaMatriz.Location = New System.Drawing.Point(375, 191)
        Me.txtEmpresaMatriz.MaxLength = 4
        Me.txtEmpresaMatriz.Name = "txtEmpresaMatriz"
        Me.txtEmpresaMatriz.ReadOnly = True
        Me.txtEmpresaMatriz.Size = New System.Drawing.Size(62, 20)
        Me.txtEmpresaMatriz.TabIndex = 26
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label19.Location = New System.Drawing.Point(372, 172)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 27
        Me.Label19.Text = "Matriz"
        'txtEmpresaNaturezaJuridica
        Me.txtEmpresaNaturezaJuridica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaNaturezaJuridica.Location = New System.Drawing.Point(250, 191)
        Me.txtEmpresaNaturezaJuridica.MaxLength = 4
        Me.txtEmpresaNaturezaJuridica.Name = "txtEmpresaNaturezaJuridica"
        Me.txtEmpresaNaturezaJuridica.ReadOnly = True
        Me.txtEmpresaNaturezaJuridica.Size = New System.Drawing.Size(116, 20)
        Me.txtEmpresaNaturezaJuridica.TabIndex = 24
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label18.Location = New System.Drawing.Point(247, 172)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(91, 13)
        Me.Label18.TabIndex = 25
        Me.Label18.Text = "Natureza Jurídica"
        'txtEmpresaEnquadramento
        Me.txtEmpresaEnquadramento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaEnquadramento.Location = New System.Drawing.Point(10, 191)
        Me.txtEmpresaEnquadramento.MaxLength = 4
        Me.txtEmpresaEnquadramento.Name = "txtEmpresaEnquadramento"
        Me.txtEmpresaEnquadramento.ReadOnly = True
        Me.txtEmpresaEnquadramento.Size = New System.Drawing.Size(234, 20)
        Me.txtEmpresaEnquadramento.TabIndex = 22
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label17.Location = New System.Drawing.Point(7, 172)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(82, 13)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "Enquadramento"
        'txtEmpresaDataCriacao
        Me.txtEmpresaDataCriacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaDataCriacao.Location = New System.Drawing.Point(600, 142)
        Me.txtEmpresaDataCriacao.MaxLength = 4
        Me.txtEmpresaDataCriacao.Name = "txtEmpresaDataCriacao"
        Me.txtEmpresaDataCriacao.ReadOnly = True
        Me.txtEmpresaDataCriacao.Size = New System.Drawing.Size(292, 20)
        Me.txtEmpresaDataCriacao.TabIndex = 20
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label16.Location = New System.Drawing.Point(597, 123)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 13)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "Data Criação"
        'txtEmpresaDataInicioOper
        Me.txtEmpresaDataInicioOper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaDataInicioOper.Location = New System.Drawing.Point(305, 142)
        Me.txtEmpresaDataInicioOper.MaxLength = 4
        Me.txtEmpresaDataInicioOper.Name = "txtEmpresaDataInicioOper"
        Me.txtEmpresaDataInicioOper.ReadOnly = True
        Me.txtEmpresaDataInicioOper.Size = New System.Drawing.Size(289, 20)
        Me.txtEmpresaDataInicioOper.TabIndex = 18
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label15.Location = New System.Drawing.Point(302, 123)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Data Início Operação"
        'txtEmpresaDataSolicitacao
        Me.txtEmpresaDataSolicitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaDataSolicitacao.Location = New System.Drawing.Point(9, 142)
        Me.txtEmpresaDataSolicitacao.MaxLength = 4
        Me.txtEmpresaDataSolicitacao.Name = "txtEmpresaDataSolicitacao"
        Me.txtEmpresaDataSolicitacao.ReadOnly = True
        Me.txtEmpresaDataSolicitacao.Size = New System.Drawing.Size(289, 20)
        Me.txtEmpresaDataSolicitacao.TabIndex = 10
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(7, 123)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(85, 13)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Data Solicitação"
        'txtEmpresaOrgaoRegistro
        Me.txtEmpresaOrgaoRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaOrgaoRegistro.Location = New System.Drawing.Point(470, 93)
        Me.txtEmpresaOrgaoRegistro.MaxLength = 4
        Me.txtEmpresaOrgaoRegistro.Name = "txtEmpresaOrgaoRegistro"
        Me.txtEmpresaOrgaoRegistro.ReadOnly = True
        Me.txtEmpresaOrgaoRegistro.Size = New System.Drawing.Size(422, 20)
        Me.txtEmpresaOrgaoRegistro.TabIndex = 16
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(467, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Orgão Registro"
        'txtEmpresaNumRegistro
        Me.txtEmpresaNumRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaNumRegistro.Location = New System.Drawing.Point(230, 93)
        Me.txtEmpresaNumRegistro.MaxLength = 4
        Me.txtEmpresaNumRegistro.Name = "txtEmpresaNumRegistro"
        Me.txtEmpresaNumRegistro.ReadOnly = True
        Me.txtEmpresaNumRegistro.Size = New System.Drawing.Size(234, 20)
        Me.txtEmpresaNumRegistro.TabIndex = 10
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label12.Location = New System.Drawing.Point(227, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Num Registro"
        'txtEmpresaNomeFantasia
        Me.txtEmpresaNomeFantasia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaNomeFantasia.Location = New System.Drawing.Point(470, 44)
        Me.txtEmpresaNomeFantasia.MaxLength = 4
        Me.txtEmpresaNomeFantasia.Name = "txtEmpresaNomeFantasia"
        Me.txtEmpresaNomeFantasia.ReadOnly = True
        Me.txtEmpresaNomeFantasia.Size = New System.Drawing.Size(422, 20)
        Me.txtEmpresaNomeFantasia.TabIndex = 14
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(467, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Nome Fantasia"
        'txtEmpresaCNPJ
        Me.txtEmpresaCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaCNPJ.Location = New System.Drawing.Point(9, 93)
        Me.txtEmpresaCNPJ.MaxLength = 4
        Me.txtEmpresaCNPJ.Name = "txtEmpresaCNPJ"
        Me.txtEmpresaCNPJ.ReadOnly = True
        Me.txtEmpresaCNPJ.Size = New System.Drawing.Size(213, 20)
        Me.txtEmpresaCNPJ.TabIndex = 12
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(8, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "CNPJ"
        'txtEmpresaNome
        Me.txtEmpresaNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmpresaNome.Location = New System.Drawing.Point(9, 44)
        Me.txtEmpresaNome.MaxLength = 4
        Me.txtEmpresaNome.Name = "txtEmpresaNome"
        Me.txtEmpresaNome.ReadOnly = True
        Me.txtEmpresaNome.Size = New System.Drawing.Size(452, 20)
        Me.txtEmpresaNome.TabIndex = 10
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(9, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Nome Empresarial"
        'gbEventos
        Me.gbEventos.Controls.Add(Me.GridControlEventos)
        Me.gbEventos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbEventos.Location = New System.Drawing.Point(467, 79)
        Me.gbEventos.Name = "gbEventos"
        Me.gbEventos.Size = New System.Drawing.Size(456, 117)
        Me.gbEventos.TabIndex = 19
        Me.gbEventos.TabStop = False
        Me.gbEventos.Text = "Eventos"
        'GridControlEventos
        Me.GridControlEventos.Location = New System.Drawing.Point(6, 19)
        Me.GridControlEventos.MainView = Me.GridViewEventos
        Me.GridControlEventos.Name = "GridControlEventos"
        Me.GridControlEventos.Size = New System.Drawing.Size(440, 92)
        Me.GridControlEventos.TabIndex = 18
        Me.GridControlEventos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewEventos})
        'GridViewEventos
        Me.GridViewEventos.GridControl = Me.GridControlEventos
        Me.GridViewEventos.Name = "GridViewEventos"
        Me.GridViewEventos.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewEventos.OptionsView.ShowAutoFilterRow = True
        Me.GridViewEventos.OptionsView.ShowGroupPanel = False
        Me.GridViewEventos.OptionsView.ShowIndicator = False
        'gbSituacoesInscricao
        Me.gbSituacoesInscricao.Controls.Add(Me.GridControlSituacoesInscricao)
        Me.gbSituacoesInscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbSituacoesInscricao.Location = New System.Drawing.Point(6, 80)
        Me.gbSituacoesInscricao.Name = "gbSituacoesInscricao"
        Me.gbSituacoesInscricao.Size = New System.Drawing.Size(456, 117)
        Me.gbSituacoesInscricao.TabIndex = 10
        Me.gbSituacoesInscricao.TabStop = False
        Me.gbSituacoesInscricao.Text = "Situações Inscrição"
        'GridControlSituacoesInscricao
        Me.GridControlSituacoesInscricao.Location = New System.Drawing.Point(6, 19)
        Me.GridControlSituacoesInscricao.MainView = Me.GridViewSituacoesInscricao
        Me.GridControlSituacoesInscricao.Name = "GridControlSituacoesInscricao"
        Me.GridControlSituacoesInscricao.Size = New System.Drawing.Size(440, 92)
        Me.GridControlSituacoesInscricao.TabIndex = 18
        Me.GridControlSituacoesInscricao.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSituacoesInscricao})
        'GridViewSituacoesInscricao
        Me.GridViewSituacoesInscricao.GridControl = Me.GridControlSituacoesInscricao
        Me.GridViewSituacoesInscricao.Name = "GridViewSituacoesInscricao"
        Me.GridViewSituacoesInscricao.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewSituacoesInscricao.OptionsView.ShowAutoFilterRow = True
        Me.GridViewSituacoesInscricao.OptionsView.ShowGroupPanel = False
        Me.GridViewSituacoesInscricao.OptionsView.ShowIndicator = False
        'gbSolicitacao
        Me.gbSolicitacao.Controls.Add(Me.txtSolicitacaoFgBaixa)
        Me.gbSolicitacao.Controls.Add(Me.Label3)
        Me.gbSolicitacao.Controls.Add(Me.txtSolicitacaoNumInscricao)
        Me.gbSolicitacao.Controls.Add(Me.Label2)
        Me.gbSolicitacao.Controls.Add(Me.txtSolicitacaoCNPJ)
        Me.gbSolicitacao.Controls.Add(Me.Label1)
        Me.gbSolicitacao.Controls.Add(Me.txtSolicitacaoProtocolo)
        Me.gbSolicitacao.Controls.Add(Me.Label8)
        Me.gbSolicitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbSolicitacao.Location = New System.Drawing.Point(6, 4)
        Me.gbSolicitacao.Name = "gbSolicitacao"
        Me.gbSolicitacao.Size = New System.Drawing.Size(917, 70)
        Me.gbSolicitacao.TabIndex = 4
        Me.gbSolicitacao.TabStop = False
        Me.gbSolicitacao.Text = "Solicitação"
        'txtSolicitacaoFgBaixa
        Me.txtSolicitacaoFgBaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSolicitacaoFgBaixa.Location = New System.Drawing.Point(634, 41)
        Me.txtSolicitacaoFgBaixa.MaxLength = 4
        Me.txtSolicitacaoFgBaixa.Name = "txtSolicitacaoFgBaixa"
        Me.txtSolicitacaoFgBaixa.ReadOnly = True
        Me.txtSolicitacaoFgBaixa.Size = New System.Drawing.Size(256, 20)
        Me.txtSolicitacaoFgBaixa.TabIndex = 8
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(631, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Baixa"
        'txtSolicitacaoNumInscricao
        Me.txtSolicitacaoNumInscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSolicitacaoNumInscricao.Location = New System.Drawing.Point(371, 41)
        Me.txtSolicitacaoNumInscricao.MaxLength = 4
        Me.txtSolicitacaoNumInscricao.Name = "txtSolicitacaoNumInscricao"
        Me.txtSolicitacaoNumInscricao.ReadOnly = True
        Me.txtSolicitacaoNumInscricao.Size = New System.Drawing.Size(257, 20)
        Me.txtSolicitacaoNumInscricao.TabIndex = 6
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(368, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Num Inscrição"
        'txtSolicitacaoCNPJ
        Me.txtSolicitacaoCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSolicitacaoCNPJ.Location = New System.Drawing.Point(156, 41)
        Me.txtSolicitacaoCNPJ.MaxLength = 4
        Me.txtSolicitacaoCNPJ.Name = "txtSolicitacaoCNPJ"
        Me.txtSolicitacaoCNPJ.ReadOnly = True
        Me.txtSolicitacaoCNPJ.Size = New System.Drawing.Size(209, 20)
        Me.txtSolicitacaoCNPJ.TabIndex = 4
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(153, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "CNPJ"
        'txtSolicitacaoProtocolo
        Me.txtSolicitacaoProtocolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSolicitacaoProtocolo.Location = New System.Drawing.Point(11, 41)
        Me.txtSolicitacaoProtocolo.MaxLength = 4
        Me.txtSolicitacaoProtocolo.Name = "txtSolicitacaoProtocolo"
        Me.txtSolicitacaoProtocolo.ReadOnly = True
        Me.txtSolicitacaoProtocolo.Size = New System.Drawing.Size(139, 20)
        Me.txtSolicitacaoProtocolo.TabIndex = 2
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(8, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Protocolo"
        'tbEndereco
        Me.tbEndereco.Controls.Add(Me.gbEnderecoCorre)
        Me.tbEndereco.Controls.Add(Me.gbEndereco)
        Me.tbEndereco.Location = New System.Drawing.Point(4, 22)
        Me.tbEndereco.Name = "tbEndereco"
        Me.tbEndereco.Size = New System.Drawing.Size(935, 486)
        Me.tbEndereco.TabIndex = 3
        Me.tbEndereco.Text = "Endereço"
        Me.tbEndereco.UseVisualStyleBackColor = True
        'gbEnderecoCorre
        Me.gbEnderecoCorre.Controls.Add(Me.gbCompEndCorre)
        Me.gbEnderecoCorre.Controls.Add(Me.txtMunicipioCorre)
        Me.gbEnderecoCorre.Controls.Add(Me.Label27)
        Me.gbEnderecoCorre.Controls.Add(Me.txtBairroCorre)
        Me.gbEnderecoCorre.Controls.Add(Me.Label28)
        Me.gbEnderecoCorre.Controls.Add(Me.txtCEPCorre)
        Me.gbEnderecoCorre.Controls.Add(Me.Label29)
        Me.gbEnderecoCorre.Controls.Add(Me.txtNumeroCorre)
        Me.gbEnderecoCorre.Controls.Add(Me.Label30)
        Me.gbEnderecoCorre.Controls.Add(Me.txtLogradouroCorre)
        Me.gbEnderecoCorre.Controls.Add(Me.Label31)
        Me.gbEnderecoCorre.Controls.Add(Me.txtTipoLogradouroCorre)
        Me.gbEnderecoCorre.Controls.Add(Me.Label32)
        Me.gbEnderecoCorre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbEnderecoCorre.Location = New System.Drawing.Point(9, 242)
        Me.gbEnderecoCorre.Name = "gbEnderecoCorre"
        Me.gbEnderecoCorre.Size = New System.Drawing.Size(917, 241)
        Me.gbEnderecoCorre.TabIndex = 22
        Me.gbEnderecoCorre.TabStop = False
        Me.gbEnderecoCorre.Text = "Dados Endereço Correspondência"
        'gbCompEndCorre
        Me.gbCompEndCorre.Controls.Add(Me.GridControlCompEndCorre)
        Me.gbCompEndCorre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbCompEndCorre.Location = New System.Drawing.Point(14, 115)
        Me.gbCompEndCorre.Name = "gbCompEndCorre"
        Me.gbCompEndCorre.Size = New System.Drawing.Size(893, 117)
        Me.gbCompEndCorre.TabIndex = 21
        Me.gbCompEndCorre.TabStop = False
        Me.gbCompEndCorre.Text = "Complementos"
        'GridControlCompEndCorre
        Me.GridControlCompEndCorre.Location = New System.Drawing.Point(6, 19)
        Me.GridControlCompEndCorre.MainView = Me.GridViewCompEndCorre
        Me.GridControlCompEndCorre.Name = "GridControlCompEndCorre"
        Me.GridControlCompEndCorre.Size = New System.Drawing.Size(881, 92)
        Me.GridControlCompEndCorre.TabIndex = 18
        Me.GridControlCompEndCorre.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCompEndCorre})
        'GridViewCompEndCorre
        Me.GridViewCompEndCorre.GridControl = Me.GridControlCompEndCorre
        Me.GridViewCompEndCorre.Name = "GridViewCompEndCorre"
        Me.GridViewCompEndCorre.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewCompEndCorre.OptionsView.ShowAutoFilterRow = True
        Me.GridViewCompEndCorre.OptionsView.ShowGroupPanel = False
        Me.GridViewCompEndCorre.OptionsView.ShowIndicator = False
        'txtMunicipioCorre
        Me.txtMunicipioCorre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtMunicipioCorre.Location = New System.Drawing.Point(507, 86)
        Me.txtMunicipioCorre.MaxLength = 4
        Me.txtMunicipioCorre.Name = "txtMunicipioCorre"
        Me.txtMunicipioCorre.ReadOnly = True
        Me.txtMunicipioCorre.Size = New System.Drawing.Size(400, 20)
        Me.txtMunicipioCorre.TabIndex = 16
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label27.Location = New System.Drawing.Point(504, 67)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(54, 13)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "Município"
        'txtBairroCorre
        Me.txtBairroCorre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtBairroCorre.Location = New System.Drawing.Point(102, 86)
        Me.txtBairroCorre.MaxLength = 4
        Me.txtBairroCorre.Name = "txtBairroCorre"
        Me.txtBairroCorre.ReadOnly = True
        Me.txtBairroCorre.Size = New System.Drawing.Size(400, 20)
        Me.txtBairroCorre.TabIndex = 14
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label28.Location = New System.Drawing.Point(99, 67)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(34, 13)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "Bairro"
        'txtCEPCorre
        Me.txtCEPCorre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCEPCorre.Location = New System.Drawing.Point(14, 86)
        Me.txtCEPCorre.MaxLength = 4
        Me.txtCEPCorre.Name = "txtCEPCorre"
        Me.txtCEPCorre.ReadOnly = True
        Me.txtCEPCorre.Size = New System.Drawing.Size(82, 20)
        Me.txtCEPCorre.TabIndex = 12
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label29.Location = New System.Drawing.Point(15, 67)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(28, 13)
        Me.Label29.TabIndex = 13
        Me.Label29.Text = "CEP"
        'txtNumeroCorre
        Me.txtNumeroCorre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNumeroCorre.Location = New System.Drawing.Point(825, 44)
        Me.txtNumeroCorre.MaxLength = 4
        Me.txtNumeroCorre.Name = "txtNumeroCorre"
        Me.txtNumeroCorre.ReadOnly = True
        Me.txtNumeroCorre.Size = New System.Drawing.Size(82, 20)
        Me.txtNumeroCorre.TabIndex = 10
        'Label30
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label30.Location = New System.Drawing.Point(822, 25)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(44, 13)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "Número"
        'txtLogradouroCorre
        Me.txtLogradouroCorre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLogradouroCorre.Location = New System.Drawing.Point(102, 44)
        Me.txtLogradouroCorre.MaxLength = 4
        Me.txtLogradouroCorre.Name = "txtLogradouroCorre"
        Me.txtLogradouroCorre.ReadOnly = True
        Me.txtLogradouroCorre.Size = New System.Drawing.Size(717, 20)
        Me.txtLogradouroCorre.TabIndex = 8
        'Label31
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label31.Location = New System.Drawing.Point(99, 25)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(61, 13)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "Logradouro"
        'txtTipoLogradouroCorre
        Me.txtTipoLogradouroCorre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTipoLogradouroCorre.Location = New System.Drawing.Point(14, 44)
        Me.txtTipoLogradouroCorre.MaxLength = 4
        Me.txtTipoLogradouroCorre.Name = "txtTipoLogradouroCorre"
        Me.txtTipoLogradouroCorre.ReadOnly = True
        Me.txtTipoLogradouroCorre.Size = New System.Drawing.Size(82, 20)
        Me.txtTipoLogradouroCorre.TabIndex = 6
        'Label32
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label32.Location = New System.Drawing.Point(11, 25)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(85, 13)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "Tipo Logradouro"
        'gbEndereco
        Me.gbEndereco.Controls.Add(Me.gbCompEnd)
        Me.gbEndereco.Controls.Add(Me.txtMunicipio)
        Me.gbEndereco.Controls.Add(Me.Label26)
        Me.gbEndereco.Controls.Add(Me.txtBairro)
        Me.gbEndereco.Controls.Add(Me.Label25)
        Me.gbEndereco.Controls.Add(Me.txtCEP)
        Me.gbEndereco.Controls.Add(Me.Label7)
        Me.gbEndereco.Controls.Add(Me.txtNumero)
        Me.gbEndereco.Controls.Add(Me.Label6)
        Me.gbEndereco.Controls.Add(Me.txtLogradouro)
        Me.gbEndereco.Controls.Add(Me.Label5)
        Me.gbEndereco.Controls.Add(Me.txtTipoLogradouro)
        Me.gbEndereco.Controls.Add(Me.Label4)
        Me.gbEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbEndereco.Location = New System.Drawing.Point(9, 4)
        Me.gbEndereco.Name = "gbEndereco"
        Me.gbEndereco.Size = New System.Drawing.Size(917, 232)
        Me.gbEndereco.TabIndex = 5
        Me.gbEndereco.TabStop = False
        Me.gbEndereco.Text = "Dados Endereço"
        'gbCompEnd
        Me.gbCompEnd.Controls.Add(Me.GridControlCompEnd)
        Me.gbCompEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbCompEnd.Location = New System.Drawing.Point(14, 107)
        Me.gbCompEnd.Name = "gbCompEnd"
        Me.gbCompEnd.Size = New System.Drawing.Size(893, 117)
        Me.gbCompEnd.TabIndex = 21
        Me.gbCompEnd.TabStop = False
        Me.gbCompEnd.Text = "Complementos"
        'GridControlCompEnd
        Me.GridControlCompEnd.Location = New System.Drawing.Point(6, 19)
        Me.GridControlCompEnd.MainView = Me.GridViewCompEnd
        Me.GridControlCompEnd.Name = "GridControlCompEnd"
        Me.GridControlCompEnd.Size = New System.Drawing.Size(881, 92)
        Me.GridControlCompEnd.TabIndex = 18
        Me.GridControlCompEnd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCompEnd})
        'GridViewCompEnd
        Me.GridViewCompEnd.GridControl = Me.GridControlCompEnd
        Me.GridViewCompEnd.Name = "GridViewCompEnd"
        Me.GridViewCompEnd.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewCompEnd.OptionsView.ShowAutoFilterRow = True
        Me.GridViewCompEnd.OptionsView.ShowGroupPanel = False
        Me.GridViewCompEnd.OptionsView.ShowIndicator = False
        'txtMunicipio
        Me.txtMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtMunicipio.Location = New System.Drawing.Point(507, 81)
        Me.txtMunicipio.MaxLength = 4
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.ReadOnly = True
        Me.txtMunicipio.Size = New System.Drawing.Size(400, 20)
        Me.txtMunicipio.TabIndex = 16
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label26.Location = New System.Drawing.Point(504, 62)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(54, 13)
        Me.Label26.TabIndex = 17
        Me.Label26.Text = "Município"
        'txtBairro
        Me.txtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtBairro.Location = New System.Drawing.Point(102, 81)
        Me.txtBairro.MaxLength = 4
        Me.txtBairro.Name = "txtBairro"
        Me.txtBairro.ReadOnly = True
        Me.txtBairro.Size = New System.Drawing.Size(400, 20)
        Me.txtBairro.TabIndex = 14
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label25.Location = New System.Drawing.Point(99, 62)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(34, 13)
        Me.Label25.TabIndex = 15
        Me.Label25.Text = "Bairro"
        'txtCEP
        Me.txtCEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCEP.Location = New System.Drawing.Point(14, 81)
        Me.txtCEP.MaxLength = 4
        Me.txtCEP.Name = "txtCEP"
        Me.txtCEP.ReadOnly = True
        Me.txtCEP.Size = New System.Drawing.Size(82, 20)
        Me.txtCEP.TabIndex = 12
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(15, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "CEP"
        'txtNumero
        Me.txtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNumero.Location = New System.Drawing.Point(825, 39)
        Me.txtNumero.MaxLength = 4
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.ReadOnly = True
        Me.txtNumero.Size = New System.Drawing.Size(82, 20)
        Me.txtNumero.TabIndex = 10
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(822, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Número"
        'txtLogradouro
        Me.txtLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLogradouro.Location = New System.Drawing.Point(102, 39)
        Me.txtLogradouro.MaxLength = 4
        Me.txtLogradouro.Name = "txtLogradouro"
        Me.txtLogradouro.ReadOnly = True
        Me.txtLogradouro.Size = New System.Drawing.Size(717, 20)
        Me.txtLogradouro.TabIndex = 8
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(99, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Logradouro"
        'txtTipoLogradouro
        Me.txtTipoLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTipoLogradouro.Location = New System.Drawing.Point(14, 39)
        Me.txtTipoLogradouro.MaxLength = 4
        Me.txtTipoLogradouro.Name = "txtTipoLogradouro"
        Me.txtTipoLogradouro.ReadOnly = True
        Me.txtTipoLogradouro.Size = New System.Drawing.Size(82, 20)
        Me.txtTipoLogradouro.TabIndex = 6
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(11, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Tipo Logradouro"
        'tpEstabelecimento
        Me.tpEstabelecimento.Controls.Add(Me.gbArea)
        Me.tpEstabelecimento.Controls.Add(Me.gbContato)
        Me.tpEstabelecimento.Controls.Add(Me.GroupBox6)
        Me.tpEstabelecimento.Controls.Add(Me.GroupBox7)
        Me.tpEstabelecimento.Controls.Add(Me.GroupBox5)
        Me.tpEstabelecimento.Controls.Add(Me.GroupBox4)
        Me.tpEstabelecimento.Controls.Add(Me.GroupBox3)
        Me.tpEstabelecimento.Controls.Add(Me.GroupBox1)
        Me.tpEstabelecimento.Location = New System.Drawing.Point(4, 22)
        Me.tpEstabelecimento.Name = "tpEstabelecimento"
        Me.tpEstabelecimento.Size = New System.Drawing.Size(935, 486)
        Me.tpEstabelecimento.TabIndex = 2
        Me.tpEstabelecimento.Text = "Estabelecimento"
        Me.tpEstabelecimento.UseVisualStyleBackColor = True
        'gbArea
        Me.gbArea.Controls.Add(Me.txtTipoUnidade)
        Me.gbArea.Controls.Add(Me.Label50)
        Me.gbArea.Controls.Add(Me.txtNumeroFuncionarios)
        Me.gbArea.Controls.Add(Me.Label49)
        Me.gbArea.Controls.Add(Me.txtCumprimentoTestada)
        Me.gbArea.Controls.Add(Me.Label48)
        Me.gbArea.Controls.Add(Me.txtAreaImovel)
        Me.gbArea.Controls.Add(Me.Label46)
        Me.gbArea.Controls.Add(Me.txtAreaTerreno)
        Me.gbArea.Controls.Add(Me.Label45)
        Me.gbArea.Controls.Add(Me.txtAreaEstabelecimento)
        Me.gbArea.Controls.Add(Me.Label47)
        Me.gbArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbArea.Location = New System.Drawing.Point(10, 1)
        Me.gbArea.Name = "gbArea"
        Me.gbArea.Size = New System.Drawing.Size(916, 65)
        Me.gbArea.TabIndex = 26
        Me.gbArea.TabStop = False
        Me.gbArea.Text = "Dados Estabelecimento"
        'txtTipoUnidade
        Me.txtTipoUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTipoUnidade.Location = New System.Drawing.Point(766, 34)
        Me.txtTipoUnidade.MaxLength = 4
        Me.txtTipoUnidade.Name = "txtTipoUnidade"
        Me.txtTipoUnidade.ReadOnly = True
        Me.txtTipoUnidade.Size = New System.Drawing.Size(145, 20)
        Me.txtTipoUnidade.TabIndex = 24
        'Label50
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label50.Location = New System.Drawing.Point(763, 18)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(86, 13)
        Me.Label50.TabIndex = 25
        Me.Label50.Text = "Tipo de Unidade"
        'txtNumeroFuncionarios
        Me.txtNumeroFuncionarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNumeroFuncionarios.Location = New System.Drawing.Point(615, 34)
        Me.txtNumeroFuncionarios.MaxLength = 4
        Me.txtNumeroFuncionarios.Name = "txtNumeroFuncionarios"
        Me.txtNumeroFuncionarios.ReadOnly = True
        Me.txtNumeroFuncionarios.Size = New System.Drawing.Size(145, 20)
        Me.txtNumeroFuncionarios.TabIndex = 22
        'Label49
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label49.Location = New System.Drawing.Point(612, 18)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(107, 13)
        Me.Label49.TabIndex = 23
        Me.Label49.Text = "Número Funcionários"
        'txtCumprimentoTestada
        Me.txtCumprimentoTestada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCumprimentoTestada.Location = New System.Drawing.Point(464, 34)
        Me.txtCumprimentoTestada.MaxLength = 4
        Me.txtCumprimentoTestada.Name = "txtCumprimentoTestada"
        Me.txtCumprimentoTestada.ReadOnly = True
        Me.txtCumprimentoTestada.Size = New System.Drawing.Size(145, 20)
        Me.txtCumprimentoTestada.TabIndex = 20
        'Label48
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label48.Location = New System.Drawing.Point(461, 18)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(110, 13)
        Me.Label48.TabIndex = 21
        Me.Label48.Text = "Cumprimento Testada"
        'txtAreaImovel
        Me.txtAreaImovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtAreaImovel.Location = New System.Drawing.Point(313, 34)
        Me.txtAreaImovel.MaxLength = 4
        Me.txtAreaImovel.Name = "txtAreaImovel"
        Me.txtAreaImovel.ReadOnly = True
        Me.txtAreaImovel.Size = New System.Drawing.Size(145, 20)
        Me.txtAreaImovel.TabIndex = 18
        'Label46
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label46.Location = New System.Drawing.Point(310, 18)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(63, 13)
        Me.Label46.TabIndex = 19
        Me.Label46.Text = "Área Imóvel"
        'txtAreaTerreno
        Me.txtAreaTerreno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtAreaTerreno.Location = New System.Drawing.Point(162, 34)
        Me.txtAreaTerreno.MaxLength = 4
        Me.txtAreaTerreno.Name = "txtAreaTerreno"
        Me.txtAreaTerreno.ReadOnly = True
        Me.txtAreaTerreno.Size = New System.Drawing.Size(145, 20)
        Me.txtAreaTerreno.TabIndex = 16
        'Label45
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label45.Location = New System.Drawing.Point(159, 18)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(69, 13)
        Me.Label45.TabIndex = 17
        Me.Label45.Text = "Área Terreno"
        'txtAreaEstabelecimento
        Me.txtAreaEstabelecimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtAreaEstabelecimento.Location = New System.Drawing.Point(12, 34)
        Me.txtAreaEstabelecimento.MaxLength = 4
        Me.txtAreaEstabelecimento.Name = "txtAreaEstabelecimento"
        Me.txtAreaEstabelecimento.ReadOnly = True
        Me.txtAreaEstabelecimento.Size = New System.Drawing.Size(145, 20)
        Me.txtAreaEstabelecimento.TabIndex = 14
        'Label47
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label47.Location = New System.Drawing.Point(9, 18)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(110, 13)
        Me.Label47.TabIndex = 15
        Me.Label47.Text = "Área Estabelecimento"
        'gbContato
        Me.gbContato.Controls.Add(Me.txtEmail)
        Me.gbContato.Controls.Add(Me.Label33)
        Me.gbContato.Controls.Add(Me.txtFax)
        Me.gbContato.Controls.Add(Me.Label34)
        Me.gbContato.Controls.Add(Me.txtTelefone)
        Me.gbContato.Controls.Add(Me.Label35)
        Me.gbContato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbContato.Location = New System.Drawing.Point(9, 419)
        Me.gbContato.Name = "gbContato"
        Me.gbContato.Size = New System.Drawing.Size(916, 65)
        Me.gbContato.TabIndex = 25
        Me.gbContato.TabStop = False
        Me.gbContato.Text = "Contato"
        'txtEmail
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmail.Location = New System.Drawing.Point(626, 34)
        Me.txtEmail.MaxLength = 4
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.Size = New System.Drawing.Size(284, 20)
        Me.txtEmail.TabIndex = 18
        'Label33
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label33.Location = New System.Drawing.Point(623, 18)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(32, 13)
        Me.Label33.TabIndex = 19
        Me.Label33.Text = "Email"
        'txtFax
        Me.txtFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtFax.Location = New System.Drawing.Point(314, 34)
        Me.txtFax.MaxLength = 4
        Me.txtFax.Name = "txtFax"
        Me.txtFax.ReadOnly = True
        Me.txtFax.Size = New System.Drawing.Size(306, 20)
        Me.txtFax.TabIndex = 16
        'Label34
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label34.Location = New System.Drawing.Point(311, 18)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(24, 13)
        Me.Label34.TabIndex = 17
        Me.Label34.Text = "Fax"
        'txtTelefone
        Me.txtTelefone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTelefone.Location = New System.Drawing.Point(12, 34)
        Me.txtTelefone.MaxLength = 4
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.ReadOnly = True
        Me.txtTelefone.Size = New System.Drawing.Size(296, 20)
        Me.txtTelefone.TabIndex = 14
        'Label35
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label35.Location = New System.Drawing.Point(9, 18)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(49, 13)
        Me.Label35.TabIndex = 15
        Me.Label35.Text = "Telefone"
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.GridControlAtivAux)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox6.Location = New System.Drawing.Point(474, 303)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(452, 117)
        Me.GroupBox6.TabIndex = 24
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Atividades Auxiliares"
        'GridControlAtivAux
        Me.GridControlAtivAux.Location = New System.Drawing.Point(6, 19)
        Me.GridControlAtivAux.MainView = Me.GridViewAtivAux
        Me.GridControlAtivAux.Name = "GridControlAtivAux"
        Me.GridControlAtivAux.Size = New System.Drawing.Size(440, 92)
        Me.GridControlAtivAux.TabIndex = 18
        Me.GridControlAtivAux.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewAtivAux})
        'GridViewAtivAux
        Me.GridViewAtivAux.GridControl = Me.GridControlAtivAux
        Me.GridViewAtivAux.Name = "GridViewAtivAux"
        Me.GridViewAtivAux.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewAtivAux.OptionsView.ShowAutoFilterRow = True
        Me.GridViewAtivAux.OptionsView.ShowGroupPanel = False
        Me.GridViewAtivAux.OptionsView.ShowIndicator = False
        'GroupBox7
        Me.GroupBox7.Controls.Add(Me.GridControlAtivEco)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox7.Location = New System.Drawing.Point(10, 302)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(451, 117)
        Me.GroupBox7.TabIndex = 23
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Atividades Econômicas"
        'GridControlAtivEco
        Me.GridControlAtivEco.Location = New System.Drawing.Point(6, 19)
        Me.GridControlAtivEco.MainView = Me.GridViewAtivEco
        Me.GridControlAtivEco.Name = "GridControlAtivEco"
        Me.GridControlAtivEco.Size = New System.Drawing.Size(439, 92)
        Me.GridControlAtivEco.TabIndex = 18
        Me.GridControlAtivEco.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewAtivEco})
        'GridViewAtivEco
        Me.GridViewAtivEco.GridControl = Me.GridControlAtivEco
        Me.GridViewAtivEco.Name = "GridViewAtivEco"
        Me.GridViewAtivEco.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewAtivEco.OptionsView.ShowAutoFilterRow = True
        Me.GridViewAtivEco.OptionsView.ShowGroupPanel = False
        Me.GridViewAtivEco.OptionsView.ShowIndicator = False
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.GridControlHorFunc)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox5.Location = New System.Drawing.Point(474, 185)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(452, 117)
        Me.GroupBox5.TabIndex = 22
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Horários Funcionamento"
        'GridControlHorFunc
        Me.GridControlHorFunc.Location = New System.Drawing.Point(6, 19)
        Me.GridControlHorFunc.MainView = Me.GridViewHorFunc
        Me.GridControlHorFunc.Name = "GridControlHorFunc"
        Me.GridControlHorFunc.Size = New System.Drawing.Size(440, 92)
        Me.GridControlHorFunc.TabIndex = 18
        Me.GridControlHorFunc.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewHorFunc})
        'GridViewHorFunc
        Me.GridViewHorFunc.GridControl = Me.GridControlHorFunc
        Me.GridViewHorFunc.Name = "GridViewHorFunc"
        Me.GridViewHorFunc.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewHorFunc.OptionsView.ShowAutoFilterRow = True
        Me.GridViewHorFunc.OptionsView.ShowGroupPanel = False
        Me.GridViewHorFunc.OptionsView.ShowIndicator = False
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.GridControlFormaAtu)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 185)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(451, 117)
        Me.GroupBox4.TabIndex = 21
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Formas Atuação"
        'GridControlFormaAtu
        Me.GridControlFormaAtu.Location = New System.Drawing.Point(6, 19)
        Me.GridControlFormaAtu.MainView = Me.GridViewFormaAtu
        Me.GridControlFormaAtu.Name = "GridControlFormaAtu"
        Me.GridControlFormaAtu.Size = New System.Drawing.Size(439, 92)
        Me.GridControlFormaAtu.TabIndex = 18
        Me.GridControlFormaAtu.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewFormaAtu})
        'GridViewFormaAtu
        Me.GridViewFormaAtu.GridControl = Me.GridControlFormaAtu
        Me.GridViewFormaAtu.Name = "GridViewFormaAtu"
        Me.GridViewFormaAtu.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewFormaAtu.OptionsView.ShowAutoFilterRow = True
        Me.GridViewFormaAtu.OptionsView.ShowGroupPanel = False
        Me.GridViewFormaAtu.OptionsView.ShowIndicator = False
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.GridControlAreaPub)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox3.Location = New System.Drawing.Point(474, 67)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(452, 117)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Área Publicidades"
        'GridControlAreaPub
        Me.GridControlAreaPub.Location = New System.Drawing.Point(6, 19)
        Me.GridControlAreaPub.MainView = Me.GridViewAreaPub
        Me.GridControlAreaPub.Name = "GridControlAreaPub"
        Me.GridControlAreaPub.Size = New System.Drawing.Size(440, 92)
        Me.GridControlAreaPub.TabIndex = 18
        Me.GridControlAreaPub.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewAreaPub})
        'GridViewAreaPub
        Me.GridViewAreaPub.GridControl = Me.GridControlAreaPub
        Me.GridViewAreaPub.Name = "GridViewAreaPub"
        Me.GridViewAreaPub.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewAreaPub.OptionsView.ShowAutoFilterRow = True
        Me.GridViewAreaPub.OptionsView.ShowGroupPanel = False
        Me.GridViewAreaPub.OptionsView.ShowIndicator = False
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.GridControlInscricoes)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 67)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(452, 117)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Inscrições"
        'GridControlInscricoes
        Me.GridControlInscricoes.Location = New System.Drawing.Point(6, 19)
        Me.GridControlInscricoes.MainView = Me.GridViewInscricoes
        Me.GridControlInscricoes.Name = "GridControlInscricoes"
        Me.GridControlInscricoes.Size = New System.Drawing.Size(440, 92)
        Me.GridControlInscricoes.TabIndex = 18
        Me.GridControlInscricoes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewInscricoes})
        'GridViewInscricoes
        Me.GridViewInscricoes.GridControl = Me.GridControlInscricoes
        Me.GridViewInscricoes.Name = "GridViewInscricoes"
        Me.GridViewInscricoes.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewInscricoes.OptionsView.ShowAutoFilterRow = True
        Me.GridViewInscricoes.OptionsView.ShowGroupPanel = False
        Me.GridViewInscricoes.OptionsView.ShowIndicator = False
        'tpSocio
        Me.tpSocio.Controls.Add(Me.gbRepresentante)
        Me.tpSocio.Controls.Add(Me.gbSocios)
        Me.tpSocio.Location = New System.Drawing.Point(4, 22)
        Me.tpSocio.Name = "tpSocio"
        Me.tpSocio.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSocio.Size = New System.Drawing.Size(935, 486)
        Me.tpSocio.TabIndex = 4
        Me.tpSocio.Text = "Sócios"
        Me.tpSocio.UseVisualStyleBackColor = True
        'gbRepresentante
        Me.gbRepresentante.Controls.Add(Me.txtEmailRep)
        Me.gbRepresentante.Controls.Add(Me.Label44)
        Me.gbRepresentante.Controls.Add(Me.txtFaxRep)
        Me.gbRepresentante.Controls.Add(Me.Label43)
        Me.gbRepresentante.Controls.Add(Me.txtTel2Rep)
        Me.gbRepresentante.Controls.Add(Me.Label42)
        Me.gbRepresentante.Controls.Add(Me.txtCPFPreRep)
        Me.gbRepresentante.Controls.Add(Me.txtTel1Rep)
        Me.gbRepresentante.Controls.Add(Me.Label40)
        Me.gbRepresentante.Controls.Add(Me.Label41)
        Me.gbRepresentante.Controls.Add(Me.txtNomePreRep)
        Me.gbRepresentante.Controls.Add(Me.Label39)
        Me.gbRepresentante.Controls.Add(Me.txtQualificacaoRep)
        Me.gbRepresentante.Controls.Add(Me.Label38)
        Me.gbRepresentante.Controls.Add(Me.txtCPFRep)
        Me.gbRepresentante.Controls.Add(Me.Label37)
        Me.gbRepresentante.Controls.Add(Me.txtNomeRep)
        Me.gbRepresentante.Controls.Add(Me.Label36)
        Me.gbRepresentante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbRepresentante.Location = New System.Drawing.Point(10, 263)
        Me.gbRepresentante.Name = "gbRepresentante"
        Me.gbRepresentante.Size = New System.Drawing.Size(916, 167)
        Me.gbRepresentante.TabIndex = 26
        Me.gbRepresentante.TabStop = False
        Me.gbRepresentante.Text = "Representante"
        'txtEmailRep
        Me.txtEmailRep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmailRep.Location = New System.Drawing.Point(711, 137)
        Me.txtEmailRep.MaxLength = 4
        Me.txtEmailRep.Name = "txtEmailRep"
        Me.txtEmailRep.ReadOnly = True
        Me.txtEmailRep.Size = New System.Drawing.Size(199, 20)
        Me.txtEmailRep.TabIndex = 31
        'Label44
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label44.Location = New System.Drawing.Point(712, 118)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(32, 13)
        Me.Label44.TabIndex = 32
        Me.Label44.Text = "Email"
        'txtFaxRep
        Me.txtFaxRep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtFaxRep.Location = New System.Drawing.Point(581, 137)
        Me.txtFaxRep.MaxLength = 4
        Me.txtFaxRep.Name = "txtFaxRep"
        Me.txtFaxRep.ReadOnly = True
        Me.txtFaxRep.Size = New System.Drawing.Size(123, 20)
        Me.txtFaxRep.TabIndex = 29
        'Label43
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label43.Location = New System.Drawing.Point(582, 118)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(24, 13)
        Me.Label43.TabIndex = 30
        Me.Label43.Text = "Fax"
        'txtTel2Rep
        Me.txtTel2Rep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTel2Rep.Location = New System.Drawing.Point(452, 137)
        Me.txtTel2Rep.MaxLength = 4
        Me.txtTel2Rep.Name = "txtTel2Rep"
        Me.txtTel2Rep.ReadOnly = True
        Me.txtTel2Rep.Size = New System.Drawing.Size(123, 20)
        Me.txtTel2Rep.TabIndex = 27
        'Label42
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label42.Location = New System.Drawing.Point(449, 121)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(58, 13)
        Me.Label42.TabIndex = 28
        Me.Label42.Text = "Telefone 2"
        'txtCPFPreRep
        Me.txtCPFPreRep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCPFPreRep.Location = New System.Drawing.Point(581, 87)
        Me.txtCPFPreRep.MaxLength = 4
        Me.txtCPFPreRep.Name = "txtCPFPreRep"
        Me.txtCPFPreRep.ReadOnly = True
        Me.txtCPFPreRep.Size = New System.Drawing.Size(329, 20)
        Me.txtCPFPreRep.TabIndex = 22
        'txtTel1Rep
        Me.txtTel1Rep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTel1Rep.Location = New System.Drawing.Point(322, 137)
        Me.txtTel1Rep.MaxLength = 4
        Me.txtTel1Rep.Name = "txtTel1Rep"
        Me.txtTel1Rep.ReadOnly = True
        Me.txtTel1Rep.Size = New System.Drawing.Size(124, 20)
        Me.txtTel1Rep.TabIndex = 24
        'Label40
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label40.Location = New System.Drawing.Point(582, 68)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(72, 13)
        Me.Label40.TabIndex = 23
        Me.Label40.Text = "CPF Preposto"
        'Label41
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label41.Location = New System.Drawing.Point(319, 121)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(58, 13)
        Me.Label41.TabIndex = 25
        Me.Label41.Text = "Telefone 1"
        'txtNomePreRep
        Me.txtNomePreRep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNomePreRep.Location = New System.Drawing.Point(9, 87)
        Me.txtNomePreRep.MaxLength = 4
        Me.txtNomePreRep.Name = "txtNomePreRep"
        Me.txtNomePreRep.ReadOnly = True
        Me.txtNomePreRep.Size = New System.Drawing.Size(566, 20)
        Me.txtNomePreRep.TabIndex = 20
        'Label39
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label39.Location = New System.Drawing.Point(10, 68)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(80, 13)
        Me.Label39.TabIndex = 21
        Me.Label39.Text = "Nome Preposto"
        'txtQualificacaoRep
        Me.txtQualificacaoRep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtQualificacaoRep.Location = New System.Drawing.Point(9, 137)
        Me.txtQualificacaoRep.MaxLength = 4
        Me.txtQualificacaoRep.Name = "txtQualificacaoRep"
        Me.txtQualificacaoRep.ReadOnly = True
        Me.txtQualificacaoRep.Size = New System.Drawing.Size(307, 20)
        Me.txtQualificacaoRep.TabIndex = 18
        'Label38
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label38.Location = New System.Drawing.Point(10, 118)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(66, 13)
        Me.Label38.TabIndex = 19
        Me.Label38.Text = "Qualificação"
        'txtCPFRep
        Me.txtCPFRep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCPFRep.Location = New System.Drawing.Point(581, 38)
        Me.txtCPFRep.MaxLength = 4
        Me.txtCPFRep.Name = "txtCPFRep"
        Me.txtCPFRep.ReadOnly = True
        Me.txtCPFRep.Size = New System.Drawing.Size(329, 20)
        Me.txtCPFRep.TabIndex = 16
        'Label37
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label37.Location = New System.Drawing.Point(582, 19)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(27, 13)
        Me.Label37.TabIndex = 17
        Me.Label37.Text = "CPF"
        'txtNomeRep
        Me.txtNomeRep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNomeRep.Location = New System.Drawing.Point(9, 38)
        Me.txtNomeRep.MaxLength = 4
        Me.txtNomeRep.Name = "txtNomeRep"
        Me.txtNomeRep.ReadOnly = True
        Me.txtNomeRep.Size = New System.Drawing.Size(566, 20)
        Me.txtNomeRep.TabIndex = 14
        'Label36
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label36.Location = New System.Drawing.Point(10, 19)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(35, 13)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "Nome"
        'gbSocios
        Me.gbSocios.Controls.Add(Me.GridControlSocios)
        Me.gbSocios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbSocios.Location = New System.Drawing.Point(10, 4)
        Me.gbSocios.Name = "gbSocios"
        Me.gbSocios.Size = New System.Drawing.Size(919, 253)
        Me.gbSocios.TabIndex = 22
        Me.gbSocios.TabStop = False
        Me.gbSocios.Text = "Sócios"
        'GridControlSocios
        Me.GridControlSocios.Location = New System.Drawing.Point(6, 19)
        Me.GridControlSocios.MainView = Me.GridViewSocios
        Me.GridControlSocios.Name = "GridControlSocios"
        Me.GridControlSocios.Size = New System.Drawing.Size(907, 227)
        Me.GridControlSocios.TabIndex = 18
        Me.GridControlSocios.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSocios})
        'GridViewSocios
        Me.GridViewSocios.GridControl = Me.GridControlSocios
        Me.GridViewSocios.Name = "GridViewSocios"
        Me.GridViewSocios.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewSocios.OptionsView.ShowAutoFilterRow = True
        Me.GridViewSocios.OptionsView.ShowGroupPanel = False
        Me.GridViewSocios.OptionsView.ShowIndicator = False
        'tpContador
        Me.tpContador.Controls.Add(Me.GroupBox9)
        Me.tpContador.Controls.Add(Me.GroupBox2)
        Me.tpContador.Location = New System.Drawing.Point(4, 22)
        Me.tpContador.Name = "tpContador"
        Me.tpContador.Size = New System.Drawing.Size(935, 486)
        Me.tpContador.TabIndex = 5
        Me.tpContador.Text = "Contador"
        Me.tpContador.UseVisualStyleBackColor = True
        'GroupBox9
        Me.GroupBox9.Controls.Add(Me.txtNumeroCRCContador)
        Me.GroupBox9.Controls.Add(Me.Label60)
        Me.GroupBox9.Controls.Add(Me.txtUFCRCContador)
        Me.GroupBox9.Controls.Add(Me.Label61)
        Me.GroupBox9.Controls.Add(Me.txtEmailContador)
        Me.GroupBox9.Controls.Add(Me.Label62)
        Me.GroupBox9.Controls.Add(Me.txtFaxContador)
        Me.GroupBox9.Controls.Add(Me.Label63)
        Me.GroupBox9.Controls.Add(Me.txtTelefoneContador)
        Me.GroupBox9.Controls.Add(Me.Label64)
        Me.GroupBox9.Controls.Add(Me.txtCPFCNPJContador)
        Me.GroupBox9.Controls.Add(Me.Label57)
        Me.GroupBox9.Controls.Add(Me.Label58)
        Me.GroupBox9.Controls.Add(Me.txtNomeContador)
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox9.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(916, 124)
        Me.GroupBox9.TabIndex = 27
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Dados Contador"
        'txtNumeroCRCContador
        Me.txtNumeroCRCContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNumeroCRCContador.Location = New System.Drawing.Point(732, 90)
        Me.txtNumeroCRCContador.MaxLength = 4
        Me.txtNumeroCRCContador.Name = "txtNumeroCRCContador"
        Me.txtNumeroCRCContador.ReadOnly = True
        Me.txtNumeroCRCContador.Size = New System.Drawing.Size(178, 20)
        Me.txtNumeroCRCContador.TabIndex = 34
        'Label60
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label60.Location = New System.Drawing.Point(729, 72)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(69, 13)
        Me.Label60.TabIndex = 35
        Me.Label60.Text = "Número CRC"
        'txtUFCRCContador
        Me.txtUFCRCContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtUFCRCContador.Location = New System.Drawing.Point(551, 90)
        Me.txtUFCRCContador.MaxLength = 4
        Me.txtUFCRCContador.Name = "txtUFCRCContador"
        Me.txtUFCRCContador.ReadOnly = True
        Me.txtUFCRCContador.Size = New System.Drawing.Size(175, 20)
        Me.txtUFCRCContador.TabIndex = 32
        'Label61
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label61.Location = New System.Drawing.Point(548, 72)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(46, 13)
        Me.Label61.TabIndex = 33
        Me.Label61.Text = "UF CRC"
        'txtEmailContador
        Me.txtEmailContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmailContador.Location = New System.Drawing.Point(370, 90)
        Me.txtEmailContador.MaxLength = 4
        Me.txtEmailContador.Name = "txtEmailContador"
        Me.txtEmailContador.ReadOnly = True
        Me.txtEmailContador.Size = New System.Drawing.Size(175, 20)
        Me.txtEmailContador.TabIndex = 30
        'Label62
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label62.Location = New System.Drawing.Point(367, 72)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(32, 13)
        Me.Label62.TabIndex = 31
        Me.Label62.Text = "Email"
        'txtFaxContador
        Me.txtFaxContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtFaxContador.Location = New System.Drawing.Point(189, 90)
        Me.txtFaxContador.MaxLength = 4
        Me.txtFaxContador.Name = "txtFaxContador"
        Me.txtFaxContador.ReadOnly = True
        Me.txtFaxContador.Size = New System.Drawing.Size(175, 20)
        Me.txtFaxContador.TabIndex = 28
        'Label63
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label63.Location = New System.Drawing.Point(186, 72)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(24, 13)
        Me.Label63.TabIndex = 29
        Me.Label63.Text = "Fax"
        'txtTelefoneContador
        Me.txtTelefoneContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTelefoneContador.Location = New System.Drawing.Point(8, 90)
        Me.txtTelefoneContador.MaxLength = 4
        Me.txtTelefoneContador.Name = "txtTelefoneContador"
        Me.txtTelefoneContador.ReadOnly = True
        Me.txtTelefoneContador.Size = New System.Drawing.Size(175, 20)
        Me.txtTelefoneContador.TabIndex = 26
        'Label64
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label64.Location = New System.Drawing.Point(5, 72)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(49, 13)
        Me.Label64.TabIndex = 27
        Me.Label64.Text = "Telefone"
        'txtCPFCNPJContador
        Me.txtCPFCNPJContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCPFCNPJContador.Location = New System.Drawing.Point(561, 38)
        Me.txtCPFCNPJContador.MaxLength = 4
        Me.txtCPFCNPJContador.Name = "txtCPFCNPJContador"
        Me.txtCPFCNPJContador.ReadOnly = True
        Me.txtCPFCNPJContador.Size = New System.Drawing.Size(349, 20)
        Me.txtCPFCNPJContador.TabIndex = 12
        'Label57
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label57.Location = New System.Drawing.Point(558, 22)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(59, 13)
        Me.Label57.TabIndex = 13
        Me.Label57.Text = "CPF/CNPJ"
        'Label58
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label58.Location = New System.Drawing.Point(3, 22)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(35, 13)
        Me.Label58.TabIndex = 11
        Me.Label58.Text = "Nome"
        'txtNomeContador
        Me.txtNomeContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNomeContador.Location = New System.Drawing.Point(6, 38)
        Me.txtNomeContador.MaxLength = 4
        Me.txtNomeContador.Name = "txtNomeContador"
        Me.txtNomeContador.ReadOnly = True
        Me.txtNomeContador.Size = New System.Drawing.Size(549, 20)
        Me.txtNomeContador.TabIndex = 10
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.gbCompEndContador)
        Me.GroupBox2.Controls.Add(Me.txtMunicipioContador)
        Me.GroupBox2.Controls.Add(Me.Label51)
        Me.GroupBox2.Controls.Add(Me.txtBairroContador)
        Me.GroupBox2.Controls.Add(Me.Label52)
        Me.GroupBox2.Controls.Add(Me.txtCEPContador)
        Me.GroupBox2.Controls.Add(Me.Label53)
        Me.GroupBox2.Controls.Add(Me.txtNumeroContador)
        Me.GroupBox2.Controls.Add(Me.Label54)
        Me.GroupBox2.Controls.Add(Me.txtLogradouroContador)
        Me.GroupBox2.Controls.Add(Me.Label55)
        Me.GroupBox2.Controls.Add(Me.txtTipoLogradouroContador)
        Me.GroupBox2.Controls.Add(Me.Label56)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 140)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(917, 232)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Endereço"
        'gbCompEndContador
        Me.gbCompEndContador.Controls.Add(Me.GridControlCompEndContador)
        Me.gbCompEndContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbCompEndContador.Location = New System.Drawing.Point(14, 107)
        Me.gbCompEndContador.Name = "gbCompEndContador"
        Me.gbCompEndContador.Size = New System.Drawing.Size(893, 117)
        Me.gbCompEndContador.TabIndex = 21
        Me.gbCompEndContador.TabStop = False
        Me.gbCompEndContador.Text = "Complementos"
        'GridControlCompEndContador
        Me.GridControlCompEndContador.Location = New System.Drawing.Point(6, 19)
        Me.GridControlCompEndContador.MainView = Me.GridViewCompEndContador
        Me.GridControlCompEndContador.Name = "GridControlCompEndContador"
        Me.GridControlCompEndContador.Size = New System.Drawing.Size(881, 92)
        Me.GridControlCompEndContador.TabIndex = 18
        Me.GridControlCompEndContador.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCompEndContador})
        'GridViewCompEndContador
        Me.GridViewCompEndContador.GridControl = Me.GridControlCompEndContador
        Me.GridViewCompEndContador.Name = "GridViewCompEndContador"
        Me.GridViewCompEndContador.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewCompEndContador.OptionsView.ShowAutoFilterRow = True
        Me.GridViewCompEndContador.OptionsView.ShowGroupPanel = False
        Me.GridViewCompEndContador.OptionsView.ShowIndicator = False
        'txtMunicipioContador
        Me.txtMunicipioContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtMunicipioContador.Location = New System.Drawing.Point(507, 81)
        Me.txtMunicipioContador.MaxLength = 4
        Me.txtMunicipioContador.Name = "txtMunicipioContador"
        Me.txtMunicipioContador.ReadOnly = True
        Me.txtMunicipioContador.Size = New System.Drawing.Size(400, 20)
        Me.txtMunicipioContador.TabIndex = 16
        'Label51
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label51.Location = New System.Drawing.Point(504, 62)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(54, 13)
        Me.Label51.TabIndex = 17
        Me.Label51.Text = "Município"
        'txtBairroContador
        Me.txtBairroContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtBairroContador.Location = New System.Drawing.Point(102, 81)
        Me.txtBairroContador.MaxLength = 4
        Me.txtBairroContador.Name = "txtBairroContador"
        Me.txtBairroContador.ReadOnly = True
        Me.txtBairroContador.Size = New System.Drawing.Size(400, 20)
        Me.txtBairroContador.TabIndex = 14
        'Label52
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label52.Location = New System.Drawing.Point(99, 62)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(34, 13)
        Me.Label52.TabIndex = 15
        Me.Label52.Text = "Bairro"
        'txtCEPContador
        Me.txtCEPContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCEPContador.Location = New System.Drawing.Point(14, 81)
        Me.txtCEPContador.MaxLength = 4
        Me.txtCEPContador.Name = "txtCEPContador"
        Me.txtCEPContador.ReadOnly = True
        Me.txtCEPContador.Size = New System.Drawing.Size(82, 20)
        Me.txtCEPContador.TabIndex = 12
        'Label53
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label53.Location = New System.Drawing.Point(15, 62)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(28, 13)
        Me.Label53.TabIndex = 13
        Me.Label53.Text = "CEP"
        'txtNumeroContador
        Me.txtNumeroContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNumeroContador.Location = New System.Drawing.Point(825, 39)
        Me.txtNumeroContador.MaxLength = 4
        Me.txtNumeroContador.Name = "txtNumeroContador"
        Me.txtNumeroContador.ReadOnly = True
        Me.txtNumeroContador.Size = New System.Drawing.Size(82, 20)
        Me.txtNumeroContador.TabIndex = 10
        'Label54
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label54.Location = New System.Drawing.Point(822, 20)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(44, 13)
        Me.Label54.TabIndex = 11
        Me.Label54.Text = "Número"
        'txtLogradouroContador
        Me.txtLogradouroContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLogradouroContador.Location = New System.Drawing.Point(102, 39)
        Me.txtLogradouroContador.MaxLength = 4
        Me.txtLogradouroContador.Name = "txtLogradouroContador"
        Me.txtLogradouroContador.ReadOnly = True
        Me.txtLogradouroContador.Size = New System.Drawing.Size(717, 20)
        Me.txtLogradouroContador.TabIndex = 8
        'Label55
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label55.Location = New System.Drawing.Point(99, 20)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(61, 13)
        Me.Label55.TabIndex = 9
        Me.Label55.Text = "Logradouro"
        'txtTipoLogradouroContador
        Me.txtTipoLogradouroContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTipoLogradouroContador.Location = New System.Drawing.Point(14, 39)
        Me.txtTipoLogradouroContador.MaxLength = 4
        Me.txtTipoLogradouroContador.Name = "txtTipoLogradouroContador"
        Me.txtTipoLogradouroContador.ReadOnly = True
        Me.txtTipoLogradouroContador.Size = New System.Drawing.Size(82, 20)
        Me.txtTipoLogradouroContador.TabIndex = 6
        'Label56
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label56.Location = New System.Drawing.Point(11, 20)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(85, 13)
        Me.Label56.TabIndex = 7
        Me.Label56.Text = "Tipo Logradouro"
        'FrmViaRapidaProtocoloDetalhes
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(959, 541)
        Me.Controls.Add(Me.Grupo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmViaRapidaProtocoloDetalhes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Via Rápida API - Detalhes Protocolo"
        Me.Grupo1.ResumeLayout(False)
        Me.tcDetalhesProtocolo.ResumeLayout(False)
        Me.tpProtocolo.ResumeLayout(False)
        Me.gbDadosEmpresa.ResumeLayout(False)
        Me.gbDadosEmpresa.PerformLayout()
        Me.gbEventos.ResumeLayout(False)
        CType(Me.GridControlEventos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewEventos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSituacoesInscricao.ResumeLayout(False)
        CType(Me.GridControlSituacoesInscricao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSituacoesInscricao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSolicitacao.ResumeLayout(False)
        Me.gbSolicitacao.PerformLayout()
        Me.tbEndereco.ResumeLayout(False)
        Me.gbEnderecoCorre.ResumeLayout(False)
        Me.gbEnderecoCorre.PerformLayout()
        Me.gbCompEndCorre.ResumeLayout(False)
        CType(Me.GridControlCompEndCorre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCompEndCorre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEndereco.ResumeLayout(False)
        Me.gbEndereco.PerformLayout()
        Me.gbCompEnd.ResumeLayout(False)
        CType(Me.GridControlCompEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCompEnd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEstabelecimento.ResumeLayout(False)
        Me.gbArea.ResumeLayout(False)
        Me.gbArea.PerformLayout()
        Me.gbContato.ResumeLayout(False)
        Me.gbContato.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.GridControlAtivAux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewAtivAux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.GridControlAtivEco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewAtivEco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.GridControlHorFunc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewHorFunc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.GridControlFormaAtu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewFormaAtu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.GridControlAreaPub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewAreaPub, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.GridControlInscricoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewInscricoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSocio.ResumeLayout(False)
        Me.gbRepresentante.ResumeLayout(False)
        Me.gbRepresentante.PerformLayout()
        Me.gbSocios.ResumeLayout(False)
        CType(Me.GridControlSocios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSocios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpContador.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbCompEndContador.ResumeLayout(False)
        CType(Me.GridControlCompEndContador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCompEndContador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
