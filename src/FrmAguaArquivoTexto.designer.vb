Partial Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'NÃO o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAguaArquivoTexto))
        Me.btnGerar = New System.Windows.Forms.Button
        Me.txtMensagem1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtExercicio = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtMes = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtVencimento = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtProxLeitura = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.gpbRazaoRota = New System.Windows.Forms.GroupBox
        Me.GridRazaoRota = New System.Windows.Forms.DataGridView
        Me.razao = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.rota = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.TxtRota = New System.Windows.Forms.TextBox
        Me.TxtRazao = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.gpbSequenciaEntrega = New System.Windows.Forms.GroupBox
        Me.txtSequenciaIni = New System.Windows.Forms.TextBox
        Me.txtSequenciaFin = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbTipo = New System.Windows.Forms.ComboBox
        Me.btnLimpar = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtCaminho = New System.Windows.Forms.TextBox
        Me.btnLocalizar = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.openDlg = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.ChLogradouro = New System.Windows.Forms.RadioButton
        Me.chkRotaLeitura = New System.Windows.Forms.RadioButton
        Me.chkSequenciaEntrega = New System.Windows.Forms.RadioButton
        Me.chkRazaoRota = New System.Windows.Forms.RadioButton
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.gpbRotaLeitura = New System.Windows.Forms.GroupBox
        Me.chkMarcarTodos = New System.Windows.Forms.CheckBox
        Me.GridRotaLeitura = New System.Windows.Forms.DataGridView
        Me.checkRota = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.check = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.codigoLogradouro = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.nomeLogradouro = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbRotaLeitura = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.CmbArrecadacao = New System.Windows.Forms.ComboBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.CmbLeiturista = New System.Windows.Forms.ComboBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.ChVencOpc = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.ChIgnorar = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gpbRazaoRota.SuspendLayout()
        CType(Me.GridRazaoRota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbSequenciaEntrega.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.gpbRotaLeitura.SuspendLayout()
        CType(Me.GridRotaLeitura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGerar
        '
        Me.btnGerar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGerar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGerar.Image = My.Resources.Resources.txt_32x32
        Me.btnGerar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnGerar.Location = New System.Drawing.Point(589, 594)
        Me.btnGerar.Name = "btnGerar"
        Me.btnGerar.Size = New System.Drawing.Size(106, 64)
        Me.btnGerar.TabIndex = 10
        Me.btnGerar.Text = "Gerar Arquivo"
        Me.btnGerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGerar.UseVisualStyleBackColor = True
        '
        'txtMensagem1
        '
        Me.txtMensagem1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMensagem1.Location = New System.Drawing.Point(11, 19)
        Me.txtMensagem1.MaxLength = 180
        Me.txtMensagem1.Multiline = True
        Me.txtMensagem1.Name = "txtMensagem1"
        Me.txtMensagem1.Size = New System.Drawing.Size(555, 37)
        Me.txtMensagem1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(471, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 7)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "* Máximo de 180 caracteres"
        '
        'txtExercicio
        '
        Me.txtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExercicio.Location = New System.Drawing.Point(11, 31)
        Me.txtExercicio.MaxLength = 4
        Me.txtExercicio.Name = "txtExercicio"
        Me.txtExercicio.Size = New System.Drawing.Size(45, 24)
        Me.txtExercicio.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Ano"
        '
        'txtMes
        '
        Me.txtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMes.Location = New System.Drawing.Point(62, 31)
        Me.txtMes.MaxLength = 2
        Me.txtMes.Name = "txtMes"
        Me.txtMes.Size = New System.Drawing.Size(31, 24)
        Me.txtMes.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(59, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Mês"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Vencimento"
        '
        'txtVencimento
        '
        Me.txtVencimento.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtVencimento.Location = New System.Drawing.Point(6, 30)
        Me.txtVencimento.Name = "txtVencimento"
        Me.txtVencimento.Size = New System.Drawing.Size(112, 24)
        Me.txtVencimento.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(127, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Próxima Leitura"
        '
        'txtProxLeitura
        '
        Me.txtProxLeitura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProxLeitura.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtProxLeitura.Location = New System.Drawing.Point(130, 30)
        Me.txtProxLeitura.Name = "txtProxLeitura"
        Me.txtProxLeitura.Size = New System.Drawing.Size(112, 24)
        Me.txtProxLeitura.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtMes)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 131)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(106, 64)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Referência"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtVencimento)
        Me.GroupBox2.Controls.Add(Me.txtProxLeitura)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(120, 131)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(252, 64)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'gpbRazaoRota
        '
        Me.gpbRazaoRota.Controls.Add(Me.GridRazaoRota)
        Me.gpbRazaoRota.Controls.Add(Me.Button3)
        Me.gpbRazaoRota.Controls.Add(Me.Button4)
        Me.gpbRazaoRota.Controls.Add(Me.TxtRota)
        Me.gpbRazaoRota.Controls.Add(Me.TxtRazao)
        Me.gpbRazaoRota.Controls.Add(Me.Label10)
        Me.gpbRazaoRota.Controls.Add(Me.Label8)
        Me.gpbRazaoRota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbRazaoRota.Location = New System.Drawing.Point(8, 251)
        Me.gpbRazaoRota.Name = "gpbRazaoRota"
        Me.gpbRazaoRota.Size = New System.Drawing.Size(497, 146)
        Me.gpbRazaoRota.TabIndex = 6
        Me.gpbRazaoRota.TabStop = False
        Me.gpbRazaoRota.Text = "Razão/Rota"
        '
        'GridRazaoRota
        '
        Me.GridRazaoRota.AllowUserToAddRows = False
        Me.GridRazaoRota.AllowUserToDeleteRows = False
        Me.GridRazaoRota.AllowUserToResizeColumns = False
        Me.GridRazaoRota.AllowUserToResizeRows = False
        Me.GridRazaoRota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridRazaoRota.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.razao, Me.rota})
        Me.GridRazaoRota.Location = New System.Drawing.Point(11, 51)
        Me.GridRazaoRota.MultiSelect = False
        Me.GridRazaoRota.Name = "GridRazaoRota"
        Me.GridRazaoRota.RowHeadersVisible = False
        Me.GridRazaoRota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridRazaoRota.Size = New System.Drawing.Size(479, 86)
        Me.GridRazaoRota.TabIndex = 6
        '
        'razao
        '
        Me.razao.HeaderText = "Razão"
        Me.razao.Name = "razao"
        Me.razao.ReadOnly = True
        Me.razao.Width = 120
        '
        'rota
        '
        Me.rota.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.rota.HeaderText = "Rota"
        Me.rota.Name = "rota"
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.excluir
        Me.Button3.Location = New System.Drawing.Point(243, 19)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 27)
        Me.Button3.TabIndex = 5
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.incluir_off
        Me.Button4.Location = New System.Drawing.Point(212, 19)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(25, 27)
        Me.Button4.TabIndex = 4
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TxtRota
        '
        Me.TxtRota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRota.Location = New System.Drawing.Point(156, 21)
        Me.TxtRota.MaxLength = 4
        Me.TxtRota.Name = "TxtRota"
        Me.TxtRota.Size = New System.Drawing.Size(50, 24)
        Me.TxtRota.TabIndex = 3
        '
        'TxtRazao
        '
        Me.TxtRazao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazao.Location = New System.Drawing.Point(56, 21)
        Me.TxtRazao.MaxLength = 4
        Me.TxtRazao.Name = "TxtRazao"
        Me.TxtRazao.Size = New System.Drawing.Size(50, 24)
        Me.TxtRazao.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(119, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Rota"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Razão"
        '
        'gpbSequenciaEntrega
        '
        Me.gpbSequenciaEntrega.Controls.Add(Me.txtSequenciaIni)
        Me.gpbSequenciaEntrega.Controls.Add(Me.txtSequenciaFin)
        Me.gpbSequenciaEntrega.Controls.Add(Me.Label13)
        Me.gpbSequenciaEntrega.Controls.Add(Me.Label14)
        Me.gpbSequenciaEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbSequenciaEntrega.Location = New System.Drawing.Point(511, 251)
        Me.gpbSequenciaEntrega.Name = "gpbSequenciaEntrega"
        Me.gpbSequenciaEntrega.Size = New System.Drawing.Size(184, 54)
        Me.gpbSequenciaEntrega.TabIndex = 7
        Me.gpbSequenciaEntrega.TabStop = False
        Me.gpbSequenciaEntrega.Text = "Sequência de entrega"
        '
        'txtSequenciaIni
        '
        Me.txtSequenciaIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSequenciaIni.Location = New System.Drawing.Point(36, 21)
        Me.txtSequenciaIni.MaxLength = 4
        Me.txtSequenciaIni.Name = "txtSequenciaIni"
        Me.txtSequenciaIni.Size = New System.Drawing.Size(50, 24)
        Me.txtSequenciaIni.TabIndex = 1
        '
        'txtSequenciaFin
        '
        Me.txtSequenciaFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSequenciaFin.Location = New System.Drawing.Point(116, 21)
        Me.txtSequenciaFin.MaxLength = 4
        Me.txtSequenciaFin.Name = "txtSequenciaFin"
        Me.txtSequenciaFin.Size = New System.Drawing.Size(50, 24)
        Me.txtSequenciaFin.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(92, 26)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 16)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "à"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 16)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "de"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(79, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 7)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "(opcional)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Tipo do arquivo"
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"Inovação", "JTDR Informática"})
        Me.cmbTipo.Location = New System.Drawing.Point(11, 29)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(219, 21)
        Me.cmbTipo.TabIndex = 1
        '
        'btnLimpar
        '
        Me.btnLimpar.Image = My.Resources.Resources.limpar
        Me.btnLimpar.Location = New System.Drawing.Point(642, 23)
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(36, 36)
        Me.btnLimpar.TabIndex = 5
        Me.btnLimpar.Text = " "
        Me.btnLimpar.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(239, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 16)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Local do Arquivo"
        '
        'txtCaminho
        '
        Me.txtCaminho.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaminho.Location = New System.Drawing.Point(242, 28)
        Me.txtCaminho.Name = "txtCaminho"
        Me.txtCaminho.Size = New System.Drawing.Size(350, 24)
        Me.txtCaminho.TabIndex = 3
        '
        'btnLocalizar
        '
        Me.btnLocalizar.Image = My.Resources.Resources.open_file
        Me.btnLocalizar.Location = New System.Drawing.Point(598, 23)
        Me.btnLocalizar.Name = "btnLocalizar"
        Me.btnLocalizar.Size = New System.Drawing.Size(38, 36)
        Me.btnLocalizar.TabIndex = 4
        Me.btnLocalizar.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnLimpar)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.cmbTipo)
        Me.GroupBox4.Controls.Add(Me.txtCaminho)
        Me.GroupBox4.Controls.Add(Me.btnLocalizar)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 1)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(687, 66)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'openDlg
        '
        Me.openDlg.Description = "Localizar arquivo para exportação"
        Me.openDlg.SelectedPath = "C:\"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ChLogradouro)
        Me.GroupBox5.Controls.Add(Me.chkRotaLeitura)
        Me.GroupBox5.Controls.Add(Me.chkSequenciaEntrega)
        Me.GroupBox5.Controls.Add(Me.chkRazaoRota)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(8, 201)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(687, 47)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Parâmetro de Busca"
        '
        'ChLogradouro
        '
        Me.ChLogradouro.AutoSize = True
        Me.ChLogradouro.Location = New System.Drawing.Point(409, 17)
        Me.ChLogradouro.Name = "ChLogradouro"
        Me.ChLogradouro.Size = New System.Drawing.Size(201, 20)
        Me.ChLogradouro.TabIndex = 3
        Me.ChLogradouro.Text = "Código Logradouro \ Número"
        Me.ChLogradouro.UseVisualStyleBackColor = True
        '
        'chkRotaLeitura
        '
        Me.chkRotaLeitura.AutoSize = True
        Me.chkRotaLeitura.Location = New System.Drawing.Point(284, 17)
        Me.chkRotaLeitura.Name = "chkRotaLeitura"
        Me.chkRotaLeitura.Size = New System.Drawing.Size(113, 20)
        Me.chkRotaLeitura.TabIndex = 2
        Me.chkRotaLeitura.Text = "Rota de leitura"
        Me.chkRotaLeitura.UseVisualStyleBackColor = True
        '
        'chkSequenciaEntrega
        '
        Me.chkSequenciaEntrega.AutoSize = True
        Me.chkSequenciaEntrega.Location = New System.Drawing.Point(118, 17)
        Me.chkSequenciaEntrega.Name = "chkSequenciaEntrega"
        Me.chkSequenciaEntrega.Size = New System.Drawing.Size(160, 20)
        Me.chkSequenciaEntrega.TabIndex = 1
        Me.chkSequenciaEntrega.Text = "Sequência de Entrega"
        Me.chkSequenciaEntrega.UseVisualStyleBackColor = True
        '
        'chkRazaoRota
        '
        Me.chkRazaoRota.AutoSize = True
        Me.chkRazaoRota.Checked = True
        Me.chkRazaoRota.Location = New System.Drawing.Point(11, 17)
        Me.chkRazaoRota.Name = "chkRazaoRota"
        Me.chkRazaoRota.Size = New System.Drawing.Size(99, 20)
        Me.chkRazaoRota.TabIndex = 0
        Me.chkRazaoRota.TabStop = True
        Me.chkRazaoRota.Text = "Razão/Rota"
        Me.chkRazaoRota.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.txtMensagem1)
        Me.GroupBox7.Controls.Add(Me.Label2)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(8, 588)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(575, 70)
        Me.GroupBox7.TabIndex = 9
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Mensagem"
        '
        'gpbRotaLeitura
        '
        Me.gpbRotaLeitura.Controls.Add(Me.chkMarcarTodos)
        Me.gpbRotaLeitura.Controls.Add(Me.GridRotaLeitura)
        Me.gpbRotaLeitura.Controls.Add(Me.Label1)
        Me.gpbRotaLeitura.Controls.Add(Me.cmbRotaLeitura)
        Me.gpbRotaLeitura.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbRotaLeitura.Location = New System.Drawing.Point(8, 400)
        Me.gpbRotaLeitura.Name = "gpbRotaLeitura"
        Me.gpbRotaLeitura.Size = New System.Drawing.Size(687, 188)
        Me.gpbRotaLeitura.TabIndex = 8
        Me.gpbRotaLeitura.TabStop = False
        Me.gpbRotaLeitura.Text = "Rota de leitura"
        '
        'chkMarcarTodos
        '
        Me.chkMarcarTodos.AutoSize = True
        Me.chkMarcarTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMarcarTodos.Location = New System.Drawing.Point(11, 168)
        Me.chkMarcarTodos.Name = "chkMarcarTodos"
        Me.chkMarcarTodos.Size = New System.Drawing.Size(91, 17)
        Me.chkMarcarTodos.TabIndex = 5
        Me.chkMarcarTodos.Text = "Marcar todos "
        Me.chkMarcarTodos.UseVisualStyleBackColor = True
        '
        'GridRotaLeitura
        '
        Me.GridRotaLeitura.AllowUserToAddRows = False
        Me.GridRotaLeitura.AllowUserToDeleteRows = False
        Me.GridRotaLeitura.AllowUserToResizeColumns = False
        Me.GridRotaLeitura.AllowUserToResizeRows = False
        Me.GridRotaLeitura.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridRotaLeitura.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.checkRota, Me.check, Me.codigoLogradouro, Me.nomeLogradouro})
        Me.GridRotaLeitura.Location = New System.Drawing.Point(11, 51)
        Me.GridRotaLeitura.MultiSelect = False
        Me.GridRotaLeitura.Name = "GridRotaLeitura"
        Me.GridRotaLeitura.RowHeadersVisible = False
        Me.GridRotaLeitura.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridRotaLeitura.Size = New System.Drawing.Size(667, 114)
        Me.GridRotaLeitura.TabIndex = 4
        '
        'checkRota
        '
        Me.checkRota.HeaderText = "checkRota"
        Me.checkRota.Name = "checkRota"
        Me.checkRota.ReadOnly = True
        Me.checkRota.Visible = False
        '
        'check
        '
        Me.check.HeaderText = "Marcar"
        Me.check.Name = "check"
        '
        'codigoLogradouro
        '
        Me.codigoLogradouro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.codigoLogradouro.HeaderText = "Codigo"
        Me.codigoLogradouro.Name = "codigoLogradouro"
        Me.codigoLogradouro.ReadOnly = True
        Me.codigoLogradouro.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.codigoLogradouro.Width = 58
        '
        'nomeLogradouro
        '
        Me.nomeLogradouro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.nomeLogradouro.HeaderText = "Logradouro"
        Me.nomeLogradouro.Name = "nomeLogradouro"
        Me.nomeLogradouro.ReadOnly = True
        Me.nomeLogradouro.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Rota:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbRotaLeitura
        '
        Me.cmbRotaLeitura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRotaLeitura.FormattingEnabled = True
        Me.cmbRotaLeitura.Location = New System.Drawing.Point(49, 21)
        Me.cmbRotaLeitura.Name = "cmbRotaLeitura"
        Me.cmbRotaLeitura.Size = New System.Drawing.Size(73, 24)
        Me.cmbRotaLeitura.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.CmbArrecadacao)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 66)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(687, 63)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(8, 10)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(137, 16)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Tipo de Arrecadação"
        '
        'CmbArrecadacao
        '
        Me.CmbArrecadacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbArrecadacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbArrecadacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbArrecadacao.FormattingEnabled = True
        Me.CmbArrecadacao.Location = New System.Drawing.Point(11, 29)
        Me.CmbArrecadacao.Name = "CmbArrecadacao"
        Me.CmbArrecadacao.Size = New System.Drawing.Size(667, 24)
        Me.CmbArrecadacao.TabIndex = 1
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.CmbLeiturista)
        Me.GroupBox6.Location = New System.Drawing.Point(378, 131)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(317, 64)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Leiturista"
        '
        'CmbLeiturista
        '
        Me.CmbLeiturista.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLeiturista.FormattingEnabled = True
        Me.CmbLeiturista.Location = New System.Drawing.Point(9, 32)
        Me.CmbLeiturista.Name = "CmbLeiturista"
        Me.CmbLeiturista.Size = New System.Drawing.Size(299, 21)
        Me.CmbLeiturista.TabIndex = 1
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ChVencOpc)
        Me.GroupBox8.Controls.Add(Me.Label15)
        Me.GroupBox8.Controls.Add(Me.ChIgnorar)
        Me.GroupBox8.Location = New System.Drawing.Point(511, 311)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(184, 86)
        Me.GroupBox8.TabIndex = 11
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Parâmetros"
        '
        'ChVencOpc
        '
        Me.ChVencOpc.AutoSize = True
        Me.ChVencOpc.Location = New System.Drawing.Point(6, 60)
        Me.ChVencOpc.Name = "ChVencOpc"
        Me.ChVencOpc.Size = New System.Drawing.Size(170, 17)
        Me.ChVencOpc.TabIndex = 2
        Me.ChVencOpc.Text = "Desconsidera Venct. Opcional"
        Me.ChVencOpc.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(19, 36)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = " no mês referente."
        '
        'ChIgnorar
        '
        Me.ChIgnorar.AutoSize = True
        Me.ChIgnorar.Location = New System.Drawing.Point(6, 19)
        Me.ChIgnorar.Name = "ChIgnorar"
        Me.ChIgnorar.Size = New System.Drawing.Size(163, 17)
        Me.ChIgnorar.TabIndex = 0
        Me.ChIgnorar.Text = "Ignorar Ligações com Leitura"
        Me.ChIgnorar.UseVisualStyleBackColor = True
        '
        'FrmAguaArquivoTexto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(703, 660)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.gpbSequenciaEntrega)
        Me.Controls.Add(Me.gpbRotaLeitura)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGerar)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.gpbRazaoRota)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmAguaArquivoTexto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Água - Exportação de Arquivo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gpbRazaoRota.ResumeLayout(False)
        Me.gpbRazaoRota.PerformLayout()
        CType(Me.GridRazaoRota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbSequenciaEntrega.ResumeLayout(False)
        Me.gpbSequenciaEntrega.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.gpbRotaLeitura.ResumeLayout(False)
        Me.gpbRotaLeitura.PerformLayout()
        CType(Me.GridRotaLeitura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
