<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRemessaCNAB240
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
        Me.CmbArrecadacao = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtNossoNumero = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtDataMovimento = New System.Windows.Forms.DateTimePicker()
        Me.RaMovimento = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CkDam = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtNossoNumero1 = New System.Windows.Forms.TextBox()
        Me.RaNossoNumero = New System.Windows.Forms.RadioButton()
        Me.RaLancamentoIPTU = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.RaLancTLL = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.TxtCadastroFin = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCadastroIni = New System.Windows.Forms.TextBox()
        Me.RaLancISSTLL = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblstatus = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ChNenhum = New System.Windows.Forms.RadioButton()
        Me.ChValores = New System.Windows.Forms.RadioButton()
        Me.ChAlteracaoVencto = New System.Windows.Forms.RadioButton()
        Me.ChBaixa = New System.Windows.Forms.RadioButton()
        Me.ChUnica = New System.Windows.Forms.CheckBox()
        Me.TxtDataAlteracao = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtCaminho = New System.Windows.Forms.TextBox()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtRemessa = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtParcelaFinal = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmbArrecadacao)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(667, 69)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selecionar Convênio"
        '
        'CmbArrecadacao
        '
        Me.CmbArrecadacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbArrecadacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbArrecadacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbArrecadacao.FormattingEnabled = True
        Me.CmbArrecadacao.Location = New System.Drawing.Point(9, 37)
        Me.CmbArrecadacao.Name = "CmbArrecadacao"
        Me.CmbArrecadacao.Size = New System.Drawing.Size(650, 24)
        Me.CmbArrecadacao.TabIndex = 39
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 16)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Tipo de Arrecadação"
        '
        'TxtNossoNumero
        '
        Me.TxtNossoNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNossoNumero.Location = New System.Drawing.Point(416, 15)
        Me.TxtNossoNumero.MaxLength = 0
        Me.TxtNossoNumero.Name = "TxtNossoNumero"
        Me.TxtNossoNumero.Size = New System.Drawing.Size(91, 24)
        Me.TxtNossoNumero.TabIndex = 6
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_salvar
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(564, 442)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(106, 35)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Gerar Arquivo"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.RaLancamentoIPTU)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 80)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(667, 251)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.TxtDataMovimento)
        Me.GroupBox5.Controls.Add(Me.RaMovimento)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 196)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(650, 47)
        Me.GroupBox5.TabIndex = 72
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Movimentação Diária"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(390, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(129, 16)
        Me.Label7.TabIndex = 144
        Me.Label7.Text = "Data Movimentação"
        '
        'TxtDataMovimento
        '
        Me.TxtDataMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataMovimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataMovimento.Location = New System.Drawing.Point(525, 17)
        Me.TxtDataMovimento.Name = "TxtDataMovimento"
        Me.TxtDataMovimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataMovimento.TabIndex = 143
        '
        'RaMovimento
        '
        Me.RaMovimento.AutoSize = True
        Me.RaMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaMovimento.Location = New System.Drawing.Point(6, 19)
        Me.RaMovimento.Name = "RaMovimento"
        Me.RaMovimento.Size = New System.Drawing.Size(147, 20)
        Me.RaMovimento.TabIndex = 6
        Me.RaMovimento.TabStop = True
        Me.RaMovimento.Text = "Movimento Diário"
        Me.RaMovimento.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CkDam)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.TxtNossoNumero1)
        Me.GroupBox4.Controls.Add(Me.RaNossoNumero)
        Me.GroupBox4.Controls.Add(Me.TxtNossoNumero)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 143)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(650, 47)
        Me.GroupBox4.TabIndex = 71
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Nosso Número"
        '
        'CkDam
        '
        Me.CkDam.AutoSize = True
        Me.CkDam.Location = New System.Drawing.Point(142, 21)
        Me.CkDam.Name = "CkDam"
        Me.CkDam.Size = New System.Drawing.Size(50, 17)
        Me.CkDam.TabIndex = 145
        Me.CkDam.Text = "DAM"
        Me.CkDam.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(305, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 16)
        Me.Label11.TabIndex = 64
        Me.Label11.Text = "intervalo entre"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(513, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 16)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "até"
        '
        'TxtNossoNumero1
        '
        Me.TxtNossoNumero1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNossoNumero1.Location = New System.Drawing.Point(549, 15)
        Me.TxtNossoNumero1.MaxLength = 0
        Me.TxtNossoNumero1.Name = "TxtNossoNumero1"
        Me.TxtNossoNumero1.Size = New System.Drawing.Size(94, 24)
        Me.TxtNossoNumero1.TabIndex = 7
        '
        'RaNossoNumero
        '
        Me.RaNossoNumero.AutoSize = True
        Me.RaNossoNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaNossoNumero.Location = New System.Drawing.Point(6, 19)
        Me.RaNossoNumero.Name = "RaNossoNumero"
        Me.RaNossoNumero.Size = New System.Drawing.Size(129, 20)
        Me.RaNossoNumero.TabIndex = 5
        Me.RaNossoNumero.TabStop = True
        Me.RaNossoNumero.Text = "Nosso Número"
        Me.RaNossoNumero.UseVisualStyleBackColor = True
        '
        'RaLancamentoIPTU
        '
        Me.RaLancamentoIPTU.AutoSize = True
        Me.RaLancamentoIPTU.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaLancamentoIPTU.Location = New System.Drawing.Point(16, 31)
        Me.RaLancamentoIPTU.Name = "RaLancamentoIPTU"
        Me.RaLancamentoIPTU.Size = New System.Drawing.Size(323, 20)
        Me.RaLancamentoIPTU.TabIndex = 0
        Me.RaLancamentoIPTU.TabStop = True
        Me.RaLancamentoIPTU.Text = "Geração de Arquivo - Lançamento do IPTU"
        Me.RaLancamentoIPTU.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxtParcelaFinal)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TxtParcela)
        Me.GroupBox3.Controls.Add(Me.RaLancTLL)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.TxtExercicio)
        Me.GroupBox3.Controls.Add(Me.TxtCadastroFin)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.TxtCadastroIni)
        Me.GroupBox3.Controls.Add(Me.RaLancISSTLL)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(654, 127)
        Me.GroupBox3.TabIndex = 70
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Lançamento Anual"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(442, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 16)
        Me.Label10.TabIndex = 72
        Me.Label10.Text = "Parcela:"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(504, 92)
        Me.TxtParcela.MaxLength = 0
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(42, 24)
        Me.TxtParcela.TabIndex = 5
        '
        'RaLancTLL
        '
        Me.RaLancTLL.AutoSize = True
        Me.RaLancTLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaLancTLL.Location = New System.Drawing.Point(10, 63)
        Me.RaLancTLL.Name = "RaLancTLL"
        Me.RaLancTLL.Size = New System.Drawing.Size(334, 20)
        Me.RaLancTLL.TabIndex = 70
        Me.RaLancTLL.TabStop = True
        Me.RaLancTLL.Text = "Geração de Arquivo - Lançamento do TLL '4'"
        Me.RaLancTLL.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(225, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 16)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "Cadastro Final:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(436, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(162, 16)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Exercício de Lançamento:"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(602, 19)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(45, 24)
        Me.TxtExercicio.TabIndex = 2
        '
        'TxtCadastroFin
        '
        Me.TxtCadastroFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFin.Location = New System.Drawing.Point(329, 93)
        Me.TxtCadastroFin.MaxLength = 0
        Me.TxtCadastroFin.Name = "TxtCadastroFin"
        Me.TxtCadastroFin.Size = New System.Drawing.Size(106, 24)
        Me.TxtCadastroFin.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 16)
        Me.Label5.TabIndex = 67
        Me.Label5.Text = "Cadastro Inicial:"
        '
        'TxtCadastroIni
        '
        Me.TxtCadastroIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroIni.Location = New System.Drawing.Point(116, 94)
        Me.TxtCadastroIni.MaxLength = 0
        Me.TxtCadastroIni.Name = "TxtCadastroIni"
        Me.TxtCadastroIni.Size = New System.Drawing.Size(106, 24)
        Me.TxtCadastroIni.TabIndex = 3
        '
        'RaLancISSTLL
        '
        Me.RaLancISSTLL.AutoSize = True
        Me.RaLancISSTLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaLancISSTLL.Location = New System.Drawing.Point(10, 40)
        Me.RaLancISSTLL.Name = "RaLancISSTLL"
        Me.RaLancISSTLL.Size = New System.Drawing.Size(363, 20)
        Me.RaLancISSTLL.TabIndex = 1
        Me.RaLancISSTLL.TabStop = True
        Me.RaLancISSTLL.Text = "Geração de Arquivo - Lançamento do ISS\TLL '3'"
        Me.RaLancISSTLL.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 453)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Status:"
        '
        'lblstatus
        '
        Me.lblstatus.AutoSize = True
        Me.lblstatus.Location = New System.Drawing.Point(43, 453)
        Me.lblstatus.Name = "lblstatus"
        Me.lblstatus.Size = New System.Drawing.Size(10, 13)
        Me.lblstatus.TabIndex = 4
        Me.lblstatus.Text = "."
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ChNenhum)
        Me.GroupBox6.Controls.Add(Me.ChValores)
        Me.GroupBox6.Controls.Add(Me.ChAlteracaoVencto)
        Me.GroupBox6.Controls.Add(Me.ChBaixa)
        Me.GroupBox6.Controls.Add(Me.ChUnica)
        Me.GroupBox6.Controls.Add(Me.TxtDataAlteracao)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 333)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(667, 71)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Opções"
        '
        'ChNenhum
        '
        Me.ChNenhum.AutoSize = True
        Me.ChNenhum.Checked = True
        Me.ChNenhum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ChNenhum.Location = New System.Drawing.Point(16, 19)
        Me.ChNenhum.Name = "ChNenhum"
        Me.ChNenhum.Size = New System.Drawing.Size(82, 20)
        Me.ChNenhum.TabIndex = 1
        Me.ChNenhum.TabStop = True
        Me.ChNenhum.Text = "Nenhum"
        Me.ChNenhum.UseVisualStyleBackColor = True
        '
        'ChValores
        '
        Me.ChValores.AutoSize = True
        Me.ChValores.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ChValores.Location = New System.Drawing.Point(354, 45)
        Me.ChValores.Name = "ChValores"
        Me.ChValores.Size = New System.Drawing.Size(187, 20)
        Me.ChValores.TabIndex = 5
        Me.ChValores.Text = "Atualização de Valores"
        Me.ChValores.UseVisualStyleBackColor = True
        '
        'ChAlteracaoVencto
        '
        Me.ChAlteracaoVencto.AutoSize = True
        Me.ChAlteracaoVencto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ChAlteracaoVencto.Location = New System.Drawing.Point(354, 19)
        Me.ChAlteracaoVencto.Name = "ChAlteracaoVencto"
        Me.ChAlteracaoVencto.Size = New System.Drawing.Size(178, 20)
        Me.ChAlteracaoVencto.TabIndex = 3
        Me.ChAlteracaoVencto.Text = "Alteração Vencimento"
        Me.ChAlteracaoVencto.UseVisualStyleBackColor = True
        '
        'ChBaixa
        '
        Me.ChBaixa.AutoSize = True
        Me.ChBaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ChBaixa.Location = New System.Drawing.Point(170, 19)
        Me.ChBaixa.Name = "ChBaixa"
        Me.ChBaixa.Size = New System.Drawing.Size(141, 20)
        Me.ChBaixa.TabIndex = 2
        Me.ChBaixa.Text = "Pedido de Baixa"
        Me.ChBaixa.UseVisualStyleBackColor = True
        '
        'ChUnica
        '
        Me.ChUnica.AutoSize = True
        Me.ChUnica.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChUnica.Location = New System.Drawing.Point(16, 46)
        Me.ChUnica.Name = "ChUnica"
        Me.ChUnica.Size = New System.Drawing.Size(172, 20)
        Me.ChUnica.TabIndex = 4
        Me.ChUnica.Text = "Somente Parc. Única"
        Me.ChUnica.UseVisualStyleBackColor = True
        '
        'TxtDataAlteracao
        '
        Me.TxtDataAlteracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataAlteracao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataAlteracao.Location = New System.Drawing.Point(534, 18)
        Me.TxtDataAlteracao.Name = "TxtDataAlteracao"
        Me.TxtDataAlteracao.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataAlteracao.TabIndex = 145
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 416)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(149, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Caminho Geração do Arquivo:"
        '
        'TxtCaminho
        '
        Me.TxtCaminho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCaminho.Enabled = False
        Me.TxtCaminho.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCaminho.Location = New System.Drawing.Point(183, 412)
        Me.TxtCaminho.MaxLength = 0
        Me.TxtCaminho.Name = "TxtCaminho"
        Me.TxtCaminho.Size = New System.Drawing.Size(487, 21)
        Me.TxtCaminho.TabIndex = 8
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Image = My.Resources.Resources.open_file
        Me.BtLocalizar.Location = New System.Drawing.Point(153, 410)
        Me.BtLocalizar.Name = "BtLocalizar"
        Me.BtLocalizar.Size = New System.Drawing.Size(24, 24)
        Me.BtLocalizar.TabIndex = 9
        Me.BtLocalizar.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(304, 452)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 16)
        Me.Label9.TabIndex = 69
        Me.Label9.Text = "Numero da Remessa:"
        '
        'TxtRemessa
        '
        Me.TxtRemessa.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemessa.Location = New System.Drawing.Point(450, 448)
        Me.TxtRemessa.MaxLength = 0
        Me.TxtRemessa.Name = "TxtRemessa"
        Me.TxtRemessa.Size = New System.Drawing.Size(87, 24)
        Me.TxtRemessa.TabIndex = 68
        Me.TxtRemessa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(552, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 16)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "até"
        '
        'TxtParcelaFinal
        '
        Me.TxtParcelaFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcelaFinal.Location = New System.Drawing.Point(585, 92)
        Me.TxtParcelaFinal.MaxLength = 0
        Me.TxtParcelaFinal.Name = "TxtParcelaFinal"
        Me.TxtParcelaFinal.Size = New System.Drawing.Size(42, 24)
        Me.TxtParcelaFinal.TabIndex = 6
        '
        'FrmRemessaCNAB240
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(674, 480)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtRemessa)
        Me.Controls.Add(Me.BtLocalizar)
        Me.Controls.Add(Me.TxtCaminho)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.lblstatus)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRemessaCNAB240"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Geração Arquivo Remessa CNAB240"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbArrecadacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtNossoNumero As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaLancamentoIPTU As System.Windows.Forms.RadioButton
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RaNossoNumero As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblstatus As System.Windows.Forms.Label
    Friend WithEvents RaLancISSTLL As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastroFin As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastroIni As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RaMovimento As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtDataMovimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtNossoNumero1 As System.Windows.Forms.TextBox
    Friend WithEvents RaLancTLL As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtDataAlteracao As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtCaminho As System.Windows.Forms.TextBox
    Friend WithEvents BtLocalizar As System.Windows.Forms.Button
    Friend WithEvents ChUnica As System.Windows.Forms.CheckBox
    Friend WithEvents ChNenhum As System.Windows.Forms.RadioButton
    Friend WithEvents ChValores As System.Windows.Forms.RadioButton
    Friend WithEvents ChAlteracaoVencto As System.Windows.Forms.RadioButton
    Friend WithEvents ChBaixa As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtRemessa As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtParcela As System.Windows.Forms.TextBox
    Friend WithEvents CkDam As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtParcelaFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
