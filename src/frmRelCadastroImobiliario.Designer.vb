<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelCadastroImobiliario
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtCodigoFin = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCodigoIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaLote = New System.Windows.Forms.RadioButton()
        Me.RaNome = New System.Windows.Forms.RadioButton()
        Me.RaCodigo = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaCompletoSPontos = New System.Windows.Forms.RadioButton()
        Me.RaCroqui = New System.Windows.Forms.RadioButton()
        Me.RaSimplificado = New System.Windows.Forms.RadioButton()
        Me.RaCompleto = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RaPredial = New System.Windows.Forms.RadioButton()
        Me.RaTerritorial = New System.Windows.Forms.RadioButton()
        Me.RaTodos = New System.Windows.Forms.RadioButton()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtCod_Logradouro = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CmbLogradouro = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmbBairro = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CmbQuadra = New System.Windows.Forms.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ChInativos = New System.Windows.Forms.CheckBox()
        Me.ChNaoIsentos = New System.Windows.Forms.CheckBox()
        Me.ChCpfCnpjNulo = New System.Windows.Forms.CheckBox()
        Me.ChInscricao = New System.Windows.Forms.CheckBox()
        Me.CmbCodigo_TipoImovel = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtCodigoFin
        '
        Me.TxtCodigoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoFin.Location = New System.Drawing.Point(213, 27)
        Me.TxtCodigoFin.MaxLength = 0
        Me.TxtCodigoFin.Name = "TxtCodigoFin"
        Me.TxtCodigoFin.Size = New System.Drawing.Size(93, 24)
        Me.TxtCodigoFin.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(210, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Cadastro Final"
        '
        'TxtCodigoIni
        '
        Me.TxtCodigoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoIni.Location = New System.Drawing.Point(94, 27)
        Me.TxtCodigoIni.MaxLength = 0
        Me.TxtCodigoIni.Name = "TxtCodigoIni"
        Me.TxtCodigoIni.Size = New System.Drawing.Size(93, 24)
        Me.TxtCodigoIni.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(91, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Cadastro Inicial"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaLote)
        Me.GroupBox1.Controls.Add(Me.RaNome)
        Me.GroupBox1.Controls.Add(Me.RaCodigo)
        Me.GroupBox1.Location = New System.Drawing.Point(352, 311)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(185, 40)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ordenação"
        '
        'RaLote
        '
        Me.RaLote.AutoSize = True
        Me.RaLote.Location = New System.Drawing.Point(134, 14)
        Me.RaLote.Name = "RaLote"
        Me.RaLote.Size = New System.Drawing.Size(46, 17)
        Me.RaLote.TabIndex = 2
        Me.RaLote.Text = "Lote"
        Me.RaLote.UseVisualStyleBackColor = True
        '
        'RaNome
        '
        Me.RaNome.AutoSize = True
        Me.RaNome.Location = New System.Drawing.Point(79, 14)
        Me.RaNome.Name = "RaNome"
        Me.RaNome.Size = New System.Drawing.Size(53, 17)
        Me.RaNome.TabIndex = 1
        Me.RaNome.Text = "Nome"
        Me.RaNome.UseVisualStyleBackColor = True
        '
        'RaCodigo
        '
        Me.RaCodigo.AutoSize = True
        Me.RaCodigo.Checked = True
        Me.RaCodigo.Location = New System.Drawing.Point(7, 14)
        Me.RaCodigo.Name = "RaCodigo"
        Me.RaCodigo.Size = New System.Drawing.Size(67, 17)
        Me.RaCodigo.TabIndex = 0
        Me.RaCodigo.TabStop = True
        Me.RaCodigo.Text = "Cadastro"
        Me.RaCodigo.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(203, 356)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(127, 31)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(11, 27)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(41, 24)
        Me.TxtExercicio.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Exercício"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaCompletoSPontos)
        Me.GroupBox2.Controls.Add(Me.RaCroqui)
        Me.GroupBox2.Controls.Add(Me.RaSimplificado)
        Me.GroupBox2.Controls.Add(Me.RaCompleto)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 311)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 39)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tipo"
        '
        'RaCompletoSPontos
        '
        Me.RaCompletoSPontos.AutoSize = True
        Me.RaCompletoSPontos.Location = New System.Drawing.Point(76, 14)
        Me.RaCompletoSPontos.Name = "RaCompletoSPontos"
        Me.RaCompletoSPontos.Size = New System.Drawing.Size(121, 17)
        Me.RaCompletoSPontos.TabIndex = 1
        Me.RaCompletoSPontos.Text = "Completo s/ Pontos "
        Me.RaCompletoSPontos.UseVisualStyleBackColor = True
        '
        'RaCroqui
        '
        Me.RaCroqui.AutoSize = True
        Me.RaCroqui.Location = New System.Drawing.Point(278, 14)
        Me.RaCroqui.Name = "RaCroqui"
        Me.RaCroqui.Size = New System.Drawing.Size(55, 17)
        Me.RaCroqui.TabIndex = 3
        Me.RaCroqui.Text = "Croqui"
        Me.RaCroqui.UseVisualStyleBackColor = True
        '
        'RaSimplificado
        '
        Me.RaSimplificado.AutoSize = True
        Me.RaSimplificado.Location = New System.Drawing.Point(199, 14)
        Me.RaSimplificado.Name = "RaSimplificado"
        Me.RaSimplificado.Size = New System.Drawing.Size(81, 17)
        Me.RaSimplificado.TabIndex = 2
        Me.RaSimplificado.Text = "Simplificado"
        Me.RaSimplificado.UseVisualStyleBackColor = True
        '
        'RaCompleto
        '
        Me.RaCompleto.AutoSize = True
        Me.RaCompleto.Checked = True
        Me.RaCompleto.Location = New System.Drawing.Point(7, 14)
        Me.RaCompleto.Name = "RaCompleto"
        Me.RaCompleto.Size = New System.Drawing.Size(69, 17)
        Me.RaCompleto.TabIndex = 0
        Me.RaCompleto.TabStop = True
        Me.RaCompleto.Text = "Completo"
        Me.RaCompleto.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RaPredial)
        Me.GroupBox3.Controls.Add(Me.RaTerritorial)
        Me.GroupBox3.Controls.Add(Me.RaTodos)
        Me.GroupBox3.Location = New System.Drawing.Point(322, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(219, 44)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Classificação"
        '
        'RaPredial
        '
        Me.RaPredial.AutoSize = True
        Me.RaPredial.Location = New System.Drawing.Point(146, 17)
        Me.RaPredial.Name = "RaPredial"
        Me.RaPredial.Size = New System.Drawing.Size(57, 17)
        Me.RaPredial.TabIndex = 2
        Me.RaPredial.Text = "Predial"
        Me.RaPredial.UseVisualStyleBackColor = True
        '
        'RaTerritorial
        '
        Me.RaTerritorial.AutoSize = True
        Me.RaTerritorial.Location = New System.Drawing.Point(72, 17)
        Me.RaTerritorial.Name = "RaTerritorial"
        Me.RaTerritorial.Size = New System.Drawing.Size(68, 17)
        Me.RaTerritorial.TabIndex = 1
        Me.RaTerritorial.Text = "Territorial"
        Me.RaTerritorial.UseVisualStyleBackColor = True
        '
        'RaTodos
        '
        Me.RaTodos.AutoSize = True
        Me.RaTodos.Checked = True
        Me.RaTodos.Location = New System.Drawing.Point(11, 17)
        Me.RaTodos.Name = "RaTodos"
        Me.RaTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaTodos.TabIndex = 0
        Me.RaTodos.TabStop = True
        Me.RaTodos.Text = "Todos"
        Me.RaTodos.UseVisualStyleBackColor = True
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(121, 79)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(420, 24)
        Me.CmbContribuinte.TabIndex = 4
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(11, 79)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(8, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Contribuinte"
        '
        'TxtCod_Logradouro
        '
        Me.TxtCod_Logradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCod_Logradouro.Location = New System.Drawing.Point(12, 127)
        Me.TxtCod_Logradouro.MaxLength = 10
        Me.TxtCod_Logradouro.Name = "TxtCod_Logradouro"
        Me.TxtCod_Logradouro.Size = New System.Drawing.Size(53, 24)
        Me.TxtCod_Logradouro.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(9, 108)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(143, 16)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "Localização do Imóvel"
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.DropDownHeight = 90
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.IntegralHeight = False
        Me.CmbLogradouro.Location = New System.Drawing.Point(71, 127)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(470, 24)
        Me.CmbLogradouro.TabIndex = 6
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CmbBairro)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 157)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(259, 50)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Bairro"
        '
        'CmbBairro
        '
        Me.CmbBairro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbBairro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbBairro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBairro.FormattingEnabled = True
        Me.CmbBairro.Location = New System.Drawing.Point(14, 20)
        Me.CmbBairro.Name = "CmbBairro"
        Me.CmbBairro.Size = New System.Drawing.Size(233, 24)
        Me.CmbBairro.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CmbQuadra)
        Me.GroupBox5.Location = New System.Drawing.Point(282, 157)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(259, 50)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Quadra"
        '
        'CmbQuadra
        '
        Me.CmbQuadra.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbQuadra.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbQuadra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbQuadra.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbQuadra.FormattingEnabled = True
        Me.CmbQuadra.Location = New System.Drawing.Point(16, 20)
        Me.CmbQuadra.Name = "CmbQuadra"
        Me.CmbQuadra.Size = New System.Drawing.Size(227, 24)
        Me.CmbQuadra.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.CmbCodigo_TipoImovel)
        Me.GroupBox6.Controls.Add(Me.ChInativos)
        Me.GroupBox6.Controls.Add(Me.ChNaoIsentos)
        Me.GroupBox6.Controls.Add(Me.ChCpfCnpjNulo)
        Me.GroupBox6.Controls.Add(Me.ChInscricao)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 213)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(529, 70)
        Me.GroupBox6.TabIndex = 10
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Parâmetros"
        '
        'ChInativos
        '
        Me.ChInativos.AutoSize = True
        Me.ChInativos.Location = New System.Drawing.Point(410, 45)
        Me.ChInativos.Name = "ChInativos"
        Me.ChInativos.Size = New System.Drawing.Size(94, 17)
        Me.ChInativos.TabIndex = 3
        Me.ChInativos.Text = "Incluir Inativos"
        Me.ChInativos.UseVisualStyleBackColor = True
        '
        'ChNaoIsentos
        '
        Me.ChNaoIsentos.AutoSize = True
        Me.ChNaoIsentos.Location = New System.Drawing.Point(410, 22)
        Me.ChNaoIsentos.Name = "ChNaoIsentos"
        Me.ChNaoIsentos.Size = New System.Drawing.Size(110, 17)
        Me.ChNaoIsentos.TabIndex = 2
        Me.ChNaoIsentos.Text = "Não Isentos Total"
        Me.ChNaoIsentos.UseVisualStyleBackColor = True
        '
        'ChCpfCnpjNulo
        '
        Me.ChCpfCnpjNulo.AutoSize = True
        Me.ChCpfCnpjNulo.Location = New System.Drawing.Point(217, 22)
        Me.ChCpfCnpjNulo.Name = "ChCpfCnpjNulo"
        Me.ChCpfCnpjNulo.Size = New System.Drawing.Size(147, 17)
        Me.ChCpfCnpjNulo.TabIndex = 1
        Me.ChCpfCnpjNulo.Text = "CPF\CNPJ Vazio ou Nulo"
        Me.ChCpfCnpjNulo.UseVisualStyleBackColor = True
        '
        'ChInscricao
        '
        Me.ChInscricao.AutoSize = True
        Me.ChInscricao.Location = New System.Drawing.Point(217, 45)
        Me.ChInscricao.Name = "ChInscricao"
        Me.ChInscricao.Size = New System.Drawing.Size(179, 17)
        Me.ChInscricao.TabIndex = 0
        Me.ChInscricao.Text = "Matrícula Cartório Vazio ou Nulo"
        Me.ChInscricao.UseVisualStyleBackColor = True
        '
        'CmbCodigo_TipoImovel
        '
        Me.CmbCodigo_TipoImovel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_TipoImovel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_TipoImovel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_TipoImovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_TipoImovel.FormattingEnabled = True
        Me.CmbCodigo_TipoImovel.Location = New System.Drawing.Point(7, 38)
        Me.CmbCodigo_TipoImovel.Name = "CmbCodigo_TipoImovel"
        Me.CmbCodigo_TipoImovel.Size = New System.Drawing.Size(190, 24)
        Me.CmbCodigo_TipoImovel.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Tipo do Imóvel"
        '
        'FrmRelCadastroImobiliario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(547, 393)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TxtCod_Logradouro)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.CmbLogradouro)
        Me.Controls.Add(Me.CmbContribuinte)
        Me.Controls.Add(Me.TxtContribuinte)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtCodigoFin)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCodigoIni)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelCadastroImobiliario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RELATÓRIO - Cadastro Imobiliário"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtCodigoFin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCodigoIni As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaNome As System.Windows.Forms.RadioButton
    Friend WithEvents RaCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaSimplificado As System.Windows.Forms.RadioButton
    Friend WithEvents RaCompleto As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RaPredial As System.Windows.Forms.RadioButton
    Friend WithEvents RaTerritorial As System.Windows.Forms.RadioButton
    Friend WithEvents RaTodos As System.Windows.Forms.RadioButton
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtCod_Logradouro As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CmbLogradouro As System.Windows.Forms.ComboBox
    Friend WithEvents RaCroqui As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbBairro As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbQuadra As System.Windows.Forms.ComboBox
    Friend WithEvents RaCompletoSPontos As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ChInscricao As System.Windows.Forms.CheckBox
    Friend WithEvents ChCpfCnpjNulo As System.Windows.Forms.CheckBox
    Friend WithEvents RaLote As System.Windows.Forms.RadioButton
    Friend WithEvents ChNaoIsentos As System.Windows.Forms.CheckBox
    Friend WithEvents ChInativos As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_TipoImovel As System.Windows.Forms.ComboBox
End Class
