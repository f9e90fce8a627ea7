<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExclusaoDivida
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmExclusaoDivida))
        Me.Frame = New System.Windows.Forms.Panel()
        Me.txtobservacao = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.btPesquisa = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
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
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.excluir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seqsistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ano = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcela = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.divida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.subdivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.Frame.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBotoes.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.txtobservacao)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.TxtMes)
        Me.Frame.Controls.Add(Me.btPesquisa)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbSistema)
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
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label10)
        Me.Frame.Controls.Add(Me.GridItens)
        Me.Frame.Location = New System.Drawing.Point(0, 28)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(867, 437)
        Me.Frame.TabIndex = 35
        '
        'txtobservacao
        '
        Me.txtobservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtobservacao.Location = New System.Drawing.Point(14, 387)
        Me.txtobservacao.MaxLength = 0
        Me.txtobservacao.Multiline = True
        Me.txtobservacao.Name = "txtobservacao"
        Me.txtobservacao.Size = New System.Drawing.Size(836, 41)
        Me.txtobservacao.TabIndex = 143
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(11, 368)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 16)
        Me.Label9.TabIndex = 144
        Me.Label9.Text = "Observação"
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(532, 82)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 131
        '
        'btPesquisa
        '
        Me.btPesquisa.Image = My.Resources.Resources.pesquisa
        Me.btPesquisa.Location = New System.Drawing.Point(825, 79)
        Me.btPesquisa.Name = "btPesquisa"
        Me.btPesquisa.Size = New System.Drawing.Size(29, 27)
        Me.btPesquisa.TabIndex = 135
        Me.btPesquisa.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 142
        Me.Label1.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(7, 82)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(347, 24)
        Me.CmbSistema.TabIndex = 128
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(756, 82)
        Me.TxtCodSubDivida.MaxLength = 10
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodSubDivida.TabIndex = 134
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(724, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 16)
        Me.Label8.TabIndex = 141
        Me.Label8.Text = "Cód. SubDívida"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodDivida.Location = New System.Drawing.Point(666, 82)
        Me.TxtCodDivida.MaxLength = 10
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodDivida.TabIndex = 133
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(644, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 16)
        Me.Label7.TabIndex = 140
        Me.Label7.Text = "Cód. Dívida"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(599, 82)
        Me.TxtParcela.MaxLength = 10
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(31, 24)
        Me.TxtParcela.TabIndex = 132
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(588, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 16)
        Me.Label6.TabIndex = 139
        Me.Label6.Text = "Parcela"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(511, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 16)
        Me.Label5.TabIndex = 138
        Me.Label5.Text = "Mês Dívida"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(447, 82)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 130
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(434, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 16)
        Me.Label4.TabIndex = 137
        Me.Label4.Text = "Ano Dívida"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(360, 82)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(60, 24)
        Me.TxtCadastro.TabIndex = 129
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(359, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 136
        Me.Label3.Text = "Cadastro"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(108, 25)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(746, 24)
        Me.CmbContribuinte.TabIndex = 126
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(7, 25)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(95, 24)
        Me.TxtContribuinte.TabIndex = 125
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 16)
        Me.Label10.TabIndex = 127
        Me.Label10.Text = "Contribuinte"
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.excluir, Me.id, Me.data, Me.contribuinte, Me.sistema, Me.seqsistema, Me.ano, Me.mes, Me.parcela, Me.divida, Me.subdivida, Me.valor})
        Me.GridItens.Location = New System.Drawing.Point(3, 112)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(859, 253)
        Me.GridItens.TabIndex = 113
        '
        'excluir
        '
        Me.excluir.HeaderText = "Excluir"
        Me.excluir.Name = "excluir"
        Me.excluir.Width = 50
        '
        'id
        '
        Me.id.HeaderText = "id"
        Me.id.Name = "id"
        Me.id.Visible = False
        '
        'data
        '
        Me.data.HeaderText = "Data"
        Me.data.Name = "data"
        Me.data.ReadOnly = True
        Me.data.Width = 75
        '
        'contribuinte
        '
        Me.contribuinte.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.contribuinte.HeaderText = "Contribuinte"
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.ReadOnly = True
        '
        'sistema
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.sistema.DefaultCellStyle = DataGridViewCellStyle7
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.ReadOnly = True
        Me.sistema.Width = 50
        '
        'seqsistema
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.seqsistema.DefaultCellStyle = DataGridViewCellStyle8
        Me.seqsistema.HeaderText = "Cadastro"
        Me.seqsistema.Name = "seqsistema"
        Me.seqsistema.ReadOnly = True
        Me.seqsistema.Width = 60
        '
        'ano
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ano.DefaultCellStyle = DataGridViewCellStyle9
        Me.ano.HeaderText = "Ano"
        Me.ano.Name = "ano"
        Me.ano.ReadOnly = True
        Me.ano.Width = 35
        '
        'mes
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.mes.DefaultCellStyle = DataGridViewCellStyle10
        Me.mes.HeaderText = "Mês"
        Me.mes.Name = "mes"
        Me.mes.ReadOnly = True
        Me.mes.Width = 35
        '
        'parcela
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.parcela.DefaultCellStyle = DataGridViewCellStyle11
        Me.parcela.HeaderText = "Parcela"
        Me.parcela.Name = "parcela"
        Me.parcela.ReadOnly = True
        Me.parcela.Width = 50
        '
        'divida
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.divida.DefaultCellStyle = DataGridViewCellStyle12
        Me.divida.HeaderText = "Dívida"
        Me.divida.Name = "divida"
        Me.divida.ReadOnly = True
        Me.divida.Width = 50
        '
        'subdivida
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.subdivida.DefaultCellStyle = DataGridViewCellStyle13
        Me.subdivida.HeaderText = "SubDívida"
        Me.subdivida.Name = "subdivida"
        Me.subdivida.ReadOnly = True
        Me.subdivida.Width = 65
        '
        'valor
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle14
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 80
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
        Me.BtAlterar.Visible = False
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
        Me.BtSalvar.Visible = False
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
        Me.ToolStripSeparator1.Visible = False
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
        Me.BtUltimo.ToolTipText = "Mover para o primeiro Registro"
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
        Me.BtProximo.ToolTipText = "Mover Registro Anterior"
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
        Me.BtAnterior.ToolTipText = "Mover para o Próximo"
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
        Me.BtPrimeiro.ToolTipText = "Ir para o Último"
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
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(867, 25)
        Me.ToolBotoes.TabIndex = 36
        Me.ToolBotoes.Text = "ToolStrip1"
        '
        'FrmExclusaoDivida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 466)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmExclusaoDivida"
        Me.Text = "Exclusão de Dívida"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents btPesquisa As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCodSubDivida As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtCodDivida As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtAno As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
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
    Friend WithEvents ToolBotoes As System.Windows.Forms.ToolStrip
    Friend WithEvents txtobservacao As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents excluir As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents contribuinte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sistema As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents seqsistema As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ano As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents parcela As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents divida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents subdivida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
