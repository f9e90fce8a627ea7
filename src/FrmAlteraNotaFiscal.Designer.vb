<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAlteraNotaFiscal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAlteraNotaFiscal))
        Me.txtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.lblRazaoSocial = New System.Windows.Forms.Label()
        Me.lblInscMunicipal = New System.Windows.Forms.Label()
        Me.txtInscMunicipal = New System.Windows.Forms.TextBox()
        Me.txtEndereco = New System.Windows.Forms.TextBox()
        Me.lblEndereco = New System.Windows.Forms.Label()
        Me.txtCidade = New System.Windows.Forms.TextBox()
        Me.lblCidade = New System.Windows.Forms.Label()
        Me.txtInscEstadual_Tomador = New System.Windows.Forms.TextBox()
        Me.lblInscEstadual = New System.Windows.Forms.Label()
        Me.lblCPF_CNPJ = New System.Windows.Forms.Label()
        Me.txtCPF_CNPJ_Tomador = New System.Windows.Forms.TextBox()
        Me.txtBairro_Tomador = New System.Windows.Forms.TextBox()
        Me.lblBairro = New System.Windows.Forms.Label()
        Me.lblCEP = New System.Windows.Forms.Label()
        Me.txtCEP_Tomador = New System.Windows.Forms.MaskedTextBox()
        Me.txtTelefone_Tomador = New System.Windows.Forms.TextBox()
        Me.lblTelefone = New System.Windows.Forms.Label()
        Me.GbDadosTomador = New System.Windows.Forms.GroupBox()
        Me.GbDadosContribuinte = New System.Windows.Forms.GroupBox()
        Me.txtNumeroControle = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblUFprest = New System.Windows.Forms.Label()
        Me.lblTelefonePrest = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblBairroPrest = New System.Windows.Forms.Label()
        Me.lblCEPPrest = New System.Windows.Forms.Label()
        Me.lblCidadePrest = New System.Windows.Forms.Label()
        Me.lblEndPrestador = New System.Windows.Forms.Label()
        Me.lblInscEstPrestador = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblInscMunicipalPrestador = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCPF_CNPJPrestador = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNomePrestador = New System.Windows.Forms.Label()
        Me.GbObsAdicionais = New System.Windows.Forms.GroupBox()
        Me.txtObservacoesAdc = New System.Windows.Forms.RichTextBox()
        Me.GbBaseCalculo = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtVrOutrosDesc = New System.Windows.Forms.TextBox()
        Me.txtVrDescontoIncond = New System.Windows.Forms.TextBox()
        Me.txtVrLiquidoNF = New System.Windows.Forms.TextBox()
        Me.txtVrISSQN = New System.Windows.Forms.TextBox()
        Me.txtVrTotalRetencoesF = New System.Windows.Forms.TextBox()
        Me.txtVrIRRF = New System.Windows.Forms.TextBox()
        Me.txtVrINSS = New System.Windows.Forms.TextBox()
        Me.txtVrCSLL = New System.Windows.Forms.TextBox()
        Me.txtVrCOFINS = New System.Windows.Forms.TextBox()
        Me.txtVrPIS = New System.Windows.Forms.TextBox()
        Me.txtVrAliqIRRF = New System.Windows.Forms.TextBox()
        Me.txtVrAliqINSS = New System.Windows.Forms.TextBox()
        Me.txtVrAliqCSLL = New System.Windows.Forms.TextBox()
        Me.txtVrAliqCOFINS = New System.Windows.Forms.TextBox()
        Me.txtVrAliqPIS = New System.Windows.Forms.TextBox()
        Me.txtVrBaseIRRF = New System.Windows.Forms.TextBox()
        Me.txtVrBaseINSS = New System.Windows.Forms.TextBox()
        Me.txtVrBaseCSLL = New System.Windows.Forms.TextBox()
        Me.txtVrBaseCOFINS = New System.Windows.Forms.TextBox()
        Me.txtVrBasePIS = New System.Windows.Forms.TextBox()
        Me.txtInfoAdc = New System.Windows.Forms.RichTextBox()
        Me.lbl_indoAdc = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_IRRF = New System.Windows.Forms.Label()
        Me.lbl_INSS = New System.Windows.Forms.Label()
        Me.lbl_COFINS = New System.Windows.Forms.Label()
        Me.lbl_CSLL = New System.Windows.Forms.Label()
        Me.lbl_PIS = New System.Windows.Forms.Label()
        Me.lblValor = New System.Windows.Forms.Label()
        Me.lblImposto = New System.Windows.Forms.Label()
        Me.lblAliquota = New System.Windows.Forms.Label()
        Me.lblBase = New System.Windows.Forms.Label()
        Me.Frame = New System.Windows.Forms.Panel()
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
        Me.GbDadosTomador.SuspendLayout()
        Me.GbDadosContribuinte.SuspendLayout()
        Me.GbObsAdicionais.SuspendLayout()
        Me.GbBaseCalculo.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.ToolBotoes.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtRazaoSocial
        '
        Me.txtRazaoSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRazaoSocial.Location = New System.Drawing.Point(18, 53)
        Me.txtRazaoSocial.MaxLength = 255
        Me.txtRazaoSocial.Name = "txtRazaoSocial"
        Me.txtRazaoSocial.Size = New System.Drawing.Size(388, 24)
        Me.txtRazaoSocial.TabIndex = 1
        '
        'lblRazaoSocial
        '
        Me.lblRazaoSocial.AutoSize = True
        Me.lblRazaoSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRazaoSocial.Location = New System.Drawing.Point(15, 34)
        Me.lblRazaoSocial.Name = "lblRazaoSocial"
        Me.lblRazaoSocial.Size = New System.Drawing.Size(130, 16)
        Me.lblRazaoSocial.TabIndex = 2
        Me.lblRazaoSocial.Text = "Nome/Razão Social"
        '
        'lblInscMunicipal
        '
        Me.lblInscMunicipal.AutoSize = True
        Me.lblInscMunicipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInscMunicipal.Location = New System.Drawing.Point(15, 80)
        Me.lblInscMunicipal.Name = "lblInscMunicipal"
        Me.lblInscMunicipal.Size = New System.Drawing.Size(122, 16)
        Me.lblInscMunicipal.TabIndex = 3
        Me.lblInscMunicipal.Text = "Inscrição Municipal"
        '
        'txtInscMunicipal
        '
        Me.txtInscMunicipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInscMunicipal.Location = New System.Drawing.Point(18, 99)
        Me.txtInscMunicipal.MaxLength = 20
        Me.txtInscMunicipal.Name = "txtInscMunicipal"
        Me.txtInscMunicipal.Size = New System.Drawing.Size(185, 24)
        Me.txtInscMunicipal.TabIndex = 4
        '
        'txtEndereco
        '
        Me.txtEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndereco.Location = New System.Drawing.Point(18, 144)
        Me.txtEndereco.MaxLength = 255
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.Size = New System.Drawing.Size(388, 24)
        Me.txtEndereco.TabIndex = 6
        '
        'lblEndereco
        '
        Me.lblEndereco.AutoSize = True
        Me.lblEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndereco.Location = New System.Drawing.Point(15, 125)
        Me.lblEndereco.Name = "lblEndereco"
        Me.lblEndereco.Size = New System.Drawing.Size(67, 16)
        Me.lblEndereco.TabIndex = 5
        Me.lblEndereco.Text = "Endereço"
        '
        'txtCidade
        '
        Me.txtCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidade.Location = New System.Drawing.Point(21, 193)
        Me.txtCidade.MaxLength = 150
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.Size = New System.Drawing.Size(385, 24)
        Me.txtCidade.TabIndex = 8
        '
        'lblCidade
        '
        Me.lblCidade.AutoSize = True
        Me.lblCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCidade.Location = New System.Drawing.Point(18, 174)
        Me.lblCidade.Name = "lblCidade"
        Me.lblCidade.Size = New System.Drawing.Size(52, 16)
        Me.lblCidade.TabIndex = 7
        Me.lblCidade.Text = "Cidade"
        '
        'txtInscEstadual_Tomador
        '
        Me.txtInscEstadual_Tomador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInscEstadual_Tomador.Location = New System.Drawing.Point(452, 99)
        Me.txtInscEstadual_Tomador.MaxLength = 20
        Me.txtInscEstadual_Tomador.Name = "txtInscEstadual_Tomador"
        Me.txtInscEstadual_Tomador.Size = New System.Drawing.Size(229, 24)
        Me.txtInscEstadual_Tomador.TabIndex = 12
        '
        'lblInscEstadual
        '
        Me.lblInscEstadual.AutoSize = True
        Me.lblInscEstadual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInscEstadual.Location = New System.Drawing.Point(449, 80)
        Me.lblInscEstadual.Name = "lblInscEstadual"
        Me.lblInscEstadual.Size = New System.Drawing.Size(118, 16)
        Me.lblInscEstadual.TabIndex = 11
        Me.lblInscEstadual.Text = "Inscrição Estadual"
        '
        'lblCPF_CNPJ
        '
        Me.lblCPF_CNPJ.AutoSize = True
        Me.lblCPF_CNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCPF_CNPJ.Location = New System.Drawing.Point(449, 34)
        Me.lblCPF_CNPJ.Name = "lblCPF_CNPJ"
        Me.lblCPF_CNPJ.Size = New System.Drawing.Size(73, 16)
        Me.lblCPF_CNPJ.TabIndex = 10
        Me.lblCPF_CNPJ.Text = "CPF/CNPJ"
        '
        'txtCPF_CNPJ_Tomador
        '
        Me.txtCPF_CNPJ_Tomador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCPF_CNPJ_Tomador.Location = New System.Drawing.Point(452, 53)
        Me.txtCPF_CNPJ_Tomador.MaxLength = 14
        Me.txtCPF_CNPJ_Tomador.Name = "txtCPF_CNPJ_Tomador"
        Me.txtCPF_CNPJ_Tomador.Size = New System.Drawing.Size(229, 24)
        Me.txtCPF_CNPJ_Tomador.TabIndex = 9
        '
        'txtBairro_Tomador
        '
        Me.txtBairro_Tomador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBairro_Tomador.Location = New System.Drawing.Point(452, 144)
        Me.txtBairro_Tomador.MaxLength = 100
        Me.txtBairro_Tomador.Name = "txtBairro_Tomador"
        Me.txtBairro_Tomador.Size = New System.Drawing.Size(229, 24)
        Me.txtBairro_Tomador.TabIndex = 14
        '
        'lblBairro
        '
        Me.lblBairro.AutoSize = True
        Me.lblBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBairro.Location = New System.Drawing.Point(449, 125)
        Me.lblBairro.Name = "lblBairro"
        Me.lblBairro.Size = New System.Drawing.Size(44, 16)
        Me.lblBairro.TabIndex = 13
        Me.lblBairro.Text = "Bairro"
        '
        'lblCEP
        '
        Me.lblCEP.AutoSize = True
        Me.lblCEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCEP.Location = New System.Drawing.Point(449, 172)
        Me.lblCEP.Name = "lblCEP"
        Me.lblCEP.Size = New System.Drawing.Size(35, 16)
        Me.lblCEP.TabIndex = 15
        Me.lblCEP.Text = "CEP"
        '
        'txtCEP_Tomador
        '
        Me.txtCEP_Tomador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCEP_Tomador.Location = New System.Drawing.Point(452, 193)
        Me.txtCEP_Tomador.Mask = "00000-000"
        Me.txtCEP_Tomador.Name = "txtCEP_Tomador"
        Me.txtCEP_Tomador.Size = New System.Drawing.Size(80, 24)
        Me.txtCEP_Tomador.TabIndex = 16
        '
        'txtTelefone_Tomador
        '
        Me.txtTelefone_Tomador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelefone_Tomador.Location = New System.Drawing.Point(562, 193)
        Me.txtTelefone_Tomador.MaxLength = 20
        Me.txtTelefone_Tomador.Name = "txtTelefone_Tomador"
        Me.txtTelefone_Tomador.Size = New System.Drawing.Size(119, 24)
        Me.txtTelefone_Tomador.TabIndex = 18
        '
        'lblTelefone
        '
        Me.lblTelefone.AutoSize = True
        Me.lblTelefone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelefone.Location = New System.Drawing.Point(559, 174)
        Me.lblTelefone.Name = "lblTelefone"
        Me.lblTelefone.Size = New System.Drawing.Size(62, 16)
        Me.lblTelefone.TabIndex = 17
        Me.lblTelefone.Text = "Telefone"
        '
        'GbDadosTomador
        '
        Me.GbDadosTomador.Controls.Add(Me.txtRazaoSocial)
        Me.GbDadosTomador.Controls.Add(Me.lblRazaoSocial)
        Me.GbDadosTomador.Controls.Add(Me.lblInscMunicipal)
        Me.GbDadosTomador.Controls.Add(Me.txtInscMunicipal)
        Me.GbDadosTomador.Controls.Add(Me.txtTelefone_Tomador)
        Me.GbDadosTomador.Controls.Add(Me.lblEndereco)
        Me.GbDadosTomador.Controls.Add(Me.lblTelefone)
        Me.GbDadosTomador.Controls.Add(Me.txtEndereco)
        Me.GbDadosTomador.Controls.Add(Me.txtCEP_Tomador)
        Me.GbDadosTomador.Controls.Add(Me.lblCidade)
        Me.GbDadosTomador.Controls.Add(Me.lblCEP)
        Me.GbDadosTomador.Controls.Add(Me.txtCidade)
        Me.GbDadosTomador.Controls.Add(Me.txtBairro_Tomador)
        Me.GbDadosTomador.Controls.Add(Me.txtCPF_CNPJ_Tomador)
        Me.GbDadosTomador.Controls.Add(Me.lblBairro)
        Me.GbDadosTomador.Controls.Add(Me.lblCPF_CNPJ)
        Me.GbDadosTomador.Controls.Add(Me.txtInscEstadual_Tomador)
        Me.GbDadosTomador.Controls.Add(Me.lblInscEstadual)
        Me.GbDadosTomador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbDadosTomador.Location = New System.Drawing.Point(7, 204)
        Me.GbDadosTomador.Name = "GbDadosTomador"
        Me.GbDadosTomador.Size = New System.Drawing.Size(701, 231)
        Me.GbDadosTomador.TabIndex = 19
        Me.GbDadosTomador.TabStop = False
        Me.GbDadosTomador.Text = "Dados do Tomador"
        '
        'GbDadosContribuinte
        '
        Me.GbDadosContribuinte.Controls.Add(Me.txtNumeroControle)
        Me.GbDadosContribuinte.Controls.Add(Me.Label10)
        Me.GbDadosContribuinte.Controls.Add(Me.lblUFprest)
        Me.GbDadosContribuinte.Controls.Add(Me.lblTelefonePrest)
        Me.GbDadosContribuinte.Controls.Add(Me.Label5)
        Me.GbDadosContribuinte.Controls.Add(Me.lblBairroPrest)
        Me.GbDadosContribuinte.Controls.Add(Me.lblCEPPrest)
        Me.GbDadosContribuinte.Controls.Add(Me.lblCidadePrest)
        Me.GbDadosContribuinte.Controls.Add(Me.lblEndPrestador)
        Me.GbDadosContribuinte.Controls.Add(Me.lblInscEstPrestador)
        Me.GbDadosContribuinte.Controls.Add(Me.Label4)
        Me.GbDadosContribuinte.Controls.Add(Me.lblInscMunicipalPrestador)
        Me.GbDadosContribuinte.Controls.Add(Me.Label3)
        Me.GbDadosContribuinte.Controls.Add(Me.lblCPF_CNPJPrestador)
        Me.GbDadosContribuinte.Controls.Add(Me.Label2)
        Me.GbDadosContribuinte.Controls.Add(Me.lblNomePrestador)
        Me.GbDadosContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbDadosContribuinte.Location = New System.Drawing.Point(4, 4)
        Me.GbDadosContribuinte.Name = "GbDadosContribuinte"
        Me.GbDadosContribuinte.Size = New System.Drawing.Size(701, 182)
        Me.GbDadosContribuinte.TabIndex = 20
        Me.GbDadosContribuinte.TabStop = False
        Me.GbDadosContribuinte.Text = "Dados do Contribuinte - Prestador"
        '
        'txtNumeroControle
        '
        Me.txtNumeroControle.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroControle.Location = New System.Drawing.Point(588, 29)
        Me.txtNumeroControle.MaxLength = 20
        Me.txtNumeroControle.Name = "txtNumeroControle"
        Me.txtNumeroControle.Size = New System.Drawing.Size(107, 24)
        Me.txtNumeroControle.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(452, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(130, 16)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Número controle: "
        '
        'lblUFprest
        '
        Me.lblUFprest.AutoSize = True
        Me.lblUFprest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUFprest.Location = New System.Drawing.Point(164, 156)
        Me.lblUFprest.Name = "lblUFprest"
        Me.lblUFprest.Size = New System.Drawing.Size(15, 16)
        Me.lblUFprest.TabIndex = 23
        Me.lblUFprest.Text = " -"
        '
        'lblTelefonePrest
        '
        Me.lblTelefonePrest.AutoSize = True
        Me.lblTelefonePrest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelefonePrest.Location = New System.Drawing.Point(490, 156)
        Me.lblTelefonePrest.Name = "lblTelefonePrest"
        Me.lblTelefonePrest.Size = New System.Drawing.Size(15, 16)
        Me.lblTelefonePrest.TabIndex = 22
        Me.lblTelefonePrest.Text = " -"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(441, 156)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 16)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Fone"
        '
        'lblBairroPrest
        '
        Me.lblBairroPrest.AutoSize = True
        Me.lblBairroPrest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBairroPrest.Location = New System.Drawing.Point(300, 131)
        Me.lblBairroPrest.Name = "lblBairroPrest"
        Me.lblBairroPrest.Size = New System.Drawing.Size(15, 16)
        Me.lblBairroPrest.TabIndex = 20
        Me.lblBairroPrest.Text = " -"
        '
        'lblCEPPrest
        '
        Me.lblCEPPrest.AutoSize = True
        Me.lblCEPPrest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCEPPrest.Location = New System.Drawing.Point(300, 156)
        Me.lblCEPPrest.Name = "lblCEPPrest"
        Me.lblCEPPrest.Size = New System.Drawing.Size(15, 16)
        Me.lblCEPPrest.TabIndex = 19
        Me.lblCEPPrest.Text = " -"
        '
        'lblCidadePrest
        '
        Me.lblCidadePrest.AutoSize = True
        Me.lblCidadePrest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCidadePrest.Location = New System.Drawing.Point(6, 156)
        Me.lblCidadePrest.Name = "lblCidadePrest"
        Me.lblCidadePrest.Size = New System.Drawing.Size(15, 16)
        Me.lblCidadePrest.TabIndex = 18
        Me.lblCidadePrest.Text = " -"
        '
        'lblEndPrestador
        '
        Me.lblEndPrestador.AutoSize = True
        Me.lblEndPrestador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndPrestador.Location = New System.Drawing.Point(6, 131)
        Me.lblEndPrestador.Name = "lblEndPrestador"
        Me.lblEndPrestador.Size = New System.Drawing.Size(15, 16)
        Me.lblEndPrestador.TabIndex = 17
        Me.lblEndPrestador.Text = " -"
        '
        'lblInscEstPrestador
        '
        Me.lblInscEstPrestador.AutoSize = True
        Me.lblInscEstPrestador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInscEstPrestador.Location = New System.Drawing.Point(474, 101)
        Me.lblInscEstPrestador.Name = "lblInscEstPrestador"
        Me.lblInscEstPrestador.Size = New System.Drawing.Size(15, 16)
        Me.lblInscEstPrestador.TabIndex = 16
        Me.lblInscEstPrestador.Text = " -"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(474, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Inscrição Estadual"
        '
        'lblInscMunicipalPrestador
        '
        Me.lblInscMunicipalPrestador.AutoSize = True
        Me.lblInscMunicipalPrestador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInscMunicipalPrestador.Location = New System.Drawing.Point(183, 101)
        Me.lblInscMunicipalPrestador.Name = "lblInscMunicipalPrestador"
        Me.lblInscMunicipalPrestador.Size = New System.Drawing.Size(15, 16)
        Me.lblInscMunicipalPrestador.TabIndex = 14
        Me.lblInscMunicipalPrestador.Text = " -"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(183, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(141, 16)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Inscrição Municipal"
        '
        'lblCPF_CNPJPrestador
        '
        Me.lblCPF_CNPJPrestador.AutoSize = True
        Me.lblCPF_CNPJPrestador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCPF_CNPJPrestador.Location = New System.Drawing.Point(6, 101)
        Me.lblCPF_CNPJPrestador.Name = "lblCPF_CNPJPrestador"
        Me.lblCPF_CNPJPrestador.Size = New System.Drawing.Size(15, 16)
        Me.lblCPF_CNPJPrestador.TabIndex = 12
        Me.lblCPF_CNPJPrestador.Text = " -"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 16)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "CPF/CNPJ"
        '
        'lblNomePrestador
        '
        Me.lblNomePrestador.AutoSize = True
        Me.lblNomePrestador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomePrestador.Location = New System.Drawing.Point(6, 34)
        Me.lblNomePrestador.Name = "lblNomePrestador"
        Me.lblNomePrestador.Size = New System.Drawing.Size(13, 16)
        Me.lblNomePrestador.TabIndex = 3
        Me.lblNomePrestador.Text = "-"
        '
        'GbObsAdicionais
        '
        Me.GbObsAdicionais.Controls.Add(Me.txtObservacoesAdc)
        Me.GbObsAdicionais.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbObsAdicionais.Location = New System.Drawing.Point(7, 469)
        Me.GbObsAdicionais.Name = "GbObsAdicionais"
        Me.GbObsAdicionais.Size = New System.Drawing.Size(701, 100)
        Me.GbObsAdicionais.TabIndex = 21
        Me.GbObsAdicionais.TabStop = False
        Me.GbObsAdicionais.Text = "Observações Adicionais"
        '
        'txtObservacoesAdc
        '
        Me.txtObservacoesAdc.Location = New System.Drawing.Point(18, 21)
        Me.txtObservacoesAdc.MaxLength = 255
        Me.txtObservacoesAdc.Name = "txtObservacoesAdc"
        Me.txtObservacoesAdc.Size = New System.Drawing.Size(663, 73)
        Me.txtObservacoesAdc.TabIndex = 0
        Me.txtObservacoesAdc.Text = ""
        '
        'GbBaseCalculo
        '
        Me.GbBaseCalculo.Controls.Add(Me.Label9)
        Me.GbBaseCalculo.Controls.Add(Me.Label8)
        Me.GbBaseCalculo.Controls.Add(Me.Label7)
        Me.GbBaseCalculo.Controls.Add(Me.Label6)
        Me.GbBaseCalculo.Controls.Add(Me.Label1)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrOutrosDesc)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrDescontoIncond)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrLiquidoNF)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrISSQN)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrTotalRetencoesF)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrIRRF)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrINSS)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrCSLL)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrCOFINS)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrPIS)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrAliqIRRF)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrAliqINSS)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrAliqCSLL)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrAliqCOFINS)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrAliqPIS)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrBaseIRRF)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrBaseINSS)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrBaseCSLL)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrBaseCOFINS)
        Me.GbBaseCalculo.Controls.Add(Me.txtVrBasePIS)
        Me.GbBaseCalculo.Controls.Add(Me.txtInfoAdc)
        Me.GbBaseCalculo.Controls.Add(Me.lbl_indoAdc)
        Me.GbBaseCalculo.Controls.Add(Me.Label23)
        Me.GbBaseCalculo.Controls.Add(Me.Label24)
        Me.GbBaseCalculo.Controls.Add(Me.Label21)
        Me.GbBaseCalculo.Controls.Add(Me.Label18)
        Me.GbBaseCalculo.Controls.Add(Me.Label17)
        Me.GbBaseCalculo.Controls.Add(Me.Label14)
        Me.GbBaseCalculo.Controls.Add(Me.lbl_IRRF)
        Me.GbBaseCalculo.Controls.Add(Me.lbl_INSS)
        Me.GbBaseCalculo.Controls.Add(Me.lbl_COFINS)
        Me.GbBaseCalculo.Controls.Add(Me.lbl_CSLL)
        Me.GbBaseCalculo.Controls.Add(Me.lbl_PIS)
        Me.GbBaseCalculo.Controls.Add(Me.lblValor)
        Me.GbBaseCalculo.Controls.Add(Me.lblImposto)
        Me.GbBaseCalculo.Controls.Add(Me.lblAliquota)
        Me.GbBaseCalculo.Controls.Add(Me.lblBase)
        Me.GbBaseCalculo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbBaseCalculo.Location = New System.Drawing.Point(7, 575)
        Me.GbBaseCalculo.Name = "GbBaseCalculo"
        Me.GbBaseCalculo.Size = New System.Drawing.Size(701, 299)
        Me.GbBaseCalculo.TabIndex = 22
        Me.GbBaseCalculo.TabStop = False
        Me.GbBaseCalculo.Text = "Base de Cálculo das Retenções"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(156, 139)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 16)
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "%"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(156, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 16)
        Me.Label8.TabIndex = 72
        Me.Label8.Text = "%"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(156, 109)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 16)
        Me.Label7.TabIndex = 71
        Me.Label7.Text = "%"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(156, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 16)
        Me.Label6.TabIndex = 70
        Me.Label6.Text = "%"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(156, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 16)
        Me.Label1.TabIndex = 69
        Me.Label1.Text = "%"
        '
        'txtVrOutrosDesc
        '
        Me.txtVrOutrosDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrOutrosDesc.Location = New System.Drawing.Point(613, 49)
        Me.txtVrOutrosDesc.MaxLength = 12
        Me.txtVrOutrosDesc.Name = "txtVrOutrosDesc"
        Me.txtVrOutrosDesc.Size = New System.Drawing.Size(65, 22)
        Me.txtVrOutrosDesc.TabIndex = 68
        Me.txtVrOutrosDesc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrDescontoIncond
        '
        Me.txtVrDescontoIncond.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrDescontoIncond.Location = New System.Drawing.Point(613, 24)
        Me.txtVrDescontoIncond.MaxLength = 12
        Me.txtVrDescontoIncond.Name = "txtVrDescontoIncond"
        Me.txtVrDescontoIncond.Size = New System.Drawing.Size(65, 22)
        Me.txtVrDescontoIncond.TabIndex = 67
        Me.txtVrDescontoIncond.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrLiquidoNF
        '
        Me.txtVrLiquidoNF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrLiquidoNF.Location = New System.Drawing.Point(258, 264)
        Me.txtVrLiquidoNF.MaxLength = 12
        Me.txtVrLiquidoNF.Name = "txtVrLiquidoNF"
        Me.txtVrLiquidoNF.Size = New System.Drawing.Size(65, 22)
        Me.txtVrLiquidoNF.TabIndex = 66
        Me.txtVrLiquidoNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrISSQN
        '
        Me.txtVrISSQN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrISSQN.Location = New System.Drawing.Point(258, 226)
        Me.txtVrISSQN.MaxLength = 12
        Me.txtVrISSQN.Name = "txtVrISSQN"
        Me.txtVrISSQN.Size = New System.Drawing.Size(65, 22)
        Me.txtVrISSQN.TabIndex = 65
        Me.txtVrISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrTotalRetencoesF
        '
        Me.txtVrTotalRetencoesF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrTotalRetencoesF.Location = New System.Drawing.Point(258, 201)
        Me.txtVrTotalRetencoesF.MaxLength = 12
        Me.txtVrTotalRetencoesF.Name = "txtVrTotalRetencoesF"
        Me.txtVrTotalRetencoesF.Size = New System.Drawing.Size(65, 22)
        Me.txtVrTotalRetencoesF.TabIndex = 64
        Me.txtVrTotalRetencoesF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrIRRF
        '
        Me.txtVrIRRF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrIRRF.Location = New System.Drawing.Point(258, 166)
        Me.txtVrIRRF.MaxLength = 12
        Me.txtVrIRRF.Name = "txtVrIRRF"
        Me.txtVrIRRF.Size = New System.Drawing.Size(65, 22)
        Me.txtVrIRRF.TabIndex = 63
        Me.txtVrIRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrINSS
        '
        Me.txtVrINSS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrINSS.Location = New System.Drawing.Point(258, 136)
        Me.txtVrINSS.MaxLength = 12
        Me.txtVrINSS.Name = "txtVrINSS"
        Me.txtVrINSS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrINSS.TabIndex = 62
        Me.txtVrINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrCSLL
        '
        Me.txtVrCSLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrCSLL.Location = New System.Drawing.Point(258, 108)
        Me.txtVrCSLL.MaxLength = 12
        Me.txtVrCSLL.Name = "txtVrCSLL"
        Me.txtVrCSLL.Size = New System.Drawing.Size(65, 22)
        Me.txtVrCSLL.TabIndex = 61
        Me.txtVrCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrCOFINS
        '
        Me.txtVrCOFINS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrCOFINS.Location = New System.Drawing.Point(258, 80)
        Me.txtVrCOFINS.MaxLength = 12
        Me.txtVrCOFINS.Name = "txtVrCOFINS"
        Me.txtVrCOFINS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrCOFINS.TabIndex = 60
        Me.txtVrCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrPIS
        '
        Me.txtVrPIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrPIS.Location = New System.Drawing.Point(258, 52)
        Me.txtVrPIS.MaxLength = 12
        Me.txtVrPIS.Name = "txtVrPIS"
        Me.txtVrPIS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrPIS.TabIndex = 59
        Me.txtVrPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrAliqIRRF
        '
        Me.txtVrAliqIRRF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrAliqIRRF.Location = New System.Drawing.Point(89, 165)
        Me.txtVrAliqIRRF.MaxLength = 12
        Me.txtVrAliqIRRF.Name = "txtVrAliqIRRF"
        Me.txtVrAliqIRRF.Size = New System.Drawing.Size(65, 22)
        Me.txtVrAliqIRRF.TabIndex = 58
        Me.txtVrAliqIRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrAliqINSS
        '
        Me.txtVrAliqINSS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrAliqINSS.Location = New System.Drawing.Point(89, 136)
        Me.txtVrAliqINSS.MaxLength = 12
        Me.txtVrAliqINSS.Name = "txtVrAliqINSS"
        Me.txtVrAliqINSS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrAliqINSS.TabIndex = 57
        Me.txtVrAliqINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrAliqCSLL
        '
        Me.txtVrAliqCSLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrAliqCSLL.Location = New System.Drawing.Point(89, 106)
        Me.txtVrAliqCSLL.MaxLength = 12
        Me.txtVrAliqCSLL.Name = "txtVrAliqCSLL"
        Me.txtVrAliqCSLL.Size = New System.Drawing.Size(65, 22)
        Me.txtVrAliqCSLL.TabIndex = 56
        Me.txtVrAliqCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrAliqCOFINS
        '
        Me.txtVrAliqCOFINS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrAliqCOFINS.Location = New System.Drawing.Point(89, 77)
        Me.txtVrAliqCOFINS.MaxLength = 12
        Me.txtVrAliqCOFINS.Name = "txtVrAliqCOFINS"
        Me.txtVrAliqCOFINS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrAliqCOFINS.TabIndex = 55
        Me.txtVrAliqCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrAliqPIS
        '
        Me.txtVrAliqPIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrAliqPIS.Location = New System.Drawing.Point(89, 49)
        Me.txtVrAliqPIS.MaxLength = 12
        Me.txtVrAliqPIS.Name = "txtVrAliqPIS"
        Me.txtVrAliqPIS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrAliqPIS.TabIndex = 54
        Me.txtVrAliqPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrBaseIRRF
        '
        Me.txtVrBaseIRRF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrBaseIRRF.Location = New System.Drawing.Point(18, 165)
        Me.txtVrBaseIRRF.MaxLength = 12
        Me.txtVrBaseIRRF.Name = "txtVrBaseIRRF"
        Me.txtVrBaseIRRF.Size = New System.Drawing.Size(65, 22)
        Me.txtVrBaseIRRF.TabIndex = 53
        Me.txtVrBaseIRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrBaseINSS
        '
        Me.txtVrBaseINSS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrBaseINSS.Location = New System.Drawing.Point(18, 136)
        Me.txtVrBaseINSS.MaxLength = 12
        Me.txtVrBaseINSS.Name = "txtVrBaseINSS"
        Me.txtVrBaseINSS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrBaseINSS.TabIndex = 52
        Me.txtVrBaseINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrBaseCSLL
        '
        Me.txtVrBaseCSLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrBaseCSLL.Location = New System.Drawing.Point(18, 106)
        Me.txtVrBaseCSLL.MaxLength = 12
        Me.txtVrBaseCSLL.Name = "txtVrBaseCSLL"
        Me.txtVrBaseCSLL.Size = New System.Drawing.Size(65, 22)
        Me.txtVrBaseCSLL.TabIndex = 51
        Me.txtVrBaseCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrBaseCOFINS
        '
        Me.txtVrBaseCOFINS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrBaseCOFINS.Location = New System.Drawing.Point(18, 77)
        Me.txtVrBaseCOFINS.MaxLength = 12
        Me.txtVrBaseCOFINS.Name = "txtVrBaseCOFINS"
        Me.txtVrBaseCOFINS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrBaseCOFINS.TabIndex = 50
        Me.txtVrBaseCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVrBasePIS
        '
        Me.txtVrBasePIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVrBasePIS.Location = New System.Drawing.Point(18, 49)
        Me.txtVrBasePIS.MaxLength = 12
        Me.txtVrBasePIS.Name = "txtVrBasePIS"
        Me.txtVrBasePIS.Size = New System.Drawing.Size(65, 22)
        Me.txtVrBasePIS.TabIndex = 49
        Me.txtVrBasePIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInfoAdc
        '
        Me.txtInfoAdc.Location = New System.Drawing.Point(357, 112)
        Me.txtInfoAdc.MaxLength = 255
        Me.txtInfoAdc.Name = "txtInfoAdc"
        Me.txtInfoAdc.Size = New System.Drawing.Size(324, 133)
        Me.txtInfoAdc.TabIndex = 48
        Me.txtInfoAdc.Text = ""
        '
        'lbl_indoAdc
        '
        Me.lbl_indoAdc.AutoSize = True
        Me.lbl_indoAdc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_indoAdc.Location = New System.Drawing.Point(402, 93)
        Me.lbl_indoAdc.Name = "lbl_indoAdc"
        Me.lbl_indoAdc.Size = New System.Drawing.Size(230, 16)
        Me.lbl_indoAdc.TabIndex = 47
        Me.lbl_indoAdc.Text = "-- INFORMAÇÕES ADICIONAIS--"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(402, 50)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(115, 16)
        Me.Label23.TabIndex = 44
        Me.Label23.Text = "Outros Descontos"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(402, 30)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(148, 16)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "Desconto Incondicional"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(12, 270)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(205, 16)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "Valor Líquido da Nota Fiscal"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 229)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 16)
        Me.Label18.TabIndex = 38
        Me.Label18.Text = "ISSQN Retido"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(12, 207)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(191, 16)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "Total das Retenções Federais"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(18, 187)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(312, 16)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "----------------------------------------------------------------------------"
        '
        'lbl_IRRF
        '
        Me.lbl_IRRF.AutoSize = True
        Me.lbl_IRRF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_IRRF.Location = New System.Drawing.Point(185, 171)
        Me.lbl_IRRF.Name = "lbl_IRRF"
        Me.lbl_IRRF.Size = New System.Drawing.Size(39, 16)
        Me.lbl_IRRF.TabIndex = 26
        Me.lbl_IRRF.Text = "IRRF"
        '
        'lbl_INSS
        '
        Me.lbl_INSS.AutoSize = True
        Me.lbl_INSS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_INSS.Location = New System.Drawing.Point(184, 142)
        Me.lbl_INSS.Name = "lbl_INSS"
        Me.lbl_INSS.Size = New System.Drawing.Size(39, 16)
        Me.lbl_INSS.TabIndex = 25
        Me.lbl_INSS.Text = "INSS"
        '
        'lbl_COFINS
        '
        Me.lbl_COFINS.AutoSize = True
        Me.lbl_COFINS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_COFINS.Location = New System.Drawing.Point(181, 83)
        Me.lbl_COFINS.Name = "lbl_COFINS"
        Me.lbl_COFINS.Size = New System.Drawing.Size(57, 16)
        Me.lbl_COFINS.TabIndex = 24
        Me.lbl_COFINS.Text = "COFINS"
        '
        'lbl_CSLL
        '
        Me.lbl_CSLL.AutoSize = True
        Me.lbl_CSLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CSLL.Location = New System.Drawing.Point(183, 112)
        Me.lbl_CSLL.Name = "lbl_CSLL"
        Me.lbl_CSLL.Size = New System.Drawing.Size(40, 16)
        Me.lbl_CSLL.TabIndex = 23
        Me.lbl_CSLL.Text = "CSLL"
        '
        'lbl_PIS
        '
        Me.lbl_PIS.AutoSize = True
        Me.lbl_PIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PIS.Location = New System.Drawing.Point(183, 55)
        Me.lbl_PIS.Name = "lbl_PIS"
        Me.lbl_PIS.Size = New System.Drawing.Size(29, 16)
        Me.lbl_PIS.TabIndex = 22
        Me.lbl_PIS.Text = "PIS"
        '
        'lblValor
        '
        Me.lblValor.AutoSize = True
        Me.lblValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValor.Location = New System.Drawing.Point(252, 30)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(68, 16)
        Me.lblValor.TabIndex = 11
        Me.lblValor.Text = "Valor (R$)"
        '
        'lblImposto
        '
        Me.lblImposto.AutoSize = True
        Me.lblImposto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImposto.Location = New System.Drawing.Point(181, 30)
        Me.lblImposto.Name = "lblImposto"
        Me.lblImposto.Size = New System.Drawing.Size(56, 16)
        Me.lblImposto.TabIndex = 10
        Me.lblImposto.Text = "Imposto"
        '
        'lblAliquota
        '
        Me.lblAliquota.AutoSize = True
        Me.lblAliquota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAliquota.Location = New System.Drawing.Point(98, 30)
        Me.lblAliquota.Name = "lblAliquota"
        Me.lblAliquota.Size = New System.Drawing.Size(57, 16)
        Me.lblAliquota.TabIndex = 9
        Me.lblAliquota.Text = "Aliquota"
        '
        'lblBase
        '
        Me.lblBase.AutoSize = True
        Me.lblBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBase.Location = New System.Drawing.Point(15, 30)
        Me.lblBase.Name = "lblBase"
        Me.lblBase.Size = New System.Drawing.Size(68, 16)
        Me.lblBase.TabIndex = 8
        Me.lblBase.Text = "Base (R$)"
        '
        'Frame
        '
        Me.Frame.AutoScroll = True
        Me.Frame.Controls.Add(Me.GbBaseCalculo)
        Me.Frame.Controls.Add(Me.GbDadosContribuinte)
        Me.Frame.Controls.Add(Me.GbObsAdicionais)
        Me.Frame.Controls.Add(Me.GbDadosTomador)
        Me.Frame.Location = New System.Drawing.Point(5, 32)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(727, 543)
        Me.Frame.TabIndex = 23
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(732, 25)
        Me.ToolBotoes.TabIndex = 24
        Me.ToolBotoes.Text = "ToolStrip1"
        '
        'BtNovo
        '
        Me.BtNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtNovo.Enabled = False
        Me.BtNovo.Image = CType(resources.GetObject("BtNovo.Image"), System.Drawing.Image)
        Me.BtNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtNovo.Name = "BtNovo"
        Me.BtNovo.Size = New System.Drawing.Size(23, 22)
        Me.BtNovo.Text = "ToolStripButton1"
        Me.BtNovo.ToolTipText = "Incluir Novo Registro"
        Me.BtNovo.Visible = False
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
        Me.BtSalvar.Enabled = False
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
        Me.BtExcluir.Enabled = False
        Me.BtExcluir.Image = CType(resources.GetObject("BtExcluir.Image"), System.Drawing.Image)
        Me.BtExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Size = New System.Drawing.Size(23, 22)
        Me.BtExcluir.Text = "ToolStripButton4"
        Me.BtExcluir.ToolTipText = "Excluir Registro"
        Me.BtExcluir.Visible = False
        '
        'BtCancela
        '
        Me.BtCancela.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtCancela.Enabled = False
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
        Me.BtUltimo.Visible = False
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
        Me.BtProximo.Visible = False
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
        Me.BtAnterior.Visible = False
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
        Me.BtPrimeiro.Visible = False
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
        Me.BtPesquisar.Visible = False
        '
        'FrmAlteraNotaFiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(732, 576)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAlteraNotaFiscal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Altera Nota Fiscal"
        Me.GbDadosTomador.ResumeLayout(False)
        Me.GbDadosTomador.PerformLayout()
        Me.GbDadosContribuinte.ResumeLayout(False)
        Me.GbDadosContribuinte.PerformLayout()
        Me.GbObsAdicionais.ResumeLayout(False)
        Me.GbBaseCalculo.ResumeLayout(False)
        Me.GbBaseCalculo.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRazaoSocial As System.Windows.Forms.TextBox
    Friend WithEvents lblRazaoSocial As System.Windows.Forms.Label
    Friend WithEvents lblInscMunicipal As System.Windows.Forms.Label
    Friend WithEvents txtInscMunicipal As System.Windows.Forms.TextBox
    Friend WithEvents txtEndereco As System.Windows.Forms.TextBox
    Friend WithEvents lblEndereco As System.Windows.Forms.Label
    Friend WithEvents txtCidade As System.Windows.Forms.TextBox
    Friend WithEvents lblCidade As System.Windows.Forms.Label
    Friend WithEvents txtInscEstadual_Tomador As System.Windows.Forms.TextBox
    Friend WithEvents lblInscEstadual As System.Windows.Forms.Label
    Friend WithEvents lblCPF_CNPJ As System.Windows.Forms.Label
    Friend WithEvents txtCPF_CNPJ_Tomador As System.Windows.Forms.TextBox
    Friend WithEvents txtBairro_Tomador As System.Windows.Forms.TextBox
    Friend WithEvents lblBairro As System.Windows.Forms.Label
    Friend WithEvents lblCEP As System.Windows.Forms.Label
    Friend WithEvents txtCEP_Tomador As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtTelefone_Tomador As System.Windows.Forms.TextBox
    Friend WithEvents lblTelefone As System.Windows.Forms.Label
    Friend WithEvents GbDadosTomador As System.Windows.Forms.GroupBox
    Friend WithEvents GbDadosContribuinte As System.Windows.Forms.GroupBox
    Friend WithEvents GbObsAdicionais As System.Windows.Forms.GroupBox
    Friend WithEvents txtObservacoesAdc As System.Windows.Forms.RichTextBox
    Friend WithEvents GbBaseCalculo As System.Windows.Forms.GroupBox
    Friend WithEvents lblBase As System.Windows.Forms.Label
    Friend WithEvents lbl_IRRF As System.Windows.Forms.Label
    Friend WithEvents lbl_INSS As System.Windows.Forms.Label
    Friend WithEvents lbl_COFINS As System.Windows.Forms.Label
    Friend WithEvents lbl_CSLL As System.Windows.Forms.Label
    Friend WithEvents lbl_PIS As System.Windows.Forms.Label
    Friend WithEvents lblValor As System.Windows.Forms.Label
    Friend WithEvents lblImposto As System.Windows.Forms.Label
    Friend WithEvents lblAliquota As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lbl_indoAdc As System.Windows.Forms.Label
    Friend WithEvents txtInfoAdc As System.Windows.Forms.RichTextBox
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents txtVrBasePIS As System.Windows.Forms.TextBox
    Friend WithEvents txtVrBaseIRRF As System.Windows.Forms.TextBox
    Friend WithEvents txtVrBaseINSS As System.Windows.Forms.TextBox
    Friend WithEvents txtVrBaseCSLL As System.Windows.Forms.TextBox
    Friend WithEvents txtVrAliqIRRF As System.Windows.Forms.TextBox
    Friend WithEvents txtVrAliqINSS As System.Windows.Forms.TextBox
    Friend WithEvents txtVrAliqCSLL As System.Windows.Forms.TextBox
    Friend WithEvents txtVrAliqCOFINS As System.Windows.Forms.TextBox
    Friend WithEvents txtVrAliqPIS As System.Windows.Forms.TextBox
    Friend WithEvents ToolBotoes As System.Windows.Forms.ToolStrip
    Friend WithEvents BtAlterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtCancela As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtUltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtProximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPrimeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblInscEstPrestador As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblInscMunicipalPrestador As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCPF_CNPJPrestador As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNomePrestador As System.Windows.Forms.Label
    Friend WithEvents lblCEPPrest As System.Windows.Forms.Label
    Friend WithEvents lblCidadePrest As System.Windows.Forms.Label
    Friend WithEvents lblEndPrestador As System.Windows.Forms.Label
    Friend WithEvents lblTelefonePrest As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblBairroPrest As System.Windows.Forms.Label
    Friend WithEvents lblUFprest As System.Windows.Forms.Label
    Friend WithEvents txtVrIRRF As System.Windows.Forms.TextBox
    Friend WithEvents txtVrINSS As System.Windows.Forms.TextBox
    Friend WithEvents txtVrCSLL As System.Windows.Forms.TextBox
    Friend WithEvents txtVrCOFINS As System.Windows.Forms.TextBox
    Friend WithEvents txtVrPIS As System.Windows.Forms.TextBox
    Friend WithEvents txtVrBaseCOFINS As System.Windows.Forms.TextBox
    Friend WithEvents txtVrISSQN As System.Windows.Forms.TextBox
    Friend WithEvents txtVrTotalRetencoesF As System.Windows.Forms.TextBox
    Friend WithEvents txtVrLiquidoNF As System.Windows.Forms.TextBox
    Friend WithEvents txtVrOutrosDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtVrDescontoIncond As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNumeroControle As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
