<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmContribuinte
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmContribuinte))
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
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btDados = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.btConsLogr = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaJuridica = New System.Windows.Forms.RadioButton()
        Me.RaFisica = New System.Windows.Forms.RadioButton()
        Me.TxtDataNascimento = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtCep = New System.Windows.Forms.MaskedTextBox()
        Me.CmbRua = New System.Windows.Forms.ComboBox()
        Me.CmbUf = New System.Windows.Forms.ComboBox()
        Me.TxtEmail = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtNacionalidade = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtCelular = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtTel_Comercial = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtTel_Residencial = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbCidade = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtComplemento = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtNumero = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCnpj = New System.Windows.Forms.TextBox()
        Me.TxtRg = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCpf = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtNome = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.gpPermissao = New System.Windows.Forms.GroupBox()
        Me.ImgErrorITBI = New System.Windows.Forms.PictureBox()
        Me.ImgErrorNota = New System.Windows.Forms.PictureBox()
        Me.ChkITBI = New System.Windows.Forms.CheckBox()
        Me.ImgErrorEscr = New System.Windows.Forms.PictureBox()
        Me.ImgCheckNota = New System.Windows.Forms.PictureBox()
        Me.ChkEscrituracaoBancaria = New System.Windows.Forms.CheckBox()
        Me.ImgCheckEscr = New System.Windows.Forms.PictureBox()
        Me.ChkNotaFiscal = New System.Windows.Forms.CheckBox()
        Me.ChkEscrituracao = New System.Windows.Forms.CheckBox()
        Me.ImgCheckITBI = New System.Windows.Forms.PictureBox()
        Me.ImgErrorEscrFin = New System.Windows.Forms.PictureBox()
        Me.ImgCheckEscrFin = New System.Windows.Forms.PictureBox()
        Me.TxtSenhaWEB = New System.Windows.Forms.TextBox()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.gpPermissao.SuspendLayout()
        CType(Me.ImgErrorITBI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgErrorNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgErrorEscr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCheckNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCheckEscr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCheckITBI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgErrorEscrFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCheckEscrFin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.ToolStripSeparator2, Me.btDados, Me.ToolStripButton1})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(667, 25)
        Me.ToolBotoes.TabIndex = 5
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btDados
        '
        Me.btDados.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btDados.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btDados.Image = CType(resources.GetObject("btDados.Image"), System.Drawing.Image)
        Me.btDados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btDados.Name = "btDados"
        Me.btDados.Size = New System.Drawing.Size(23, 22)
        Me.btDados.Text = "ToolStripButton1"
        Me.btDados.ToolTipText = "Consulta Imóveis do Contribuinte Abaixo"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.ico_imprimir4
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Emissão de Certidão Negativa Contribuinte"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.btConsLogr)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtDataNascimento)
        Me.Frame.Controls.Add(Me.Label33)
        Me.Frame.Controls.Add(Me.TxtCep)
        Me.Frame.Controls.Add(Me.CmbRua)
        Me.Frame.Controls.Add(Me.CmbUf)
        Me.Frame.Controls.Add(Me.TxtEmail)
        Me.Frame.Controls.Add(Me.Label17)
        Me.Frame.Controls.Add(Me.TxtNacionalidade)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.TxtCelular)
        Me.Frame.Controls.Add(Me.Label15)
        Me.Frame.Controls.Add(Me.TxtTel_Comercial)
        Me.Frame.Controls.Add(Me.Label14)
        Me.Frame.Controls.Add(Me.TxtTel_Residencial)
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
        Me.Frame.Controls.Add(Me.TxtRg)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtCpf)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtNome)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtCodigo)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Location = New System.Drawing.Point(6, 8)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(643, 386)
        Me.Frame.TabIndex = 0
        '
        'btConsLogr
        '
        Me.btConsLogr.Image = My.Resources.Resources.pesquisa
        Me.btConsLogr.Location = New System.Drawing.Point(489, 163)
        Me.btConsLogr.Name = "btConsLogr"
        Me.btConsLogr.Size = New System.Drawing.Size(25, 25)
        Me.btConsLogr.TabIndex = 190
        Me.btConsLogr.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.Add(Me.RaJuridica)
        Me.GroupBox1.Controls.Add(Me.RaFisica)
        Me.GroupBox1.Location = New System.Drawing.Point(171, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(462, 45)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "T i p o"
        '
        'RaJuridica
        '
        Me.RaJuridica.AutoSize = True
        Me.RaJuridica.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaJuridica.Location = New System.Drawing.Point(241, 15)
        Me.RaJuridica.Name = "RaJuridica"
        Me.RaJuridica.Size = New System.Drawing.Size(138, 20)
        Me.RaJuridica.TabIndex = 1
        Me.RaJuridica.TabStop = True
        Me.RaJuridica.Text = "Pessoa Jurídica"
        Me.RaJuridica.UseVisualStyleBackColor = True
        '
        'RaFisica
        '
        Me.RaFisica.AutoSize = True
        Me.RaFisica.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaFisica.Location = New System.Drawing.Point(94, 15)
        Me.RaFisica.Name = "RaFisica"
        Me.RaFisica.Size = New System.Drawing.Size(125, 20)
        Me.RaFisica.TabIndex = 0
        Me.RaFisica.TabStop = True
        Me.RaFisica.Text = "Pessoa Física"
        Me.RaFisica.UseVisualStyleBackColor = True
        '
        'TxtDataNascimento
        '
        Me.TxtDataNascimento.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtDataNascimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataNascimento.Location = New System.Drawing.Point(336, 357)
        Me.TxtDataNascimento.MaxLength = 100
        Me.TxtDataNascimento.Name = "TxtDataNascimento"
        Me.TxtDataNascimento.Size = New System.Drawing.Size(86, 24)
        Me.TxtDataNascimento.TabIndex = 19
        Me.TxtDataNascimento.Text = "99/99/9999"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(333, 338)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(99, 16)
        Me.Label33.TabIndex = 182
        Me.Label33.Text = "Dt. Nascimento"
        '
        'TxtCep
        '
        Me.TxtCep.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep.Location = New System.Drawing.Point(505, 259)
        Me.TxtCep.Mask = "00000-000"
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.Size = New System.Drawing.Size(128, 24)
        Me.TxtCep.TabIndex = 13
        '
        'CmbRua
        '
        Me.CmbRua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbRua.FormattingEnabled = True
        Me.CmbRua.Location = New System.Drawing.Point(5, 163)
        Me.CmbRua.Name = "CmbRua"
        Me.CmbRua.Size = New System.Drawing.Size(482, 24)
        Me.CmbRua.TabIndex = 7
        '
        'CmbUf
        '
        Me.CmbUf.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbUf.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUf.FormattingEnabled = True
        Me.CmbUf.Location = New System.Drawing.Point(5, 259)
        Me.CmbUf.Name = "CmbUf"
        Me.CmbUf.Size = New System.Drawing.Size(46, 24)
        Me.CmbUf.TabIndex = 11
        '
        'TxtEmail
        '
        Me.TxtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail.Location = New System.Drawing.Point(5, 357)
        Me.TxtEmail.MaxLength = 200
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(325, 24)
        Me.TxtEmail.TabIndex = 18
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(2, 338)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(42, 16)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "Email"
        '
        'TxtNacionalidade
        '
        Me.TxtNacionalidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNacionalidade.Location = New System.Drawing.Point(422, 308)
        Me.TxtNacionalidade.MaxLength = 50
        Me.TxtNacionalidade.Name = "TxtNacionalidade"
        Me.TxtNacionalidade.Size = New System.Drawing.Size(211, 24)
        Me.TxtNacionalidade.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(419, 289)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(97, 16)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "Nacionalidade"
        '
        'TxtCelular
        '
        Me.TxtCelular.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCelular.Location = New System.Drawing.Point(283, 308)
        Me.TxtCelular.MaxLength = 14
        Me.TxtCelular.Name = "TxtCelular"
        Me.TxtCelular.Size = New System.Drawing.Size(133, 24)
        Me.TxtCelular.TabIndex = 16
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(280, 289)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 16)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "Celular"
        '
        'TxtTel_Comercial
        '
        Me.TxtTel_Comercial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTel_Comercial.Location = New System.Drawing.Point(144, 308)
        Me.TxtTel_Comercial.MaxLength = 14
        Me.TxtTel_Comercial.Name = "TxtTel_Comercial"
        Me.TxtTel_Comercial.Size = New System.Drawing.Size(133, 24)
        Me.TxtTel_Comercial.TabIndex = 15
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(141, 289)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(103, 16)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Fone Comercial"
        '
        'TxtTel_Residencial
        '
        Me.TxtTel_Residencial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTel_Residencial.Location = New System.Drawing.Point(5, 308)
        Me.TxtTel_Residencial.MaxLength = 14
        Me.TxtTel_Residencial.Name = "TxtTel_Residencial"
        Me.TxtTel_Residencial.Size = New System.Drawing.Size(133, 24)
        Me.TxtTel_Residencial.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(2, 289)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 16)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Fone Residencial"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(502, 240)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 16)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "CEP"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(2, 240)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 16)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "UF"
        '
        'CmbCidade
        '
        Me.CmbCidade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCidade.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCidade.FormattingEnabled = True
        Me.CmbCidade.Location = New System.Drawing.Point(58, 259)
        Me.CmbCidade.Name = "CmbCidade"
        Me.CmbCidade.Size = New System.Drawing.Size(440, 24)
        Me.CmbCidade.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(55, 240)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 16)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Cidade"
        '
        'TxtComplemento
        '
        Me.TxtComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplemento.Location = New System.Drawing.Point(327, 210)
        Me.TxtComplemento.MaxLength = 200
        Me.TxtComplemento.Name = "TxtComplemento"
        Me.TxtComplemento.Size = New System.Drawing.Size(306, 24)
        Me.TxtComplemento.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(324, 191)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 16)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Complemento"
        '
        'TxtBairro
        '
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(5, 210)
        Me.TxtBairro.MaxLength = 200
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(306, 24)
        Me.TxtBairro.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 191)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 16)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Bairro"
        '
        'TxtNumero
        '
        Me.TxtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero.Location = New System.Drawing.Point(517, 163)
        Me.TxtNumero.MaxLength = 10
        Me.TxtNumero.Name = "TxtNumero"
        Me.TxtNumero.Size = New System.Drawing.Size(116, 24)
        Me.TxtNumero.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(514, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Número"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Localização"
        '
        'TxtCnpj
        '
        Me.TxtCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCnpj.Location = New System.Drawing.Point(434, 116)
        Me.TxtCnpj.MaxLength = 14
        Me.TxtCnpj.Name = "TxtCnpj"
        Me.TxtCnpj.Size = New System.Drawing.Size(199, 24)
        Me.TxtCnpj.TabIndex = 6
        '
        'TxtRg
        '
        Me.TxtRg.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRg.Location = New System.Drawing.Point(220, 116)
        Me.TxtRg.MaxLength = 14
        Me.TxtRg.Name = "TxtRg"
        Me.TxtRg.Size = New System.Drawing.Size(199, 24)
        Me.TxtRg.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(431, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "CNPJ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(217, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "RG/Incr. Est."
        '
        'TxtCpf
        '
        Me.TxtCpf.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpf.Location = New System.Drawing.Point(5, 116)
        Me.TxtCpf.MaxLength = 11
        Me.TxtCpf.Name = "TxtCpf"
        Me.TxtCpf.Size = New System.Drawing.Size(199, 24)
        Me.TxtCpf.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "CPF "
        '
        'TxtNome
        '
        Me.TxtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNome.Location = New System.Drawing.Point(5, 70)
        Me.TxtNome.MaxLength = 150
        Me.TxtNome.Name = "TxtNome"
        Me.TxtNome.Size = New System.Drawing.Size(628, 24)
        Me.TxtNome.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nome \ Razão Social"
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
        Me.Label1.Size = New System.Drawing.Size(52, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.GridConsulta)
        Me.PainelConsulta.Location = New System.Drawing.Point(655, 27)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(660, 422)
        Me.PainelConsulta.TabIndex = 12
        Me.PainelConsulta.Visible = False
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(9, 9)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(638, 404)
        Me.GridConsulta.TabIndex = 15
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
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(5, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(663, 424)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Frame)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(655, 398)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Cadastro"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Frame1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(655, 398)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "WEB"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame1.Controls.Add(Me.Label18)
        Me.Frame1.Controls.Add(Me.gpPermissao)
        Me.Frame1.Controls.Add(Me.TxtSenhaWEB)
        Me.Frame1.Location = New System.Drawing.Point(8, 9)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(635, 337)
        Me.Frame1.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(381, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(152, 16)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Senha de Acesso WEB:"
        '
        'gpPermissao
        '
        Me.gpPermissao.Controls.Add(Me.ImgErrorITBI)
        Me.gpPermissao.Controls.Add(Me.ImgErrorNota)
        Me.gpPermissao.Controls.Add(Me.ChkITBI)
        Me.gpPermissao.Controls.Add(Me.ImgErrorEscr)
        Me.gpPermissao.Controls.Add(Me.ImgCheckNota)
        Me.gpPermissao.Controls.Add(Me.ChkEscrituracaoBancaria)
        Me.gpPermissao.Controls.Add(Me.ImgCheckEscr)
        Me.gpPermissao.Controls.Add(Me.ChkNotaFiscal)
        Me.gpPermissao.Controls.Add(Me.ChkEscrituracao)
        Me.gpPermissao.Controls.Add(Me.ImgCheckITBI)
        Me.gpPermissao.Controls.Add(Me.ImgErrorEscrFin)
        Me.gpPermissao.Controls.Add(Me.ImgCheckEscrFin)
        Me.gpPermissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpPermissao.Location = New System.Drawing.Point(3, 3)
        Me.gpPermissao.Name = "gpPermissao"
        Me.gpPermissao.Size = New System.Drawing.Size(367, 100)
        Me.gpPermissao.TabIndex = 0
        Me.gpPermissao.TabStop = False
        Me.gpPermissao.Text = "Permissões de usuário"
        '
        'ImgErrorITBI
        '
        Me.ImgErrorITBI.Image = My.Resources.Resources._error
        Me.ImgErrorITBI.Location = New System.Drawing.Point(7, 21)
        Me.ImgErrorITBI.Name = "ImgErrorITBI"
        Me.ImgErrorITBI.Size = New System.Drawing.Size(46, 33)
        Me.ImgErrorITBI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgErrorITBI.TabIndex = 24
        Me.ImgErrorITBI.TabStop = False
        '
        'ImgErrorNota
        '
        Me.ImgErrorNota.Image = My.Resources.Resources._error
        Me.ImgErrorNota.Location = New System.Drawing.Point(276, 21)
        Me.ImgErrorNota.Name = "ImgErrorNota"
        Me.ImgErrorNota.Size = New System.Drawing.Size(79, 33)
        Me.ImgErrorNota.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgErrorNota.TabIndex = 27
        Me.ImgErrorNota.TabStop = False
        '
        'ChkITBI
        '
        Me.ChkITBI.AutoSize = True
        Me.ChkITBI.Location = New System.Drawing.Point(7, 63)
        Me.ChkITBI.Name = "ChkITBI"
        Me.ChkITBI.Size = New System.Drawing.Size(51, 20)
        Me.ChkITBI.TabIndex = 0
        Me.ChkITBI.Text = "ITBI"
        Me.ChkITBI.UseVisualStyleBackColor = True
        '
        'ImgErrorEscr
        '
        Me.ImgErrorEscr.Image = My.Resources.Resources._error
        Me.ImgErrorEscr.Location = New System.Drawing.Point(66, 21)
        Me.ImgErrorEscr.Name = "ImgErrorEscr"
        Me.ImgErrorEscr.Size = New System.Drawing.Size(85, 33)
        Me.ImgErrorEscr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgErrorEscr.TabIndex = 25
        Me.ImgErrorEscr.TabStop = False
        '
        'ImgCheckNota
        '
        Me.ImgCheckNota.Image = My.Resources.Resources.check
        Me.ImgCheckNota.Location = New System.Drawing.Point(276, 21)
        Me.ImgCheckNota.Name = "ImgCheckNota"
        Me.ImgCheckNota.Size = New System.Drawing.Size(79, 33)
        Me.ImgCheckNota.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgCheckNota.TabIndex = 3
        Me.ImgCheckNota.TabStop = False
        '
        'ChkEscrituracaoBancaria
        '
        Me.ChkEscrituracaoBancaria.AutoSize = True
        Me.ChkEscrituracaoBancaria.Location = New System.Drawing.Point(167, 63)
        Me.ChkEscrituracaoBancaria.Name = "ChkEscrituracaoBancaria"
        Me.ChkEscrituracaoBancaria.Size = New System.Drawing.Size(105, 20)
        Me.ChkEscrituracaoBancaria.TabIndex = 2
        Me.ChkEscrituracaoBancaria.Text = "Declarações"
        Me.ChkEscrituracaoBancaria.UseVisualStyleBackColor = True
        '
        'ImgCheckEscr
        '
        Me.ImgCheckEscr.Image = My.Resources.Resources.check
        Me.ImgCheckEscr.Location = New System.Drawing.Point(66, 21)
        Me.ImgCheckEscr.Name = "ImgCheckEscr"
        Me.ImgCheckEscr.Size = New System.Drawing.Size(85, 33)
        Me.ImgCheckEscr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgCheckEscr.TabIndex = 1
        Me.ImgCheckEscr.TabStop = False
        '
        'ChkNotaFiscal
        '
        Me.ChkNotaFiscal.AutoSize = True
        Me.ChkNotaFiscal.Location = New System.Drawing.Point(272, 63)
        Me.ChkNotaFiscal.Name = "ChkNotaFiscal"
        Me.ChkNotaFiscal.Size = New System.Drawing.Size(95, 20)
        Me.ChkNotaFiscal.TabIndex = 3
        Me.ChkNotaFiscal.Text = "Nota Fiscal"
        Me.ChkNotaFiscal.UseVisualStyleBackColor = True
        '
        'ChkEscrituracao
        '
        Me.ChkEscrituracao.AutoSize = True
        Me.ChkEscrituracao.Location = New System.Drawing.Point(61, 63)
        Me.ChkEscrituracao.Name = "ChkEscrituracao"
        Me.ChkEscrituracao.Size = New System.Drawing.Size(102, 20)
        Me.ChkEscrituracao.TabIndex = 1
        Me.ChkEscrituracao.Text = "Escrituração"
        Me.ChkEscrituracao.UseVisualStyleBackColor = True
        '
        'ImgCheckITBI
        '
        Me.ImgCheckITBI.Image = My.Resources.Resources.check
        Me.ImgCheckITBI.Location = New System.Drawing.Point(7, 21)
        Me.ImgCheckITBI.Name = "ImgCheckITBI"
        Me.ImgCheckITBI.Size = New System.Drawing.Size(46, 33)
        Me.ImgCheckITBI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgCheckITBI.TabIndex = 0
        Me.ImgCheckITBI.TabStop = False
        '
        'ImgErrorEscrFin
        '
        Me.ImgErrorEscrFin.Image = My.Resources.Resources._error
        Me.ImgErrorEscrFin.Location = New System.Drawing.Point(167, 21)
        Me.ImgErrorEscrFin.Name = "ImgErrorEscrFin"
        Me.ImgErrorEscrFin.Size = New System.Drawing.Size(88, 33)
        Me.ImgErrorEscrFin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgErrorEscrFin.TabIndex = 26
        Me.ImgErrorEscrFin.TabStop = False
        '
        'ImgCheckEscrFin
        '
        Me.ImgCheckEscrFin.Image = My.Resources.Resources.check
        Me.ImgCheckEscrFin.Location = New System.Drawing.Point(167, 21)
        Me.ImgCheckEscrFin.Name = "ImgCheckEscrFin"
        Me.ImgCheckEscrFin.Size = New System.Drawing.Size(88, 33)
        Me.ImgCheckEscrFin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgCheckEscrFin.TabIndex = 2
        Me.ImgCheckEscrFin.TabStop = False
        '
        'TxtSenhaWEB
        '
        Me.TxtSenhaWEB.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSenhaWEB.Location = New System.Drawing.Point(384, 27)
        Me.TxtSenhaWEB.MaxLength = 10
        Me.TxtSenhaWEB.Name = "TxtSenhaWEB"
        Me.TxtSenhaWEB.Size = New System.Drawing.Size(144, 24)
        Me.TxtSenhaWEB.TabIndex = 2
        '
        'FrmContribuinte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(667, 456)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmContribuinte"
        Me.Text = "001 - Cadastro de Contribuinte"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.gpPermissao.ResumeLayout(False)
        Me.gpPermissao.PerformLayout()
        CType(Me.ImgErrorITBI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgErrorNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgErrorEscr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCheckNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCheckEscr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCheckITBI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgErrorEscrFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCheckEscrFin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolBotoes As ToolStrip
    Friend WithEvents BtNovo As ToolStripButton
    Friend WithEvents BtAlterar As ToolStripButton
    Friend WithEvents BtSalvar As ToolStripButton
    Friend WithEvents BtExcluir As ToolStripButton
    Friend WithEvents BtCancela As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents BtUltimo As ToolStripButton
    Friend WithEvents BtProximo As ToolStripButton
    Friend WithEvents BtAnterior As ToolStripButton
    Friend WithEvents BtPrimeiro As ToolStripButton
    Friend WithEvents BtPesquisar As ToolStripButton
    Friend WithEvents Frame As Panel
    Friend WithEvents TxtCodigo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtNome As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtCnpj As TextBox
    Friend WithEvents TxtRg As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtCpf As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtEmail As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents TxtNacionalidade As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents TxtCelular As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents TxtTel_Comercial As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents TxtTel_Residencial As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents CmbCidade As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents TxtComplemento As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtBairro As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtNumero As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents PainelConsulta As Panel
    Friend WithEvents CmbUf As ComboBox
    Friend WithEvents CmbRua As ComboBox
    Friend WithEvents TxtCep As MaskedTextBox
    Friend WithEvents btDados As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents TxtDataNascimento As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Frame1 As Panel
    Friend WithEvents Label18 As Label
    Friend WithEvents GridConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gpPermissao As GroupBox
    Friend WithEvents ImgErrorITBI As PictureBox
    Friend WithEvents ImgErrorNota As PictureBox
    Friend WithEvents ChkITBI As CheckBox
    Friend WithEvents ImgErrorEscr As PictureBox
    Friend WithEvents ImgCheckNota As PictureBox
    Friend WithEvents ChkEscrituracaoBancaria As CheckBox
    Friend WithEvents ImgCheckEscr As PictureBox
    Friend WithEvents ChkNotaFiscal As CheckBox
    Friend WithEvents ChkEscrituracao As CheckBox
    Friend WithEvents ImgCheckITBI As PictureBox
    Friend WithEvents ImgErrorEscrFin As PictureBox
    Friend WithEvents ImgCheckEscrFin As PictureBox
    Friend WithEvents TxtSenhaWEB As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RaJuridica As RadioButton
    Friend WithEvents RaFisica As RadioButton
    Friend WithEvents btConsLogr As Button
End Class
