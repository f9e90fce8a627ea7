<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGerarNotificacaoDebito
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.ChSimplificada = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TxtLimiteVencto = New System.Windows.Forms.TextBox()
        Me.TxtQtdParcela = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RaUnificaNao = New System.Windows.Forms.RadioButton()
        Me.RaUnificaSim = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TxtValores_Acima = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Ra_Parc_Somente = New System.Windows.Forms.RadioButton()
        Me.Ra_Parc_Todos = New System.Windows.Forms.RadioButton()
        Me.Ra_Parc_Vencidos = New System.Windows.Forms.RadioButton()
        Me.Ra_Parc_Nao = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtSubDivida = New System.Windows.Forms.TextBox()
        Me.TxtDivida = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtAnoFin = New System.Windows.Forms.TextBox()
        Me.TxtCadastroFin = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCadastroIni = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtAnoIni = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupAtualiza = New System.Windows.Forms.GroupBox()
        Me.ChJuros = New System.Windows.Forms.CheckBox()
        Me.ChMulta = New System.Windows.Forms.CheckBox()
        Me.ChCorrecao = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaDoAno = New System.Windows.Forms.RadioButton()
        Me.RaExecutados = New System.Windows.Forms.RadioButton()
        Me.RaAbertoDA = New System.Windows.Forms.RadioButton()
        Me.RaTodos = New System.Windows.Forms.RadioButton()
        Me.LblTotal = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LblRegistros = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChSelecionar = New System.Windows.Forms.CheckBox()
        Me.LblProcessando = New System.Windows.Forms.Label()
        Me.LblRegistrosSEL = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.selecao = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupAtualiza.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(341, 257)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 147
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.selecao, Me.contribuinte, Me.nome, Me.sistema, Me.cadastro, Me.corrigido})
        Me.GridItens.Location = New System.Drawing.Point(3, 257)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(760, 210)
        Me.GridItens.TabIndex = 146
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.ChSimplificada)
        Me.Frame.Controls.Add(Me.GroupBox6)
        Me.Frame.Controls.Add(Me.Button3)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.GroupBox5)
        Me.Frame.Controls.Add(Me.Button2)
        Me.Frame.Controls.Add(Me.GroupBox4)
        Me.Frame.Controls.Add(Me.GroupBox3)
        Me.Frame.Controls.Add(Me.GroupBox2)
        Me.Frame.Controls.Add(Me.GroupAtualiza)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Location = New System.Drawing.Point(3, 3)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(760, 248)
        Me.Frame.TabIndex = 0
        '
        'ChSimplificada
        '
        Me.ChSimplificada.AutoSize = True
        Me.ChSimplificada.Checked = True
        Me.ChSimplificada.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChSimplificada.Location = New System.Drawing.Point(10, 215)
        Me.ChSimplificada.Name = "ChSimplificada"
        Me.ChSimplificada.Size = New System.Drawing.Size(147, 17)
        Me.ChSimplificada.TabIndex = 76
        Me.ChSimplificada.Text = "Gerar Versão Simplificada"
        Me.ChSimplificada.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TxtLimiteVencto)
        Me.GroupBox6.Controls.Add(Me.TxtQtdParcela)
        Me.GroupBox6.Location = New System.Drawing.Point(408, 156)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(199, 43)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Qtd. Parcela          Limite Vencto."
        '
        'TxtLimiteVencto
        '
        Me.TxtLimiteVencto.BackColor = System.Drawing.Color.White
        Me.TxtLimiteVencto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLimiteVencto.Location = New System.Drawing.Point(89, 14)
        Me.TxtLimiteVencto.MaxLength = 10
        Me.TxtLimiteVencto.Name = "TxtLimiteVencto"
        Me.TxtLimiteVencto.Size = New System.Drawing.Size(86, 24)
        Me.TxtLimiteVencto.TabIndex = 2
        Me.TxtLimiteVencto.Text = "99/99/9999"
        '
        'TxtQtdParcela
        '
        Me.TxtQtdParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtdParcela.Location = New System.Drawing.Point(21, 15)
        Me.TxtQtdParcela.MaxLength = 4
        Me.TxtQtdParcela.Name = "TxtQtdParcela"
        Me.TxtQtdParcela.Size = New System.Drawing.Size(43, 24)
        Me.TxtQtdParcela.TabIndex = 1
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.limpar
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(340, 207)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(85, 36)
        Me.Button3.TabIndex = 11
        Me.Button3.Text = "Limpar"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(120, 26)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(633, 24)
        Me.CmbContribuinte.TabIndex = 1
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(10, 26)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(7, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 75
        Me.Label9.Text = "Contribuinte"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RaUnificaNao)
        Me.GroupBox5.Controls.Add(Me.RaUnificaSim)
        Me.GroupBox5.Location = New System.Drawing.Point(613, 156)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(140, 43)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Unificar por Contribuinte?"
        '
        'RaUnificaNao
        '
        Me.RaUnificaNao.AutoSize = True
        Me.RaUnificaNao.Location = New System.Drawing.Point(65, 19)
        Me.RaUnificaNao.Name = "RaUnificaNao"
        Me.RaUnificaNao.Size = New System.Drawing.Size(45, 17)
        Me.RaUnificaNao.TabIndex = 2
        Me.RaUnificaNao.Text = "Não"
        Me.RaUnificaNao.UseVisualStyleBackColor = True
        '
        'RaUnificaSim
        '
        Me.RaUnificaSim.AutoSize = True
        Me.RaUnificaSim.Checked = True
        Me.RaUnificaSim.Location = New System.Drawing.Point(10, 19)
        Me.RaUnificaSim.Name = "RaUnificaSim"
        Me.RaUnificaSim.Size = New System.Drawing.Size(42, 17)
        Me.RaUnificaSim.TabIndex = 0
        Me.RaUnificaSim.TabStop = True
        Me.RaUnificaSim.Text = "Sim"
        Me.RaUnificaSim.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.icon_cadastro
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(431, 207)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 36)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Gerar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TxtValores_Acima)
        Me.GroupBox4.Location = New System.Drawing.Point(294, 156)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(108, 43)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Valores Acima de:"
        '
        'TxtValores_Acima
        '
        Me.TxtValores_Acima.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValores_Acima.Location = New System.Drawing.Point(10, 16)
        Me.TxtValores_Acima.MaxLength = 15
        Me.TxtValores_Acima.Name = "TxtValores_Acima"
        Me.TxtValores_Acima.Size = New System.Drawing.Size(86, 22)
        Me.TxtValores_Acima.TabIndex = 6
        Me.TxtValores_Acima.Text = "0,00"
        Me.TxtValores_Acima.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Ra_Parc_Somente)
        Me.GroupBox3.Controls.Add(Me.Ra_Parc_Todos)
        Me.GroupBox3.Controls.Add(Me.Ra_Parc_Vencidos)
        Me.GroupBox3.Controls.Add(Me.Ra_Parc_Nao)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 156)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(284, 43)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Parcelamento(s)?"
        '
        'Ra_Parc_Somente
        '
        Me.Ra_Parc_Somente.AutoSize = True
        Me.Ra_Parc_Somente.Location = New System.Drawing.Point(211, 19)
        Me.Ra_Parc_Somente.Name = "Ra_Parc_Somente"
        Me.Ra_Parc_Somente.Size = New System.Drawing.Size(67, 17)
        Me.Ra_Parc_Somente.TabIndex = 4
        Me.Ra_Parc_Somente.Text = "Somente"
        Me.Ra_Parc_Somente.UseVisualStyleBackColor = True
        '
        'Ra_Parc_Todos
        '
        Me.Ra_Parc_Todos.AutoSize = True
        Me.Ra_Parc_Todos.Location = New System.Drawing.Point(142, 19)
        Me.Ra_Parc_Todos.Name = "Ra_Parc_Todos"
        Me.Ra_Parc_Todos.Size = New System.Drawing.Size(55, 17)
        Me.Ra_Parc_Todos.TabIndex = 3
        Me.Ra_Parc_Todos.Text = "Todos"
        Me.Ra_Parc_Todos.UseVisualStyleBackColor = True
        '
        'Ra_Parc_Vencidos
        '
        Me.Ra_Parc_Vencidos.AutoSize = True
        Me.Ra_Parc_Vencidos.Location = New System.Drawing.Point(67, 19)
        Me.Ra_Parc_Vencidos.Name = "Ra_Parc_Vencidos"
        Me.Ra_Parc_Vencidos.Size = New System.Drawing.Size(69, 17)
        Me.Ra_Parc_Vencidos.TabIndex = 2
        Me.Ra_Parc_Vencidos.Text = "Vencidos"
        Me.Ra_Parc_Vencidos.UseVisualStyleBackColor = True
        '
        'Ra_Parc_Nao
        '
        Me.Ra_Parc_Nao.AutoSize = True
        Me.Ra_Parc_Nao.Checked = True
        Me.Ra_Parc_Nao.Location = New System.Drawing.Point(6, 19)
        Me.Ra_Parc_Nao.Name = "Ra_Parc_Nao"
        Me.Ra_Parc_Nao.Size = New System.Drawing.Size(45, 17)
        Me.Ra_Parc_Nao.TabIndex = 0
        Me.Ra_Parc_Nao.TabStop = True
        Me.Ra_Parc_Nao.Text = "Não"
        Me.Ra_Parc_Nao.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TxtSubDivida)
        Me.GroupBox2.Controls.Add(Me.TxtDivida)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TxtAnoFin)
        Me.GroupBox2.Controls.Add(Me.TxtCadastroFin)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.CmbSistema)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxtCadastroIni)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TxtAnoIni)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 52)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(749, 56)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(686, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 16)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "D     SD"
        '
        'TxtSubDivida
        '
        Me.TxtSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSubDivida.Location = New System.Drawing.Point(712, 28)
        Me.TxtSubDivida.MaxLength = 4
        Me.TxtSubDivida.Name = "TxtSubDivida"
        Me.TxtSubDivida.Size = New System.Drawing.Size(24, 24)
        Me.TxtSubDivida.TabIndex = 7
        '
        'TxtDivida
        '
        Me.TxtDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDivida.Location = New System.Drawing.Point(682, 28)
        Me.TxtDivida.MaxLength = 4
        Me.TxtDivida.Name = "TxtDivida"
        Me.TxtDivida.Size = New System.Drawing.Size(24, 24)
        Me.TxtDivida.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(589, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 16)
        Me.Label5.TabIndex = 64
        Me.Label5.Text = "Até"
        '
        'TxtAnoFin
        '
        Me.TxtAnoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoFin.Location = New System.Drawing.Point(622, 28)
        Me.TxtAnoFin.MaxLength = 4
        Me.TxtAnoFin.Name = "TxtAnoFin"
        Me.TxtAnoFin.Size = New System.Drawing.Size(43, 24)
        Me.TxtAnoFin.TabIndex = 5
        '
        'TxtCadastroFin
        '
        Me.TxtCadastroFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFin.Location = New System.Drawing.Point(399, 28)
        Me.TxtCadastroFin.MaxLength = 14
        Me.TxtCadastroFin.Name = "TxtCadastroFin"
        Me.TxtCadastroFin.Size = New System.Drawing.Size(135, 24)
        Me.TxtCadastroFin.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(398, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 16)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Cadastro Final"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(6, 28)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(240, 24)
        Me.CmbSistema.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Sistema"
        '
        'TxtCadastroIni
        '
        Me.TxtCadastroIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroIni.Location = New System.Drawing.Point(258, 28)
        Me.TxtCadastroIni.MaxLength = 14
        Me.TxtCadastroIni.Name = "TxtCadastroIni"
        Me.TxtCadastroIni.Size = New System.Drawing.Size(135, 24)
        Me.TxtCadastroIni.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(257, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Cadastro Inicial"
        '
        'TxtAnoIni
        '
        Me.TxtAnoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoIni.Location = New System.Drawing.Point(540, 28)
        Me.TxtAnoIni.MaxLength = 4
        Me.TxtAnoIni.Name = "TxtAnoIni"
        Me.TxtAnoIni.Size = New System.Drawing.Size(43, 24)
        Me.TxtAnoIni.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(570, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Exercício"
        '
        'GroupAtualiza
        '
        Me.GroupAtualiza.Controls.Add(Me.ChJuros)
        Me.GroupAtualiza.Controls.Add(Me.ChMulta)
        Me.GroupAtualiza.Controls.Add(Me.ChCorrecao)
        Me.GroupAtualiza.Controls.Add(Me.Label12)
        Me.GroupAtualiza.Controls.Add(Me.TxtVencimento)
        Me.GroupAtualiza.Location = New System.Drawing.Point(4, 110)
        Me.GroupAtualiza.Name = "GroupAtualiza"
        Me.GroupAtualiza.Size = New System.Drawing.Size(421, 43)
        Me.GroupAtualiza.TabIndex = 3
        Me.GroupAtualiza.TabStop = False
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChJuros.Location = New System.Drawing.Point(363, 17)
        Me.ChJuros.Name = "ChJuros"
        Me.ChJuros.Size = New System.Drawing.Size(51, 17)
        Me.ChJuros.TabIndex = 36
        Me.ChJuros.Text = "Juros"
        Me.ChJuros.UseVisualStyleBackColor = True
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
        Me.TxtVencimento.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(249, 207)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 36)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Visualizar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaDoAno)
        Me.GroupBox1.Controls.Add(Me.RaExecutados)
        Me.GroupBox1.Controls.Add(Me.RaAbertoDA)
        Me.GroupBox1.Controls.Add(Me.RaTodos)
        Me.GroupBox1.Location = New System.Drawing.Point(433, 110)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 43)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Débitos"
        '
        'RaDoAno
        '
        Me.RaDoAno.AutoSize = True
        Me.RaDoAno.Location = New System.Drawing.Point(218, 19)
        Me.RaDoAno.Name = "RaDoAno"
        Me.RaDoAno.Size = New System.Drawing.Size(59, 17)
        Me.RaDoAno.TabIndex = 5
        Me.RaDoAno.Text = "do Ano"
        Me.RaDoAno.UseVisualStyleBackColor = True
        '
        'RaExecutados
        '
        Me.RaExecutados.AutoSize = True
        Me.RaExecutados.Location = New System.Drawing.Point(156, 19)
        Me.RaExecutados.Name = "RaExecutados"
        Me.RaExecutados.Size = New System.Drawing.Size(47, 17)
        Me.RaExecutados.TabIndex = 4
        Me.RaExecutados.Text = "CDA"
        Me.RaExecutados.UseVisualStyleBackColor = True
        '
        'RaAbertoDA
        '
        Me.RaAbertoDA.AutoSize = True
        Me.RaAbertoDA.Checked = True
        Me.RaAbertoDA.Location = New System.Drawing.Point(67, 19)
        Me.RaAbertoDA.Name = "RaAbertoDA"
        Me.RaAbertoDA.Size = New System.Drawing.Size(74, 17)
        Me.RaAbertoDA.TabIndex = 2
        Me.RaAbertoDA.TabStop = True
        Me.RaAbertoDA.Text = "Aberto DA"
        Me.RaAbertoDA.UseVisualStyleBackColor = True
        '
        'RaTodos
        '
        Me.RaTodos.AutoSize = True
        Me.RaTodos.Location = New System.Drawing.Point(6, 19)
        Me.RaTodos.Name = "RaTodos"
        Me.RaTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaTodos.TabIndex = 0
        Me.RaTodos.Text = "Todos"
        Me.RaTodos.UseVisualStyleBackColor = True
        '
        'LblTotal
        '
        Me.LblTotal.AutoSize = True
        Me.LblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotal.ForeColor = System.Drawing.Color.Red
        Me.LblTotal.Location = New System.Drawing.Point(665, 478)
        Me.LblTotal.Name = "LblTotal"
        Me.LblTotal.Size = New System.Drawing.Size(36, 16)
        Me.LblTotal.TabIndex = 151
        Me.LblTotal.Text = "0,00"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(542, 478)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 16)
        Me.Label7.TabIndex = 150
        Me.Label7.Text = "Total Selecionado:"
        '
        'LblRegistros
        '
        Me.LblRegistros.AutoSize = True
        Me.LblRegistros.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRegistros.ForeColor = System.Drawing.Color.Red
        Me.LblRegistros.Location = New System.Drawing.Point(276, 478)
        Me.LblRegistros.Name = "LblRegistros"
        Me.LblRegistros.Size = New System.Drawing.Size(16, 16)
        Me.LblRegistros.TabIndex = 149
        Me.LblRegistros.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(177, 478)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 148
        Me.Label6.Text = "Qtd. Registros:"
        '
        'ChSelecionar
        '
        Me.ChSelecionar.AutoSize = True
        Me.ChSelecionar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChSelecionar.Location = New System.Drawing.Point(8, 477)
        Me.ChSelecionar.Name = "ChSelecionar"
        Me.ChSelecionar.Size = New System.Drawing.Size(135, 20)
        Me.ChSelecionar.TabIndex = 152
        Me.ChSelecionar.Text = "Selecionar Todos"
        Me.ChSelecionar.UseVisualStyleBackColor = True
        '
        'LblProcessando
        '
        Me.LblProcessando.AutoSize = True
        Me.LblProcessando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcessando.Location = New System.Drawing.Point(166, 477)
        Me.LblProcessando.Name = "LblProcessando"
        Me.LblProcessando.Size = New System.Drawing.Size(0, 16)
        Me.LblProcessando.TabIndex = 153
        Me.LblProcessando.Visible = False
        '
        'LblRegistrosSEL
        '
        Me.LblRegistrosSEL.AutoSize = True
        Me.LblRegistrosSEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRegistrosSEL.ForeColor = System.Drawing.Color.Red
        Me.LblRegistrosSEL.Location = New System.Drawing.Point(473, 478)
        Me.LblRegistrosSEL.Name = "LblRegistrosSEL"
        Me.LblRegistrosSEL.Size = New System.Drawing.Size(16, 16)
        Me.LblRegistrosSEL.TabIndex = 155
        Me.LblRegistrosSEL.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(333, 478)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(137, 16)
        Me.Label10.TabIndex = 154
        Me.Label10.Text = "Qtd. Registros Selec.:"
        '
        'selecao
        '
        Me.selecao.HeaderText = ""
        Me.selecao.Name = "selecao"
        Me.selecao.Width = 30
        '
        'contribuinte
        '
        Me.contribuinte.HeaderText = "Contribuinte"
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.Width = 70
        '
        'nome
        '
        Me.nome.HeaderText = "Nome"
        Me.nome.Name = "nome"
        Me.nome.Width = 400
        '
        'sistema
        '
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.Width = 50
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro/Guia"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.Width = 90
        '
        'corrigido
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.corrigido.DefaultCellStyle = DataGridViewCellStyle1
        Me.corrigido.HeaderText = "Vlr. Corrigido"
        Me.corrigido.Name = "corrigido"
        '
        'FrmGerarNotificacaoDebito
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 502)
        Me.Controls.Add(Me.LblRegistrosSEL)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LblProcessando)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.LblTotal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LblRegistros)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ChSelecionar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmGerarNotificacaoDebito"
        Me.Text = "NOTIFICAÇÃO DE DÉBITO(S) - Geração"
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupAtualiza.ResumeLayout(False)
        Me.GroupAtualiza.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtValores_Acima As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Ra_Parc_Todos As System.Windows.Forms.RadioButton
    Friend WithEvents Ra_Parc_Vencidos As System.Windows.Forms.RadioButton
    Friend WithEvents Ra_Parc_Nao As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtAnoFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtCadastroFin As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastroIni As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtAnoIni As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupAtualiza As System.Windows.Forms.GroupBox
    Friend WithEvents ChJuros As System.Windows.Forms.CheckBox
    Friend WithEvents ChMulta As System.Windows.Forms.CheckBox
    Friend WithEvents ChCorrecao As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaAbertoDA As System.Windows.Forms.RadioButton
    Friend WithEvents RaTodos As System.Windows.Forms.RadioButton
    Friend WithEvents LblTotal As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LblRegistros As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ChSelecionar As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RaUnificaNao As System.Windows.Forms.RadioButton
    Friend WithEvents RaUnificaSim As System.Windows.Forms.RadioButton
    Friend WithEvents RaExecutados As System.Windows.Forms.RadioButton
    Friend WithEvents Ra_Parc_Somente As System.Windows.Forms.RadioButton
    Friend WithEvents LblProcessando As System.Windows.Forms.Label
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtQtdParcela As System.Windows.Forms.TextBox
    Friend WithEvents LblRegistrosSEL As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtLimiteVencto As System.Windows.Forms.TextBox
    Friend WithEvents RaDoAno As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtSubDivida As System.Windows.Forms.TextBox
    Friend WithEvents TxtDivida As System.Windows.Forms.TextBox
    Friend WithEvents ChSimplificada As System.Windows.Forms.CheckBox
    Friend WithEvents selecao As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents contribuinte As DataGridViewTextBoxColumn
    Friend WithEvents nome As DataGridViewTextBoxColumn
    Friend WithEvents sistema As DataGridViewTextBoxColumn
    Friend WithEvents cadastro As DataGridViewTextBoxColumn
    Friend WithEvents corrigido As DataGridViewTextBoxColumn
End Class
