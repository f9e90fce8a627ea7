<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGuiaPagamento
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtValorCorrigido = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtJuros = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtMulta = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCorrecao = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChJuros = New System.Windows.Forms.CheckBox()
        Me.ChMulta = New System.Windows.Forms.CheckBox()
        Me.ChCorrecao = New System.Windows.Forms.CheckBox()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.TxtCodSubDivida = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtCodDivida = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ano = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcela = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cddivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cdsubdivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.correcao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.multa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.juros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.divida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nossonumero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(422, 440)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 13)
        Me.Label15.TabIndex = 151
        Me.Label15.Text = "Valor Corrigido"
        '
        'TxtValorCorrigido
        '
        Me.TxtValorCorrigido.Enabled = False
        Me.TxtValorCorrigido.Location = New System.Drawing.Point(413, 455)
        Me.TxtValorCorrigido.MaxLength = 15
        Me.TxtValorCorrigido.Name = "TxtValorCorrigido"
        Me.TxtValorCorrigido.Size = New System.Drawing.Size(80, 20)
        Me.TxtValorCorrigido.TabIndex = 150
        Me.TxtValorCorrigido.Text = "0,00"
        Me.TxtValorCorrigido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(377, 440)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 149
        Me.Label14.Text = "Juros"
        '
        'TxtJuros
        '
        Me.TxtJuros.Enabled = False
        Me.TxtJuros.Location = New System.Drawing.Point(327, 455)
        Me.TxtJuros.MaxLength = 15
        Me.TxtJuros.Name = "TxtJuros"
        Me.TxtJuros.Size = New System.Drawing.Size(80, 20)
        Me.TxtJuros.TabIndex = 148
        Me.TxtJuros.Text = "0,00"
        Me.TxtJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(291, 440)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 147
        Me.Label13.Text = "Multa"
        '
        'TxtMulta
        '
        Me.TxtMulta.Enabled = False
        Me.TxtMulta.Location = New System.Drawing.Point(241, 455)
        Me.TxtMulta.MaxLength = 15
        Me.TxtMulta.Name = "TxtMulta"
        Me.TxtMulta.Size = New System.Drawing.Size(80, 20)
        Me.TxtMulta.TabIndex = 146
        Me.TxtMulta.Text = "0,00"
        Me.TxtMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(189, 440)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 145
        Me.Label12.Text = "Correção"
        '
        'TxtCorrecao
        '
        Me.TxtCorrecao.Enabled = False
        Me.TxtCorrecao.Location = New System.Drawing.Point(155, 455)
        Me.TxtCorrecao.MaxLength = 15
        Me.TxtCorrecao.Name = "TxtCorrecao"
        Me.TxtCorrecao.Size = New System.Drawing.Size(80, 20)
        Me.TxtCorrecao.TabIndex = 144
        Me.TxtCorrecao.Text = "0,00"
        Me.TxtCorrecao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(121, 440)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 143
        Me.Label11.Text = "Valor"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(2, 458)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 142
        Me.Label10.Text = "Totalização"
        '
        'TxtValor
        '
        Me.TxtValor.Enabled = False
        Me.TxtValor.Location = New System.Drawing.Point(69, 455)
        Me.TxtValor.MaxLength = 15
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(80, 20)
        Me.TxtValor.TabIndex = 141
        Me.TxtValor.Text = "0,00"
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtMes)
        Me.Frame.Controls.Add(Me.TxtCodSubDivida)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.TxtCodDivida)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.TxtParcela)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.TxtAno)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbSistema)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtVencimento)
        Me.Frame.Controls.Add(Me.ShapeContainer1)
        Me.Frame.Location = New System.Drawing.Point(5, 10)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(764, 141)
        Me.Frame.TabIndex = 139
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(35, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 13)
        Me.Label16.TabIndex = 144
        Me.Label16.Text = "Dívida Ajuizada"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(693, 94)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 11
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChJuros)
        Me.GroupBox1.Controls.Add(Me.ChMulta)
        Me.GroupBox1.Controls.Add(Me.ChCorrecao)
        Me.GroupBox1.Location = New System.Drawing.Point(482, 85)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 51)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calcular"
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChJuros.Location = New System.Drawing.Point(137, 23)
        Me.ChJuros.Name = "ChJuros"
        Me.ChJuros.Size = New System.Drawing.Size(51, 17)
        Me.ChJuros.TabIndex = 2
        Me.ChJuros.Text = "Juros"
        Me.ChJuros.UseVisualStyleBackColor = True
        '
        'ChMulta
        '
        Me.ChMulta.AutoSize = True
        Me.ChMulta.Checked = True
        Me.ChMulta.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChMulta.Location = New System.Drawing.Point(78, 23)
        Me.ChMulta.Name = "ChMulta"
        Me.ChMulta.Size = New System.Drawing.Size(52, 17)
        Me.ChMulta.TabIndex = 1
        Me.ChMulta.Text = "Multa"
        Me.ChMulta.UseVisualStyleBackColor = True
        '
        'ChCorrecao
        '
        Me.ChCorrecao.AutoSize = True
        Me.ChCorrecao.Checked = True
        Me.ChCorrecao.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChCorrecao.Location = New System.Drawing.Point(6, 23)
        Me.ChCorrecao.Name = "ChCorrecao"
        Me.ChCorrecao.Size = New System.Drawing.Size(69, 17)
        Me.ChCorrecao.TabIndex = 0
        Me.ChCorrecao.Text = "Correção"
        Me.ChCorrecao.UseVisualStyleBackColor = True
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(219, 108)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 7
        Me.TxtMes.Text = "99"
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(418, 108)
        Me.TxtCodSubDivida.MaxLength = 10
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodSubDivida.TabIndex = 10
        Me.TxtCodSubDivida.Text = "99"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(398, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 16)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "SubDivida"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodDivida.Location = New System.Drawing.Point(348, 108)
        Me.TxtCodDivida.MaxLength = 10
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodDivida.TabIndex = 9
        Me.TxtCodDivida.Text = "99"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(340, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Divida"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(288, 108)
        Me.TxtParcela.MaxLength = 10
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(31, 24)
        Me.TxtParcela.TabIndex = 8
        Me.TxtParcela.Text = "99"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(277, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 16)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Parcela"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(198, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 16)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Mês Dívida"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(126, 108)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 6
        Me.TxtAno.Text = "9999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(123, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Ano Dívida"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(8, 108)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(112, 24)
        Me.TxtCadastro.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Cadastro"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(454, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(457, 57)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(298, 24)
        Me.CmbSistema.TabIndex = 4
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(117, 57)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(334, 24)
        Me.CmbContribuinte.TabIndex = 3
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(7, 57)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Contribuinte"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(536, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 16)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Atualizar até:"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(636, 6)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 1
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1, Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(762, 139)
        Me.ShapeContainer1.TabIndex = 67
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BackColor = System.Drawing.Color.Gold
        Me.RectangleShape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.RectangleShape1.Location = New System.Drawing.Point(10, 8)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(18, 16)
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.Gray
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 0
        Me.LineShape1.X2 = 761
        Me.LineShape1.Y1 = 33
        Me.LineShape1.Y2 = 33
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.sistema, Me.cadastro, Me.ano, Me.mes, Me.parcela, Me.cddivida, Me.cdsubdivida, Me.valor, Me.correcao, Me.multa, Me.juros, Me.corrigido, Me.vencimento, Me.divida, Me.nossonumero, Me.contribuinte})
        Me.GridItens.Location = New System.Drawing.Point(5, 157)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(764, 272)
        Me.GridItens.TabIndex = 140
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.ico_imprimir2
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(627, 441)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(132, 30)
        Me.Button3.TabIndex = 153
        Me.Button3.Text = "Emissão de Guia(s)"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.limpar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(541, 441)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 30)
        Me.Button2.TabIndex = 152
        Me.Button2.Text = "Limpar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(341, 209)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 155
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Checked = True
        Me.ch_sel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_sel.Location = New System.Drawing.Point(5, 435)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(44, 17)
        Me.ch_sel.TabIndex = 156
        Me.ch_sel.Text = "Sel."
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'sistema
        '
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.ReadOnly = True
        Me.sistema.Width = 50
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro/Guia"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.ReadOnly = True
        Me.cadastro.Width = 80
        '
        'ano
        '
        Me.ano.HeaderText = "Ano"
        Me.ano.Name = "ano"
        Me.ano.ReadOnly = True
        Me.ano.Width = 40
        '
        'mes
        '
        Me.mes.HeaderText = "Mês"
        Me.mes.Name = "mes"
        Me.mes.ReadOnly = True
        Me.mes.Width = 30
        '
        'parcela
        '
        Me.parcela.HeaderText = "Parcela"
        Me.parcela.Name = "parcela"
        Me.parcela.ReadOnly = True
        Me.parcela.Width = 50
        '
        'cddivida
        '
        Me.cddivida.HeaderText = "D"
        Me.cddivida.Name = "cddivida"
        Me.cddivida.ReadOnly = True
        Me.cddivida.Width = 30
        '
        'cdsubdivida
        '
        Me.cdsubdivida.HeaderText = "SB"
        Me.cdsubdivida.Name = "cdsubdivida"
        Me.cdsubdivida.ReadOnly = True
        Me.cdsubdivida.Width = 30
        '
        'valor
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle6
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 80
        '
        'correcao
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.correcao.DefaultCellStyle = DataGridViewCellStyle7
        Me.correcao.HeaderText = "Correção"
        Me.correcao.Name = "correcao"
        Me.correcao.ReadOnly = True
        Me.correcao.Width = 60
        '
        'multa
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.multa.DefaultCellStyle = DataGridViewCellStyle8
        Me.multa.HeaderText = "Multa"
        Me.multa.Name = "multa"
        Me.multa.ReadOnly = True
        Me.multa.Width = 60
        '
        'juros
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.juros.DefaultCellStyle = DataGridViewCellStyle9
        Me.juros.HeaderText = "Juros"
        Me.juros.Name = "juros"
        Me.juros.ReadOnly = True
        Me.juros.Width = 60
        '
        'corrigido
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.corrigido.DefaultCellStyle = DataGridViewCellStyle10
        Me.corrigido.HeaderText = "Vlr. Corrigido"
        Me.corrigido.Name = "corrigido"
        Me.corrigido.ReadOnly = True
        Me.corrigido.Width = 90
        '
        'vencimento
        '
        Me.vencimento.HeaderText = "Vencimento"
        Me.vencimento.Name = "vencimento"
        Me.vencimento.ReadOnly = True
        Me.vencimento.Width = 80
        '
        'divida
        '
        Me.divida.HeaderText = "Dívida"
        Me.divida.Name = "divida"
        Me.divida.ReadOnly = True
        Me.divida.Width = 80
        '
        'nossonumero
        '
        Me.nossonumero.HeaderText = "Nosso Número"
        Me.nossonumero.Name = "nossonumero"
        '
        'contribuinte
        '
        Me.contribuinte.HeaderText = "Contribuinte"
        Me.contribuinte.Name = "contribuinte"
        '
        'FrmGuiaPagamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 483)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtValorCorrigido)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtJuros)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TxtMulta)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtCorrecao)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.GridItens)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmGuiaPagamento"
        Me.Text = "DÍVIDA - Guias de Pagamento"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
