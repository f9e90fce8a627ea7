<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsulta_Parc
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
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.RaReceber = New System.Windows.Forms.RadioButton()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ano = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcela = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cddivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cdsubdivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_pago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pagamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.divida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcelamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nossonumero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cancelada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RaPago = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DataGridDetalhes = New System.Windows.Forms.DataGridView()
        Me.tributo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cds = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Val = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PainelDetalhar = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtValorPago = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtValorCorrigido = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.TxtCodSubDivida = New System.Windows.Forms.TextBox()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.ChJuros = New System.Windows.Forms.CheckBox()
        Me.GroupAtualiza = New System.Windows.Forms.GroupBox()
        Me.ChMulta = New System.Windows.Forms.CheckBox()
        Me.ChCorrecao = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RaTodos = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.TxtConsulta = New System.Windows.Forms.TextBox()
        Me.LblDebito = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridDetalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PainelDetalhar.SuspendLayout()
        Me.GroupAtualiza.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(358, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 16)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "SubDivida"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(289, 75)
        Me.TxtParcela.MaxLength = 10
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(31, 24)
        Me.TxtParcela.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(278, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 16)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Parcela"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(199, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 16)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Mês Dívida"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(127, 75)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(124, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Ano Dívida"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(7, 75)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(112, 24)
        Me.TxtCadastro.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Cadastro"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(451, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(454, 24)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(233, 24)
        Me.CmbSistema.TabIndex = 3
        '
        'RaReceber
        '
        Me.RaReceber.AutoSize = True
        Me.RaReceber.Checked = True
        Me.RaReceber.Location = New System.Drawing.Point(128, 17)
        Me.RaReceber.Name = "RaReceber"
        Me.RaReceber.Size = New System.Drawing.Size(75, 17)
        Me.RaReceber.TabIndex = 2
        Me.RaReceber.TabStop = True
        Me.RaReceber.Text = "à Receber"
        Me.RaReceber.UseVisualStyleBackColor = True
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(117, 24)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(331, 24)
        Me.CmbContribuinte.TabIndex = 2
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(7, 24)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 1
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.contribuinte, Me.sistema, Me.cadastro, Me.ano, Me.mes, Me.parcela, Me.cddivida, Me.cdsubdivida, Me.valor, Me.vencimento, Me.valor_pago, Me.pagamento, Me.corrigido, Me.divida, Me.parcelamento, Me.nossonumero, Me.cancelada})
        Me.GridItens.Location = New System.Drawing.Point(4, 166)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(764, 272)
        Me.GridItens.TabIndex = 141
        '
        'contribuinte
        '
        Me.contribuinte.HeaderText = "Contribuinte"
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.ReadOnly = True
        Me.contribuinte.Width = 70
        '
        'sistema
        '
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.ReadOnly = True
        Me.sistema.Width = 50
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro/Guia"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.ReadOnly = True
        Me.cadastro.Width = 80
        '
        'ano
        '
        Me.ano.HeaderText = "Ano"
        Me.ano.Name = "ano"
        Me.ano.ReadOnly = True
        Me.ano.Width = 40
        '
        'mes
        '
        Me.mes.HeaderText = "Mês"
        Me.mes.Name = "mes"
        Me.mes.ReadOnly = True
        Me.mes.Width = 30
        '
        'parcela
        '
        Me.parcela.HeaderText = "Parcela"
        Me.parcela.Name = "parcela"
        Me.parcela.ReadOnly = True
        Me.parcela.Width = 50
        '
        'cddivida
        '
        Me.cddivida.HeaderText = "D"
        Me.cddivida.Name = "cddivida"
        Me.cddivida.ReadOnly = True
        Me.cddivida.ToolTipText = "0 - Dívida do Exercício / 1 - Parcelada / 2 - Reparcelada 3 - Reparcela..."
        Me.cddivida.Width = 30
        '
        'cdsubdivida
        '
        Me.cdsubdivida.HeaderText = "SB"
        Me.cdsubdivida.Name = "cdsubdivida"
        Me.cdsubdivida.ReadOnly = True
        Me.cdsubdivida.Width = 30
        '
        'valor
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle25
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 70
        '
        'vencimento
        '
        Me.vencimento.HeaderText = "Vencimento"
        Me.vencimento.Name = "vencimento"
        Me.vencimento.ReadOnly = True
        Me.vencimento.Width = 75
        '
        'valor_pago
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor_pago.DefaultCellStyle = DataGridViewCellStyle26
        Me.valor_pago.HeaderText = "Vlr. Pago"
        Me.valor_pago.Name = "valor_pago"
        Me.valor_pago.ReadOnly = True
        Me.valor_pago.Width = 75
        '
        'pagamento
        '
        Me.pagamento.HeaderText = "Pagamento"
        Me.pagamento.Name = "pagamento"
        Me.pagamento.ReadOnly = True
        Me.pagamento.Width = 75
        '
        'corrigido
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.corrigido.DefaultCellStyle = DataGridViewCellStyle27
        Me.corrigido.HeaderText = "Vlr. Corrigido"
        Me.corrigido.Name = "corrigido"
        Me.corrigido.ReadOnly = True
        Me.corrigido.Width = 90
        '
        'divida
        '
        Me.divida.HeaderText = "Dívida"
        Me.divida.Name = "divida"
        Me.divida.ReadOnly = True
        Me.divida.Width = 80
        '
        'parcelamento
        '
        Me.parcelamento.HeaderText = "Parcelado em"
        Me.parcelamento.Name = "parcelamento"
        Me.parcelamento.ReadOnly = True
        '
        'nossonumero
        '
        Me.nossonumero.HeaderText = "Nosso Número"
        Me.nossonumero.Name = "nossonumero"
        Me.nossonumero.ReadOnly = True
        '
        'cancelada
        '
        Me.cancelada.HeaderText = "Cancelada"
        Me.cancelada.Name = "cancelada"
        Me.cancelada.ReadOnly = True
        '
        'RaPago
        '
        Me.RaPago.AutoSize = True
        Me.RaPago.Location = New System.Drawing.Point(67, 17)
        Me.RaPago.Name = "RaPago"
        Me.RaPago.Size = New System.Drawing.Size(55, 17)
        Me.RaPago.TabIndex = 1
        Me.RaPago.Text = "Pagos"
        Me.RaPago.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(361, 454)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 13)
        Me.Label13.TabIndex = 154
        Me.Label13.Text = "Dívida Ajuizada"
        '
        'DataGridDetalhes
        '
        Me.DataGridDetalhes.AllowUserToAddRows = False
        Me.DataGridDetalhes.AllowUserToDeleteRows = False
        Me.DataGridDetalhes.AllowUserToResizeColumns = False
        Me.DataGridDetalhes.AllowUserToResizeRows = False
        Me.DataGridDetalhes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridDetalhes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tributo, Me.sis, Me.DataGridViewTextBoxColumn1, Me.Column1, Me.Parc, Me.cds, Me.vencto, Me.Val})
        Me.DataGridDetalhes.Location = New System.Drawing.Point(6, 22)
        Me.DataGridDetalhes.MultiSelect = False
        Me.DataGridDetalhes.Name = "DataGridDetalhes"
        Me.DataGridDetalhes.ReadOnly = True
        Me.DataGridDetalhes.RowHeadersVisible = False
        Me.DataGridDetalhes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridDetalhes.Size = New System.Drawing.Size(703, 174)
        Me.DataGridDetalhes.TabIndex = 113
        '
        'tributo
        '
        Me.tributo.HeaderText = "Propri."
        Me.tributo.Name = "tributo"
        Me.tributo.ReadOnly = True
        Me.tributo.Width = 60
        '
        'sis
        '
        Me.sis.HeaderText = "Sistema"
        Me.sis.Name = "sis"
        Me.sis.ReadOnly = True
        Me.sis.Width = 60
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle28
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cadastro/Guia"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 120
        '
        'Column1
        '
        Me.Column1.HeaderText = "Ano/Mês"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 60
        '
        'Parc
        '
        Me.Parc.HeaderText = "Parc."
        Me.Parc.Name = "Parc"
        Me.Parc.ReadOnly = True
        Me.Parc.Width = 60
        '
        'cds
        '
        Me.cds.HeaderText = "CD/SD"
        Me.cds.Name = "cds"
        Me.cds.ReadOnly = True
        Me.cds.Width = 60
        '
        'vencto
        '
        Me.vencto.HeaderText = "Vencimento"
        Me.vencto.Name = "vencto"
        Me.vencto.ReadOnly = True
        '
        'Val
        '
        Me.Val.HeaderText = "Valor"
        Me.Val.Name = "Val"
        Me.Val.ReadOnly = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(337, 207)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 153
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Contribuinte"
        '
        'PainelDetalhar
        '
        Me.PainelDetalhar.BackColor = System.Drawing.Color.Blue
        Me.PainelDetalhar.Controls.Add(Me.Label7)
        Me.PainelDetalhar.Controls.Add(Me.DataGridDetalhes)
        Me.PainelDetalhar.Location = New System.Drawing.Point(24, 215)
        Me.PainelDetalhar.Name = "PainelDetalhar"
        Me.PainelDetalhar.Size = New System.Drawing.Size(714, 201)
        Me.PainelDetalhar.TabIndex = 152
        Me.PainelDetalhar.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.Control
        Me.Label7.Location = New System.Drawing.Point(5, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(296, 13)
        Me.Label7.TabIndex = 114
        Me.Label7.Text = "Relação de Débitos Referente ao Parcelamento Selecionado"
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.detalhar
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(609, 446)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(77, 30)
        Me.Button4.TabIndex = 151
        Me.Button4.Text = "Detalhar"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.ico_imprimir2
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(689, 446)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(77, 30)
        Me.Button3.TabIndex = 150
        Me.Button3.Text = "Imprimir"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(266, 443)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 148
        Me.Label2.Text = "Valor Pago"
        '
        'TxtValorPago
        '
        Me.TxtValorPago.Enabled = False
        Me.TxtValorPago.Location = New System.Drawing.Point(242, 458)
        Me.TxtValorPago.MaxLength = 15
        Me.TxtValorPago.Name = "TxtValorPago"
        Me.TxtValorPago.Size = New System.Drawing.Size(80, 20)
        Me.TxtValorPago.TabIndex = 147
        Me.TxtValorPago.Text = "0,00"
        Me.TxtValorPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(165, 443)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 13)
        Me.Label15.TabIndex = 146
        Me.Label15.Text = "Valor Corrigido"
        '
        'TxtValorCorrigido
        '
        Me.TxtValorCorrigido.Enabled = False
        Me.TxtValorCorrigido.Location = New System.Drawing.Point(156, 458)
        Me.TxtValorCorrigido.MaxLength = 15
        Me.TxtValorCorrigido.Name = "TxtValorCorrigido"
        Me.TxtValorCorrigido.Size = New System.Drawing.Size(80, 20)
        Me.TxtValorCorrigido.TabIndex = 145
        Me.TxtValorCorrigido.Text = "0,00"
        Me.TxtValorCorrigido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(122, 443)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 144
        Me.Label11.Text = "Valor"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(3, 461)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 143
        Me.Label10.Text = "Totalização"
        '
        'TxtValor
        '
        Me.TxtValor.Enabled = False
        Me.TxtValor.Location = New System.Drawing.Point(70, 458)
        Me.TxtValor.MaxLength = 15
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(80, 20)
        Me.TxtValor.TabIndex = 142
        Me.TxtValor.Text = "0,00"
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(378, 75)
        Me.TxtCodSubDivida.MaxLength = 10
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodSubDivida.TabIndex = 9
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(220, 75)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 6
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChJuros.Location = New System.Drawing.Point(375, 17)
        Me.ChJuros.Name = "ChJuros"
        Me.ChJuros.Size = New System.Drawing.Size(51, 17)
        Me.ChJuros.TabIndex = 36
        Me.ChJuros.Text = "Juros"
        Me.ChJuros.UseVisualStyleBackColor = True
        '
        'GroupAtualiza
        '
        Me.GroupAtualiza.Controls.Add(Me.ChJuros)
        Me.GroupAtualiza.Controls.Add(Me.ChMulta)
        Me.GroupAtualiza.Controls.Add(Me.ChCorrecao)
        Me.GroupAtualiza.Controls.Add(Me.Label12)
        Me.GroupAtualiza.Controls.Add(Me.TxtVencimento)
        Me.GroupAtualiza.Enabled = False
        Me.GroupAtualiza.Location = New System.Drawing.Point(7, 105)
        Me.GroupAtualiza.Name = "GroupAtualiza"
        Me.GroupAtualiza.Size = New System.Drawing.Size(441, 43)
        Me.GroupAtualiza.TabIndex = 67
        Me.GroupAtualiza.TabStop = False
        '
        'ChMulta
        '
        Me.ChMulta.AutoSize = True
        Me.ChMulta.Checked = True
        Me.ChMulta.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChMulta.Location = New System.Drawing.Point(305, 17)
        Me.ChMulta.Name = "ChMulta"
        Me.ChMulta.Size = New System.Drawing.Size(52, 17)
        Me.ChMulta.TabIndex = 35
        Me.ChMulta.Text = "Multa"
        Me.ChMulta.UseVisualStyleBackColor = True
        '
        'ChCorrecao
        '
        Me.ChCorrecao.AutoSize = True
        Me.ChCorrecao.Checked = True
        Me.ChCorrecao.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChCorrecao.Location = New System.Drawing.Point(233, 17)
        Me.ChCorrecao.Name = "ChCorrecao"
        Me.ChCorrecao.Size = New System.Drawing.Size(69, 17)
        Me.ChCorrecao.TabIndex = 34
        Me.ChCorrecao.Text = "Correção"
        Me.ChCorrecao.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 16)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Atualizar até:"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(95, 13)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 32
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(713, 55)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 10
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RaTodos
        '
        Me.RaTodos.AutoSize = True
        Me.RaTodos.Location = New System.Drawing.Point(6, 17)
        Me.RaTodos.Name = "RaTodos"
        Me.RaTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaTodos.TabIndex = 0
        Me.RaTodos.Text = "Todos"
        Me.RaTodos.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaReceber)
        Me.GroupBox1.Controls.Add(Me.RaPago)
        Me.GroupBox1.Controls.Add(Me.RaTodos)
        Me.GroupBox1.Location = New System.Drawing.Point(480, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(207, 43)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Classificações"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.TxtConsulta)
        Me.Frame.Controls.Add(Me.LblDebito)
        Me.Frame.Controls.Add(Me.Label14)
        Me.Frame.Controls.Add(Me.GroupAtualiza)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtMes)
        Me.Frame.Controls.Add(Me.TxtCodSubDivida)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.TxtParcela)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.TxtAno)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbSistema)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.ShapeContainer1)
        Me.Frame.Location = New System.Drawing.Point(4, 4)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(764, 156)
        Me.Frame.TabIndex = 0
        '
        'TxtConsulta
        '
        Me.TxtConsulta.Location = New System.Drawing.Point(726, 7)
        Me.TxtConsulta.Name = "TxtConsulta"
        Me.TxtConsulta.Size = New System.Drawing.Size(20, 20)
        Me.TxtConsulta.TabIndex = 70
        Me.TxtConsulta.Visible = False
        '
        'LblDebito
        '
        Me.LblDebito.AutoSize = True
        Me.LblDebito.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDebito.Location = New System.Drawing.Point(506, 130)
        Me.LblDebito.Name = "LblDebito"
        Me.LblDebito.Size = New System.Drawing.Size(137, 16)
        Me.LblDebito.TabIndex = 69
        Me.LblDebito.Text = "Débitos em Aberto"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(461, 130)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 16)
        Me.Label14.TabIndex = 68
        Me.Label14.Text = "Status:"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(762, 154)
        Me.ShapeContainer1.TabIndex = 66
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 707
        Me.LineShape1.X2 = 707
        Me.LineShape1.Y1 = 3
        Me.LineShape1.Y2 = 151
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.limpar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(529, 446)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 30)
        Me.Button2.TabIndex = 149
        Me.Button2.Text = "Limpar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FrmConsulta_Parc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 483)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.PainelDetalhar)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtValorPago)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtValorCorrigido)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.GridItens)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmConsulta_Parc"
        Me.Text = "CONSULTAS - Parcelamento(s)"
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridDetalhes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PainelDetalhar.ResumeLayout(False)
        Me.PainelDetalhar.PerformLayout()
        Me.GroupAtualiza.ResumeLayout(False)
        Me.GroupAtualiza.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
