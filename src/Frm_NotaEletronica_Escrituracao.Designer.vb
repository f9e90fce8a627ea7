<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_NotaEletronica_Escrituracao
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_NotaEletronica_Escrituracao))
        Me.Frame = New System.Windows.Forms.Panel()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtNome = New System.Windows.Forms.TextBox()
        Me.TxtCpfCnpj1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.txtUF = New System.Windows.Forms.TextBox()
        Me.txtCidade = New System.Windows.Forms.TextBox()
        Me.txtJurosISS = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtMultaISS = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtCorrecaoISS = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtValorTotalISS = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtValorTotalNota = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.dtpDataRecolhimentoGuia = New System.Windows.Forms.DateTimePicker()
        Me.dtpDataEmissao = New System.Windows.Forms.DateTimePicker()
        Me.txtNumeroNota = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtSerieNota = New System.Windows.Forms.TextBox()
        Me.TxtValorTotal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtObservacao = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtAliquota = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtValorBase = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.tributo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.desricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_base = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.aliquota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.correcao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.multa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.juros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_atualizado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TxtTributo = New System.Windows.Forms.TextBox()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbTributo = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtCep = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtEndereco = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtConsGuia = New System.Windows.Forms.TextBox()
        Me.TxtDataFinal = New System.Windows.Forms.TextBox()
        Me.TxtDataInicial = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CmbContribuinteCons = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.BtImprimir = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtGuia = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.RaTomador = New System.Windows.Forms.RadioButton()
        Me.RaPrestador = New System.Windows.Forms.RadioButton()
        Me.GrAlteracao = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TxtDtAlteracao = New System.Windows.Forms.DateTimePicker()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBotoes.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GrAlteracao.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.TxtVencimento)
        Me.Frame.Controls.Add(Me.Label19)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.TxtNome)
        Me.Frame.Controls.Add(Me.TxtCpfCnpj1)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.txtUF)
        Me.Frame.Controls.Add(Me.txtCidade)
        Me.Frame.Controls.Add(Me.txtJurosISS)
        Me.Frame.Controls.Add(Me.Label29)
        Me.Frame.Controls.Add(Me.txtMultaISS)
        Me.Frame.Controls.Add(Me.Label28)
        Me.Frame.Controls.Add(Me.txtCorrecaoISS)
        Me.Frame.Controls.Add(Me.Label27)
        Me.Frame.Controls.Add(Me.txtValorTotalISS)
        Me.Frame.Controls.Add(Me.Label30)
        Me.Frame.Controls.Add(Me.txtValorTotalNota)
        Me.Frame.Controls.Add(Me.Label26)
        Me.Frame.Controls.Add(Me.dtpDataRecolhimentoGuia)
        Me.Frame.Controls.Add(Me.dtpDataEmissao)
        Me.Frame.Controls.Add(Me.txtNumeroNota)
        Me.Frame.Controls.Add(Me.Label22)
        Me.Frame.Controls.Add(Me.Label25)
        Me.Frame.Controls.Add(Me.Label24)
        Me.Frame.Controls.Add(Me.Label23)
        Me.Frame.Controls.Add(Me.txtSerieNota)
        Me.Frame.Controls.Add(Me.TxtValorTotal)
        Me.Frame.Controls.Add(Me.Label13)
        Me.Frame.Controls.Add(Me.TxtObservacao)
        Me.Frame.Controls.Add(Me.Label12)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtCep)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtBairro)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtEndereco)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.ShapeContainer1)
        Me.Frame.Location = New System.Drawing.Point(5, 60)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(678, 548)
        Me.Frame.TabIndex = 34
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(442, 171)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(104, 24)
        Me.TxtVencimento.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(439, 153)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(79, 16)
        Me.Label19.TabIndex = 149
        Me.Label19.Text = "Vencimento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(136, 201)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(176, 16)
        Me.Label8.TabIndex = 147
        Me.Label8.Text = "Nome/Raz. Social Tomador"
        '
        'TxtNome
        '
        Me.TxtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNome.Location = New System.Drawing.Point(140, 220)
        Me.TxtNome.MaxLength = 0
        Me.TxtNome.Name = "TxtNome"
        Me.TxtNome.Size = New System.Drawing.Size(529, 24)
        Me.TxtNome.TabIndex = 9
        '
        'TxtCpfCnpj1
        '
        Me.TxtCpfCnpj1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpj1.Location = New System.Drawing.Point(6, 220)
        Me.TxtCpfCnpj1.MaxLength = 15
        Me.TxtCpfCnpj1.Name = "TxtCpfCnpj1"
        Me.TxtCpfCnpj1.Size = New System.Drawing.Size(127, 24)
        Me.TxtCpfCnpj1.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 201)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 16)
        Me.Label2.TabIndex = 145
        Me.Label2.Text = "CPF/CNPJ Tomador"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(95, 23)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(574, 24)
        Me.CmbContribuinte.TabIndex = 118
        '
        'txtUF
        '
        Me.txtUF.Enabled = False
        Me.txtUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUF.Location = New System.Drawing.Point(506, 116)
        Me.txtUF.MaxLength = 9
        Me.txtUF.Name = "txtUF"
        Me.txtUF.ReadOnly = True
        Me.txtUF.Size = New System.Drawing.Size(42, 24)
        Me.txtUF.TabIndex = 143
        '
        'txtCidade
        '
        Me.txtCidade.Enabled = False
        Me.txtCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidade.Location = New System.Drawing.Point(3, 116)
        Me.txtCidade.MaxLength = 150
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.ReadOnly = True
        Me.txtCidade.Size = New System.Drawing.Size(489, 24)
        Me.txtCidade.TabIndex = 142
        '
        'txtJurosISS
        '
        Me.txtJurosISS.Enabled = False
        Me.txtJurosISS.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJurosISS.Location = New System.Drawing.Point(401, 455)
        Me.txtJurosISS.MaxLength = 15
        Me.txtJurosISS.Name = "txtJurosISS"
        Me.txtJurosISS.Size = New System.Drawing.Size(126, 24)
        Me.txtJurosISS.TabIndex = 140
        Me.txtJurosISS.Text = "0,00"
        Me.txtJurosISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(398, 436)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 16)
        Me.Label29.TabIndex = 141
        Me.Label29.Text = "Juros"
        '
        'txtMultaISS
        '
        Me.txtMultaISS.Enabled = False
        Me.txtMultaISS.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMultaISS.Location = New System.Drawing.Point(271, 455)
        Me.txtMultaISS.MaxLength = 15
        Me.txtMultaISS.Name = "txtMultaISS"
        Me.txtMultaISS.Size = New System.Drawing.Size(126, 24)
        Me.txtMultaISS.TabIndex = 138
        Me.txtMultaISS.Text = "0,00"
        Me.txtMultaISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(268, 436)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(40, 16)
        Me.Label28.TabIndex = 139
        Me.Label28.Text = "Multa"
        '
        'txtCorrecaoISS
        '
        Me.txtCorrecaoISS.Enabled = False
        Me.txtCorrecaoISS.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorrecaoISS.Location = New System.Drawing.Point(140, 455)
        Me.txtCorrecaoISS.MaxLength = 15
        Me.txtCorrecaoISS.Name = "txtCorrecaoISS"
        Me.txtCorrecaoISS.Size = New System.Drawing.Size(125, 24)
        Me.txtCorrecaoISS.TabIndex = 136
        Me.txtCorrecaoISS.Text = "0,00"
        Me.txtCorrecaoISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(137, 436)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(64, 16)
        Me.Label27.TabIndex = 137
        Me.Label27.Text = "Correção"
        '
        'txtValorTotalISS
        '
        Me.txtValorTotalISS.Enabled = False
        Me.txtValorTotalISS.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorTotalISS.Location = New System.Drawing.Point(9, 455)
        Me.txtValorTotalISS.MaxLength = 15
        Me.txtValorTotalISS.Name = "txtValorTotalISS"
        Me.txtValorTotalISS.Size = New System.Drawing.Size(124, 24)
        Me.txtValorTotalISS.TabIndex = 126
        Me.txtValorTotalISS.Text = "0,00"
        Me.txtValorTotalISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(6, 436)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(74, 16)
        Me.Label30.TabIndex = 127
        Me.Label30.Text = "Valor Total"
        '
        'txtValorTotalNota
        '
        Me.txtValorTotalNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorTotalNota.Location = New System.Drawing.Point(200, 171)
        Me.txtValorTotalNota.MaxLength = 15
        Me.txtValorTotalNota.Name = "txtValorTotalNota"
        Me.txtValorTotalNota.Size = New System.Drawing.Size(103, 24)
        Me.txtValorTotalNota.TabIndex = 4
        Me.txtValorTotalNota.Text = "0,00"
        Me.txtValorTotalNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(197, 152)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(106, 16)
        Me.Label26.TabIndex = 127
        Me.Label26.Text = "Valor Total Nota"
        '
        'dtpDataRecolhimentoGuia
        '
        Me.dtpDataRecolhimentoGuia.CalendarMonthBackground = System.Drawing.Color.Yellow
        Me.dtpDataRecolhimentoGuia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataRecolhimentoGuia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataRecolhimentoGuia.Location = New System.Drawing.Point(570, 171)
        Me.dtpDataRecolhimentoGuia.Name = "dtpDataRecolhimentoGuia"
        Me.dtpDataRecolhimentoGuia.Size = New System.Drawing.Size(99, 24)
        Me.dtpDataRecolhimentoGuia.TabIndex = 7
        '
        'dtpDataEmissao
        '
        Me.dtpDataEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataEmissao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataEmissao.Location = New System.Drawing.Point(322, 171)
        Me.dtpDataEmissao.Name = "dtpDataEmissao"
        Me.dtpDataEmissao.Size = New System.Drawing.Size(104, 24)
        Me.dtpDataEmissao.TabIndex = 5
        '
        'txtNumeroNota
        '
        Me.txtNumeroNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroNota.Location = New System.Drawing.Point(6, 171)
        Me.txtNumeroNota.MaxLength = 15
        Me.txtNumeroNota.Name = "txtNumeroNota"
        Me.txtNumeroNota.Size = New System.Drawing.Size(91, 24)
        Me.txtNumeroNota.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(548, 153)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(123, 16)
        Me.Label22.TabIndex = 133
        Me.Label22.Text = "Data Recolhimento"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(6, 152)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(55, 16)
        Me.Label25.TabIndex = 127
        Me.Label25.Text = "Nº Nota"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(100, 152)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 16)
        Me.Label24.TabIndex = 129
        Me.Label24.Text = "Série Nota"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(319, 153)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(93, 16)
        Me.Label23.TabIndex = 131
        Me.Label23.Text = "Data Emissão"
        '
        'txtSerieNota
        '
        Me.txtSerieNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerieNota.Location = New System.Drawing.Point(103, 171)
        Me.txtSerieNota.MaxLength = 15
        Me.txtSerieNota.Name = "txtSerieNota"
        Me.txtSerieNota.Size = New System.Drawing.Size(91, 24)
        Me.txtSerieNota.TabIndex = 3
        '
        'TxtValorTotal
        '
        Me.TxtValorTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtValorTotal.Enabled = False
        Me.TxtValorTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorTotal.Location = New System.Drawing.Point(534, 455)
        Me.TxtValorTotal.MaxLength = 15
        Me.TxtValorTotal.Name = "TxtValorTotal"
        Me.TxtValorTotal.Size = New System.Drawing.Size(126, 24)
        Me.TxtValorTotal.TabIndex = 121
        Me.TxtValorTotal.Text = "0,00"
        Me.TxtValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(555, 436)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(109, 16)
        Me.Label13.TabIndex = 122
        Me.Label13.Text = "Valor a Recolher"
        '
        'TxtObservacao
        '
        Me.TxtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtObservacao.Location = New System.Drawing.Point(9, 507)
        Me.TxtObservacao.Multiline = True
        Me.TxtObservacao.Name = "TxtObservacao"
        Me.TxtObservacao.Size = New System.Drawing.Size(663, 33)
        Me.TxtObservacao.TabIndex = 50
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 488)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 16)
        Me.Label12.TabIndex = 120
        Me.Label12.Text = "Observação"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtAliquota)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtValorBase)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.GridItens)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.TxtTributo)
        Me.GroupBox1.Controls.Add(Me.TxtValor)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.CmbTributo)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 255)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(663, 173)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tributo(s)"
        '
        'txtAliquota
        '
        Me.txtAliquota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquota.Location = New System.Drawing.Point(384, 37)
        Me.txtAliquota.MaxLength = 15
        Me.txtAliquota.Name = "txtAliquota"
        Me.txtAliquota.Size = New System.Drawing.Size(103, 24)
        Me.txtAliquota.TabIndex = 10
        Me.txtAliquota.Text = "0,00"
        Me.txtAliquota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(381, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 16)
        Me.Label11.TabIndex = 117
        Me.Label11.Text = "Alíquota"
        '
        'txtValorBase
        '
        Me.txtValorBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorBase.Location = New System.Drawing.Point(275, 37)
        Me.txtValorBase.MaxLength = 15
        Me.txtValorBase.Name = "txtValorBase"
        Me.txtValorBase.Size = New System.Drawing.Size(103, 24)
        Me.txtValorBase.TabIndex = 9
        Me.txtValorBase.Text = "0,00"
        Me.txtValorBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(272, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 16)
        Me.Label15.TabIndex = 115
        Me.Label15.Text = "Valor Base"
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.excluir
        Me.Button3.Location = New System.Drawing.Point(629, 35)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 27)
        Me.Button3.TabIndex = 113
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tributo, Me.desricao, Me.valor_base, Me.aliquota, Me.valor, Me.correcao, Me.multa, Me.juros, Me.valor_atualizado})
        Me.GridItens.Location = New System.Drawing.Point(9, 68)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(645, 96)
        Me.GridItens.TabIndex = 112
        '
        'tributo
        '
        Me.tributo.HeaderText = "Tributo"
        Me.tributo.Name = "tributo"
        Me.tributo.ReadOnly = True
        Me.tributo.Width = 60
        '
        'desricao
        '
        Me.desricao.HeaderText = ""
        Me.desricao.Name = "desricao"
        Me.desricao.ReadOnly = True
        Me.desricao.Width = 360
        '
        'valor_base
        '
        Me.valor_base.HeaderText = "Valor Base"
        Me.valor_base.Name = "valor_base"
        Me.valor_base.ReadOnly = True
        Me.valor_base.Width = 130
        '
        'aliquota
        '
        Me.aliquota.HeaderText = "Alíquota"
        Me.aliquota.Name = "aliquota"
        Me.aliquota.ReadOnly = True
        Me.aliquota.Width = 130
        '
        'valor
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle1
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 130
        '
        'correcao
        '
        Me.correcao.HeaderText = "Correção"
        Me.correcao.Name = "correcao"
        Me.correcao.ReadOnly = True
        Me.correcao.Width = 130
        '
        'multa
        '
        Me.multa.HeaderText = "Multa"
        Me.multa.Name = "multa"
        Me.multa.ReadOnly = True
        Me.multa.Width = 130
        '
        'juros
        '
        Me.juros.HeaderText = "Juros"
        Me.juros.Name = "juros"
        Me.juros.ReadOnly = True
        Me.juros.Width = 130
        '
        'valor_atualizado
        '
        Me.valor_atualizado.HeaderText = "Valor Atualizado"
        Me.valor_atualizado.Name = "valor_atualizado"
        Me.valor_atualizado.ReadOnly = True
        Me.valor_atualizado.Width = 130
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.incluir_off
        Me.Button2.Location = New System.Drawing.Point(603, 35)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 27)
        Me.Button2.TabIndex = 12
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TxtTributo
        '
        Me.TxtTributo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTributo.Location = New System.Drawing.Point(9, 37)
        Me.TxtTributo.MaxLength = 10
        Me.TxtTributo.Name = "TxtTributo"
        Me.TxtTributo.Size = New System.Drawing.Size(51, 24)
        Me.TxtTributo.TabIndex = 7
        '
        'TxtValor
        '
        Me.TxtValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor.Location = New System.Drawing.Point(495, 37)
        Me.TxtValor.MaxLength = 15
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(103, 24)
        Me.TxtValor.TabIndex = 11
        Me.TxtValor.Text = "0,00"
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(496, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 16)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "Valor"
        '
        'CmbTributo
        '
        Me.CmbTributo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbTributo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbTributo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTributo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTributo.FormattingEnabled = True
        Me.CmbTributo.Location = New System.Drawing.Point(64, 37)
        Me.CmbTributo.Name = "CmbTributo"
        Me.CmbTributo.Size = New System.Drawing.Size(205, 24)
        Me.CmbTributo.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 16)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Tributo"
        '
        'TxtCep
        '
        Me.TxtCep.Enabled = False
        Me.TxtCep.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep.Location = New System.Drawing.Point(554, 116)
        Me.TxtCep.MaxLength = 9
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.ReadOnly = True
        Me.TxtCep.Size = New System.Drawing.Size(115, 24)
        Me.TxtCep.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(551, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 16)
        Me.Label6.TabIndex = 115
        Me.Label6.Text = "CEP"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(505, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 16)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "UF"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 16)
        Me.Label4.TabIndex = 111
        Me.Label4.Text = "Cidade"
        '
        'TxtBairro
        '
        Me.TxtBairro.Enabled = False
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(400, 70)
        Me.TxtBairro.MaxLength = 150
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.ReadOnly = True
        Me.TxtBairro.Size = New System.Drawing.Size(269, 24)
        Me.TxtBairro.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(397, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 16)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "Bairro"
        '
        'TxtEndereco
        '
        Me.TxtEndereco.Enabled = False
        Me.TxtEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndereco.Location = New System.Drawing.Point(6, 70)
        Me.TxtEndereco.MaxLength = 150
        Me.TxtEndereco.Name = "TxtEndereco"
        Me.TxtEndereco.ReadOnly = True
        Me.TxtEndereco.Size = New System.Drawing.Size(388, 24)
        Me.TxtEndereco.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 16)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "Endereço"
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(6, 23)
        Me.TxtContribuinte.MaxLength = 20
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(83, 24)
        Me.TxtContribuinte.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 16)
        Me.Label9.TabIndex = 105
        Me.Label9.Text = "Contribuinte Prestador"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(676, 546)
        Me.ShapeContainer1.TabIndex = 128
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 3
        Me.LineShape1.X2 = 675
        Me.LineShape1.Y1 = 145
        Me.LineShape1.Y2 = 145
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.Label21)
        Me.PainelConsulta.Controls.Add(Me.TxtConsGuia)
        Me.PainelConsulta.Controls.Add(Me.TxtDataFinal)
        Me.PainelConsulta.Controls.Add(Me.TxtDataInicial)
        Me.PainelConsulta.Controls.Add(Me.Label18)
        Me.PainelConsulta.Controls.Add(Me.CmbContribuinteCons)
        Me.PainelConsulta.Controls.Add(Me.Label17)
        Me.PainelConsulta.Controls.Add(Me.Label16)
        Me.PainelConsulta.Controls.Add(Me.Button1)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(615, 12)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(688, 570)
        Me.PainelConsulta.TabIndex = 36
        Me.PainelConsulta.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(7, 10)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(57, 16)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "Guia N.º"
        '
        'TxtConsGuia
        '
        Me.TxtConsGuia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsGuia.Location = New System.Drawing.Point(66, 6)
        Me.TxtConsGuia.MaxLength = 10
        Me.TxtConsGuia.Name = "TxtConsGuia"
        Me.TxtConsGuia.Size = New System.Drawing.Size(53, 24)
        Me.TxtConsGuia.TabIndex = 34
        '
        'TxtDataFinal
        '
        Me.TxtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFinal.Location = New System.Drawing.Point(487, 5)
        Me.TxtDataFinal.MaxLength = 10
        Me.TxtDataFinal.Name = "TxtDataFinal"
        Me.TxtDataFinal.Size = New System.Drawing.Size(86, 24)
        Me.TxtDataFinal.TabIndex = 36
        Me.TxtDataFinal.Text = "99/99/9999"
        '
        'TxtDataInicial
        '
        Me.TxtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataInicial.Location = New System.Drawing.Point(376, 5)
        Me.TxtDataInicial.MaxLength = 10
        Me.TxtDataInicial.Name = "TxtDataInicial"
        Me.TxtDataInicial.Size = New System.Drawing.Size(86, 24)
        Me.TxtDataInicial.TabIndex = 35
        Me.TxtDataInicial.Text = "99/99/9999"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(7, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(81, 16)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "Contribuinte:"
        '
        'CmbContribuinteCons
        '
        Me.CmbContribuinteCons.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbContribuinteCons.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbContribuinteCons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContribuinteCons.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinteCons.FormattingEnabled = True
        Me.CmbContribuinteCons.Location = New System.Drawing.Point(94, 36)
        Me.CmbContribuinteCons.Name = "CmbContribuinteCons"
        Me.CmbContribuinteCons.Size = New System.Drawing.Size(479, 24)
        Me.CmbContribuinteCons.TabIndex = 37
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(465, 10)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 16)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "a"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(132, 10)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(237, 16)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Guias com Vencimento no Período de:"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.consultar
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(579, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(94, 35)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "Consultar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(10, 74)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(665, 479)
        Me.DtGrid.TabIndex = 6
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator2, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripButton9, Me.BtPesquisar, Me.BtImprimir})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(691, 25)
        Me.ToolBotoes.TabIndex = 37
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
        'BtAlterar
        '
        Me.BtAlterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtAlterar.Image = CType(resources.GetObject("BtAlterar.Image"), System.Drawing.Image)
        Me.BtAlterar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtAlterar.Name = "BtAlterar"
        Me.BtAlterar.Size = New System.Drawing.Size(23, 22)
        Me.BtAlterar.Text = "ToolStripButton2"
        Me.BtAlterar.ToolTipText = "Alterar um registro"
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
        'BtExcluir
        '
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtExcluir.Image = CType(resources.GetObject("BtExcluir.Image"), System.Drawing.Image)
        Me.BtExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Size = New System.Drawing.Size(23, 22)
        Me.BtExcluir.Text = "ToolStripButton4"
        Me.BtExcluir.ToolTipText = "Excluir Registro"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "ToolStripButton1"
        Me.ToolStripButton6.ToolTipText = "Mover para o primeiro Registro"
        Me.ToolStripButton6.Visible = False
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton7.Text = "ToolStripButton2"
        Me.ToolStripButton7.ToolTipText = "Mover Registro Anterior"
        Me.ToolStripButton7.Visible = False
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton8.Text = "ToolStripButton3"
        Me.ToolStripButton8.ToolTipText = "Mover para o Próximo"
        Me.ToolStripButton8.Visible = False
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton9.Text = "ToolStripButton4"
        Me.ToolStripButton9.ToolTipText = "Ir para o Último"
        Me.ToolStripButton9.Visible = False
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
        '
        'BtImprimir
        '
        Me.BtImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.BtImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(23, 22)
        Me.BtImprimir.Text = "Imprimir"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TxtGuia)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.RaTomador)
        Me.Panel1.Controls.Add(Me.RaPrestador)
        Me.Panel1.Location = New System.Drawing.Point(5, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(677, 27)
        Me.Panel1.TabIndex = 38
        '
        'TxtGuia
        '
        Me.TxtGuia.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtGuia.Enabled = False
        Me.TxtGuia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGuia.Location = New System.Drawing.Point(558, 1)
        Me.TxtGuia.MaxLength = 10
        Me.TxtGuia.Name = "TxtGuia"
        Me.TxtGuia.Size = New System.Drawing.Size(104, 24)
        Me.TxtGuia.TabIndex = 132
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(495, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(57, 16)
        Me.Label14.TabIndex = 131
        Me.Label14.Text = "Nº Guia:"
        '
        'RaTomador
        '
        Me.RaTomador.AutoSize = True
        Me.RaTomador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaTomador.Location = New System.Drawing.Point(181, 2)
        Me.RaTomador.Name = "RaTomador"
        Me.RaTomador.Size = New System.Drawing.Size(160, 20)
        Me.RaTomador.TabIndex = 1
        Me.RaTomador.Text = "Escrituração Tomador"
        Me.RaTomador.UseVisualStyleBackColor = True
        '
        'RaPrestador
        '
        Me.RaPrestador.AutoSize = True
        Me.RaPrestador.Checked = True
        Me.RaPrestador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaPrestador.Location = New System.Drawing.Point(6, 3)
        Me.RaPrestador.Name = "RaPrestador"
        Me.RaPrestador.Size = New System.Drawing.Size(163, 20)
        Me.RaPrestador.TabIndex = 0
        Me.RaPrestador.TabStop = True
        Me.RaPrestador.Text = "Escrituração Prestador"
        Me.RaPrestador.UseVisualStyleBackColor = True
        '
        'GrAlteracao
        '
        Me.GrAlteracao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GrAlteracao.Controls.Add(Me.Button5)
        Me.GrAlteracao.Controls.Add(Me.Button4)
        Me.GrAlteracao.Controls.Add(Me.TxtDtAlteracao)
        Me.GrAlteracao.Controls.Add(Me.Label20)
        Me.GrAlteracao.Location = New System.Drawing.Point(211, 116)
        Me.GrAlteracao.Name = "GrAlteracao"
        Me.GrAlteracao.Size = New System.Drawing.Size(347, 81)
        Me.GrAlteracao.TabIndex = 39
        Me.GrAlteracao.TabStop = False
        Me.GrAlteracao.Text = "A l t e r a ç ã o"
        Me.GrAlteracao.Visible = False
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.cancelar4
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(213, 25)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(54, 41)
        Me.Button5.TabIndex = 137
        Me.Button5.Text = "Cancela"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.ico_salvar
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.Location = New System.Drawing.Point(269, 25)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(54, 41)
        Me.Button4.TabIndex = 136
        Me.Button4.Text = "Salvar"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TxtDtAlteracao
        '
        Me.TxtDtAlteracao.CalendarMonthBackground = System.Drawing.Color.Yellow
        Me.TxtDtAlteracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDtAlteracao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDtAlteracao.Location = New System.Drawing.Point(56, 44)
        Me.TxtDtAlteracao.Name = "TxtDtAlteracao"
        Me.TxtDtAlteracao.Size = New System.Drawing.Size(99, 24)
        Me.TxtDtAlteracao.TabIndex = 134
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(18, 24)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(178, 16)
        Me.Label20.TabIndex = 135
        Me.Label20.Text = "Nova Data de Recolhimento"
        '
        'Frm_NotaEletronica_Escrituracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 613)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.GrAlteracao)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Frm_NotaEletronica_Escrituracao"
        Me.Text = "ESCRITURAÇÃO NOTA - SISTEMA: 88"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GrAlteracao.ResumeLayout(False)
        Me.GrAlteracao.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents TxtValorTotal As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents TxtObservacao As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button3 As Button
    Friend WithEvents GridItens As DataGridView
    Friend WithEvents Button2 As Button
    Friend WithEvents TxtTributo As TextBox
    Friend WithEvents TxtValor As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents CmbTributo As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TxtCep As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtBairro As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtEndereco As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtContribuinte As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents CmbContribuinteCons As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents DtGrid As DataGridView
    Friend WithEvents PainelConsulta As Panel
    Friend WithEvents dtpDataRecolhimentoGuia As DateTimePicker
    Friend WithEvents dtpDataEmissao As DateTimePicker
    Friend WithEvents txtNumeroNota As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents txtSerieNota As TextBox
    Friend WithEvents txtAliquota As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtValorBase As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents txtUF As TextBox
    Friend WithEvents txtCidade As TextBox
    Friend WithEvents txtJurosISS As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents txtMultaISS As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents txtCorrecaoISS As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents txtValorTotalISS As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents txtValorTotalNota As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents tributo As DataGridViewTextBoxColumn
    Friend WithEvents desricao As DataGridViewTextBoxColumn
    Friend WithEvents valor_base As DataGridViewTextBoxColumn
    Friend WithEvents aliquota As DataGridViewTextBoxColumn
    Friend WithEvents valor As DataGridViewTextBoxColumn
    Friend WithEvents correcao As DataGridViewTextBoxColumn
    Friend WithEvents multa As DataGridViewTextBoxColumn
    Friend WithEvents juros As DataGridViewTextBoxColumn
    Friend WithEvents valor_atualizado As DataGridViewTextBoxColumn
    Friend WithEvents ToolBotoes As ToolStrip
    Friend WithEvents BtNovo As ToolStripButton
    Friend WithEvents BtAlterar As ToolStripButton
    Friend WithEvents BtSalvar As ToolStripButton
    Friend WithEvents BtExcluir As ToolStripButton
    Friend WithEvents BtCancela As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButton6 As ToolStripButton
    Friend WithEvents ToolStripButton7 As ToolStripButton
    Friend WithEvents ToolStripButton8 As ToolStripButton
    Friend WithEvents ToolStripButton9 As ToolStripButton
    Friend WithEvents BtPesquisar As ToolStripButton
    Friend WithEvents BtImprimir As ToolStripButton
    Friend WithEvents CmbContribuinte As ComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents RaTomador As RadioButton
    Friend WithEvents RaPrestador As RadioButton
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtNome As TextBox
    Friend WithEvents TxtCpfCnpj1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtGuia As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents TxtVencimento As DateTimePicker
    Friend WithEvents Label19 As Label
    Friend WithEvents GrAlteracao As GroupBox
    Friend WithEvents Button4 As Button
    Friend WithEvents TxtDtAlteracao As DateTimePicker
    Friend WithEvents Label20 As Label
    Friend WithEvents Button5 As Button
    Friend WithEvents TxtDataFinal As TextBox
    Friend WithEvents TxtDataInicial As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TxtConsGuia As TextBox
End Class
