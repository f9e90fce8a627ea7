<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTipoArrecadacao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTipoArrecadacao))
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.OptDescricao = New System.Windows.Forms.RadioButton()
        Me.OptCodigo = New System.Windows.Forms.RadioButton()
        Me.TxtParam = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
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
        Me.TxtVerLayoutLote = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtVerLayoutArq = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CmbSegmento = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CmbRecebe_aposvencto = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmbInativo = New System.Windows.Forms.ComboBox()
        Me.TxtEspecieDoc = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCarteiraRel = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCodBanco = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtLocalPag = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btExclui = New System.Windows.Forms.Button()
        Me.btPesquisa = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PBLogo = New System.Windows.Forms.PictureBox()
        Me.BtAdcContribuinte = New System.Windows.Forms.Button()
        Me.TxtConta = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtAgencia = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCarteira = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbTipo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.CmbBanco = New System.Windows.Forms.ComboBox()
        Me.TxtConvenio_Cedente = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtChaveAleatoria = New System.Windows.Forms.TextBox()
        Me.lblConvenioPix = New System.Windows.Forms.Label()
        Me.lblChaveAleatoria = New System.Windows.Forms.Label()
        Me.txtConvenioPix = New System.Windows.Forms.TextBox()
        Me.TxtId = New System.Windows.Forms.TextBox()
        Me.tcArrec = New System.Windows.Forms.TabControl()
        Me.tpDados = New System.Windows.Forms.TabPage()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbRegistroWebService = New System.Windows.Forms.ComboBox()
        Me.TxtCodigoAcesso = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tpPix = New System.Windows.Forms.TabPage()
        Me.txtDevAppKey = New System.Windows.Forms.TextBox()
        Me.lblDevAppKey = New System.Windows.Forms.Label()
        Me.txtTokenEndPoint = New System.Windows.Forms.TextBox()
        Me.lblTokenEndPoint = New System.Windows.Forms.Label()
        Me.txtUrlApi = New System.Windows.Forms.TextBox()
        Me.lblUrlApi = New System.Windows.Forms.Label()
        Me.txtClientID = New System.Windows.Forms.TextBox()
        Me.txtClientSecret = New System.Windows.Forms.TextBox()
        Me.lblClientID = New System.Windows.Forms.Label()
        Me.lblClientSecret = New System.Windows.Forms.Label()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.CmbCodBar = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBotoes.SuspendLayout()
        CType(Me.PBLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcArrec.SuspendLayout()
        Me.tpDados.SuspendLayout()
        Me.tpPix.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.OptDescricao)
        Me.PainelConsulta.Controls.Add(Me.OptCodigo)
        Me.PainelConsulta.Controls.Add(Me.TxtParam)
        Me.PainelConsulta.Controls.Add(Me.Button1)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(698, 341)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(675, 296)
        Me.PainelConsulta.TabIndex = 20
        Me.PainelConsulta.Visible = False
        '
        'OptDescricao
        '
        Me.OptDescricao.AutoSize = True
        Me.OptDescricao.Location = New System.Drawing.Point(73, 10)
        Me.OptDescricao.Name = "OptDescricao"
        Me.OptDescricao.Size = New System.Drawing.Size(73, 17)
        Me.OptDescricao.TabIndex = 12
        Me.OptDescricao.Text = "Descrição"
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
        Me.TxtParam.Location = New System.Drawing.Point(152, 10)
        Me.TxtParam.Name = "TxtParam"
        Me.TxtParam.Size = New System.Drawing.Size(431, 20)
        Me.TxtParam.TabIndex = 10
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(589, 8)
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
        Me.DtGrid.Location = New System.Drawing.Point(3, 36)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(663, 252)
        Me.DtGrid.TabIndex = 6
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(692, 25)
        Me.ToolBotoes.TabIndex = 19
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
        'TxtVerLayoutLote
        '
        Me.TxtVerLayoutLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVerLayoutLote.Location = New System.Drawing.Point(125, 217)
        Me.TxtVerLayoutLote.MaxLength = 3
        Me.TxtVerLayoutLote.Name = "TxtVerLayoutLote"
        Me.TxtVerLayoutLote.Size = New System.Drawing.Size(32, 24)
        Me.TxtVerLayoutLote.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(122, 198)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(104, 16)
        Me.Label18.TabIndex = 202
        Me.Label18.Text = "Ver. Layout Lote"
        '
        'TxtVerLayoutArq
        '
        Me.TxtVerLayoutArq.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVerLayoutArq.Location = New System.Drawing.Point(7, 217)
        Me.TxtVerLayoutArq.MaxLength = 3
        Me.TxtVerLayoutArq.Name = "TxtVerLayoutArq"
        Me.TxtVerLayoutArq.Size = New System.Drawing.Size(32, 24)
        Me.TxtVerLayoutArq.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(4, 198)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(102, 16)
        Me.Label17.TabIndex = 200
        Me.Label17.Text = "Ver. Layout Arq."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(466, 52)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 16)
        Me.Label16.TabIndex = 198
        Me.Label16.Text = "Segmento"
        '
        'CmbSegmento
        '
        Me.CmbSegmento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSegmento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSegmento.FormattingEnabled = True
        Me.CmbSegmento.Items.AddRange(New Object() {"", "Tributos", "Saneamento", "HIBRIDO"})
        Me.CmbSegmento.Location = New System.Drawing.Point(469, 71)
        Me.CmbSegmento.Name = "CmbSegmento"
        Me.CmbSegmento.Size = New System.Drawing.Size(168, 24)
        Me.CmbSegmento.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(200, 146)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(137, 16)
        Me.Label15.TabIndex = 196
        Me.Label15.Text = "Recebe após vencto."
        '
        'CmbRecebe_aposvencto
        '
        Me.CmbRecebe_aposvencto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRecebe_aposvencto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbRecebe_aposvencto.FormattingEnabled = True
        Me.CmbRecebe_aposvencto.Items.AddRange(New Object() {"S", "N"})
        Me.CmbRecebe_aposvencto.Location = New System.Drawing.Point(203, 165)
        Me.CmbRecebe_aposvencto.Name = "CmbRecebe_aposvencto"
        Me.CmbRecebe_aposvencto.Size = New System.Drawing.Size(38, 24)
        Me.CmbRecebe_aposvencto.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(341, 146)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 16)
        Me.Label14.TabIndex = 194
        Me.Label14.Text = "Inativo"
        '
        'CmbInativo
        '
        Me.CmbInativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbInativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbInativo.FormattingEnabled = True
        Me.CmbInativo.Items.AddRange(New Object() {"S", "N"})
        Me.CmbInativo.Location = New System.Drawing.Point(344, 165)
        Me.CmbInativo.Name = "CmbInativo"
        Me.CmbInativo.Size = New System.Drawing.Size(38, 24)
        Me.CmbInativo.TabIndex = 15
        '
        'TxtEspecieDoc
        '
        Me.TxtEspecieDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEspecieDoc.Location = New System.Drawing.Point(88, 165)
        Me.TxtEspecieDoc.MaxLength = 5
        Me.TxtEspecieDoc.Name = "TxtEspecieDoc"
        Me.TxtEspecieDoc.Size = New System.Drawing.Size(74, 24)
        Me.TxtEspecieDoc.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(85, 146)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(89, 16)
        Me.Label13.TabIndex = 192
        Me.Label13.Text = "Espécie Doc."
        '
        'txtCarteiraRel
        '
        Me.txtCarteiraRel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteiraRel.Location = New System.Drawing.Point(87, 118)
        Me.txtCarteiraRel.MaxLength = 10
        Me.txtCarteiraRel.Name = "txtCarteiraRel"
        Me.txtCarteiraRel.Size = New System.Drawing.Size(75, 24)
        Me.txtCarteiraRel.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(84, 101)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 16)
        Me.Label12.TabIndex = 191
        Me.Label12.Text = "Carteira rel"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(611, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 189
        Me.Label11.Text = ".jpeg"
        '
        'txtCodBanco
        '
        Me.txtCodBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodBanco.Location = New System.Drawing.Point(7, 165)
        Me.txtCodBanco.MaxLength = 5
        Me.txtCodBanco.Name = "txtCodBanco"
        Me.txtCodBanco.Size = New System.Drawing.Size(74, 24)
        Me.txtCodBanco.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 146)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 16)
        Me.Label10.TabIndex = 187
        Me.Label10.Text = "Cod. banco"
        '
        'txtLocalPag
        '
        Me.txtLocalPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalPag.Location = New System.Drawing.Point(168, 118)
        Me.txtLocalPag.MaxLength = 150
        Me.txtLocalPag.Name = "txtLocalPag"
        Me.txtLocalPag.Size = New System.Drawing.Size(214, 24)
        Me.txtLocalPag.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(165, 101)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 16)
        Me.Label9.TabIndex = 185
        Me.Label9.Text = "Local do pagamento"
        '
        'btExclui
        '
        Me.btExclui.Image = My.Resources.Resources.excluir
        Me.btExclui.Location = New System.Drawing.Point(486, 139)
        Me.btExclui.Name = "btExclui"
        Me.btExclui.Size = New System.Drawing.Size(33, 24)
        Me.btExclui.TabIndex = 184
        Me.btExclui.UseVisualStyleBackColor = True
        '
        'btPesquisa
        '
        Me.btPesquisa.Image = My.Resources.Resources.pesquisa2
        Me.btPesquisa.Location = New System.Drawing.Point(486, 116)
        Me.btPesquisa.Name = "btPesquisa"
        Me.btPesquisa.Size = New System.Drawing.Size(33, 24)
        Me.btPesquisa.TabIndex = 183
        Me.btPesquisa.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(519, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 16)
        Me.Label8.TabIndex = 182
        Me.Label8.Text = "Logo Tipo"
        '
        'PBLogo
        '
        Me.PBLogo.Location = New System.Drawing.Point(522, 118)
        Me.PBLogo.Name = "PBLogo"
        Me.PBLogo.Size = New System.Drawing.Size(115, 44)
        Me.PBLogo.TabIndex = 181
        Me.PBLogo.TabStop = False
        '
        'BtAdcContribuinte
        '
        Me.BtAdcContribuinte.Image = My.Resources.Resources.incluir_off
        Me.BtAdcContribuinte.Location = New System.Drawing.Point(370, 23)
        Me.BtAdcContribuinte.Name = "BtAdcContribuinte"
        Me.BtAdcContribuinte.Size = New System.Drawing.Size(24, 25)
        Me.BtAdcContribuinte.TabIndex = 3
        Me.BtAdcContribuinte.UseVisualStyleBackColor = True
        '
        'TxtConta
        '
        Me.TxtConta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConta.Location = New System.Drawing.Point(490, 24)
        Me.TxtConta.MaxLength = 30
        Me.TxtConta.Name = "TxtConta"
        Me.TxtConta.Size = New System.Drawing.Size(147, 24)
        Me.TxtConta.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(487, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 16)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Conta"
        '
        'TxtAgencia
        '
        Me.TxtAgencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAgencia.Location = New System.Drawing.Point(400, 24)
        Me.TxtAgencia.MaxLength = 10
        Me.TxtAgencia.Name = "TxtAgencia"
        Me.TxtAgencia.Size = New System.Drawing.Size(84, 24)
        Me.TxtAgencia.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(397, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 16)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Agência"
        '
        'TxtCarteira
        '
        Me.TxtCarteira.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCarteira.Location = New System.Drawing.Point(6, 118)
        Me.TxtCarteira.MaxLength = 50
        Me.TxtCarteira.Name = "TxtCarteira"
        Me.TxtCarteira.Size = New System.Drawing.Size(66, 24)
        Me.TxtCarteira.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 16)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Carteira"
        '
        'CmbTipo
        '
        Me.CmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipo.FormattingEnabled = True
        Me.CmbTipo.Items.AddRange(New Object() {"", "Arrecadação", "Cobrança Sem Registro", "Cobrança 240 Posições", "Cobranca 400 Posições", "Cob. Sem Registro Santander", "Cob. Reg. 240 Posições Santander", "Cob. Simples Com Registro 17/19"})
        Me.CmbTipo.Location = New System.Drawing.Point(6, 71)
        Me.CmbTipo.Name = "CmbTipo"
        Me.CmbTipo.Size = New System.Drawing.Size(264, 24)
        Me.CmbTipo.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 16)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Tipo"
        '
        'TxtCodigo
        '
        Me.TxtCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigo.Location = New System.Drawing.Point(6, 24)
        Me.TxtCodigo.MaxLength = 10
        Me.TxtCodigo.Name = "TxtCodigo"
        Me.TxtCodigo.Size = New System.Drawing.Size(60, 24)
        Me.TxtCodigo.TabIndex = 1
        '
        'CmbBanco
        '
        Me.CmbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBanco.FormattingEnabled = True
        Me.CmbBanco.Location = New System.Drawing.Point(72, 24)
        Me.CmbBanco.Name = "CmbBanco"
        Me.CmbBanco.Size = New System.Drawing.Size(292, 24)
        Me.CmbBanco.TabIndex = 2
        '
        'TxtConvenio_Cedente
        '
        Me.TxtConvenio_Cedente.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConvenio_Cedente.Location = New System.Drawing.Point(276, 71)
        Me.TxtConvenio_Cedente.MaxLength = 50
        Me.TxtConvenio_Cedente.Name = "TxtConvenio_Cedente"
        Me.TxtConvenio_Cedente.Size = New System.Drawing.Size(158, 24)
        Me.TxtConvenio_Cedente.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(273, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(192, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Convênio / Código do Cedente"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(69, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Banco *"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'txtChaveAleatoria
        '
        Me.txtChaveAleatoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChaveAleatoria.Location = New System.Drawing.Point(77, 32)
        Me.txtChaveAleatoria.MaxLength = 255
        Me.txtChaveAleatoria.Name = "txtChaveAleatoria"
        Me.txtChaveAleatoria.Size = New System.Drawing.Size(249, 24)
        Me.txtChaveAleatoria.TabIndex = 19
        '
        'lblConvenioPix
        '
        Me.lblConvenioPix.AutoSize = True
        Me.lblConvenioPix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConvenioPix.Location = New System.Drawing.Point(7, 13)
        Me.lblConvenioPix.Name = "lblConvenioPix"
        Me.lblConvenioPix.Size = New System.Drawing.Size(65, 16)
        Me.lblConvenioPix.TabIndex = 203
        Me.lblConvenioPix.Text = "Convenio"
        '
        'lblChaveAleatoria
        '
        Me.lblChaveAleatoria.AutoSize = True
        Me.lblChaveAleatoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChaveAleatoria.Location = New System.Drawing.Point(74, 13)
        Me.lblChaveAleatoria.Name = "lblChaveAleatoria"
        Me.lblChaveAleatoria.Size = New System.Drawing.Size(104, 16)
        Me.lblChaveAleatoria.TabIndex = 205
        Me.lblChaveAleatoria.Text = "Chave Aleatória"
        '
        'txtConvenioPix
        '
        Me.txtConvenioPix.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConvenioPix.Location = New System.Drawing.Point(11, 32)
        Me.txtConvenioPix.MaxLength = 255
        Me.txtConvenioPix.Name = "txtConvenioPix"
        Me.txtConvenioPix.Size = New System.Drawing.Size(60, 24)
        Me.txtConvenioPix.TabIndex = 18
        '
        'TxtId
        '
        Me.TxtId.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtId.Location = New System.Drawing.Point(4, 300)
        Me.TxtId.MaxLength = 10
        Me.TxtId.Name = "TxtId"
        Me.TxtId.Size = New System.Drawing.Size(60, 24)
        Me.TxtId.TabIndex = 21
        Me.TxtId.Visible = False
        '
        'tcArrec
        '
        Me.tcArrec.Controls.Add(Me.tpDados)
        Me.tcArrec.Controls.Add(Me.tpPix)
        Me.tcArrec.Location = New System.Drawing.Point(7, 5)
        Me.tcArrec.Name = "tcArrec"
        Me.tcArrec.SelectedIndex = 0
        Me.tcArrec.Size = New System.Drawing.Size(663, 290)
        Me.tcArrec.TabIndex = 22
        '
        'tpDados
        '
        Me.tpDados.Controls.Add(Me.CmbCodBar)
        Me.tpDados.Controls.Add(Me.Label37)
        Me.tpDados.Controls.Add(Me.Label20)
        Me.tpDados.Controls.Add(Me.CmbRegistroWebService)
        Me.tpDados.Controls.Add(Me.TxtCodigoAcesso)
        Me.tpDados.Controls.Add(Me.Label19)
        Me.tpDados.Controls.Add(Me.CmbTipo)
        Me.tpDados.Controls.Add(Me.TxtVerLayoutLote)
        Me.tpDados.Controls.Add(Me.Label7)
        Me.tpDados.Controls.Add(Me.TxtAgencia)
        Me.tpDados.Controls.Add(Me.Label18)
        Me.tpDados.Controls.Add(Me.TxtConta)
        Me.tpDados.Controls.Add(Me.TxtVerLayoutArq)
        Me.tpDados.Controls.Add(Me.Label6)
        Me.tpDados.Controls.Add(Me.BtAdcContribuinte)
        Me.tpDados.Controls.Add(Me.Label17)
        Me.tpDados.Controls.Add(Me.TxtCarteira)
        Me.tpDados.Controls.Add(Me.PBLogo)
        Me.tpDados.Controls.Add(Me.Label16)
        Me.tpDados.Controls.Add(Me.Label5)
        Me.tpDados.Controls.Add(Me.Label8)
        Me.tpDados.Controls.Add(Me.CmbSegmento)
        Me.tpDados.Controls.Add(Me.btPesquisa)
        Me.tpDados.Controls.Add(Me.Label3)
        Me.tpDados.Controls.Add(Me.Label15)
        Me.tpDados.Controls.Add(Me.btExclui)
        Me.tpDados.Controls.Add(Me.TxtCodigo)
        Me.tpDados.Controls.Add(Me.CmbRecebe_aposvencto)
        Me.tpDados.Controls.Add(Me.Label9)
        Me.tpDados.Controls.Add(Me.CmbBanco)
        Me.tpDados.Controls.Add(Me.Label14)
        Me.tpDados.Controls.Add(Me.txtLocalPag)
        Me.tpDados.Controls.Add(Me.TxtConvenio_Cedente)
        Me.tpDados.Controls.Add(Me.CmbInativo)
        Me.tpDados.Controls.Add(Me.Label10)
        Me.tpDados.Controls.Add(Me.Label4)
        Me.tpDados.Controls.Add(Me.TxtEspecieDoc)
        Me.tpDados.Controls.Add(Me.txtCodBanco)
        Me.tpDados.Controls.Add(Me.Label13)
        Me.tpDados.Controls.Add(Me.Label2)
        Me.tpDados.Controls.Add(Me.Label11)
        Me.tpDados.Controls.Add(Me.txtCarteiraRel)
        Me.tpDados.Controls.Add(Me.Label1)
        Me.tpDados.Controls.Add(Me.Label12)
        Me.tpDados.Location = New System.Drawing.Point(4, 22)
        Me.tpDados.Name = "tpDados"
        Me.tpDados.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDados.Size = New System.Drawing.Size(655, 264)
        Me.tpDados.TabIndex = 0
        Me.tpDados.Text = "Dados"
        Me.tpDados.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(478, 198)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(139, 16)
        Me.Label20.TabIndex = 206
        Me.Label20.Text = "Registro WEBService"
        '
        'CmbRegistroWebService
        '
        Me.CmbRegistroWebService.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRegistroWebService.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbRegistroWebService.FormattingEnabled = True
        Me.CmbRegistroWebService.Items.AddRange(New Object() {"S", "N"})
        Me.CmbRegistroWebService.Location = New System.Drawing.Point(481, 217)
        Me.CmbRegistroWebService.Name = "CmbRegistroWebService"
        Me.CmbRegistroWebService.Size = New System.Drawing.Size(38, 24)
        Me.CmbRegistroWebService.TabIndex = 19
        '
        'TxtCodigoAcesso
        '
        Me.TxtCodigoAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoAcesso.Location = New System.Drawing.Point(241, 217)
        Me.TxtCodigoAcesso.MaxLength = 0
        Me.TxtCodigoAcesso.Name = "TxtCodigoAcesso"
        Me.TxtCodigoAcesso.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtCodigoAcesso.Size = New System.Drawing.Size(74, 24)
        Me.TxtCodigoAcesso.TabIndex = 18
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(238, 198)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(226, 16)
        Me.Label19.TabIndex = 204
        Me.Label19.Text = "Código de Acesso (Internet Banking)"
        '
        'tpPix
        '
        Me.tpPix.Controls.Add(Me.txtDevAppKey)
        Me.tpPix.Controls.Add(Me.lblDevAppKey)
        Me.tpPix.Controls.Add(Me.txtTokenEndPoint)
        Me.tpPix.Controls.Add(Me.lblTokenEndPoint)
        Me.tpPix.Controls.Add(Me.txtUrlApi)
        Me.tpPix.Controls.Add(Me.lblUrlApi)
        Me.tpPix.Controls.Add(Me.txtClientID)
        Me.tpPix.Controls.Add(Me.txtClientSecret)
        Me.tpPix.Controls.Add(Me.lblConvenioPix)
        Me.tpPix.Controls.Add(Me.lblClientID)
        Me.tpPix.Controls.Add(Me.txtChaveAleatoria)
        Me.tpPix.Controls.Add(Me.lblClientSecret)
        Me.tpPix.Controls.Add(Me.lblChaveAleatoria)
        Me.tpPix.Controls.Add(Me.txtConvenioPix)
        Me.tpPix.Location = New System.Drawing.Point(4, 22)
        Me.tpPix.Name = "tpPix"
        Me.tpPix.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPix.Size = New System.Drawing.Size(655, 264)
        Me.tpPix.TabIndex = 1
        Me.tpPix.Text = "Pix"
        Me.tpPix.UseVisualStyleBackColor = True
        '
        'txtDevAppKey
        '
        Me.txtDevAppKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDevAppKey.Location = New System.Drawing.Point(332, 32)
        Me.txtDevAppKey.MaxLength = 255
        Me.txtDevAppKey.Name = "txtDevAppKey"
        Me.txtDevAppKey.Size = New System.Drawing.Size(315, 24)
        Me.txtDevAppKey.TabIndex = 20
        '
        'lblDevAppKey
        '
        Me.lblDevAppKey.AutoSize = True
        Me.lblDevAppKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDevAppKey.Location = New System.Drawing.Point(329, 13)
        Me.lblDevAppKey.Name = "lblDevAppKey"
        Me.lblDevAppKey.Size = New System.Drawing.Size(87, 16)
        Me.lblDevAppKey.TabIndex = 218
        Me.lblDevAppKey.Text = "Dev App Key"
        '
        'txtTokenEndPoint
        '
        Me.txtTokenEndPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTokenEndPoint.Location = New System.Drawing.Point(332, 81)
        Me.txtTokenEndPoint.MaxLength = 255
        Me.txtTokenEndPoint.Name = "txtTokenEndPoint"
        Me.txtTokenEndPoint.Size = New System.Drawing.Size(315, 24)
        Me.txtTokenEndPoint.TabIndex = 22
        '
        'lblTokenEndPoint
        '
        Me.lblTokenEndPoint.AutoSize = True
        Me.lblTokenEndPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTokenEndPoint.Location = New System.Drawing.Point(329, 62)
        Me.lblTokenEndPoint.Name = "lblTokenEndPoint"
        Me.lblTokenEndPoint.Size = New System.Drawing.Size(104, 16)
        Me.lblTokenEndPoint.TabIndex = 216
        Me.lblTokenEndPoint.Text = "Token EndPoint"
        '
        'txtUrlApi
        '
        Me.txtUrlApi.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUrlApi.Location = New System.Drawing.Point(11, 81)
        Me.txtUrlApi.MaxLength = 255
        Me.txtUrlApi.Name = "txtUrlApi"
        Me.txtUrlApi.Size = New System.Drawing.Size(315, 24)
        Me.txtUrlApi.TabIndex = 21
        '
        'lblUrlApi
        '
        Me.lblUrlApi.AutoSize = True
        Me.lblUrlApi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUrlApi.Location = New System.Drawing.Point(8, 62)
        Me.lblUrlApi.Name = "lblUrlApi"
        Me.lblUrlApi.Size = New System.Drawing.Size(48, 16)
        Me.lblUrlApi.TabIndex = 214
        Me.lblUrlApi.Text = "Url Api"
        '
        'txtClientID
        '
        Me.txtClientID.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClientID.Location = New System.Drawing.Point(11, 127)
        Me.txtClientID.MaxLength = 255
        Me.txtClientID.Multiline = True
        Me.txtClientID.Name = "txtClientID"
        Me.txtClientID.Size = New System.Drawing.Size(315, 131)
        Me.txtClientID.TabIndex = 23
        '
        'txtClientSecret
        '
        Me.txtClientSecret.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClientSecret.Location = New System.Drawing.Point(331, 127)
        Me.txtClientSecret.MaxLength = 255
        Me.txtClientSecret.Multiline = True
        Me.txtClientSecret.Name = "txtClientSecret"
        Me.txtClientSecret.Size = New System.Drawing.Size(315, 131)
        Me.txtClientSecret.TabIndex = 24
        '
        'lblClientID
        '
        Me.lblClientID.AutoSize = True
        Me.lblClientID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientID.Location = New System.Drawing.Point(8, 108)
        Me.lblClientID.Name = "lblClientID"
        Me.lblClientID.Size = New System.Drawing.Size(57, 16)
        Me.lblClientID.TabIndex = 208
        Me.lblClientID.Text = "Client ID"
        '
        'lblClientSecret
        '
        Me.lblClientSecret.AutoSize = True
        Me.lblClientSecret.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientSecret.Location = New System.Drawing.Point(323, 108)
        Me.lblClientSecret.Name = "lblClientSecret"
        Me.lblClientSecret.Size = New System.Drawing.Size(83, 16)
        Me.lblClientSecret.TabIndex = 209
        Me.lblClientSecret.Text = "Client Secret"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.tcArrec)
        Me.Frame.Location = New System.Drawing.Point(4, 28)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(683, 303)
        Me.Frame.TabIndex = 1
        '
        'CmbCodBar
        '
        Me.CmbCodBar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodBar.FormattingEnabled = True
        Me.CmbCodBar.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbCodBar.Location = New System.Drawing.Point(387, 118)
        Me.CmbCodBar.Name = "CmbCodBar"
        Me.CmbCodBar.Size = New System.Drawing.Size(68, 24)
        Me.CmbCodBar.TabIndex = 207
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(384, 101)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(105, 16)
        Me.Label37.TabIndex = 208
        Me.Label37.Text = "Cód. Bar. Inativo"
        '
        'FrmTipoArrecadacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 335)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.TxtId)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmTipoArrecadacao"
        Me.Text = "Tipos de Arrecadação"
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        CType(Me.PBLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcArrec.ResumeLayout(False)
        Me.tpDados.ResumeLayout(False)
        Me.tpDados.PerformLayout()
        Me.tpPix.ResumeLayout(False)
        Me.tpPix.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PainelConsulta As System.Windows.Forms.Panel
    Friend WithEvents OptDescricao As System.Windows.Forms.RadioButton
    Friend WithEvents OptCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents TxtParam As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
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
    Friend WithEvents CmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents CmbBanco As System.Windows.Forms.ComboBox
    Friend WithEvents TxtConvenio_Cedente As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCarteira As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtConta As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtAgencia As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BtAdcContribuinte As System.Windows.Forms.Button
    Friend WithEvents txtCodBanco As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLocalPag As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btExclui As System.Windows.Forms.Button
    Friend WithEvents btPesquisa As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PBLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCarteiraRel As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtEspecieDoc As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CmbInativo As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CmbRecebe_aposvencto As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CmbSegmento As System.Windows.Forms.ComboBox
    Friend WithEvents TxtVerLayoutLote As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtVerLayoutArq As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtId As System.Windows.Forms.TextBox
    Friend WithEvents txtChaveAleatoria As System.Windows.Forms.TextBox
    Friend WithEvents lblChaveAleatoria As System.Windows.Forms.Label
    Friend WithEvents txtConvenioPix As Windows.Forms.TextBox
    Friend WithEvents lblConvenioPix As Windows.Forms.Label
    Friend WithEvents tcArrec As Windows.Forms.TabControl
    Friend WithEvents tpDados As Windows.Forms.TabPage
    Friend WithEvents tpPix As Windows.Forms.TabPage
    Friend WithEvents txtClientSecret As Windows.Forms.TextBox
    Friend WithEvents lblClientID As Windows.Forms.Label
    Friend WithEvents txtClientID As Windows.Forms.TextBox
    Friend WithEvents lblClientSecret As Windows.Forms.Label
    Friend WithEvents Frame As Windows.Forms.Panel
    Friend WithEvents txtDevAppKey As Windows.Forms.TextBox
    Friend WithEvents lblDevAppKey As Windows.Forms.Label
    Friend WithEvents txtTokenEndPoint As Windows.Forms.TextBox
    Friend WithEvents lblTokenEndPoint As Windows.Forms.Label
    Friend WithEvents txtUrlApi As Windows.Forms.TextBox
    Friend WithEvents lblUrlApi As Windows.Forms.Label
    Friend WithEvents TxtCodigoAcesso As Windows.Forms.TextBox
    Friend WithEvents Label19 As Windows.Forms.Label
    Friend WithEvents Label20 As Windows.Forms.Label
    Friend WithEvents CmbRegistroWebService As Windows.Forms.ComboBox
    Friend WithEvents CmbCodBar As Windows.Forms.ComboBox
    Friend WithEvents Label37 As Windows.Forms.Label
End Class
