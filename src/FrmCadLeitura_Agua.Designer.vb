<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCadLeitura_Agua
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCadLeitura_Agua))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GrupoLeitura = New System.Windows.Forms.GroupBox()
        Me.TxtDias = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtConsumo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtLeitura = New System.Windows.Forms.TextBox()
        Me.CmbCodigo_Anormalidade = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GrupoCadastro = New System.Windows.Forms.GroupBox()
        Me.TxtNumero = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmbLogradouro = New System.Windows.Forms.ComboBox()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtNome = New System.Windows.Forms.TextBox()
        Me.TxtSequencia = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BtLimpar = New System.Windows.Forms.Button()
        Me.GrupoExercicio = New System.Windows.Forms.GroupBox()
        Me.TxtOrdem = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtBoletim = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataLeitura = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Leiturista = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtMedia_Consumo = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtConsumoAnterior = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtDataLeituraAnterior = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtLeitutaAnterior = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.BtDeletar = New System.Windows.Forms.Button()
        Me.BtIncluir = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtID = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.GrupoLeitura.SuspendLayout()
        Me.GrupoCadastro.SuspendLayout()
        Me.GrupoExercicio.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TxtID)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.GrupoLeitura)
        Me.Panel1.Controls.Add(Me.GrupoCadastro)
        Me.Panel1.Controls.Add(Me.BtLimpar)
        Me.Panel1.Controls.Add(Me.GrupoExercicio)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.BtDeletar)
        Me.Panel1.Controls.Add(Me.BtIncluir)
        Me.Panel1.Location = New System.Drawing.Point(5, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(768, 372)
        Me.Panel1.TabIndex = 0
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Button3.Location = New System.Drawing.Point(620, 339)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(118, 28)
        Me.Button3.TabIndex = 141
        Me.Button3.Text = "Duplicar Leitura"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(12, 21)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(123, 37)
        Me.Button2.TabIndex = 61
        Me.Button2.Text = "Abrir Digitação"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GrupoLeitura
        '
        Me.GrupoLeitura.Controls.Add(Me.TxtDias)
        Me.GrupoLeitura.Controls.Add(Me.Label13)
        Me.GrupoLeitura.Controls.Add(Me.Label18)
        Me.GrupoLeitura.Controls.Add(Me.TxtConsumo)
        Me.GrupoLeitura.Controls.Add(Me.Label6)
        Me.GrupoLeitura.Controls.Add(Me.TxtLeitura)
        Me.GrupoLeitura.Controls.Add(Me.CmbCodigo_Anormalidade)
        Me.GrupoLeitura.Controls.Add(Me.Label4)
        Me.GrupoLeitura.Enabled = False
        Me.GrupoLeitura.Location = New System.Drawing.Point(7, 262)
        Me.GrupoLeitura.Name = "GrupoLeitura"
        Me.GrupoLeitura.Size = New System.Drawing.Size(753, 67)
        Me.GrupoLeitura.TabIndex = 3
        Me.GrupoLeitura.TabStop = False
        Me.GrupoLeitura.Text = "Dador da Leitura Atual"
        '
        'TxtDias
        '
        Me.TxtDias.BackColor = System.Drawing.Color.White
        Me.TxtDias.Enabled = False
        Me.TxtDias.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDias.Location = New System.Drawing.Point(231, 37)
        Me.TxtDias.MaxLength = 10
        Me.TxtDias.Name = "TxtDias"
        Me.TxtDias.Size = New System.Drawing.Size(52, 24)
        Me.TxtDias.TabIndex = 54
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(199, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(115, 16)
        Me.Label13.TabIndex = 55
        Me.Label13.Text = "Dias de Consumo"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(320, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(140, 16)
        Me.Label18.TabIndex = 53
        Me.Label18.Text = "Código Anormalidade"
        '
        'TxtConsumo
        '
        Me.TxtConsumo.BackColor = System.Drawing.Color.White
        Me.TxtConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsumo.Location = New System.Drawing.Point(108, 37)
        Me.TxtConsumo.MaxLength = 10
        Me.TxtConsumo.Name = "TxtConsumo"
        Me.TxtConsumo.Size = New System.Drawing.Size(88, 24)
        Me.TxtConsumo.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(105, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Consumo"
        '
        'TxtLeitura
        '
        Me.TxtLeitura.BackColor = System.Drawing.Color.White
        Me.TxtLeitura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeitura.Location = New System.Drawing.Point(14, 37)
        Me.TxtLeitura.MaxLength = 10
        Me.TxtLeitura.Name = "TxtLeitura"
        Me.TxtLeitura.Size = New System.Drawing.Size(88, 24)
        Me.TxtLeitura.TabIndex = 2
        '
        'CmbCodigo_Anormalidade
        '
        Me.CmbCodigo_Anormalidade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Anormalidade.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Anormalidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Anormalidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Anormalidade.FormattingEnabled = True
        Me.CmbCodigo_Anormalidade.Location = New System.Drawing.Point(326, 37)
        Me.CmbCodigo_Anormalidade.Name = "CmbCodigo_Anormalidade"
        Me.CmbCodigo_Anormalidade.Size = New System.Drawing.Size(421, 24)
        Me.CmbCodigo_Anormalidade.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 16)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Leitura Atual"
        '
        'GrupoCadastro
        '
        Me.GrupoCadastro.Controls.Add(Me.TxtNumero)
        Me.GrupoCadastro.Controls.Add(Me.Label15)
        Me.GrupoCadastro.Controls.Add(Me.Label14)
        Me.GrupoCadastro.Controls.Add(Me.CmbLogradouro)
        Me.GrupoCadastro.Controls.Add(Me.TxtCadastro)
        Me.GrupoCadastro.Controls.Add(Me.Label5)
        Me.GrupoCadastro.Controls.Add(Me.TxtNome)
        Me.GrupoCadastro.Controls.Add(Me.TxtSequencia)
        Me.GrupoCadastro.Controls.Add(Me.Label9)
        Me.GrupoCadastro.Enabled = False
        Me.GrupoCadastro.Location = New System.Drawing.Point(7, 71)
        Me.GrupoCadastro.Name = "GrupoCadastro"
        Me.GrupoCadastro.Size = New System.Drawing.Size(753, 119)
        Me.GrupoCadastro.TabIndex = 1
        Me.GrupoCadastro.TabStop = False
        Me.GrupoCadastro.Text = "Cadastro"
        '
        'TxtNumero
        '
        Me.TxtNumero.BackColor = System.Drawing.Color.White
        Me.TxtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero.Location = New System.Drawing.Point(657, 38)
        Me.TxtNumero.MaxLength = 10
        Me.TxtNumero.Name = "TxtNumero"
        Me.TxtNumero.Size = New System.Drawing.Size(88, 24)
        Me.TxtNumero.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(654, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(26, 16)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "N.º"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(134, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 16)
        Me.Label14.TabIndex = 59
        Me.Label14.Text = "Logradouro"
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbLogradouro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLogradouro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.Location = New System.Drawing.Point(137, 38)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(508, 24)
        Me.CmbLogradouro.TabIndex = 2
        '
        'TxtCadastro
        '
        Me.TxtCadastro.BackColor = System.Drawing.Color.White
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(14, 84)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(113, 24)
        Me.TxtCadastro.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 16)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Cadastro"
        '
        'TxtNome
        '
        Me.TxtNome.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TxtNome.Enabled = False
        Me.TxtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNome.Location = New System.Drawing.Point(137, 84)
        Me.TxtNome.MaxLength = 0
        Me.TxtNome.Name = "TxtNome"
        Me.TxtNome.Size = New System.Drawing.Size(610, 24)
        Me.TxtNome.TabIndex = 24
        '
        'TxtSequencia
        '
        Me.TxtSequencia.BackColor = System.Drawing.Color.White
        Me.TxtSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSequencia.Location = New System.Drawing.Point(14, 38)
        Me.TxtSequencia.MaxLength = 10
        Me.TxtSequencia.Name = "TxtSequencia"
        Me.TxtSequencia.Size = New System.Drawing.Size(113, 24)
        Me.TxtSequencia.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(11, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(116, 16)
        Me.Label9.TabIndex = 57
        Me.Label9.Text = "Sequência Leitura"
        '
        'BtLimpar
        '
        Me.BtLimpar.Image = CType(My.Resources.Resources.limpar, System.Drawing.Image)
        Me.BtLimpar.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.BtLimpar.Location = New System.Drawing.Point(437, 335)
        Me.BtLimpar.Name = "BtLimpar"
        Me.BtLimpar.Size = New System.Drawing.Size(92, 30)
        Me.BtLimpar.TabIndex = 60
        Me.BtLimpar.Text = "Limpar"
        Me.BtLimpar.UseVisualStyleBackColor = True
        '
        'GrupoExercicio
        '
        Me.GrupoExercicio.Controls.Add(Me.TxtOrdem)
        Me.GrupoExercicio.Controls.Add(Me.Label17)
        Me.GrupoExercicio.Controls.Add(Me.TxtBoletim)
        Me.GrupoExercicio.Controls.Add(Me.Label16)
        Me.GrupoExercicio.Controls.Add(Me.TxtMes)
        Me.GrupoExercicio.Controls.Add(Me.Label1)
        Me.GrupoExercicio.Controls.Add(Me.TxtExercicio)
        Me.GrupoExercicio.Controls.Add(Me.Label2)
        Me.GrupoExercicio.Controls.Add(Me.TxtDataLeitura)
        Me.GrupoExercicio.Controls.Add(Me.Label7)
        Me.GrupoExercicio.Controls.Add(Me.Label3)
        Me.GrupoExercicio.Controls.Add(Me.CmbCodigo_Leiturista)
        Me.GrupoExercicio.Enabled = False
        Me.GrupoExercicio.Location = New System.Drawing.Point(146, 4)
        Me.GrupoExercicio.Name = "GrupoExercicio"
        Me.GrupoExercicio.Size = New System.Drawing.Size(614, 65)
        Me.GrupoExercicio.TabIndex = 0
        Me.GrupoExercicio.TabStop = False
        Me.GrupoExercicio.Text = "Dados da Leitura"
        '
        'TxtOrdem
        '
        Me.TxtOrdem.BackColor = System.Drawing.Color.White
        Me.TxtOrdem.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOrdem.Location = New System.Drawing.Point(554, 35)
        Me.TxtOrdem.MaxLength = 10
        Me.TxtOrdem.Name = "TxtOrdem"
        Me.TxtOrdem.Size = New System.Drawing.Size(52, 24)
        Me.TxtOrdem.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(551, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 16)
        Me.Label17.TabIndex = 59
        Me.Label17.Text = "Ordem"
        '
        'TxtBoletim
        '
        Me.TxtBoletim.BackColor = System.Drawing.Color.White
        Me.TxtBoletim.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBoletim.Location = New System.Drawing.Point(494, 35)
        Me.TxtBoletim.MaxLength = 10
        Me.TxtBoletim.Name = "TxtBoletim"
        Me.TxtBoletim.Size = New System.Drawing.Size(36, 24)
        Me.TxtBoletim.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(491, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 16)
        Me.Label16.TabIndex = 57
        Me.Label16.Text = "Boletim"
        '
        'TxtMes
        '
        Me.TxtMes.BackColor = System.Drawing.Color.White
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(84, 35)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Exercício"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(15, 35)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(44, 24)
        Me.TxtExercicio.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(81, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 16)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Mês"
        '
        'TxtDataLeitura
        '
        Me.TxtDataLeitura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataLeitura.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataLeitura.Location = New System.Drawing.Point(136, 35)
        Me.TxtDataLeitura.Name = "TxtDataLeitura"
        Me.TxtDataLeitura.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataLeitura.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(260, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 16)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Leiturista"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(133, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 16)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Data da Leitura"
        '
        'CmbCodigo_Leiturista
        '
        Me.CmbCodigo_Leiturista.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Leiturista.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Leiturista.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Leiturista.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Leiturista.FormattingEnabled = True
        Me.CmbCodigo_Leiturista.Location = New System.Drawing.Point(263, 35)
        Me.CmbCodigo_Leiturista.Name = "CmbCodigo_Leiturista"
        Me.CmbCodigo_Leiturista.Size = New System.Drawing.Size(222, 24)
        Me.CmbCodigo_Leiturista.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightGray
        Me.GroupBox1.Controls.Add(Me.TxtMedia_Consumo)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.TxtConsumoAnterior)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.TxtDataLeituraAnterior)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.TxtLeitutaAnterior)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 194)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(754, 62)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados da Leitura Anterior"
        '
        'TxtMedia_Consumo
        '
        Me.TxtMedia_Consumo.BackColor = System.Drawing.Color.White
        Me.TxtMedia_Consumo.Enabled = False
        Me.TxtMedia_Consumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedia_Consumo.Location = New System.Drawing.Point(536, 32)
        Me.TxtMedia_Consumo.MaxLength = 10
        Me.TxtMedia_Consumo.Name = "TxtMedia_Consumo"
        Me.TxtMedia_Consumo.Size = New System.Drawing.Size(88, 24)
        Me.TxtMedia_Consumo.TabIndex = 65
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(533, 13)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 16)
        Me.Label19.TabIndex = 66
        Me.Label19.Text = "Média de Consumo"
        '
        'TxtConsumoAnterior
        '
        Me.TxtConsumoAnterior.BackColor = System.Drawing.Color.White
        Me.TxtConsumoAnterior.Enabled = False
        Me.TxtConsumoAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsumoAnterior.Location = New System.Drawing.Point(402, 32)
        Me.TxtConsumoAnterior.MaxLength = 10
        Me.TxtConsumoAnterior.Name = "TxtConsumoAnterior"
        Me.TxtConsumoAnterior.Size = New System.Drawing.Size(88, 24)
        Me.TxtConsumoAnterior.TabIndex = 63
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(399, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 16)
        Me.Label12.TabIndex = 64
        Me.Label12.Text = "Consumo Anterior"
        '
        'TxtDataLeituraAnterior
        '
        Me.TxtDataLeituraAnterior.BackColor = System.Drawing.Color.White
        Me.TxtDataLeituraAnterior.Enabled = False
        Me.TxtDataLeituraAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataLeituraAnterior.Location = New System.Drawing.Point(123, 32)
        Me.TxtDataLeituraAnterior.MaxLength = 10
        Me.TxtDataLeituraAnterior.Name = "TxtDataLeituraAnterior"
        Me.TxtDataLeituraAnterior.Size = New System.Drawing.Size(88, 24)
        Me.TxtDataLeituraAnterior.TabIndex = 61
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(120, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(129, 16)
        Me.Label11.TabIndex = 62
        Me.Label11.Text = "Data Leitura Anterior"
        '
        'TxtLeitutaAnterior
        '
        Me.TxtLeitutaAnterior.BackColor = System.Drawing.Color.White
        Me.TxtLeitutaAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeitutaAnterior.Location = New System.Drawing.Point(261, 32)
        Me.TxtLeitutaAnterior.MaxLength = 10
        Me.TxtLeitutaAnterior.Name = "TxtLeitutaAnterior"
        Me.TxtLeitutaAnterior.Size = New System.Drawing.Size(88, 24)
        Me.TxtLeitutaAnterior.TabIndex = 58
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(258, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 16)
        Me.Label10.TabIndex = 59
        Me.Label10.Text = "Leitura Anterior"
        '
        'BtDeletar
        '
        Me.BtDeletar.Image = CType(resources.GetObject("BtDeletar.Image"), System.Drawing.Image)
        Me.BtDeletar.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.BtDeletar.Location = New System.Drawing.Point(333, 335)
        Me.BtDeletar.Name = "BtDeletar"
        Me.BtDeletar.Size = New System.Drawing.Size(92, 30)
        Me.BtDeletar.TabIndex = 23
        Me.BtDeletar.Text = "Deletar"
        Me.BtDeletar.UseVisualStyleBackColor = True
        '
        'BtIncluir
        '
        Me.BtIncluir.Image = CType(resources.GetObject("BtIncluir.Image"), System.Drawing.Image)
        Me.BtIncluir.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.BtIncluir.Location = New System.Drawing.Point(230, 335)
        Me.BtIncluir.Name = "BtIncluir"
        Me.BtIncluir.Size = New System.Drawing.Size(92, 30)
        Me.BtIncluir.TabIndex = 9
        Me.BtIncluir.Text = "Incluir"
        Me.BtIncluir.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(5, 400)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(768, 108)
        Me.DtGrid.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 382)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Registros"
        '
        'TxtID
        '
        Me.TxtID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtID.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtID.Location = New System.Drawing.Point(55, 335)
        Me.TxtID.MaxLength = 4
        Me.TxtID.Name = "TxtID"
        Me.TxtID.Size = New System.Drawing.Size(44, 24)
        Me.TxtID.TabIndex = 142
        Me.TxtID.Visible = False
        '
        'FrmCadLeitura_Agua
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 513)
        Me.Controls.Add(Me.DtGrid)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmCadLeitura_Agua"
        Me.Text = "Água - Cadastro de Leituras"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GrupoLeitura.ResumeLayout(False)
        Me.GrupoLeitura.PerformLayout()
        Me.GrupoCadastro.ResumeLayout(False)
        Me.GrupoCadastro.PerformLayout()
        Me.GrupoExercicio.ResumeLayout(False)
        Me.GrupoExercicio.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtNome As System.Windows.Forms.TextBox
    Friend WithEvents BtDeletar As System.Windows.Forms.Button
    Friend WithEvents BtIncluir As System.Windows.Forms.Button
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtDataLeitura As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtLeitura As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtConsumo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_Anormalidade As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_Leiturista As System.Windows.Forms.ComboBox
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtSequencia As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtLeitutaAnterior As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BtLimpar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtConsumoAnterior As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtDataLeituraAnterior As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GrupoExercicio As System.Windows.Forms.GroupBox
    Friend WithEvents GrupoCadastro As System.Windows.Forms.GroupBox
    Friend WithEvents GrupoLeitura As System.Windows.Forms.GroupBox
    Friend WithEvents TxtDias As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CmbLogradouro As System.Windows.Forms.ComboBox
    Friend WithEvents TxtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TxtOrdem As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtBoletim As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtMedia_Consumo As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtID As System.Windows.Forms.TextBox
End Class
