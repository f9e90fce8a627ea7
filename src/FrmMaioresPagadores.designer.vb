<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMaioresPagadores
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtMaioresDevedores = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.TxtAnoFin = New System.Windows.Forms.TextBox()
        Me.LblAno = New System.Windows.Forms.Label()
        Me.TxtConsulta = New System.Windows.Forms.TextBox()
        Me.GroupAtualiza = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtPagamentoIni = New System.Windows.Forms.DateTimePicker()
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.ChResumido = New System.Windows.Forms.CheckBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.TxtRetorno = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtPagamentoFin = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.GroupAtualiza.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(582, 75)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Image = Global.Arrecadacao.My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(704, 13)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 13
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtMaioresDevedores)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Location = New System.Drawing.Point(532, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 48)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Classificações"
        '
        'TxtMaioresDevedores
        '
        Me.TxtMaioresDevedores.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaioresDevedores.Location = New System.Drawing.Point(6, 19)
        Me.TxtMaioresDevedores.MaxLength = 10
        Me.TxtMaioresDevedores.Name = "TxtMaioresDevedores"
        Me.TxtMaioresDevedores.Size = New System.Drawing.Size(35, 24)
        Me.TxtMaioresDevedores.TabIndex = 65
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(47, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(144, 16)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "Maior(es) Pagador(es)"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.TxtAnoFin)
        Me.Frame.Controls.Add(Me.LblAno)
        Me.Frame.Controls.Add(Me.TxtConsulta)
        Me.Frame.Controls.Add(Me.GroupAtualiza)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtMes)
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
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbSistema)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Location = New System.Drawing.Point(4, 6)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(762, 156)
        Me.Frame.TabIndex = 160
        '
        'TxtAnoFin
        '
        Me.TxtAnoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoFin.Location = New System.Drawing.Point(524, 75)
        Me.TxtAnoFin.MaxLength = 4
        Me.TxtAnoFin.Name = "TxtAnoFin"
        Me.TxtAnoFin.Size = New System.Drawing.Size(43, 24)
        Me.TxtAnoFin.TabIndex = 6
        '
        'LblAno
        '
        Me.LblAno.AutoSize = True
        Me.LblAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAno.Location = New System.Drawing.Point(521, 56)
        Me.LblAno.Name = "LblAno"
        Me.LblAno.Size = New System.Drawing.Size(56, 16)
        Me.LblAno.TabIndex = 72
        Me.LblAno.Text = "Ano Fin."
        '
        'TxtConsulta
        '
        Me.TxtConsulta.Location = New System.Drawing.Point(667, 1)
        Me.TxtConsulta.Name = "TxtConsulta"
        Me.TxtConsulta.Size = New System.Drawing.Size(20, 20)
        Me.TxtConsulta.TabIndex = 70
        Me.TxtConsulta.Visible = False
        '
        'GroupAtualiza
        '
        Me.GroupAtualiza.Controls.Add(Me.Label2)
        Me.GroupAtualiza.Controls.Add(Me.TxtPagamentoFin)
        Me.GroupAtualiza.Controls.Add(Me.Label12)
        Me.GroupAtualiza.Controls.Add(Me.TxtPagamentoIni)
        Me.GroupAtualiza.Location = New System.Drawing.Point(7, 105)
        Me.GroupAtualiza.Name = "GroupAtualiza"
        Me.GroupAtualiza.Size = New System.Drawing.Size(519, 43)
        Me.GroupAtualiza.TabIndex = 11
        Me.GroupAtualiza.TabStop = False
        Me.GroupAtualiza.Text = "Período Pagamento"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 16)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Pagos em:"
        '
        'TxtPagamentoIni
        '
        Me.TxtPagamentoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagamentoIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtPagamentoIni.Location = New System.Drawing.Point(92, 13)
        Me.TxtPagamentoIni.Name = "TxtPagamentoIni"
        Me.TxtPagamentoIni.Size = New System.Drawing.Size(119, 24)
        Me.TxtPagamentoIni.TabIndex = 1
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(717, 75)
        Me.TxtCodSubDivida.MaxLength = 10
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodSubDivida.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(720, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 16)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "SD"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodDivida.Location = New System.Drawing.Point(673, 75)
        Me.TxtCodDivida.MaxLength = 10
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodDivida.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(680, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "D"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(625, 75)
        Me.TxtParcela.MaxLength = 10
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(31, 24)
        Me.TxtParcela.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(614, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 16)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Parcela"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(580, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 16)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Mês"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(473, 75)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(470, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Ano Ini."
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(353, 75)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(112, 24)
        Me.TxtCadastro.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(352, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Cadastro"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 56)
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
        Me.CmbSistema.Location = New System.Drawing.Point(7, 75)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(340, 24)
        Me.CmbSistema.TabIndex = 3
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbContribuinte.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbContribuinte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.Location = New System.Drawing.Point(117, 24)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(558, 24)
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
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Checked = True
        Me.ch_sel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_sel.Location = New System.Drawing.Point(6, 441)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(44, 17)
        Me.ch_sel.TabIndex = 165
        Me.ch_sel.Text = "Sel."
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'ChResumido
        '
        Me.ChResumido.AutoSize = True
        Me.ChResumido.Checked = True
        Me.ChResumido.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChResumido.Location = New System.Drawing.Point(479, 456)
        Me.ChResumido.Name = "ChResumido"
        Me.ChResumido.Size = New System.Drawing.Size(118, 17)
        Me.ChResumido.TabIndex = 167
        Me.ChResumido.Text = "Relatório Resumido"
        Me.ChResumido.UseVisualStyleBackColor = True
        Me.ChResumido.Visible = False
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = Global.Arrecadacao.My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(344, 230)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 164
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'TxtRetorno
        '
        Me.TxtRetorno.Location = New System.Drawing.Point(107, 458)
        Me.TxtRetorno.Name = "TxtRetorno"
        Me.TxtRetorno.Size = New System.Drawing.Size(100, 20)
        Me.TxtRetorno.TabIndex = 166
        Me.TxtRetorno.Visible = False
        '
        'Button3
        '
        Me.Button3.Image = Global.Arrecadacao.My.Resources.Resources.ico_imprimir2
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(689, 448)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(77, 30)
        Me.Button3.TabIndex = 163
        Me.Button3.Text = "Imprimir"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = Global.Arrecadacao.My.Resources.Resources.limpar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(603, 448)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 30)
        Me.Button2.TabIndex = 162
        Me.Button2.Text = "Limpar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.contribuinte, Me.nome, Me.valor})
        Me.GridItens.Location = New System.Drawing.Point(4, 168)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(764, 272)
        Me.GridItens.TabIndex = 161
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'contribuinte
        '
        Me.contribuinte.HeaderText = "Contribuinte"
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.ReadOnly = True
        Me.contribuinte.Width = 70
        '
        'nome
        '
        Me.nome.HeaderText = ""
        Me.nome.Name = "nome"
        Me.nome.Width = 480
        '
        'valor
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle2
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 160
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(233, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 16)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "até"
        '
        'TxtPagamentoFin
        '
        Me.TxtPagamentoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagamentoFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtPagamentoFin.Location = New System.Drawing.Point(282, 13)
        Me.TxtPagamentoFin.Name = "TxtPagamentoFin"
        Me.TxtPagamentoFin.Size = New System.Drawing.Size(119, 24)
        Me.TxtPagamentoFin.TabIndex = 2
        '
        'FrmMaioresPagadores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 481)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.ChResumido)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.TxtRetorno)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GridItens)
        Me.Name = "FrmMaioresPagadores"
        Me.Text = "FrmMaioresPagadores"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupAtualiza.ResumeLayout(False)
        Me.GroupAtualiza.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMaioresDevedores As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents TxtAnoFin As System.Windows.Forms.TextBox
    Friend WithEvents LblAno As System.Windows.Forms.Label
    Friend WithEvents TxtConsulta As System.Windows.Forms.TextBox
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ch_sel As System.Windows.Forms.CheckBox
    Friend WithEvents ChResumido As System.Windows.Forms.CheckBox
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents TxtRetorno As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents seleciona As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents contribuinte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nome As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupAtualiza As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtPagamentoIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtPagamentoFin As System.Windows.Forms.DateTimePicker
End Class
