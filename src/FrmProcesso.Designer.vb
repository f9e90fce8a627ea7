<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProcesso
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProcesso))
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
        Me.gbProcesso = New System.Windows.Forms.GroupBox()
        Me.TxtProcessoADM = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtValorHonorarios = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPercentualHonorarios = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtDataDistribuicao = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtVara = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtComarca = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNProcesso = New System.Windows.Forms.TextBox()
        Me.txtAnoProcesso = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.txtDescContribuinte = New System.Windows.Forms.TextBox()
        Me.txtCodContribuinte = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNCertidao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAnoCertidao = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbCDA = New System.Windows.Forms.GroupBox()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.txtConsNProcesso = New System.Windows.Forms.TextBox()
        Me.txtConsAnoProcesso = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtConsNCertidao = New System.Windows.Forms.TextBox()
        Me.txtConsAnoCertidao = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnConsulta = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.txtNajuizamento = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.gbProcesso.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(858, 25)
        Me.ToolBotoes.TabIndex = 4
        Me.ToolBotoes.TabStop = True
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
        Me.BtUltimo.ToolTipText = "Move para o Último"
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
        Me.BtProximo.ToolTipText = "Move para o Próximo"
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
        Me.BtAnterior.ToolTipText = "Move para o Anterior"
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
        Me.BtPrimeiro.ToolTipText = "Move para o Primeiro"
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
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.gbProcesso)
        Me.Frame.Controls.Add(Me.txtValor)
        Me.Frame.Controls.Add(Me.txtDescContribuinte)
        Me.Frame.Controls.Add(Me.txtCodContribuinte)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.txtNCertidao)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.txtAnoCertidao)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.gbCDA)
        Me.Frame.Location = New System.Drawing.Point(0, 28)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(851, 221)
        Me.Frame.TabIndex = 1
        '
        'gbProcesso
        '
        Me.gbProcesso.Controls.Add(Me.TxtProcessoADM)
        Me.gbProcesso.Controls.Add(Me.Label13)
        Me.gbProcesso.Controls.Add(Me.txtObservacao)
        Me.gbProcesso.Controls.Add(Me.Label10)
        Me.gbProcesso.Controls.Add(Me.txtValorHonorarios)
        Me.gbProcesso.Controls.Add(Me.Label9)
        Me.gbProcesso.Controls.Add(Me.txtPercentualHonorarios)
        Me.gbProcesso.Controls.Add(Me.Label8)
        Me.gbProcesso.Controls.Add(Me.dtDataDistribuicao)
        Me.gbProcesso.Controls.Add(Me.Label7)
        Me.gbProcesso.Controls.Add(Me.txtVara)
        Me.gbProcesso.Controls.Add(Me.Label6)
        Me.gbProcesso.Controls.Add(Me.txtComarca)
        Me.gbProcesso.Controls.Add(Me.Label5)
        Me.gbProcesso.Controls.Add(Me.txtNProcesso)
        Me.gbProcesso.Controls.Add(Me.txtAnoProcesso)
        Me.gbProcesso.Controls.Add(Me.Label4)
        Me.gbProcesso.Location = New System.Drawing.Point(5, 81)
        Me.gbProcesso.Name = "gbProcesso"
        Me.gbProcesso.Size = New System.Drawing.Size(841, 131)
        Me.gbProcesso.TabIndex = 3
        Me.gbProcesso.TabStop = False
        Me.gbProcesso.Text = "Dados Processo"
        '
        'TxtProcessoADM
        '
        Me.TxtProcessoADM.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProcessoADM.Location = New System.Drawing.Point(626, 92)
        Me.TxtProcessoADM.MaxLength = 255
        Me.TxtProcessoADM.Name = "TxtProcessoADM"
        Me.TxtProcessoADM.Size = New System.Drawing.Size(202, 24)
        Me.TxtProcessoADM.TabIndex = 8
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(623, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(174, 16)
        Me.Label13.TabIndex = 33
        Me.Label13.Text = "N.º Processo Administrativo"
        '
        'txtObservacao
        '
        Me.txtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.Location = New System.Drawing.Point(379, 92)
        Me.txtObservacao.MaxLength = 255
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(241, 24)
        Me.txtObservacao.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(376, 73)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(156, 16)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Observações Adicionais"
        '
        'txtValorHonorarios
        '
        Me.txtValorHonorarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorHonorarios.Location = New System.Drawing.Point(243, 92)
        Me.txtValorHonorarios.MaxLength = 50
        Me.txtValorHonorarios.Name = "txtValorHonorarios"
        Me.txtValorHonorarios.Size = New System.Drawing.Size(130, 24)
        Me.txtValorHonorarios.TabIndex = 6
        Me.txtValorHonorarios.Text = "0,00"
        Me.txtValorHonorarios.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(263, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 16)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Valor Honorários"
        '
        'txtPercentualHonorarios
        '
        Me.txtPercentualHonorarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualHonorarios.Location = New System.Drawing.Point(167, 92)
        Me.txtPercentualHonorarios.MaxLength = 15
        Me.txtPercentualHonorarios.Name = "txtPercentualHonorarios"
        Me.txtPercentualHonorarios.Size = New System.Drawing.Size(70, 24)
        Me.txtPercentualHonorarios.TabIndex = 5
        Me.txtPercentualHonorarios.Text = "0,00"
        Me.txtPercentualHonorarios.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(147, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 16)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Honorários %"
        '
        'dtDataDistribuicao
        '
        Me.dtDataDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataDistribuicao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataDistribuicao.Location = New System.Drawing.Point(14, 92)
        Me.dtDataDistribuicao.Name = "dtDataDistribuicao"
        Me.dtDataDistribuicao.Size = New System.Drawing.Size(119, 24)
        Me.dtDataDistribuicao.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 16)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Data Distribuição"
        '
        'txtVara
        '
        Me.txtVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVara.Location = New System.Drawing.Point(545, 37)
        Me.txtVara.MaxLength = 150
        Me.txtVara.Name = "txtVara"
        Me.txtVara.Size = New System.Drawing.Size(283, 24)
        Me.txtVara.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(542, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 16)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Vara"
        '
        'txtComarca
        '
        Me.txtComarca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComarca.Location = New System.Drawing.Point(248, 37)
        Me.txtComarca.MaxLength = 150
        Me.txtComarca.Name = "txtComarca"
        Me.txtComarca.Size = New System.Drawing.Size(291, 24)
        Me.txtComarca.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(245, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 16)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Comarca"
        '
        'txtNProcesso
        '
        Me.txtNProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNProcesso.Location = New System.Drawing.Point(61, 37)
        Me.txtNProcesso.MaxLength = 30
        Me.txtNProcesso.Name = "txtNProcesso"
        Me.txtNProcesso.Size = New System.Drawing.Size(181, 24)
        Me.txtNProcesso.TabIndex = 1
        '
        'txtAnoProcesso
        '
        Me.txtAnoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnoProcesso.Location = New System.Drawing.Point(14, 37)
        Me.txtAnoProcesso.MaxLength = 4
        Me.txtAnoProcesso.Name = "txtAnoProcesso"
        Me.txtAnoProcesso.Size = New System.Drawing.Size(42, 24)
        Me.txtAnoProcesso.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 16)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Ano \ N º Processo"
        '
        'txtValor
        '
        Me.txtValor.Enabled = False
        Me.txtValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.Location = New System.Drawing.Point(725, 40)
        Me.txtValor.MaxLength = 150
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(108, 24)
        Me.txtValor.TabIndex = 4
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDescContribuinte
        '
        Me.txtDescContribuinte.Enabled = False
        Me.txtDescContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescContribuinte.Location = New System.Drawing.Point(288, 40)
        Me.txtDescContribuinte.MaxLength = 150
        Me.txtDescContribuinte.Name = "txtDescContribuinte"
        Me.txtDescContribuinte.Size = New System.Drawing.Size(431, 24)
        Me.txtDescContribuinte.TabIndex = 3
        '
        'txtCodContribuinte
        '
        Me.txtCodContribuinte.Enabled = False
        Me.txtCodContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodContribuinte.Location = New System.Drawing.Point(172, 40)
        Me.txtCodContribuinte.MaxLength = 150
        Me.txtCodContribuinte.Name = "txtCodContribuinte"
        Me.txtCodContribuinte.Size = New System.Drawing.Size(110, 24)
        Me.txtCodContribuinte.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(788, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Valor"
        '
        'txtNCertidao
        '
        Me.txtNCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNCertidao.Location = New System.Drawing.Point(66, 40)
        Me.txtNCertidao.MaxLength = 9
        Me.txtNCertidao.Name = "txtNCertidao"
        Me.txtNCertidao.Size = New System.Drawing.Size(99, 24)
        Me.txtNCertidao.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(169, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Contribuinte"
        '
        'txtAnoCertidao
        '
        Me.txtAnoCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnoCertidao.Location = New System.Drawing.Point(19, 40)
        Me.txtAnoCertidao.MaxLength = 4
        Me.txtAnoCertidao.Name = "txtAnoCertidao"
        Me.txtAnoCertidao.Size = New System.Drawing.Size(42, 24)
        Me.txtAnoCertidao.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ano \ N º Certidão"
        '
        'gbCDA
        '
        Me.gbCDA.Location = New System.Drawing.Point(5, 4)
        Me.gbCDA.Name = "gbCDA"
        Me.gbCDA.Size = New System.Drawing.Size(841, 71)
        Me.gbCDA.TabIndex = 2
        Me.gbCDA.TabStop = False
        Me.gbCDA.Text = "Dados CDA"
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.txtConsNProcesso)
        Me.PainelConsulta.Controls.Add(Me.txtConsAnoProcesso)
        Me.PainelConsulta.Controls.Add(Me.Label12)
        Me.PainelConsulta.Controls.Add(Me.txtConsNCertidao)
        Me.PainelConsulta.Controls.Add(Me.txtConsAnoCertidao)
        Me.PainelConsulta.Controls.Add(Me.Label11)
        Me.PainelConsulta.Controls.Add(Me.btnConsulta)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(854, 250)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(837, 213)
        Me.PainelConsulta.TabIndex = 14
        Me.PainelConsulta.Visible = False
        '
        'txtConsNProcesso
        '
        Me.txtConsNProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConsNProcesso.Location = New System.Drawing.Point(215, 32)
        Me.txtConsNProcesso.MaxLength = 30
        Me.txtConsNProcesso.Name = "txtConsNProcesso"
        Me.txtConsNProcesso.Size = New System.Drawing.Size(181, 24)
        Me.txtConsNProcesso.TabIndex = 21
        '
        'txtConsAnoProcesso
        '
        Me.txtConsAnoProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConsAnoProcesso.Location = New System.Drawing.Point(168, 32)
        Me.txtConsAnoProcesso.MaxLength = 4
        Me.txtConsAnoProcesso.Name = "txtConsAnoProcesso"
        Me.txtConsAnoProcesso.Size = New System.Drawing.Size(42, 24)
        Me.txtConsAnoProcesso.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(166, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(121, 16)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Ano \ N º Processo"
        '
        'txtConsNCertidao
        '
        Me.txtConsNCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConsNCertidao.Location = New System.Drawing.Point(56, 32)
        Me.txtConsNCertidao.MaxLength = 9
        Me.txtConsNCertidao.Name = "txtConsNCertidao"
        Me.txtConsNCertidao.Size = New System.Drawing.Size(99, 24)
        Me.txtConsNCertidao.TabIndex = 10
        '
        'txtConsAnoCertidao
        '
        Me.txtConsAnoCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConsAnoCertidao.Location = New System.Drawing.Point(9, 32)
        Me.txtConsAnoCertidao.MaxLength = 4
        Me.txtConsAnoCertidao.Name = "txtConsAnoCertidao"
        Me.txtConsAnoCertidao.Size = New System.Drawing.Size(42, 24)
        Me.txtConsAnoCertidao.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(114, 16)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Ano \ N º Certidão"
        '
        'btnConsulta
        '
        Me.btnConsulta.Image = My.Resources.Resources.pesquisar
        Me.btnConsulta.Location = New System.Drawing.Point(752, 11)
        Me.btnConsulta.Name = "btnConsulta"
        Me.btnConsulta.Size = New System.Drawing.Size(77, 45)
        Me.btnConsulta.TabIndex = 7
        Me.btnConsulta.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.AllowUserToResizeColumns = False
        Me.DtGrid.AllowUserToResizeRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(10, 66)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.RowHeadersVisible = False
        Me.DtGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(819, 136)
        Me.DtGrid.TabIndex = 6
        '
        'txtNajuizamento
        '
        Me.txtNajuizamento.Enabled = False
        Me.txtNajuizamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNajuizamento.Location = New System.Drawing.Point(214, 329)
        Me.txtNajuizamento.MaxLength = 150
        Me.txtNajuizamento.Name = "txtNajuizamento"
        Me.txtNajuizamento.Size = New System.Drawing.Size(110, 24)
        Me.txtNajuizamento.TabIndex = 15
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(211, 310)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(87, 16)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "najuizamento"
        '
        'FrmProcesso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(858, 256)
        Me.Controls.Add(Me.txtNajuizamento)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmProcesso"
        Me.Text = "Inclusão Processo - Ajuizamento"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.gbProcesso.ResumeLayout(False)
        Me.gbProcesso.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents gbProcesso As System.Windows.Forms.GroupBox
    Friend WithEvents dtDataDistribuicao As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtVara As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtComarca As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNProcesso As System.Windows.Forms.TextBox
    Friend WithEvents txtAnoProcesso As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents txtDescContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents txtCodContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNCertidao As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAnoCertidao As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbCDA As System.Windows.Forms.GroupBox
    Friend WithEvents txtPercentualHonorarios As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtObservacao As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtValorHonorarios As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PainelConsulta As System.Windows.Forms.Panel
    Friend WithEvents btnConsulta As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents txtConsNProcesso As System.Windows.Forms.TextBox
    Friend WithEvents txtConsAnoProcesso As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtConsNCertidao As System.Windows.Forms.TextBox
    Friend WithEvents txtConsAnoCertidao As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtProcessoADM As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNajuizamento As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
