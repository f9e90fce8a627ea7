<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelDevedores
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
        Me.Grupo1 = New System.Windows.Forms.GroupBox()
        Me.ChSimples = New System.Windows.Forms.CheckBox()
        Me.ChParcelamento = New System.Windows.Forms.CheckBox()
        Me.ChExecutados = New System.Windows.Forms.CheckBox()
        Me.ChDivida = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Grupo5 = New System.Windows.Forms.GroupBox()
        Me.ChJuros = New System.Windows.Forms.CheckBox()
        Me.ChMulta = New System.Windows.Forms.CheckBox()
        Me.ChCorrecao = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RaCadTotal = New System.Windows.Forms.RadioButton()
        Me.RaNome = New System.Windows.Forms.RadioButton()
        Me.RaAgrupado = New System.Windows.Forms.RadioButton()
        Me.RaDetalhado = New System.Windows.Forms.RadioButton()
        Me.Grupo4 = New System.Windows.Forms.GroupBox()
        Me.CmbBairro = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Grupo2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCadFin = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCadIni = New System.Windows.Forms.TextBox()
        Me.Grupo3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtExercicioFin = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtExercicioIni = New System.Windows.Forms.TextBox()
        Me.Grupo6 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtQtdParcelas = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RaOrdemNome = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Grupo1.SuspendLayout()
        Me.Grupo5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Grupo4.SuspendLayout()
        Me.Grupo2.SuspendLayout()
        Me.Grupo3.SuspendLayout()
        Me.Grupo6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grupo1
        '
        Me.Grupo1.Controls.Add(Me.ChSimples)
        Me.Grupo1.Controls.Add(Me.ChParcelamento)
        Me.Grupo1.Controls.Add(Me.ChExecutados)
        Me.Grupo1.Controls.Add(Me.ChDivida)
        Me.Grupo1.Controls.Add(Me.Label2)
        Me.Grupo1.Controls.Add(Me.TxtVencimento)
        Me.Grupo1.Controls.Add(Me.Label1)
        Me.Grupo1.Controls.Add(Me.CmbSistema)
        Me.Grupo1.Location = New System.Drawing.Point(5, 2)
        Me.Grupo1.Name = "Grupo1"
        Me.Grupo1.Size = New System.Drawing.Size(514, 68)
        Me.Grupo1.TabIndex = 0
        Me.Grupo1.TabStop = False
        '
        'ChSimples
        '
        Me.ChSimples.AutoSize = True
        Me.ChSimples.Location = New System.Drawing.Point(138, 17)
        Me.ChSimples.Name = "ChSimples"
        Me.ChSimples.Size = New System.Drawing.Size(107, 17)
        Me.ChSimples.TabIndex = 43
        Me.ChSimples.Text = "Simples Nacional"
        Me.ChSimples.UseVisualStyleBackColor = True
        Me.ChSimples.Visible = False
        '
        'ChParcelamento
        '
        Me.ChParcelamento.AutoSize = True
        Me.ChParcelamento.Checked = True
        Me.ChParcelamento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChParcelamento.Location = New System.Drawing.Point(378, 49)
        Me.ChParcelamento.Name = "ChParcelamento"
        Me.ChParcelamento.Size = New System.Drawing.Size(133, 17)
        Me.ChParcelamento.TabIndex = 42
        Me.ChParcelamento.Text = "Incluir Parcelamento(s)"
        Me.ChParcelamento.UseVisualStyleBackColor = True
        '
        'ChExecutados
        '
        Me.ChExecutados.AutoSize = True
        Me.ChExecutados.Location = New System.Drawing.Point(378, 29)
        Me.ChExecutados.Name = "ChExecutados"
        Me.ChExecutados.Size = New System.Drawing.Size(82, 17)
        Me.ChExecutados.TabIndex = 41
        Me.ChExecutados.Text = "Executados"
        Me.ChExecutados.UseVisualStyleBackColor = True
        '
        'ChDivida
        '
        Me.ChDivida.AutoSize = True
        Me.ChDivida.Location = New System.Drawing.Point(378, 10)
        Me.ChDivida.Name = "ChDivida"
        Me.ChDivida.Size = New System.Drawing.Size(130, 17)
        Me.ChDivida.TabIndex = 3
        Me.ChDivida.Text = "Somente Dívida Ativa"
        Me.ChDivida.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(248, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 16)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Referência"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(251, 36)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(7, 36)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(238, 24)
        Me.CmbSistema.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(266, 381)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(122, 35)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Gerar\Imprimir"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Grupo5
        '
        Me.Grupo5.Controls.Add(Me.ChJuros)
        Me.Grupo5.Controls.Add(Me.ChMulta)
        Me.Grupo5.Controls.Add(Me.ChCorrecao)
        Me.Grupo5.Location = New System.Drawing.Point(5, 238)
        Me.Grupo5.Name = "Grupo5"
        Me.Grupo5.Size = New System.Drawing.Size(514, 42)
        Me.Grupo5.TabIndex = 4
        Me.Grupo5.TabStop = False
        Me.Grupo5.Text = "Atualização"
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChJuros.Location = New System.Drawing.Point(357, 17)
        Me.ChJuros.Name = "ChJuros"
        Me.ChJuros.Size = New System.Drawing.Size(51, 17)
        Me.ChJuros.TabIndex = 3
        Me.ChJuros.Text = "Juros"
        Me.ChJuros.UseVisualStyleBackColor = True
        '
        'ChMulta
        '
        Me.ChMulta.AutoSize = True
        Me.ChMulta.Checked = True
        Me.ChMulta.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChMulta.Location = New System.Drawing.Point(246, 17)
        Me.ChMulta.Name = "ChMulta"
        Me.ChMulta.Size = New System.Drawing.Size(52, 17)
        Me.ChMulta.TabIndex = 2
        Me.ChMulta.Text = "Multa"
        Me.ChMulta.UseVisualStyleBackColor = True
        '
        'ChCorrecao
        '
        Me.ChCorrecao.AutoSize = True
        Me.ChCorrecao.Checked = True
        Me.ChCorrecao.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChCorrecao.Location = New System.Drawing.Point(130, 17)
        Me.ChCorrecao.Name = "ChCorrecao"
        Me.ChCorrecao.Size = New System.Drawing.Size(69, 17)
        Me.ChCorrecao.TabIndex = 1
        Me.ChCorrecao.Text = "Correção"
        Me.ChCorrecao.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RaCadTotal)
        Me.GroupBox3.Controls.Add(Me.RaNome)
        Me.GroupBox3.Controls.Add(Me.RaAgrupado)
        Me.GroupBox3.Controls.Add(Me.RaDetalhado)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 284)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(514, 44)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tipo de Relatório"
        '
        'RaCadTotal
        '
        Me.RaCadTotal.AutoSize = True
        Me.RaCadTotal.Location = New System.Drawing.Point(359, 19)
        Me.RaCadTotal.Name = "RaCadTotal"
        Me.RaCadTotal.Size = New System.Drawing.Size(141, 17)
        Me.RaCadTotal.TabIndex = 4
        Me.RaCadTotal.Text = "Somente Cadastro\Total"
        Me.RaCadTotal.UseVisualStyleBackColor = True
        '
        'RaNome
        '
        Me.RaNome.AutoSize = True
        Me.RaNome.Location = New System.Drawing.Point(204, 19)
        Me.RaNome.Name = "RaNome"
        Me.RaNome.Size = New System.Drawing.Size(149, 17)
        Me.RaNome.TabIndex = 3
        Me.RaNome.Text = "Somente Nome\Endereço"
        Me.RaNome.UseVisualStyleBackColor = True
        '
        'RaAgrupado
        '
        Me.RaAgrupado.AutoSize = True
        Me.RaAgrupado.Checked = True
        Me.RaAgrupado.Location = New System.Drawing.Point(118, 19)
        Me.RaAgrupado.Name = "RaAgrupado"
        Me.RaAgrupado.Size = New System.Drawing.Size(71, 17)
        Me.RaAgrupado.TabIndex = 2
        Me.RaAgrupado.TabStop = True
        Me.RaAgrupado.Text = "Agrupado"
        Me.RaAgrupado.UseVisualStyleBackColor = True
        '
        'RaDetalhado
        '
        Me.RaDetalhado.AutoSize = True
        Me.RaDetalhado.Location = New System.Drawing.Point(28, 19)
        Me.RaDetalhado.Name = "RaDetalhado"
        Me.RaDetalhado.Size = New System.Drawing.Size(74, 17)
        Me.RaDetalhado.TabIndex = 1
        Me.RaDetalhado.Text = "Detalhado"
        Me.RaDetalhado.UseVisualStyleBackColor = True
        '
        'Grupo4
        '
        Me.Grupo4.Controls.Add(Me.CmbBairro)
        Me.Grupo4.Controls.Add(Me.Label3)
        Me.Grupo4.Location = New System.Drawing.Point(5, 184)
        Me.Grupo4.Name = "Grupo4"
        Me.Grupo4.Size = New System.Drawing.Size(514, 49)
        Me.Grupo4.TabIndex = 3
        Me.Grupo4.TabStop = False
        Me.Grupo4.Text = "Classificação"
        '
        'CmbBairro
        '
        Me.CmbBairro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbBairro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbBairro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBairro.FormattingEnabled = True
        Me.CmbBairro.Location = New System.Drawing.Point(57, 18)
        Me.CmbBairro.Name = "CmbBairro"
        Me.CmbBairro.Size = New System.Drawing.Size(449, 24)
        Me.CmbBairro.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 16)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Bairro"
        '
        'Grupo2
        '
        Me.Grupo2.Controls.Add(Me.Label5)
        Me.Grupo2.Controls.Add(Me.TxtCadFin)
        Me.Grupo2.Controls.Add(Me.Label4)
        Me.Grupo2.Controls.Add(Me.TxtCadIni)
        Me.Grupo2.Location = New System.Drawing.Point(5, 74)
        Me.Grupo2.Name = "Grupo2"
        Me.Grupo2.Size = New System.Drawing.Size(514, 51)
        Me.Grupo2.TabIndex = 1
        Me.Grupo2.TabStop = False
        Me.Grupo2.Text = "Cadastro"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(287, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 16)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Cadastro Final"
        '
        'TxtCadFin
        '
        Me.TxtCadFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadFin.Location = New System.Drawing.Point(393, 19)
        Me.TxtCadFin.MaxLength = 14
        Me.TxtCadFin.Name = "TxtCadFin"
        Me.TxtCadFin.Size = New System.Drawing.Size(113, 24)
        Me.TxtCadFin.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Cadastro Inicial"
        '
        'TxtCadIni
        '
        Me.TxtCadIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadIni.Location = New System.Drawing.Point(113, 19)
        Me.TxtCadIni.MaxLength = 14
        Me.TxtCadIni.Name = "TxtCadIni"
        Me.TxtCadIni.Size = New System.Drawing.Size(113, 24)
        Me.TxtCadIni.TabIndex = 1
        '
        'Grupo3
        '
        Me.Grupo3.Controls.Add(Me.Label6)
        Me.Grupo3.Controls.Add(Me.TxtExercicioFin)
        Me.Grupo3.Controls.Add(Me.Label7)
        Me.Grupo3.Controls.Add(Me.TxtExercicioIni)
        Me.Grupo3.Location = New System.Drawing.Point(5, 125)
        Me.Grupo3.Name = "Grupo3"
        Me.Grupo3.Size = New System.Drawing.Size(514, 53)
        Me.Grupo3.TabIndex = 2
        Me.Grupo3.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(268, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 16)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Exercício Final"
        '
        'TxtExercicioFin
        '
        Me.TxtExercicioFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicioFin.Location = New System.Drawing.Point(374, 16)
        Me.TxtExercicioFin.MaxLength = 4
        Me.TxtExercicioFin.Name = "TxtExercicioFin"
        Me.TxtExercicioFin.Size = New System.Drawing.Size(42, 24)
        Me.TxtExercicioFin.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(97, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "Exercício Inicial"
        '
        'TxtExercicioIni
        '
        Me.TxtExercicioIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicioIni.Location = New System.Drawing.Point(203, 16)
        Me.TxtExercicioIni.MaxLength = 4
        Me.TxtExercicioIni.Name = "TxtExercicioIni"
        Me.TxtExercicioIni.Size = New System.Drawing.Size(45, 24)
        Me.TxtExercicioIni.TabIndex = 1
        '
        'Grupo6
        '
        Me.Grupo6.Controls.Add(Me.Label9)
        Me.Grupo6.Controls.Add(Me.Label8)
        Me.Grupo6.Controls.Add(Me.TxtQtdParcelas)
        Me.Grupo6.Location = New System.Drawing.Point(5, 334)
        Me.Grupo6.Name = "Grupo6"
        Me.Grupo6.Size = New System.Drawing.Size(261, 44)
        Me.Grupo6.TabIndex = 139
        Me.Grupo6.TabStop = False
        Me.Grupo6.Text = "Número de Parcelas"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(131, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 16)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "parcelas vencidas"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 16)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "Acima de "
        '
        'TxtQtdParcelas
        '
        Me.TxtQtdParcelas.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtdParcelas.Location = New System.Drawing.Point(80, 16)
        Me.TxtQtdParcelas.MaxLength = 4
        Me.TxtQtdParcelas.Name = "TxtQtdParcelas"
        Me.TxtQtdParcelas.Size = New System.Drawing.Size(45, 24)
        Me.TxtQtdParcelas.TabIndex = 45
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RaOrdemNome)
        Me.GroupBox8.Controls.Add(Me.RadioButton2)
        Me.GroupBox8.Location = New System.Drawing.Point(270, 334)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(249, 44)
        Me.GroupBox8.TabIndex = 140
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Ordem"
        '
        'RaOrdemNome
        '
        Me.RaOrdemNome.AutoSize = True
        Me.RaOrdemNome.Location = New System.Drawing.Point(133, 20)
        Me.RaOrdemNome.Name = "RaOrdemNome"
        Me.RaOrdemNome.Size = New System.Drawing.Size(53, 17)
        Me.RaOrdemNome.TabIndex = 4
        Me.RaOrdemNome.Text = "Nome"
        Me.RaOrdemNome.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(43, 20)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(58, 17)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Código"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.cancelar3
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(138, 381)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(122, 35)
        Me.Button2.TabIndex = 141
        Me.Button2.Text = "Limpar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FrmRelDevedores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 420)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.Grupo6)
        Me.Controls.Add(Me.Grupo3)
        Me.Controls.Add(Me.Grupo2)
        Me.Controls.Add(Me.Grupo4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Grupo5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Grupo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelDevedores"
        Me.Text = "Relação de Devedores"
        Me.Grupo1.ResumeLayout(False)
        Me.Grupo1.PerformLayout()
        Me.Grupo5.ResumeLayout(False)
        Me.Grupo5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Grupo4.ResumeLayout(False)
        Me.Grupo4.PerformLayout()
        Me.Grupo2.ResumeLayout(False)
        Me.Grupo2.PerformLayout()
        Me.Grupo3.ResumeLayout(False)
        Me.Grupo3.PerformLayout()
        Me.Grupo6.ResumeLayout(False)
        Me.Grupo6.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grupo1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Grupo5 As System.Windows.Forms.GroupBox
    Friend WithEvents ChJuros As System.Windows.Forms.CheckBox
    Friend WithEvents ChMulta As System.Windows.Forms.CheckBox
    Friend WithEvents ChCorrecao As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RaAgrupado As System.Windows.Forms.RadioButton
    Friend WithEvents RaDetalhado As System.Windows.Forms.RadioButton
    Friend WithEvents Grupo4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbBairro As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RaNome As System.Windows.Forms.RadioButton
    Friend WithEvents ChDivida As System.Windows.Forms.CheckBox
    Friend WithEvents Grupo2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCadFin As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtCadIni As System.Windows.Forms.TextBox
    Friend WithEvents ChExecutados As System.Windows.Forms.CheckBox
    Friend WithEvents Grupo3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicioFin As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicioIni As System.Windows.Forms.TextBox
    Friend WithEvents RaCadTotal As System.Windows.Forms.RadioButton
    Friend WithEvents Grupo6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtQtdParcelas As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents RaOrdemNome As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents ChParcelamento As System.Windows.Forms.CheckBox
    Friend WithEvents ChSimples As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
