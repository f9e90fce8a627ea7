<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelLigacoesAgua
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
        Me.TxtCodigoFin = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCodigoIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaSeqEntrega = New System.Windows.Forms.RadioButton()
        Me.RALogr = New System.Windows.Forms.RadioButton()
        Me.RaSequencia = New System.Windows.Forms.RadioButton()
        Me.RaNome = New System.Windows.Forms.RadioButton()
        Me.RaCadastro = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaResumido = New System.Windows.Forms.RadioButton()
        Me.RaDetalhado = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TxtSequenciaFin = New System.Windows.Forms.TextBox()
        Me.TxtSequenciaIni = New System.Windows.Forms.TextBox()
        Me.TxtRotaFin = New System.Windows.Forms.TextBox()
        Me.TxtRotaIni = New System.Windows.Forms.TextBox()
        Me.TxtRazaoFin = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtRazaoIni = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbSituacao = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CmbEsgoto = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Isencao = New System.Windows.Forms.ComboBox()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtLote = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtQuadra = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.ChData = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RaComHidro = New System.Windows.Forms.RadioButton()
        Me.RaSemHidro = New System.Windows.Forms.RadioButton()
        Me.RaHidro = New System.Windows.Forms.RadioButton()
        Me.ChCpfCnpj = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtExercicioInstalF = New System.Windows.Forms.TextBox()
        Me.TxtExercicioInstal = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbCategoria = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbLogradouro = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.RaProprietario = New System.Windows.Forms.RadioButton()
        Me.RaCompromissario = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtCodigoFin
        '
        Me.TxtCodigoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoFin.Location = New System.Drawing.Point(395, 19)
        Me.TxtCodigoFin.MaxLength = 10
        Me.TxtCodigoFin.Name = "TxtCodigoFin"
        Me.TxtCodigoFin.Size = New System.Drawing.Size(128, 24)
        Me.TxtCodigoFin.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(294, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Cadastro Final"
        '
        'TxtCodigoIni
        '
        Me.TxtCodigoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoIni.Location = New System.Drawing.Point(124, 19)
        Me.TxtCodigoIni.MaxLength = 10
        Me.TxtCodigoIni.Name = "TxtCodigoIni"
        Me.TxtCodigoIni.Size = New System.Drawing.Size(128, 24)
        Me.TxtCodigoIni.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Cadastro Inicial"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaSeqEntrega)
        Me.GroupBox1.Controls.Add(Me.RALogr)
        Me.GroupBox1.Controls.Add(Me.RaSequencia)
        Me.GroupBox1.Controls.Add(Me.RaNome)
        Me.GroupBox1.Controls.Add(Me.RaCadastro)
        Me.GroupBox1.Location = New System.Drawing.Point(176, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(378, 47)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ordenação"
        '
        'RaSeqEntrega
        '
        Me.RaSeqEntrega.AutoSize = True
        Me.RaSeqEntrega.Location = New System.Drawing.Point(273, 19)
        Me.RaSeqEntrega.Name = "RaSeqEntrega"
        Me.RaSeqEntrega.Size = New System.Drawing.Size(87, 17)
        Me.RaSeqEntrega.TabIndex = 4
        Me.RaSeqEntrega.Text = "Seq. Entrega"
        Me.RaSeqEntrega.UseVisualStyleBackColor = True
        '
        'RALogr
        '
        Me.RALogr.AutoSize = True
        Me.RALogr.Location = New System.Drawing.Point(218, 19)
        Me.RALogr.Name = "RALogr"
        Me.RALogr.Size = New System.Drawing.Size(49, 17)
        Me.RALogr.TabIndex = 3
        Me.RALogr.Text = "Logr."
        Me.RALogr.UseVisualStyleBackColor = True
        '
        'RaSequencia
        '
        Me.RaSequencia.AutoSize = True
        Me.RaSequencia.Location = New System.Drawing.Point(139, 19)
        Me.RaSequencia.Name = "RaSequencia"
        Me.RaSequencia.Size = New System.Drawing.Size(76, 17)
        Me.RaSequencia.TabIndex = 2
        Me.RaSequencia.Text = "Sequência"
        Me.RaSequencia.UseVisualStyleBackColor = True
        '
        'RaNome
        '
        Me.RaNome.AutoSize = True
        Me.RaNome.Location = New System.Drawing.Point(80, 19)
        Me.RaNome.Name = "RaNome"
        Me.RaNome.Size = New System.Drawing.Size(53, 17)
        Me.RaNome.TabIndex = 1
        Me.RaNome.Text = "Nome"
        Me.RaNome.UseVisualStyleBackColor = True
        '
        'RaCadastro
        '
        Me.RaCadastro.AutoSize = True
        Me.RaCadastro.Checked = True
        Me.RaCadastro.Location = New System.Drawing.Point(8, 19)
        Me.RaCadastro.Name = "RaCadastro"
        Me.RaCadastro.Size = New System.Drawing.Size(67, 17)
        Me.RaCadastro.TabIndex = 0
        Me.RaCadastro.TabStop = True
        Me.RaCadastro.Text = "Cadastro"
        Me.RaCadastro.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(196, 539)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(164, 29)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaResumido)
        Me.GroupBox2.Controls.Add(Me.RaDetalhado)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(161, 47)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tipo"
        '
        'RaResumido
        '
        Me.RaResumido.AutoSize = True
        Me.RaResumido.Location = New System.Drawing.Point(86, 19)
        Me.RaResumido.Name = "RaResumido"
        Me.RaResumido.Size = New System.Drawing.Size(72, 17)
        Me.RaResumido.TabIndex = 1
        Me.RaResumido.Text = "Resumido"
        Me.RaResumido.UseVisualStyleBackColor = True
        '
        'RaDetalhado
        '
        Me.RaDetalhado.AutoSize = True
        Me.RaDetalhado.Checked = True
        Me.RaDetalhado.Location = New System.Drawing.Point(6, 19)
        Me.RaDetalhado.Name = "RaDetalhado"
        Me.RaDetalhado.Size = New System.Drawing.Size(74, 17)
        Me.RaDetalhado.TabIndex = 0
        Me.RaDetalhado.TabStop = True
        Me.RaDetalhado.Text = "Detalhado"
        Me.RaDetalhado.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxtSequenciaFin)
        Me.GroupBox3.Controls.Add(Me.TxtSequenciaIni)
        Me.GroupBox3.Controls.Add(Me.TxtRotaFin)
        Me.GroupBox3.Controls.Add(Me.TxtRotaIni)
        Me.GroupBox3.Controls.Add(Me.TxtRazaoFin)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TxtRazaoIni)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 65)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(542, 63)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Razão \ Rota \ Sequência"
        '
        'TxtSequenciaFin
        '
        Me.TxtSequenciaFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSequenciaFin.Location = New System.Drawing.Point(416, 35)
        Me.TxtSequenciaFin.MaxLength = 10
        Me.TxtSequenciaFin.Name = "TxtSequenciaFin"
        Me.TxtSequenciaFin.Size = New System.Drawing.Size(55, 24)
        Me.TxtSequenciaFin.TabIndex = 5
        '
        'TxtSequenciaIni
        '
        Me.TxtSequenciaIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSequenciaIni.Location = New System.Drawing.Point(196, 35)
        Me.TxtSequenciaIni.MaxLength = 10
        Me.TxtSequenciaIni.Name = "TxtSequenciaIni"
        Me.TxtSequenciaIni.Size = New System.Drawing.Size(55, 24)
        Me.TxtSequenciaIni.TabIndex = 2
        '
        'TxtRotaFin
        '
        Me.TxtRotaFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRotaFin.Location = New System.Drawing.Point(354, 35)
        Me.TxtRotaFin.MaxLength = 10
        Me.TxtRotaFin.Name = "TxtRotaFin"
        Me.TxtRotaFin.Size = New System.Drawing.Size(55, 24)
        Me.TxtRotaFin.TabIndex = 4
        '
        'TxtRotaIni
        '
        Me.TxtRotaIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRotaIni.Location = New System.Drawing.Point(135, 35)
        Me.TxtRotaIni.MaxLength = 10
        Me.TxtRotaIni.Name = "TxtRotaIni"
        Me.TxtRotaIni.Size = New System.Drawing.Size(55, 24)
        Me.TxtRotaIni.TabIndex = 1
        '
        'TxtRazaoFin
        '
        Me.TxtRazaoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazaoFin.Location = New System.Drawing.Point(294, 35)
        Me.TxtRazaoFin.MaxLength = 10
        Me.TxtRazaoFin.Name = "TxtRazaoFin"
        Me.TxtRazaoFin.Size = New System.Drawing.Size(54, 24)
        Me.TxtRazaoFin.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(286, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(194, 16)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "Razão \ Rota \ Sequência Final"
        '
        'TxtRazaoIni
        '
        Me.TxtRazaoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazaoIni.Location = New System.Drawing.Point(75, 35)
        Me.TxtRazaoIni.MaxLength = 10
        Me.TxtRazaoIni.Name = "TxtRazaoIni"
        Me.TxtRazaoIni.Size = New System.Drawing.Size(54, 24)
        Me.TxtRazaoIni.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(63, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(202, 16)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "Razão \ Rota \ Sequência  Inicial"
        '
        'CmbSituacao
        '
        Me.CmbSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSituacao.FormattingEnabled = True
        Me.CmbSituacao.Items.AddRange(New Object() {"0 - Funcionando", "1 - Lacrado", "2 - Esgoto", "3 - Desligado", "4 - Func. Sem Hidrometro", "5 - Corte de Lacre", "6 - Excluída", "7 - Hidr. Parado"})
        Me.CmbSituacao.Location = New System.Drawing.Point(95, 37)
        Me.CmbSituacao.Name = "CmbSituacao"
        Me.CmbSituacao.Size = New System.Drawing.Size(221, 24)
        Me.CmbSituacao.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(92, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 16)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "Situação"
        '
        'CmbEsgoto
        '
        Me.CmbEsgoto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEsgoto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbEsgoto.FormattingEnabled = True
        Me.CmbEsgoto.Items.AddRange(New Object() {"1 - Sim", "2 - Não"})
        Me.CmbEsgoto.Location = New System.Drawing.Point(17, 37)
        Me.CmbEsgoto.Name = "CmbEsgoto"
        Me.CmbEsgoto.Size = New System.Drawing.Size(72, 24)
        Me.CmbEsgoto.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(14, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 16)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Esgoto"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.CmbCodigo_Isencao)
        Me.GroupBox4.Controls.Add(Me.TxtBairro)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.TxtLote)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.TxtQuadra)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.GroupBox7)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Controls.Add(Me.ChCpfCnpj)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.TxtExercicioInstalF)
        Me.GroupBox4.Controls.Add(Me.TxtExercicioInstal)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.CmbCategoria)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.CmbLogradouro)
        Me.GroupBox4.Controls.Add(Me.CmbEsgoto)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.CmbSituacao)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 131)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(542, 295)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Parâmetros"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(342, 157)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 16)
        Me.Label15.TabIndex = 63
        Me.Label15.Text = "Isenção"
        '
        'CmbCodigo_Isencao
        '
        Me.CmbCodigo_Isencao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Isencao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Isencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Isencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Isencao.FormattingEnabled = True
        Me.CmbCodigo_Isencao.Location = New System.Drawing.Point(345, 176)
        Me.CmbCodigo_Isencao.Name = "CmbCodigo_Isencao"
        Me.CmbCodigo_Isencao.Size = New System.Drawing.Size(178, 24)
        Me.CmbCodigo_Isencao.TabIndex = 9
        '
        'TxtBairro
        '
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(156, 176)
        Me.TxtBairro.MaxLength = 0
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(160, 24)
        Me.TxtBairro.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(153, 157)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 16)
        Me.Label14.TabIndex = 61
        Me.Label14.Text = "Bairro"
        '
        'TxtLote
        '
        Me.TxtLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLote.Location = New System.Drawing.Point(86, 176)
        Me.TxtLote.MaxLength = 0
        Me.TxtLote.Name = "TxtLote"
        Me.TxtLote.Size = New System.Drawing.Size(64, 24)
        Me.TxtLote.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(83, 157)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 16)
        Me.Label13.TabIndex = 59
        Me.Label13.Text = "Lote"
        '
        'TxtQuadra
        '
        Me.TxtQuadra.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQuadra.Location = New System.Drawing.Point(17, 176)
        Me.TxtQuadra.MaxLength = 0
        Me.TxtQuadra.Name = "TxtQuadra"
        Me.TxtQuadra.Size = New System.Drawing.Size(64, 24)
        Me.TxtQuadra.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(14, 157)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 16)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "Quadra"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TxtDataFin)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.TxtDataIni)
        Me.GroupBox7.Controls.Add(Me.ChData)
        Me.GroupBox7.Location = New System.Drawing.Point(5, 245)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(531, 45)
        Me.GroupBox7.TabIndex = 11
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Data do Cadastramento"
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(357, 14)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataFin.TabIndex = 45
        Me.TxtDataFin.Text = "99/99/9999"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(324, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 16)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "até"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(233, 14)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataIni.TabIndex = 44
        Me.TxtDataIni.Text = "99/99/9999"
        '
        'ChData
        '
        Me.ChData.AutoSize = True
        Me.ChData.Location = New System.Drawing.Point(11, 20)
        Me.ChData.Name = "ChData"
        Me.ChData.Size = New System.Drawing.Size(171, 17)
        Me.ChData.TabIndex = 0
        Me.ChData.Text = "Limitar Data do Cadastramento"
        Me.ChData.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RaComHidro)
        Me.GroupBox6.Controls.Add(Me.RaSemHidro)
        Me.GroupBox6.Controls.Add(Me.RaHidro)
        Me.GroupBox6.Location = New System.Drawing.Point(5, 206)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(531, 37)
        Me.GroupBox6.TabIndex = 10
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "N.º Hidrometro"
        '
        'RaComHidro
        '
        Me.RaComHidro.AutoSize = True
        Me.RaComHidro.Location = New System.Drawing.Point(338, 14)
        Me.RaComHidro.Name = "RaComHidro"
        Me.RaComHidro.Size = New System.Drawing.Size(88, 17)
        Me.RaComHidro.TabIndex = 2
        Me.RaComHidro.Text = "Com Registro"
        Me.RaComHidro.UseVisualStyleBackColor = True
        '
        'RaSemHidro
        '
        Me.RaSemHidro.AutoSize = True
        Me.RaSemHidro.Location = New System.Drawing.Point(226, 14)
        Me.RaSemHidro.Name = "RaSemHidro"
        Me.RaSemHidro.Size = New System.Drawing.Size(88, 17)
        Me.RaSemHidro.TabIndex = 1
        Me.RaSemHidro.TabStop = True
        Me.RaSemHidro.Text = "Sem Registro"
        Me.RaSemHidro.UseVisualStyleBackColor = True
        '
        'RaHidro
        '
        Me.RaHidro.AutoSize = True
        Me.RaHidro.Checked = True
        Me.RaHidro.Location = New System.Drawing.Point(136, 14)
        Me.RaHidro.Name = "RaHidro"
        Me.RaHidro.Size = New System.Drawing.Size(55, 17)
        Me.RaHidro.TabIndex = 0
        Me.RaHidro.TabStop = True
        Me.RaHidro.Text = "Todos"
        Me.RaHidro.UseVisualStyleBackColor = True
        '
        'ChCpfCnpj
        '
        Me.ChCpfCnpj.AutoSize = True
        Me.ChCpfCnpj.Location = New System.Drawing.Point(345, 41)
        Me.ChCpfCnpj.Name = "ChCpfCnpj"
        Me.ChCpfCnpj.Size = New System.Drawing.Size(118, 17)
        Me.ChCpfCnpj.TabIndex = 55
        Me.ChCpfCnpj.Text = "CPF\CNPJ Inválido"
        Me.ChCpfCnpj.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(420, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 16)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "até"
        '
        'TxtExercicioInstalF
        '
        Me.TxtExercicioInstalF.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicioInstalF.Location = New System.Drawing.Point(459, 131)
        Me.TxtExercicioInstalF.MaxLength = 4
        Me.TxtExercicioInstalF.Name = "TxtExercicioInstalF"
        Me.TxtExercicioInstalF.Size = New System.Drawing.Size(64, 24)
        Me.TxtExercicioInstalF.TabIndex = 5
        '
        'TxtExercicioInstal
        '
        Me.TxtExercicioInstal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicioInstal.Location = New System.Drawing.Point(345, 131)
        Me.TxtExercicioInstal.MaxLength = 4
        Me.TxtExercicioInstal.Name = "TxtExercicioInstal"
        Me.TxtExercicioInstal.Size = New System.Drawing.Size(64, 24)
        Me.TxtExercicioInstal.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(338, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(189, 16)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Instalação Hidro. Exercício de:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Categoria"
        '
        'CmbCategoria
        '
        Me.CmbCategoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCategoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCategoria.FormattingEnabled = True
        Me.CmbCategoria.Location = New System.Drawing.Point(17, 131)
        Me.CmbCategoria.Name = "CmbCategoria"
        Me.CmbCategoria.Size = New System.Drawing.Size(299, 24)
        Me.CmbCategoria.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 16)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Logradouro"
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbLogradouro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLogradouro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.Location = New System.Drawing.Point(17, 84)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(506, 24)
        Me.CmbLogradouro.TabIndex = 2
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TxtCodigoIni)
        Me.GroupBox5.Controls.Add(Me.TxtCodigoFin)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 432)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(542, 47)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Cadastro"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RaCompromissario)
        Me.GroupBox8.Controls.Add(Me.RaProprietario)
        Me.GroupBox8.Controls.Add(Me.btnImprimir)
        Me.GroupBox8.Controls.Add(Me.CmbContribuinte)
        Me.GroupBox8.Controls.Add(Me.TxtContribuinte)
        Me.GroupBox8.Location = New System.Drawing.Point(12, 482)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(542, 55)
        Me.GroupBox8.TabIndex = 6
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Contribuinte"
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(380, 21)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 81
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(84, 22)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(292, 24)
        Me.CmbContribuinte.TabIndex = 80
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(7, 22)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(75, 24)
        Me.TxtContribuinte.TabIndex = 79
        '
        'RaProprietario
        '
        Me.RaProprietario.AutoSize = True
        Me.RaProprietario.Checked = True
        Me.RaProprietario.Location = New System.Drawing.Point(411, 15)
        Me.RaProprietario.Name = "RaProprietario"
        Me.RaProprietario.Size = New System.Drawing.Size(78, 17)
        Me.RaProprietario.TabIndex = 7
        Me.RaProprietario.TabStop = True
        Me.RaProprietario.Text = "Proprietário"
        Me.RaProprietario.UseVisualStyleBackColor = True
        '
        'RaCompromissario
        '
        Me.RaCompromissario.AutoSize = True
        Me.RaCompromissario.Location = New System.Drawing.Point(411, 32)
        Me.RaCompromissario.Name = "RaCompromissario"
        Me.RaCompromissario.Size = New System.Drawing.Size(98, 17)
        Me.RaCompromissario.TabIndex = 82
        Me.RaCompromissario.Text = "Compromissário"
        Me.RaCompromissario.UseVisualStyleBackColor = True
        '
        'frmRelLigacoesAgua
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(559, 572)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRelLigacoesAgua"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RELATÓRIO - Ligações Água"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TxtCodigoFin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCodigoIni As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaNome As System.Windows.Forms.RadioButton
    Friend WithEvents RaCadastro As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaResumido As System.Windows.Forms.RadioButton
    Friend WithEvents RaDetalhado As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtRotaFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtRotaIni As System.Windows.Forms.TextBox
    Friend WithEvents TxtRazaoFin As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtRazaoIni As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents RaSequencia As System.Windows.Forms.RadioButton
    Friend WithEvents TxtSequenciaFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtSequenciaIni As System.Windows.Forms.TextBox
    Friend WithEvents CmbSituacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CmbEsgoto As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RALogr As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbLogradouro As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents RaSeqEntrega As System.Windows.Forms.RadioButton
    Friend WithEvents TxtExercicioInstal As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicioInstalF As System.Windows.Forms.TextBox
    Friend WithEvents ChCpfCnpj As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RaComHidro As System.Windows.Forms.RadioButton
    Friend WithEvents RaSemHidro As System.Windows.Forms.RadioButton
    Friend WithEvents RaHidro As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents ChData As System.Windows.Forms.CheckBox
    Friend WithEvents TxtDataFin As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.TextBox
    Friend WithEvents TxtBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtLote As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtQuadra As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_Isencao As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents RaCompromissario As System.Windows.Forms.RadioButton
    Friend WithEvents RaProprietario As System.Windows.Forms.RadioButton
End Class
