<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBoletimLeitura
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBoletimLeitura))
        Me.Frame = New System.Windows.Forms.Panel()
        Me.GrupoRazaoRota = New System.Windows.Forms.GroupBox()
        Me.GridRazaoRota = New System.Windows.Forms.DataGridView()
        Me.razao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChDesligado = New System.Windows.Forms.CheckBox()
        Me.GrRazaoRota = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtRota = New System.Windows.Forms.TextBox()
        Me.TxtRazao = New System.Windows.Forms.TextBox()
        Me.GrupoLogradouro = New System.Windows.Forms.GroupBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.incluir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.logradouro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.desricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ra_razao_rota = New System.Windows.Forms.RadioButton()
        Me.Ra_Rota = New System.Windows.Forms.RadioButton()
        Me.Ra_Sequencia = New System.Windows.Forms.RadioButton()
        Me.Ra_CodLog_Numero = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmbMes = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Leiturista = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChLacradas = New System.Windows.Forms.CheckBox()
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtUltimo = New System.Windows.Forms.ToolStripButton()
        Me.BtProximo = New System.Windows.Forms.ToolStripButton()
        Me.BtAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.TxtId = New System.Windows.Forms.TextBox()
        Me.Frame.SuspendLayout()
        Me.GrupoRazaoRota.SuspendLayout()
        CType(Me.GridRazaoRota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrRazaoRota.SuspendLayout()
        Me.GrupoLogradouro.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolBotoes.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.GrupoRazaoRota)
        Me.Frame.Controls.Add(Me.ChDesligado)
        Me.Frame.Controls.Add(Me.GrRazaoRota)
        Me.Frame.Controls.Add(Me.GrupoLogradouro)
        Me.Frame.Controls.Add(Me.GroupBox2)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.ChLacradas)
        Me.Frame.Location = New System.Drawing.Point(7, 28)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(726, 388)
        Me.Frame.TabIndex = 26
        '
        'GrupoRazaoRota
        '
        Me.GrupoRazaoRota.Controls.Add(Me.GridRazaoRota)
        Me.GrupoRazaoRota.Location = New System.Drawing.Point(223, 201)
        Me.GrupoRazaoRota.Name = "GrupoRazaoRota"
        Me.GrupoRazaoRota.Size = New System.Drawing.Size(709, 175)
        Me.GrupoRazaoRota.TabIndex = 7
        Me.GrupoRazaoRota.TabStop = False
        Me.GrupoRazaoRota.Text = "Lista Razão\Rota"
        Me.GrupoRazaoRota.Visible = False
        '
        'GridRazaoRota
        '
        Me.GridRazaoRota.AllowUserToAddRows = False
        Me.GridRazaoRota.AllowUserToDeleteRows = False
        Me.GridRazaoRota.AllowUserToResizeColumns = False
        Me.GridRazaoRota.AllowUserToResizeRows = False
        Me.GridRazaoRota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridRazaoRota.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.razao, Me.rota})
        Me.GridRazaoRota.Location = New System.Drawing.Point(6, 19)
        Me.GridRazaoRota.MultiSelect = False
        Me.GridRazaoRota.Name = "GridRazaoRota"
        Me.GridRazaoRota.RowHeadersVisible = False
        Me.GridRazaoRota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridRazaoRota.Size = New System.Drawing.Size(700, 148)
        Me.GridRazaoRota.TabIndex = 114
        '
        'razao
        '
        Me.razao.HeaderText = "Razão"
        Me.razao.Name = "razao"
        Me.razao.ReadOnly = True
        Me.razao.Width = 80
        '
        'rota
        '
        Me.rota.HeaderText = "Rota"
        Me.rota.Name = "rota"
        '
        'ChDesligado
        '
        Me.ChDesligado.AutoSize = True
        Me.ChDesligado.Checked = True
        Me.ChDesligado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChDesligado.Location = New System.Drawing.Point(7, 185)
        Me.ChDesligado.Name = "ChDesligado"
        Me.ChDesligado.Size = New System.Drawing.Size(155, 17)
        Me.ChDesligado.TabIndex = 6
        Me.ChDesligado.Text = "Incluir Ligações Desligadas"
        Me.ChDesligado.UseVisualStyleBackColor = True
        '
        'GrRazaoRota
        '
        Me.GrRazaoRota.Controls.Add(Me.Button3)
        Me.GrRazaoRota.Controls.Add(Me.Button4)
        Me.GrRazaoRota.Controls.Add(Me.Label3)
        Me.GrRazaoRota.Controls.Add(Me.TxtRota)
        Me.GrRazaoRota.Controls.Add(Me.TxtRazao)
        Me.GrRazaoRota.Enabled = False
        Me.GrRazaoRota.Location = New System.Drawing.Point(7, 139)
        Me.GrRazaoRota.Name = "GrRazaoRota"
        Me.GrRazaoRota.Size = New System.Drawing.Size(709, 40)
        Me.GrRazaoRota.TabIndex = 5
        Me.GrRazaoRota.TabStop = False
        Me.GrRazaoRota.Text = "Razão\Rota\Sequencia"
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.excluir
        Me.Button3.Location = New System.Drawing.Point(431, 9)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 27)
        Me.Button3.TabIndex = 115
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.incluir_off
        Me.Button4.Location = New System.Drawing.Point(400, 9)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(25, 27)
        Me.Button4.TabIndex = 2
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(215, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 58
        Me.Label3.Text = "Razão\ Rota"
        '
        'TxtRota
        '
        Me.TxtRota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRota.Location = New System.Drawing.Point(351, 12)
        Me.TxtRota.MaxLength = 10
        Me.TxtRota.Name = "TxtRota"
        Me.TxtRota.Size = New System.Drawing.Size(40, 24)
        Me.TxtRota.TabIndex = 1
        '
        'TxtRazao
        '
        Me.TxtRazao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazao.Location = New System.Drawing.Point(305, 12)
        Me.TxtRazao.MaxLength = 10
        Me.TxtRazao.Name = "TxtRazao"
        Me.TxtRazao.Size = New System.Drawing.Size(40, 24)
        Me.TxtRazao.TabIndex = 0
        '
        'GrupoLogradouro
        '
        Me.GrupoLogradouro.Controls.Add(Me.GridItens)
        Me.GrupoLogradouro.Controls.Add(Me.Button1)
        Me.GrupoLogradouro.Controls.Add(Me.Button2)
        Me.GrupoLogradouro.Location = New System.Drawing.Point(7, 207)
        Me.GrupoLogradouro.Name = "GrupoLogradouro"
        Me.GrupoLogradouro.Size = New System.Drawing.Size(709, 175)
        Me.GrupoLogradouro.TabIndex = 2
        Me.GrupoLogradouro.TabStop = False
        Me.GrupoLogradouro.Text = "Seleção de Logradouros"
        Me.GrupoLogradouro.Visible = False
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.incluir, Me.logradouro, Me.desricao})
        Me.GridItens.Location = New System.Drawing.Point(6, 19)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(700, 124)
        Me.GridItens.TabIndex = 114
        '
        'incluir
        '
        Me.incluir.HeaderText = "Incluir"
        Me.incluir.Name = "incluir"
        Me.incluir.Width = 55
        '
        'logradouro
        '
        Me.logradouro.HeaderText = "Logradouro"
        Me.logradouro.Name = "logradouro"
        Me.logradouro.ReadOnly = True
        Me.logradouro.Width = 80
        '
        'desricao
        '
        Me.desricao.HeaderText = ""
        Me.desricao.Name = "desricao"
        Me.desricao.ReadOnly = True
        Me.desricao.Width = 540
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.checked
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(4, 146)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(115, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Marcar Todos"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.unchecked
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(122, 146)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(115, 23)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Desmarcar Todos"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ra_razao_rota)
        Me.GroupBox2.Controls.Add(Me.Ra_Rota)
        Me.GroupBox2.Controls.Add(Me.Ra_Sequencia)
        Me.GroupBox2.Controls.Add(Me.Ra_CodLog_Numero)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 87)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(709, 51)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ordem de Leitura"
        '
        'ra_razao_rota
        '
        Me.ra_razao_rota.AutoSize = True
        Me.ra_razao_rota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ra_razao_rota.Location = New System.Drawing.Point(516, 21)
        Me.ra_razao_rota.Name = "ra_razao_rota"
        Me.ra_razao_rota.Size = New System.Drawing.Size(168, 20)
        Me.ra_razao_rota.TabIndex = 3
        Me.ra_razao_rota.Text = "Razão\Rota\Sequencia"
        Me.ra_razao_rota.UseVisualStyleBackColor = True
        '
        'Ra_Rota
        '
        Me.Ra_Rota.AutoSize = True
        Me.Ra_Rota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Ra_Rota.Location = New System.Drawing.Point(393, 21)
        Me.Ra_Rota.Name = "Ra_Rota"
        Me.Ra_Rota.Size = New System.Drawing.Size(117, 20)
        Me.Ra_Rota.TabIndex = 2
        Me.Ra_Rota.Text = "Rota de Leitura"
        Me.Ra_Rota.UseVisualStyleBackColor = True
        '
        'Ra_Sequencia
        '
        Me.Ra_Sequencia.AutoSize = True
        Me.Ra_Sequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Ra_Sequencia.Location = New System.Drawing.Point(216, 21)
        Me.Ra_Sequencia.Name = "Ra_Sequencia"
        Me.Ra_Sequencia.Size = New System.Drawing.Size(160, 20)
        Me.Ra_Sequencia.TabIndex = 1
        Me.Ra_Sequencia.Text = "Sequencia de Entrega"
        Me.Ra_Sequencia.UseVisualStyleBackColor = True
        '
        'Ra_CodLog_Numero
        '
        Me.Ra_CodLog_Numero.AutoSize = True
        Me.Ra_CodLog_Numero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Ra_CodLog_Numero.Location = New System.Drawing.Point(9, 21)
        Me.Ra_CodLog_Numero.Name = "Ra_CodLog_Numero"
        Me.Ra_CodLog_Numero.Size = New System.Drawing.Size(201, 20)
        Me.Ra_CodLog_Numero.TabIndex = 0
        Me.Ra_CodLog_Numero.Text = "Código Logradouro \ Número"
        Me.Ra_CodLog_Numero.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmbMes)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CmbCodigo_Leiturista)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(709, 81)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'CmbMes
        '
        Me.CmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbMes.FormattingEnabled = True
        Me.CmbMes.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.CmbMes.Location = New System.Drawing.Point(399, 11)
        Me.CmbMes.Name = "CmbMes"
        Me.CmbMes.Size = New System.Drawing.Size(44, 24)
        Me.CmbMes.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 16)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Leiturista"
        '
        'CmbCodigo_Leiturista
        '
        Me.CmbCodigo_Leiturista.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Leiturista.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Leiturista.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Leiturista.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Leiturista.FormattingEnabled = True
        Me.CmbCodigo_Leiturista.Location = New System.Drawing.Point(73, 44)
        Me.CmbCodigo_Leiturista.Name = "CmbCodigo_Leiturista"
        Me.CmbCodigo_Leiturista.Size = New System.Drawing.Size(620, 24)
        Me.CmbCodigo_Leiturista.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(294, 16)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Gerar Boletim de Leitura Referente ao Exercício:"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(306, 11)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(44, 24)
        Me.TxtExercicio.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(356, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 16)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Mês:"
        '
        'ChLacradas
        '
        Me.ChLacradas.AutoSize = True
        Me.ChLacradas.Location = New System.Drawing.Point(170, 185)
        Me.ChLacradas.Name = "ChLacradas"
        Me.ChLacradas.Size = New System.Drawing.Size(147, 17)
        Me.ChLacradas.TabIndex = 8
        Me.ChLacradas.Text = "Incluir Ligações Lacradas"
        Me.ChLacradas.UseVisualStyleBackColor = True
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.ToolStripButton1})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(742, 25)
        Me.ToolBotoes.TabIndex = 27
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
        'BtExcluir
        '
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtExcluir.Image = CType(resources.GetObject("BtExcluir.Image"), System.Drawing.Image)
        Me.BtExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Size = New System.Drawing.Size(23, 22)
        Me.BtExcluir.Text = "ToolStripButton4"
        Me.BtExcluir.ToolTipText = "Excluir Registro"
        Me.BtExcluir.Visible = False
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
        Me.BtProximo.ToolTipText = "Mover para o Próximo"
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
        Me.BtAnterior.ToolTipText = "Mover para o Anterior"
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
        Me.BtPrimeiro.ToolTipText = "Mover para o Primeiro"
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
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.ico_imprimir
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Imprimir Boletim"
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(331, 185)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 147
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'TxtId
        '
        Me.TxtId.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtId.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtId.Location = New System.Drawing.Point(374, 2)
        Me.TxtId.MaxLength = 4
        Me.TxtId.Name = "TxtId"
        Me.TxtId.Size = New System.Drawing.Size(44, 24)
        Me.TxtId.TabIndex = 148
        Me.TxtId.Visible = False
        '
        'FrmBoletimLeitura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 423)
        Me.Controls.Add(Me.TxtId)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBoletimLeitura"
        Me.Text = "Água - Boletim de Leitura"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GrupoRazaoRota.ResumeLayout(False)
        CType(Me.GridRazaoRota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrRazaoRota.ResumeLayout(False)
        Me.GrRazaoRota.PerformLayout()
        Me.GrupoLogradouro.ResumeLayout(False)
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Frame As System.Windows.Forms.Panel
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_Leiturista As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Ra_CodLog_Numero As System.Windows.Forms.RadioButton
    Friend WithEvents GrupoLogradouro As System.Windows.Forms.GroupBox
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents incluir As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents logradouro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents desricao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents TxtId As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Ra_Sequencia As System.Windows.Forms.RadioButton
    Friend WithEvents Ra_Rota As System.Windows.Forms.RadioButton
    Friend WithEvents ra_razao_rota As System.Windows.Forms.RadioButton
    Friend WithEvents GrRazaoRota As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtRota As System.Windows.Forms.TextBox
    Friend WithEvents TxtRazao As System.Windows.Forms.TextBox
    Friend WithEvents ChDesligado As System.Windows.Forms.CheckBox
    Friend WithEvents GrupoRazaoRota As System.Windows.Forms.GroupBox
    Friend WithEvents GridRazaoRota As System.Windows.Forms.DataGridView
    Friend WithEvents razao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rota As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ChLacradas As System.Windows.Forms.CheckBox

End Class
