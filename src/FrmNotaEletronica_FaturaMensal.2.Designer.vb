<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNotaEletronica_FaturaMensal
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TxtValorTotal = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbArrecadacao = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaNao = New System.Windows.Forms.RadioButton()
        Me.RaSim = New System.Windows.Forms.RadioButton()
        Me.BtGerar = New System.Windows.Forms.Button()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtCpfCnpj = New System.Windows.Forms.TextBox()
        Me.CmbCadFiscal = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataFin = New System.Windows.Forms.DateTimePicker()
        Me.CmbTipo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gr_competencia = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtmes = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.razaosocial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cpfcnpj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.BtMarcar = New System.Windows.Forms.Button()
        Me.btDesmarcar = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gr_competencia.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameConfirma.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtValorTotal
        '
        Me.TxtValorTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValorTotal.Enabled = False
        Me.TxtValorTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorTotal.Location = New System.Drawing.Point(103, 403)
        Me.TxtValorTotal.MaxLength = 15
        Me.TxtValorTotal.Name = "TxtValorTotal"
        Me.TxtValorTotal.Size = New System.Drawing.Size(108, 24)
        Me.TxtValorTotal.TabIndex = 41
        Me.TxtValorTotal.Text = "0,00"
        Me.TxtValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 407)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 16)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Total à Faturar:"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(360, 403)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 53
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(217, 407)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 16)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "Vencimento da Fatura:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(6, 433)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(140, 16)
        Me.Label20.TabIndex = 56
        Me.Label20.Text = "Tipo de Arrecadação:"
        '
        'CmbArrecadacao
        '
        Me.CmbArrecadacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbArrecadacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbArrecadacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbArrecadacao.FormattingEnabled = True
        Me.CmbArrecadacao.Location = New System.Drawing.Point(149, 430)
        Me.CmbArrecadacao.Name = "CmbArrecadacao"
        Me.CmbArrecadacao.Size = New System.Drawing.Size(330, 24)
        Me.CmbArrecadacao.TabIndex = 55
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaNao)
        Me.GroupBox2.Controls.Add(Me.RaSim)
        Me.GroupBox2.Location = New System.Drawing.Point(489, 398)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(111, 56)
        Me.GroupBox2.TabIndex = 57
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cobrar Expediente"
        '
        'RaNao
        '
        Me.RaNao.AutoSize = True
        Me.RaNao.Checked = True
        Me.RaNao.Location = New System.Drawing.Point(56, 25)
        Me.RaNao.Name = "RaNao"
        Me.RaNao.Size = New System.Drawing.Size(45, 17)
        Me.RaNao.TabIndex = 1
        Me.RaNao.TabStop = True
        Me.RaNao.Text = "Não"
        Me.RaNao.UseVisualStyleBackColor = True
        '
        'RaSim
        '
        Me.RaSim.AutoSize = True
        Me.RaSim.Location = New System.Drawing.Point(8, 25)
        Me.RaSim.Name = "RaSim"
        Me.RaSim.Size = New System.Drawing.Size(42, 17)
        Me.RaSim.TabIndex = 0
        Me.RaSim.Text = "Sim"
        Me.RaSim.UseVisualStyleBackColor = True
        '
        'BtGerar
        '
        Me.BtGerar.Image = Global.Arrecadacao.My.Resources.Resources.incluir_off3
        Me.BtGerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGerar.Location = New System.Drawing.Point(614, 412)
        Me.BtGerar.Name = "BtGerar"
        Me.BtGerar.Size = New System.Drawing.Size(134, 31)
        Me.BtGerar.TabIndex = 58
        Me.BtGerar.Text = "Gerar Guia(s) Iss"
        Me.BtGerar.UseVisualStyleBackColor = True
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.FrameConfirma
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.gr_competencia)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CmbTipo)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.CmbCadFiscal)
        Me.GroupBox1.Controls.Add(Me.TxtCpfCnpj)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(748, 80)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Prestador"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 16)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "CPF/CNPJ"
        '
        'TxtCpfCnpj
        '
        Me.TxtCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpj.Location = New System.Drawing.Point(101, 11)
        Me.TxtCpfCnpj.MaxLength = 14
        Me.TxtCpfCnpj.Name = "TxtCpfCnpj"
        Me.TxtCpfCnpj.Size = New System.Drawing.Size(149, 24)
        Me.TxtCpfCnpj.TabIndex = 1
        '
        'CmbCadFiscal
        '
        Me.CmbCadFiscal.DropDownHeight = 200
        Me.CmbCadFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCadFiscal.FormattingEnabled = True
        Me.CmbCadFiscal.IntegralHeight = False
        Me.CmbCadFiscal.Location = New System.Drawing.Point(256, 11)
        Me.CmbCadFiscal.Name = "CmbCadFiscal"
        Me.CmbCadFiscal.Size = New System.Drawing.Size(421, 24)
        Me.CmbCadFiscal.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Image = Global.Arrecadacao.My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(691, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 6
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(83, 14)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(15, 16)
        Me.Label40.TabIndex = 46
        Me.Label40.Text = "?"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(253, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 16)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "período de movimento de:"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataIni.Location = New System.Drawing.Point(421, 48)
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(111, 24)
        Me.TxtDataIni.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(536, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 16)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "até"
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFin.Location = New System.Drawing.Point(566, 48)
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(111, 24)
        Me.TxtDataFin.TabIndex = 5
        '
        'CmbTipo
        '
        Me.CmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipo.FormattingEnabled = True
        Me.CmbTipo.Items.AddRange(New Object() {"1 - Notas Emitidas", "2 - Tomador Serviços", "3 - Prestados no Município - Empresa Fora do Município", "4 - Declarados - Bancos, Cartórios...."})
        Me.CmbTipo.Location = New System.Drawing.Point(45, 48)
        Me.CmbTipo.Name = "CmbTipo"
        Me.CmbTipo.Size = New System.Drawing.Size(205, 24)
        Me.CmbTipo.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 16)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Tipo"
        '
        'gr_competencia
        '
        Me.gr_competencia.Controls.Add(Me.TxtAno)
        Me.gr_competencia.Controls.Add(Me.Label7)
        Me.gr_competencia.Controls.Add(Me.txtmes)
        Me.gr_competencia.Controls.Add(Me.Label6)
        Me.gr_competencia.Location = New System.Drawing.Point(256, 36)
        Me.gr_competencia.Name = "gr_competencia"
        Me.gr_competencia.Size = New System.Drawing.Size(421, 40)
        Me.gr_competencia.TabIndex = 134
        Me.gr_competencia.TabStop = False
        Me.gr_competencia.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(118, 16)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "competência Mês:"
        '
        'txtmes
        '
        Me.txtmes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtmes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmes.FormattingEnabled = True
        Me.txtmes.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.txtmes.Location = New System.Drawing.Point(127, 12)
        Me.txtmes.Name = "txtmes"
        Me.txtmes.Size = New System.Drawing.Size(46, 24)
        Me.txtmes.TabIndex = 49
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(179, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 16)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "Ano:"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(220, 12)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(44, 24)
        Me.TxtAno.TabIndex = 51
        Me.TxtAno.Text = "9999"
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.cpfcnpj, Me.razaosocial, Me.total})
        Me.GridItens.Location = New System.Drawing.Point(14, 104)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(748, 258)
        Me.GridItens.TabIndex = 131
        '
        'total
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.total.DefaultCellStyle = DataGridViewCellStyle1
        Me.total.HeaderText = "Total da Guia - ISS"
        Me.total.Name = "total"
        Me.total.ReadOnly = True
        Me.total.Width = 180
        '
        'razaosocial
        '
        Me.razaosocial.HeaderText = "Nome / Razão Social"
        Me.razaosocial.Name = "razaosocial"
        Me.razaosocial.ReadOnly = True
        Me.razaosocial.Width = 400
        '
        'cpfcnpj
        '
        Me.cpfcnpj.HeaderText = "Cpf / Cnpj"
        Me.cpfcnpj.Name = "cpfcnpj"
        Me.cpfcnpj.ReadOnly = True
        Me.cpfcnpj.Width = 130
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'BtMarcar
        '
        Me.BtMarcar.Image = Global.Arrecadacao.My.Resources.Resources.icon_primary_confirma1
        Me.BtMarcar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtMarcar.Location = New System.Drawing.Point(242, 362)
        Me.BtMarcar.Name = "BtMarcar"
        Me.BtMarcar.Size = New System.Drawing.Size(144, 22)
        Me.BtMarcar.TabIndex = 132
        Me.BtMarcar.Text = "Marcar Todos"
        Me.BtMarcar.UseVisualStyleBackColor = True
        '
        'btDesmarcar
        '
        Me.btDesmarcar.Image = Global.Arrecadacao.My.Resources.Resources.cancelar4
        Me.btDesmarcar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDesmarcar.Location = New System.Drawing.Point(392, 362)
        Me.btDesmarcar.Name = "btDesmarcar"
        Me.btDesmarcar.Size = New System.Drawing.Size(144, 22)
        Me.btDesmarcar.TabIndex = 133
        Me.btDesmarcar.Text = "Desmarcar Todos"
        Me.btDesmarcar.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = Global.Arrecadacao.My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(347, 183)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 2
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.PictureCarregando)
        Me.FrameConfirma.Controls.Add(Me.btDesmarcar)
        Me.FrameConfirma.Controls.Add(Me.BtMarcar)
        Me.FrameConfirma.Controls.Add(Me.GridItens)
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = Global.Arrecadacao.My.Resources.Resources.servidor
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.Center
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(-7, -1)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(777, 397)
        Me.FrameConfirma.TabIndex = 0
        '
        'FrmNotaEletronica_FaturaMensal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 457)
        Me.Controls.Add(Me.BtGerar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.CmbArrecadacao)
        Me.Controls.Add(Me.TxtVencimento)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtValorTotal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmNotaEletronica_FaturaMensal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NOTA ELETRÔNICA - Fatura Mensal"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gr_competencia.ResumeLayout(False)
        Me.gr_competencia.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameConfirma.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
