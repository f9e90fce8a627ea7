<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEmpresa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEmpresa))
        Me.TxtCep = New System.Windows.Forms.MaskedTextBox()
        Me.CmbRua = New System.Windows.Forms.ComboBox()
        Me.CmbUf = New System.Windows.Forms.ComboBox()
        Me.TxtPrefeito = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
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
        Me.TxtTelefones = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbCidade = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtComplemento = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.TxtIbge_Comarca = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtCodigoBP = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtPraca_Protesto = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtIBGE = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtDocto_Juridico1 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtResp_Juridico1 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtDocto_Juridico = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtResp_Juridico = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.PBrasao = New System.Windows.Forms.PictureBox()
        Me.TxtCargo_Resp = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtResp_Setor = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtDocto_Vice = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtVice_Prefeito = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtDocto_Prefeito = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtExercicio_Corrente = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtInscricao = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtNumero = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCnpj = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtNome = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.OptDescricao = New System.Windows.Forms.RadioButton()
        Me.OptCodigo = New System.Windows.Forms.RadioButton()
        Me.TxtParam = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.TxtURLProtesto = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtUsuarioProtesto = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtSenhaProtesto = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        CType(Me.PBrasao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtCep
        '
        Me.TxtCep.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep.Location = New System.Drawing.Point(460, 164)
        Me.TxtCep.Mask = "00000-000"
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.Size = New System.Drawing.Size(79, 24)
        Me.TxtCep.TabIndex = 13
        '
        'CmbRua
        '
        Me.CmbRua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbRua.FormattingEnabled = True
        Me.CmbRua.Location = New System.Drawing.Point(5, 117)
        Me.CmbRua.Name = "CmbRua"
        Me.CmbRua.Size = New System.Drawing.Size(280, 24)
        Me.CmbRua.TabIndex = 6
        '
        'CmbUf
        '
        Me.CmbUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUf.FormattingEnabled = True
        Me.CmbUf.Location = New System.Drawing.Point(233, 164)
        Me.CmbUf.Name = "CmbUf"
        Me.CmbUf.Size = New System.Drawing.Size(46, 24)
        Me.CmbUf.TabIndex = 11
        '
        'TxtPrefeito
        '
        Me.TxtPrefeito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrefeito.Location = New System.Drawing.Point(5, 314)
        Me.TxtPrefeito.MaxLength = 150
        Me.TxtPrefeito.Name = "TxtPrefeito"
        Me.TxtPrefeito.Size = New System.Drawing.Size(222, 24)
        Me.TxtPrefeito.TabIndex = 21
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(2, 295)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(87, 16)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "Prefeito Atual"
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(656, 25)
        Me.ToolBotoes.TabIndex = 14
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
        'TxtTelefones
        '
        Me.TxtTelefones.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTelefones.Location = New System.Drawing.Point(100, 164)
        Me.TxtTelefones.MaxLength = 50
        Me.TxtTelefones.Name = "TxtTelefones"
        Me.TxtTelefones.Size = New System.Drawing.Size(127, 24)
        Me.TxtTelefones.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(97, 145)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 16)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Fone(s)"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(457, 145)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 16)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "CEP"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(230, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 16)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "UF"
        '
        'CmbCidade
        '
        Me.CmbCidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCidade.FormattingEnabled = True
        Me.CmbCidade.Location = New System.Drawing.Point(284, 164)
        Me.CmbCidade.Name = "CmbCidade"
        Me.CmbCidade.Size = New System.Drawing.Size(170, 24)
        Me.CmbCidade.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(281, 145)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 16)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Cidade"
        '
        'TxtComplemento
        '
        Me.TxtComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplemento.Location = New System.Drawing.Point(6, 164)
        Me.TxtComplemento.MaxLength = 150
        Me.TxtComplemento.Name = "TxtComplemento"
        Me.TxtComplemento.Size = New System.Drawing.Size(89, 24)
        Me.TxtComplemento.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 145)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 16)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Complemento"
        '
        'TxtBairro
        '
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(350, 117)
        Me.TxtBairro.MaxLength = 150
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(136, 24)
        Me.TxtBairro.TabIndex = 8
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.TxtSenhaProtesto)
        Me.Frame.Controls.Add(Me.Label30)
        Me.Frame.Controls.Add(Me.TxtUsuarioProtesto)
        Me.Frame.Controls.Add(Me.Label29)
        Me.Frame.Controls.Add(Me.TxtURLProtesto)
        Me.Frame.Controls.Add(Me.Label28)
        Me.Frame.Controls.Add(Me.TxtIbge_Comarca)
        Me.Frame.Controls.Add(Me.Label27)
        Me.Frame.Controls.Add(Me.TxtCodigoBP)
        Me.Frame.Controls.Add(Me.Label26)
        Me.Frame.Controls.Add(Me.TxtPraca_Protesto)
        Me.Frame.Controls.Add(Me.Label25)
        Me.Frame.Controls.Add(Me.TxtIBGE)
        Me.Frame.Controls.Add(Me.Label24)
        Me.Frame.Controls.Add(Me.TxtDocto_Juridico1)
        Me.Frame.Controls.Add(Me.Label22)
        Me.Frame.Controls.Add(Me.TxtResp_Juridico1)
        Me.Frame.Controls.Add(Me.Label23)
        Me.Frame.Controls.Add(Me.TxtDocto_Juridico)
        Me.Frame.Controls.Add(Me.Label21)
        Me.Frame.Controls.Add(Me.TxtResp_Juridico)
        Me.Frame.Controls.Add(Me.Label20)
        Me.Frame.Controls.Add(Me.BtLocalizar)
        Me.Frame.Controls.Add(Me.PBrasao)
        Me.Frame.Controls.Add(Me.TxtCargo_Resp)
        Me.Frame.Controls.Add(Me.Label18)
        Me.Frame.Controls.Add(Me.TxtResp_Setor)
        Me.Frame.Controls.Add(Me.Label19)
        Me.Frame.Controls.Add(Me.TxtDocto_Vice)
        Me.Frame.Controls.Add(Me.Label15)
        Me.Frame.Controls.Add(Me.TxtVice_Prefeito)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.TxtDocto_Prefeito)
        Me.Frame.Controls.Add(Me.Label14)
        Me.Frame.Controls.Add(Me.TxtExercicio_Corrente)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtInscricao)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtCep)
        Me.Frame.Controls.Add(Me.CmbRua)
        Me.Frame.Controls.Add(Me.CmbUf)
        Me.Frame.Controls.Add(Me.TxtPrefeito)
        Me.Frame.Controls.Add(Me.Label17)
        Me.Frame.Controls.Add(Me.TxtTelefones)
        Me.Frame.Controls.Add(Me.Label13)
        Me.Frame.Controls.Add(Me.Label12)
        Me.Frame.Controls.Add(Me.Label10)
        Me.Frame.Controls.Add(Me.CmbCidade)
        Me.Frame.Controls.Add(Me.Label11)
        Me.Frame.Controls.Add(Me.TxtComplemento)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.TxtBairro)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.TxtNumero)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.TxtCnpj)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.TxtNome)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtCodigo)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Location = New System.Drawing.Point(7, 30)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(643, 440)
        Me.Frame.TabIndex = 0
        '
        'TxtIbge_Comarca
        '
        Me.TxtIbge_Comarca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIbge_Comarca.Location = New System.Drawing.Point(229, 211)
        Me.TxtIbge_Comarca.MaxLength = 7
        Me.TxtIbge_Comarca.Name = "TxtIbge_Comarca"
        Me.TxtIbge_Comarca.Size = New System.Drawing.Size(86, 24)
        Me.TxtIbge_Comarca.TabIndex = 17
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(226, 192)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(97, 16)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "IBGE Comarca"
        '
        'TxtCodigoBP
        '
        Me.TxtCodigoBP.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoBP.Location = New System.Drawing.Point(149, 211)
        Me.TxtCodigoBP.MaxLength = 3
        Me.TxtCodigoBP.Name = "TxtCodigoBP"
        Me.TxtCodigoBP.Size = New System.Drawing.Size(52, 24)
        Me.TxtCodigoBP.TabIndex = 16
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(146, 192)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 16)
        Me.Label26.TabIndex = 64
        Me.Label26.Text = "Codigo B/P"
        '
        'TxtPraca_Protesto
        '
        Me.TxtPraca_Protesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPraca_Protesto.Location = New System.Drawing.Point(6, 211)
        Me.TxtPraca_Protesto.MaxLength = 20
        Me.TxtPraca_Protesto.Name = "TxtPraca_Protesto"
        Me.TxtPraca_Protesto.Size = New System.Drawing.Size(138, 24)
        Me.TxtPraca_Protesto.TabIndex = 15
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(1, 192)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(119, 16)
        Me.Label25.TabIndex = 62
        Me.Label25.Text = " Praça de Protesto"
        '
        'TxtIBGE
        '
        Me.TxtIBGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIBGE.Location = New System.Drawing.Point(545, 164)
        Me.TxtIBGE.MaxLength = 7
        Me.TxtIBGE.Name = "TxtIBGE"
        Me.TxtIBGE.Size = New System.Drawing.Size(86, 24)
        Me.TxtIBGE.TabIndex = 14
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(542, 145)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(86, 16)
        Me.Label24.TabIndex = 60
        Me.Label24.Text = "Código IBGE"
        '
        'TxtDocto_Juridico1
        '
        Me.TxtDocto_Juridico1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDocto_Juridico1.Location = New System.Drawing.Point(540, 411)
        Me.TxtDocto_Juridico1.MaxLength = 150
        Me.TxtDocto_Juridico1.Name = "TxtDocto_Juridico1"
        Me.TxtDocto_Juridico1.Size = New System.Drawing.Size(91, 24)
        Me.TxtDocto_Juridico1.TabIndex = 30
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(537, 392)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(104, 16)
        Me.Label22.TabIndex = 58
        Me.Label22.Text = "Docto Jurídico 1"
        '
        'TxtResp_Juridico1
        '
        Me.TxtResp_Juridico1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtResp_Juridico1.Location = New System.Drawing.Point(322, 411)
        Me.TxtResp_Juridico1.MaxLength = 150
        Me.TxtResp_Juridico1.Name = "TxtResp_Juridico1"
        Me.TxtResp_Juridico1.Size = New System.Drawing.Size(210, 24)
        Me.TxtResp_Juridico1.TabIndex = 29
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(319, 392)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(149, 16)
        Me.Label23.TabIndex = 56
        Me.Label23.Text = "Responsável Jurídico 1"
        '
        'TxtDocto_Juridico
        '
        Me.TxtDocto_Juridico.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDocto_Juridico.Location = New System.Drawing.Point(221, 411)
        Me.TxtDocto_Juridico.MaxLength = 150
        Me.TxtDocto_Juridico.Name = "TxtDocto_Juridico"
        Me.TxtDocto_Juridico.Size = New System.Drawing.Size(91, 24)
        Me.TxtDocto_Juridico.TabIndex = 28
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(218, 392)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(94, 16)
        Me.Label21.TabIndex = 54
        Me.Label21.Text = "Docto Jurídico"
        '
        'TxtResp_Juridico
        '
        Me.TxtResp_Juridico.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtResp_Juridico.Location = New System.Drawing.Point(5, 411)
        Me.TxtResp_Juridico.MaxLength = 150
        Me.TxtResp_Juridico.Name = "TxtResp_Juridico"
        Me.TxtResp_Juridico.Size = New System.Drawing.Size(210, 24)
        Me.TxtResp_Juridico.TabIndex = 27
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(2, 392)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(139, 16)
        Me.Label20.TabIndex = 52
        Me.Label20.Text = "Responsável Jurídico"
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Location = New System.Drawing.Point(532, 114)
        Me.BtLocalizar.Name = "BtLocalizar"
        Me.BtLocalizar.Size = New System.Drawing.Size(75, 20)
        Me.BtLocalizar.TabIndex = 50
        Me.BtLocalizar.Text = "Localizar"
        Me.BtLocalizar.UseVisualStyleBackColor = True
        '
        'PBrasao
        '
        Me.PBrasao.Location = New System.Drawing.Point(516, 15)
        Me.PBrasao.Name = "PBrasao"
        Me.PBrasao.Size = New System.Drawing.Size(103, 93)
        Me.PBrasao.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBrasao.TabIndex = 49
        Me.PBrasao.TabStop = False
        '
        'TxtCargo_Resp
        '
        Me.TxtCargo_Resp.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCargo_Resp.Location = New System.Drawing.Point(442, 360)
        Me.TxtCargo_Resp.MaxLength = 150
        Me.TxtCargo_Resp.Name = "TxtCargo_Resp"
        Me.TxtCargo_Resp.Size = New System.Drawing.Size(191, 24)
        Me.TxtCargo_Resp.TabIndex = 26
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(439, 341)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(129, 16)
        Me.Label18.TabIndex = 48
        Me.Label18.Text = "Cargo Responsável"
        '
        'TxtResp_Setor
        '
        Me.TxtResp_Setor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtResp_Setor.Location = New System.Drawing.Point(5, 360)
        Me.TxtResp_Setor.MaxLength = 150
        Me.TxtResp_Setor.Name = "TxtResp_Setor"
        Me.TxtResp_Setor.Size = New System.Drawing.Size(431, 24)
        Me.TxtResp_Setor.TabIndex = 25
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(2, 341)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(124, 16)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "Responsável Setor"
        '
        'TxtDocto_Vice
        '
        Me.TxtDocto_Vice.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDocto_Vice.Location = New System.Drawing.Point(529, 314)
        Me.TxtDocto_Vice.MaxLength = 50
        Me.TxtDocto_Vice.Name = "TxtDocto_Vice"
        Me.TxtDocto_Vice.Size = New System.Drawing.Size(102, 24)
        Me.TxtDocto_Vice.TabIndex = 24
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(526, 295)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(108, 16)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "Docto V. Prefeito"
        '
        'TxtVice_Prefeito
        '
        Me.TxtVice_Prefeito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVice_Prefeito.Location = New System.Drawing.Point(329, 314)
        Me.TxtVice_Prefeito.MaxLength = 150
        Me.TxtVice_Prefeito.Name = "TxtVice_Prefeito"
        Me.TxtVice_Prefeito.Size = New System.Drawing.Size(194, 24)
        Me.TxtVice_Prefeito.TabIndex = 23
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(326, 295)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(117, 16)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Vice Prefeito Atual"
        '
        'TxtDocto_Prefeito
        '
        Me.TxtDocto_Prefeito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDocto_Prefeito.Location = New System.Drawing.Point(233, 314)
        Me.TxtDocto_Prefeito.MaxLength = 50
        Me.TxtDocto_Prefeito.Name = "TxtDocto_Prefeito"
        Me.TxtDocto_Prefeito.Size = New System.Drawing.Size(90, 24)
        Me.TxtDocto_Prefeito.TabIndex = 22
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(230, 295)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 16)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "Docto. Prefeito"
        '
        'TxtExercicio_Corrente
        '
        Me.TxtExercicio_Corrente.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio_Corrente.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio_Corrente.Location = New System.Drawing.Point(433, 70)
        Me.TxtExercicio_Corrente.MaxLength = 4
        Me.TxtExercicio_Corrente.Name = "TxtExercicio_Corrente"
        Me.TxtExercicio_Corrente.Size = New System.Drawing.Size(53, 24)
        Me.TxtExercicio_Corrente.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(428, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 16)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Exercício *"
        '
        'TxtInscricao
        '
        Me.TxtInscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInscricao.Location = New System.Drawing.Point(217, 70)
        Me.TxtInscricao.MaxLength = 50
        Me.TxtInscricao.Name = "TxtInscricao"
        Me.TxtInscricao.Size = New System.Drawing.Size(199, 24)
        Me.TxtInscricao.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(214, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 16)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Inscrição"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(347, 98)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 16)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Bairro"
        '
        'TxtNumero
        '
        Me.TxtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero.Location = New System.Drawing.Point(291, 117)
        Me.TxtNumero.MaxLength = 15
        Me.TxtNumero.Name = "TxtNumero"
        Me.TxtNumero.Size = New System.Drawing.Size(53, 24)
        Me.TxtNumero.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(288, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Número"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 98)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Localização"
        '
        'TxtCnpj
        '
        Me.TxtCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCnpj.Location = New System.Drawing.Point(5, 70)
        Me.TxtCnpj.MaxLength = 14
        Me.TxtCnpj.Name = "TxtCnpj"
        Me.TxtCnpj.Size = New System.Drawing.Size(199, 24)
        Me.TxtCnpj.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "CNPJ"
        '
        'TxtNome
        '
        Me.TxtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNome.Location = New System.Drawing.Point(122, 23)
        Me.TxtNome.MaxLength = 150
        Me.TxtNome.Name = "TxtNome"
        Me.TxtNome.Size = New System.Drawing.Size(364, 24)
        Me.TxtNome.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(119, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nome"
        '
        'TxtCodigo
        '
        Me.TxtCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigo.Location = New System.Drawing.Point(5, 23)
        Me.TxtCodigo.MaxLength = 10
        Me.TxtCodigo.Name = "TxtCodigo"
        Me.TxtCodigo.Size = New System.Drawing.Size(111, 24)
        Me.TxtCodigo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código *"
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.OptDescricao)
        Me.PainelConsulta.Controls.Add(Me.OptCodigo)
        Me.PainelConsulta.Controls.Add(Me.TxtParam)
        Me.PainelConsulta.Controls.Add(Me.Button1)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(647, 28)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(649, 449)
        Me.PainelConsulta.TabIndex = 15
        Me.PainelConsulta.Visible = False
        '
        'OptDescricao
        '
        Me.OptDescricao.AutoSize = True
        Me.OptDescricao.Location = New System.Drawing.Point(73, 10)
        Me.OptDescricao.Name = "OptDescricao"
        Me.OptDescricao.Size = New System.Drawing.Size(53, 17)
        Me.OptDescricao.TabIndex = 12
        Me.OptDescricao.Text = "Nome"
        Me.OptDescricao.UseVisualStyleBackColor = True
        '
        'OptCodigo
        '
        Me.OptCodigo.AutoSize = True
        Me.OptCodigo.Checked = True
        Me.OptCodigo.Location = New System.Drawing.Point(9, 10)
        Me.OptCodigo.Name = "OptCodigo"
        Me.OptCodigo.Size = New System.Drawing.Size(58, 17)
        Me.OptCodigo.TabIndex = 11
        Me.OptCodigo.TabStop = True
        Me.OptCodigo.Text = "Código"
        Me.OptCodigo.UseVisualStyleBackColor = True
        '
        'TxtParam
        '
        Me.TxtParam.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TxtParam.Location = New System.Drawing.Point(132, 10)
        Me.TxtParam.Name = "TxtParam"
        Me.TxtParam.Size = New System.Drawing.Size(414, 20)
        Me.TxtParam.TabIndex = 10
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(550, 8)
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
        Me.DtGrid.Size = New System.Drawing.Size(627, 400)
        Me.DtGrid.TabIndex = 6
        '
        'TxtURLProtesto
        '
        Me.TxtURLProtesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtURLProtesto.Location = New System.Drawing.Point(6, 258)
        Me.TxtURLProtesto.MaxLength = 0
        Me.TxtURLProtesto.Name = "TxtURLProtesto"
        Me.TxtURLProtesto.Size = New System.Drawing.Size(625, 24)
        Me.TxtURLProtesto.TabIndex = 20
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(3, 239)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(112, 16)
        Me.Label28.TabIndex = 68
        Me.Label28.Text = "URL API Protesto"
        '
        'TxtUsuarioProtesto
        '
        Me.TxtUsuarioProtesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUsuarioProtesto.Location = New System.Drawing.Point(419, 211)
        Me.TxtUsuarioProtesto.MaxLength = 0
        Me.TxtUsuarioProtesto.Name = "TxtUsuarioProtesto"
        Me.TxtUsuarioProtesto.Size = New System.Drawing.Size(104, 24)
        Me.TxtUsuarioProtesto.TabIndex = 18
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(416, 192)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(55, 16)
        Me.Label29.TabIndex = 70
        Me.Label29.Text = "Usuário"
        '
        'TxtSenhaProtesto
        '
        Me.TxtSenhaProtesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSenhaProtesto.Location = New System.Drawing.Point(529, 211)
        Me.TxtSenhaProtesto.MaxLength = 0
        Me.TxtSenhaProtesto.Name = "TxtSenhaProtesto"
        Me.TxtSenhaProtesto.Size = New System.Drawing.Size(102, 24)
        Me.TxtSenhaProtesto.TabIndex = 19
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(526, 192)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(47, 16)
        Me.Label30.TabIndex = 72
        Me.Label30.Text = "Senha"
        '
        'FrmEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 482)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmEmpresa"
        Me.Text = "Cadastro de Entidade"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        CType(Me.PBrasao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
