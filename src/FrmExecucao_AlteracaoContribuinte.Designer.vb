<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExecucao_AlteracaoContribuinte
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtCda = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LblLote = New System.Windows.Forms.TextBox()
        Me.LblQuadra = New System.Windows.Forms.TextBox()
        Me.LblSetor = New System.Windows.Forms.TextBox()
        Me.LblUF = New System.Windows.Forms.TextBox()
        Me.LblCEP = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblCidade = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LblComplemento = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LblBairro = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LblEndereco = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblRGInscr = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblCpfCnpj = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LblNomeContribuinte = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LblLote1 = New System.Windows.Forms.TextBox()
        Me.LblQuadra1 = New System.Windows.Forms.TextBox()
        Me.LblSetor1 = New System.Windows.Forms.TextBox()
        Me.LblEstado1 = New System.Windows.Forms.TextBox()
        Me.LblCep1 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LblCidade1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LblComplemento1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.LblBairro1 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LblEndereco1 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LblRGInscr1 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LblCpfCnpj1 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LblContribuinte = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.LblEstado1Cod = New System.Windows.Forms.TextBox()
        Me.LblCidade1Cod = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TxtCda)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(611, 49)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CDA"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(320, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(28, 27)
        Me.Button1.TabIndex = 7
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtCda
        '
        Me.TxtCda.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCda.Location = New System.Drawing.Point(203, 17)
        Me.TxtCda.MaxLength = 0
        Me.TxtCda.Name = "TxtCda"
        Me.TxtCda.Size = New System.Drawing.Size(111, 24)
        Me.TxtCda.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(137, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "N.º CDA:"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(78, 17)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(44, 24)
        Me.TxtExercicio.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Exercício:"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox2.Controls.Add(Me.LblContribuinte)
        Me.GroupBox2.Controls.Add(Me.LblLote)
        Me.GroupBox2.Controls.Add(Me.LblQuadra)
        Me.GroupBox2.Controls.Add(Me.LblSetor)
        Me.GroupBox2.Controls.Add(Me.LblUF)
        Me.GroupBox2.Controls.Add(Me.LblCEP)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.lblCidade)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.LblComplemento)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.LblBairro)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.LblEndereco)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.LblRGInscr)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.LblCpfCnpj)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.LblNomeContribuinte)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(0, 58)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(611, 172)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Dados Contribuinte CDA"
        '
        'LblLote
        '
        Me.LblLote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblLote.Enabled = False
        Me.LblLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLote.Location = New System.Drawing.Point(549, 109)
        Me.LblLote.MaxLength = 0
        Me.LblLote.Name = "LblLote"
        Me.LblLote.Size = New System.Drawing.Size(55, 24)
        Me.LblLote.TabIndex = 27
        '
        'LblQuadra
        '
        Me.LblQuadra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblQuadra.Enabled = False
        Me.LblQuadra.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblQuadra.Location = New System.Drawing.Point(493, 109)
        Me.LblQuadra.MaxLength = 0
        Me.LblQuadra.Name = "LblQuadra"
        Me.LblQuadra.Size = New System.Drawing.Size(55, 24)
        Me.LblQuadra.TabIndex = 26
        '
        'LblSetor
        '
        Me.LblSetor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSetor.Enabled = False
        Me.LblSetor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSetor.Location = New System.Drawing.Point(436, 109)
        Me.LblSetor.MaxLength = 0
        Me.LblSetor.Name = "LblSetor"
        Me.LblSetor.Size = New System.Drawing.Size(55, 24)
        Me.LblSetor.TabIndex = 25
        '
        'LblUF
        '
        Me.LblUF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblUF.Enabled = False
        Me.LblUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUF.Location = New System.Drawing.Point(320, 139)
        Me.LblUF.MaxLength = 0
        Me.LblUF.Name = "LblUF"
        Me.LblUF.Size = New System.Drawing.Size(42, 24)
        Me.LblUF.TabIndex = 24
        '
        'LblCEP
        '
        Me.LblCEP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCEP.Enabled = False
        Me.LblCEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCEP.Location = New System.Drawing.Point(436, 139)
        Me.LblCEP.MaxLength = 0
        Me.LblCEP.Name = "LblCEP"
        Me.LblCEP.Size = New System.Drawing.Size(168, 24)
        Me.LblCEP.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(395, 143)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 16)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "CEP:"
        '
        'lblCidade
        '
        Me.lblCidade.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCidade.Enabled = False
        Me.lblCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCidade.Location = New System.Drawing.Point(86, 139)
        Me.lblCidade.MaxLength = 0
        Me.lblCidade.Name = "lblCidade"
        Me.lblCidade.Size = New System.Drawing.Size(228, 24)
        Me.lblCidade.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 143)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 16)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Cidade/UF:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(311, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 16)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Setor/Quadra/Lote:"
        '
        'LblComplemento
        '
        Me.LblComplemento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblComplemento.Enabled = False
        Me.LblComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblComplemento.Location = New System.Drawing.Point(103, 109)
        Me.LblComplemento.MaxLength = 0
        Me.LblComplemento.Name = "LblComplemento"
        Me.LblComplemento.Size = New System.Drawing.Size(205, 24)
        Me.LblComplemento.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 16)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Complemento:"
        '
        'LblBairro
        '
        Me.LblBairro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblBairro.Enabled = False
        Me.LblBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBairro.Location = New System.Drawing.Point(436, 79)
        Me.LblBairro.MaxLength = 0
        Me.LblBairro.Name = "LblBairro"
        Me.LblBairro.Size = New System.Drawing.Size(168, 24)
        Me.LblBairro.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(386, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 16)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Bairro:"
        '
        'LblEndereco
        '
        Me.LblEndereco.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblEndereco.Enabled = False
        Me.LblEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEndereco.Location = New System.Drawing.Point(86, 79)
        Me.LblEndereco.MaxLength = 0
        Me.LblEndereco.Name = "LblEndereco"
        Me.LblEndereco.Size = New System.Drawing.Size(294, 24)
        Me.LblEndereco.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 16)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Endereço:"
        '
        'LblRGInscr
        '
        Me.LblRGInscr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRGInscr.Enabled = False
        Me.LblRGInscr.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRGInscr.Location = New System.Drawing.Point(436, 49)
        Me.LblRGInscr.MaxLength = 0
        Me.LblRGInscr.Name = "LblRGInscr"
        Me.LblRGInscr.Size = New System.Drawing.Size(168, 24)
        Me.LblRGInscr.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(311, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "RG/Inscr. Estadual:"
        '
        'LblCpfCnpj
        '
        Me.LblCpfCnpj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCpfCnpj.Enabled = False
        Me.LblCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCpfCnpj.Location = New System.Drawing.Point(86, 49)
        Me.LblCpfCnpj.MaxLength = 0
        Me.LblCpfCnpj.Name = "LblCpfCnpj"
        Me.LblCpfCnpj.Size = New System.Drawing.Size(168, 24)
        Me.LblCpfCnpj.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "CPF/CNPJ:"
        '
        'LblNomeContribuinte
        '
        Me.LblNomeContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNomeContribuinte.Enabled = False
        Me.LblNomeContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNomeContribuinte.Location = New System.Drawing.Point(192, 19)
        Me.LblNomeContribuinte.MaxLength = 0
        Me.LblNomeContribuinte.Name = "LblNomeContribuinte"
        Me.LblNomeContribuinte.Size = New System.Drawing.Size(413, 24)
        Me.LblNomeContribuinte.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Contribuinte:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.CmbContribuinte)
        Me.GroupBox3.Controls.Add(Me.TxtContribuinte)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(0, 236)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(611, 203)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Atualizar"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LblCidade1Cod)
        Me.GroupBox4.Controls.Add(Me.LblEstado1Cod)
        Me.GroupBox4.Controls.Add(Me.LblLote1)
        Me.GroupBox4.Controls.Add(Me.LblQuadra1)
        Me.GroupBox4.Controls.Add(Me.LblSetor1)
        Me.GroupBox4.Controls.Add(Me.LblEstado1)
        Me.GroupBox4.Controls.Add(Me.LblCep1)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.LblCidade1)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.LblComplemento1)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.LblBairro1)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.LblEndereco1)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.LblRGInscr1)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.LblCpfCnpj1)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 63)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(606, 136)
        Me.GroupBox4.TabIndex = 38
        Me.GroupBox4.TabStop = False
        '
        'LblLote1
        '
        Me.LblLote1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblLote1.Enabled = False
        Me.LblLote1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLote1.Location = New System.Drawing.Point(547, 73)
        Me.LblLote1.MaxLength = 0
        Me.LblLote1.Name = "LblLote1"
        Me.LblLote1.Size = New System.Drawing.Size(55, 24)
        Me.LblLote1.TabIndex = 46
        '
        'LblQuadra1
        '
        Me.LblQuadra1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblQuadra1.Enabled = False
        Me.LblQuadra1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblQuadra1.Location = New System.Drawing.Point(491, 73)
        Me.LblQuadra1.MaxLength = 0
        Me.LblQuadra1.Name = "LblQuadra1"
        Me.LblQuadra1.Size = New System.Drawing.Size(55, 24)
        Me.LblQuadra1.TabIndex = 45
        '
        'LblSetor1
        '
        Me.LblSetor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSetor1.Enabled = False
        Me.LblSetor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSetor1.Location = New System.Drawing.Point(434, 73)
        Me.LblSetor1.MaxLength = 0
        Me.LblSetor1.Name = "LblSetor1"
        Me.LblSetor1.Size = New System.Drawing.Size(55, 24)
        Me.LblSetor1.TabIndex = 44
        '
        'LblEstado1
        '
        Me.LblEstado1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblEstado1.Enabled = False
        Me.LblEstado1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEstado1.Location = New System.Drawing.Point(358, 103)
        Me.LblEstado1.MaxLength = 0
        Me.LblEstado1.Name = "LblEstado1"
        Me.LblEstado1.Size = New System.Drawing.Size(29, 24)
        Me.LblEstado1.TabIndex = 43
        '
        'LblCep1
        '
        Me.LblCep1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCep1.Enabled = False
        Me.LblCep1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCep1.Location = New System.Drawing.Point(434, 103)
        Me.LblCep1.MaxLength = 0
        Me.LblCep1.Name = "LblCep1"
        Me.LblCep1.Size = New System.Drawing.Size(168, 24)
        Me.LblCep1.TabIndex = 42
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(393, 107)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 16)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "CEP:"
        '
        'LblCidade1
        '
        Me.LblCidade1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCidade1.Enabled = False
        Me.LblCidade1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCidade1.Location = New System.Drawing.Point(108, 103)
        Me.LblCidade1.MaxLength = 0
        Me.LblCidade1.Name = "LblCidade1"
        Me.LblCidade1.Size = New System.Drawing.Size(220, 24)
        Me.LblCidade1.TabIndex = 40
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(4, 107)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 16)
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "Cidade/UF:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(309, 77)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(122, 16)
        Me.Label15.TabIndex = 38
        Me.Label15.Text = "Setor/Quadra/Lote:"
        '
        'LblComplemento1
        '
        Me.LblComplemento1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblComplemento1.Enabled = False
        Me.LblComplemento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblComplemento1.Location = New System.Drawing.Point(101, 73)
        Me.LblComplemento1.MaxLength = 0
        Me.LblComplemento1.Name = "LblComplemento1"
        Me.LblComplemento1.Size = New System.Drawing.Size(205, 24)
        Me.LblComplemento1.TabIndex = 37
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(4, 77)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 16)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Complemento:"
        '
        'LblBairro1
        '
        Me.LblBairro1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblBairro1.Enabled = False
        Me.LblBairro1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBairro1.Location = New System.Drawing.Point(434, 43)
        Me.LblBairro1.MaxLength = 0
        Me.LblBairro1.Name = "LblBairro1"
        Me.LblBairro1.Size = New System.Drawing.Size(168, 24)
        Me.LblBairro1.TabIndex = 35
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(384, 47)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 16)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "Bairro:"
        '
        'LblEndereco1
        '
        Me.LblEndereco1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblEndereco1.Enabled = False
        Me.LblEndereco1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEndereco1.Location = New System.Drawing.Point(84, 43)
        Me.LblEndereco1.MaxLength = 0
        Me.LblEndereco1.Name = "LblEndereco1"
        Me.LblEndereco1.Size = New System.Drawing.Size(294, 24)
        Me.LblEndereco1.TabIndex = 33
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(4, 47)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 16)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = "Endereço:"
        '
        'LblRGInscr1
        '
        Me.LblRGInscr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRGInscr1.Enabled = False
        Me.LblRGInscr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRGInscr1.Location = New System.Drawing.Point(434, 13)
        Me.LblRGInscr1.MaxLength = 0
        Me.LblRGInscr1.Name = "LblRGInscr1"
        Me.LblRGInscr1.Size = New System.Drawing.Size(168, 24)
        Me.LblRGInscr1.TabIndex = 31
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(309, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(122, 16)
        Me.Label19.TabIndex = 30
        Me.Label19.Text = "RG/Inscr. Estadual:"
        '
        'LblCpfCnpj1
        '
        Me.LblCpfCnpj1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCpfCnpj1.Enabled = False
        Me.LblCpfCnpj1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCpfCnpj1.Location = New System.Drawing.Point(84, 13)
        Me.LblCpfCnpj1.MaxLength = 0
        Me.LblCpfCnpj1.Name = "LblCpfCnpj1"
        Me.LblCpfCnpj1.Size = New System.Drawing.Size(168, 24)
        Me.LblCpfCnpj1.TabIndex = 29
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(4, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 16)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "CPF/CNPJ:"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(119, 37)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(485, 24)
        Me.CmbContribuinte.TabIndex = 36
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(9, 37)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 35
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 16)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Contribuinte"
        '
        'LblContribuinte
        '
        Me.LblContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblContribuinte.Enabled = False
        Me.LblContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblContribuinte.Location = New System.Drawing.Point(86, 19)
        Me.LblContribuinte.MaxLength = 0
        Me.LblContribuinte.Name = "LblContribuinte"
        Me.LblContribuinte.Size = New System.Drawing.Size(100, 24)
        Me.LblContribuinte.TabIndex = 28
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.ico_salvar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(198, 445)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(95, 42)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Atualizar CDA"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.cancelar3
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(306, 445)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(95, 42)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Cancelar/Limpar"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LblEstado1Cod
        '
        Me.LblEstado1Cod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblEstado1Cod.Enabled = False
        Me.LblEstado1Cod.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEstado1Cod.Location = New System.Drawing.Point(334, 103)
        Me.LblEstado1Cod.MaxLength = 0
        Me.LblEstado1Cod.Name = "LblEstado1Cod"
        Me.LblEstado1Cod.Size = New System.Drawing.Size(21, 24)
        Me.LblEstado1Cod.TabIndex = 47
        '
        'LblCidade1Cod
        '
        Me.LblCidade1Cod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCidade1Cod.Enabled = False
        Me.LblCidade1Cod.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCidade1Cod.Location = New System.Drawing.Point(84, 103)
        Me.LblCidade1Cod.MaxLength = 0
        Me.LblCidade1Cod.Name = "LblCidade1Cod"
        Me.LblCidade1Cod.Size = New System.Drawing.Size(21, 24)
        Me.LblCidade1Cod.TabIndex = 48
        '
        'FrmExecucao_AlteracaoContribuinte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 493)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmExecucao_AlteracaoContribuinte"
        Me.Text = "CDA - Atualização de Contribuinte"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtCda As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblCEP As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblCidade As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LblComplemento As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LblBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LblEndereco As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LblRGInscr As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblCpfCnpj As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LblNomeContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LblLote As System.Windows.Forms.TextBox
    Friend WithEvents LblQuadra As System.Windows.Forms.TextBox
    Friend WithEvents LblSetor As System.Windows.Forms.TextBox
    Friend WithEvents LblUF As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LblLote1 As System.Windows.Forms.TextBox
    Friend WithEvents LblQuadra1 As System.Windows.Forms.TextBox
    Friend WithEvents LblSetor1 As System.Windows.Forms.TextBox
    Friend WithEvents LblEstado1 As System.Windows.Forms.TextBox
    Friend WithEvents LblCep1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LblCidade1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LblComplemento1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LblBairro1 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LblEndereco1 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents LblRGInscr1 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LblCpfCnpj1 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LblContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LblCidade1Cod As System.Windows.Forms.TextBox
    Friend WithEvents LblEstado1Cod As System.Windows.Forms.TextBox
End Class
