<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReceitas_Diversas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReceitas_Diversas))
        Me.Frame = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TxtImovel = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.ChRepeteVencto = New System.Windows.Forms.CheckBox()
        Me.BtAdcContribuinte = New System.Windows.Forms.Button()
        Me.TxtGuia = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataEmissao = New System.Windows.Forms.DateTimePicker()
        Me.CmbUf = New System.Windows.Forms.ComboBox()
        Me.CmbCidade = New System.Windows.Forms.ComboBox()
        Me.TxtQtdParcela = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtValorTotal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtDescricao = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtAliquota = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtValorBase = New System.Windows.Forms.TextBox()
        Me.TxtValor1 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.tributo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.desricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.base = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.aliquota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TxtTributo = New System.Windows.Forms.TextBox()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtQuantidade = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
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
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtUltimo = New System.Windows.Forms.ToolStripButton()
        Me.BtProximo = New System.Windows.Forms.ToolStripButton()
        Me.BtAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.BtImprimir = New System.Windows.Forms.ToolStripButton()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChExcluidas = New System.Windows.Forms.CheckBox()
        Me.TxtCodContrib = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CmbContribuinteCons = New System.Windows.Forms.ComboBox()
        Me.TxtGuiaCons = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBotoes.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.Button5)
        Me.Frame.Controls.Add(Me.TxtImovel)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.btnImprimir)
        Me.Frame.Controls.Add(Me.ChRepeteVencto)
        Me.Frame.Controls.Add(Me.BtAdcContribuinte)
        Me.Frame.Controls.Add(Me.TxtGuia)
        Me.Frame.Controls.Add(Me.Label15)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtDataEmissao)
        Me.Frame.Controls.Add(Me.CmbUf)
        Me.Frame.Controls.Add(Me.CmbCidade)
        Me.Frame.Controls.Add(Me.TxtQtdParcela)
        Me.Frame.Controls.Add(Me.Label14)
        Me.Frame.Controls.Add(Me.TxtValorTotal)
        Me.Frame.Controls.Add(Me.Label13)
        Me.Frame.Controls.Add(Me.TxtDescricao)
        Me.Frame.Controls.Add(Me.Label12)
        Me.Frame.Controls.Add(Me.Label11)
        Me.Frame.Controls.Add(Me.TxtVencimento)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtCep)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtBairro)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtEndereco)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.ShapeContainer1)
        Me.Frame.Location = New System.Drawing.Point(6, 31)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(728, 498)
        Me.Frame.TabIndex = 1
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.pesquisa
        Me.Button5.Location = New System.Drawing.Point(252, 454)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(25, 25)
        Me.Button5.TabIndex = 189
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TxtImovel
        '
        Me.TxtImovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtImovel.Location = New System.Drawing.Point(127, 455)
        Me.TxtImovel.MaxLength = 10
        Me.TxtImovel.Name = "TxtImovel"
        Me.TxtImovel.Size = New System.Drawing.Size(123, 24)
        Me.TxtImovel.TabIndex = 187
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(5, 459)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(121, 16)
        Me.Label16.TabIndex = 188
        Me.Label16.Text = "Vincular ao Imóvel:"
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(691, 56)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 186
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'ChRepeteVencto
        '
        Me.ChRepeteVencto.AutoSize = True
        Me.ChRepeteVencto.Location = New System.Drawing.Point(417, 479)
        Me.ChRepeteVencto.Name = "ChRepeteVencto"
        Me.ChRepeteVencto.Size = New System.Drawing.Size(229, 17)
        Me.ChRepeteVencto.TabIndex = 180
        Me.ChRepeteVencto.Text = "Repetir Vencimento nas próximas parcelas."
        Me.ChRepeteVencto.UseVisualStyleBackColor = True
        '
        'BtAdcContribuinte
        '
        Me.BtAdcContribuinte.Image = My.Resources.Resources.incluir_off
        Me.BtAdcContribuinte.Location = New System.Drawing.Point(91, 57)
        Me.BtAdcContribuinte.Name = "BtAdcContribuinte"
        Me.BtAdcContribuinte.Size = New System.Drawing.Size(24, 25)
        Me.BtAdcContribuinte.TabIndex = 179
        Me.BtAdcContribuinte.UseVisualStyleBackColor = True
        '
        'TxtGuia
        '
        Me.TxtGuia.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtGuia.Enabled = False
        Me.TxtGuia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGuia.Location = New System.Drawing.Point(66, 4)
        Me.TxtGuia.MaxLength = 10
        Me.TxtGuia.Name = "TxtGuia"
        Me.TxtGuia.Size = New System.Drawing.Size(104, 24)
        Me.TxtGuia.TabIndex = 130
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(3, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 16)
        Me.Label15.TabIndex = 129
        Me.Label15.Text = "Nº Guia:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(420, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 24)
        Me.Label2.TabIndex = 127
        Me.Label2.Text = "Data da Emissão:"
        '
        'TxtDataEmissao
        '
        Me.TxtDataEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataEmissao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataEmissao.Location = New System.Drawing.Point(579, 3)
        Me.TxtDataEmissao.Name = "TxtDataEmissao"
        Me.TxtDataEmissao.Size = New System.Drawing.Size(137, 29)
        Me.TxtDataEmissao.TabIndex = 126
        '
        'CmbUf
        '
        Me.CmbUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUf.Enabled = False
        Me.CmbUf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUf.FormattingEnabled = True
        Me.CmbUf.Location = New System.Drawing.Point(539, 150)
        Me.CmbUf.Name = "CmbUf"
        Me.CmbUf.Size = New System.Drawing.Size(46, 24)
        Me.CmbUf.TabIndex = 125
        '
        'CmbCidade
        '
        Me.CmbCidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidade.Enabled = False
        Me.CmbCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCidade.FormattingEnabled = True
        Me.CmbCidade.Location = New System.Drawing.Point(5, 150)
        Me.CmbCidade.Name = "CmbCidade"
        Me.CmbCidade.Size = New System.Drawing.Size(528, 24)
        Me.CmbCidade.TabIndex = 124
        '
        'TxtQtdParcela
        '
        Me.TxtQtdParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtdParcela.Location = New System.Drawing.Point(679, 456)
        Me.TxtQtdParcela.MaxLength = 2
        Me.TxtQtdParcela.Name = "TxtQtdParcela"
        Me.TxtQtdParcela.Size = New System.Drawing.Size(35, 24)
        Me.TxtQtdParcela.TabIndex = 52
        Me.TxtQtdParcela.Text = "1"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(547, 460)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(131, 16)
        Me.Label14.TabIndex = 123
        Me.Label14.Text = "Quantidade Parcela:"
        '
        'TxtValorTotal
        '
        Me.TxtValorTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtValorTotal.Enabled = False
        Me.TxtValorTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorTotal.Location = New System.Drawing.Point(611, 379)
        Me.TxtValorTotal.MaxLength = 15
        Me.TxtValorTotal.Name = "TxtValorTotal"
        Me.TxtValorTotal.Size = New System.Drawing.Size(103, 24)
        Me.TxtValorTotal.TabIndex = 121
        Me.TxtValorTotal.Text = "0,00"
        Me.TxtValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(565, 384)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(39, 16)
        Me.Label13.TabIndex = 122
        Me.Label13.Text = "Total"
        '
        'TxtDescricao
        '
        Me.TxtDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricao.Location = New System.Drawing.Point(6, 407)
        Me.TxtDescricao.Multiline = True
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(708, 45)
        Me.TxtDescricao.TabIndex = 50
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 388)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 16)
        Me.Label12.TabIndex = 120
        Me.Label12.Text = "Descrição da Guia"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(287, 459)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 16)
        Me.Label11.TabIndex = 118
        Me.Label11.Text = "Data do Vencimento"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(417, 455)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 51
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TxtAliquota)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.TxtValorBase)
        Me.GroupBox1.Controls.Add(Me.TxtValor1)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.GridItens)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.TxtTributo)
        Me.GroupBox1.Controls.Add(Me.TxtValor)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.TxtQuantidade)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.CmbTributo)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 181)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(708, 192)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tributo(s)"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(525, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 16)
        Me.Label20.TabIndex = 118
        Me.Label20.Text = "Aliq. %"
        '
        'TxtAliquota
        '
        Me.TxtAliquota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAliquota.Location = New System.Drawing.Point(521, 37)
        Me.TxtAliquota.MaxLength = 15
        Me.TxtAliquota.Name = "TxtAliquota"
        Me.TxtAliquota.Size = New System.Drawing.Size(48, 24)
        Me.TxtAliquota.TabIndex = 5
        Me.TxtAliquota.Text = "0,00"
        Me.TxtAliquota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(456, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 16)
        Me.Label19.TabIndex = 116
        Me.Label19.Text = "Vlr. Base"
        '
        'TxtValorBase
        '
        Me.TxtValorBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorBase.Location = New System.Drawing.Point(425, 37)
        Me.TxtValorBase.MaxLength = 15
        Me.TxtValorBase.Name = "TxtValorBase"
        Me.TxtValorBase.Size = New System.Drawing.Size(90, 24)
        Me.TxtValorBase.TabIndex = 4
        Me.TxtValorBase.Text = "0,00"
        Me.TxtValorBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtValor1
        '
        Me.TxtValor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor1.Location = New System.Drawing.Point(271, 10)
        Me.TxtValor1.MaxLength = 15
        Me.TxtValor1.Name = "TxtValor1"
        Me.TxtValor1.Size = New System.Drawing.Size(61, 24)
        Me.TxtValor1.TabIndex = 114
        Me.TxtValor1.Text = "0,00"
        Me.TxtValor1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtValor1.Visible = False
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.excluir
        Me.Button3.Location = New System.Drawing.Point(677, 10)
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
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tributo, Me.desricao, Me.quantidade, Me.base, Me.aliquota, Me.valor})
        Me.GridItens.Location = New System.Drawing.Point(9, 67)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(693, 116)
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
        Me.desricao.Width = 290
        '
        'quantidade
        '
        Me.quantidade.HeaderText = "Quantidade"
        Me.quantidade.Name = "quantidade"
        Me.quantidade.ReadOnly = True
        Me.quantidade.Width = 70
        '
        'base
        '
        Me.base.HeaderText = "Vlr. Base"
        Me.base.Name = "base"
        Me.base.ReadOnly = True
        Me.base.Width = 80
        '
        'aliquota
        '
        Me.aliquota.HeaderText = "Aliq. %"
        Me.aliquota.Name = "aliquota"
        Me.aliquota.ReadOnly = True
        Me.aliquota.Width = 50
        '
        'valor
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle1
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 120
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.incluir_off
        Me.Button2.Location = New System.Drawing.Point(677, 37)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 27)
        Me.Button2.TabIndex = 7
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TxtTributo
        '
        Me.TxtTributo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTributo.Location = New System.Drawing.Point(9, 37)
        Me.TxtTributo.MaxLength = 10
        Me.TxtTributo.Name = "TxtTributo"
        Me.TxtTributo.Size = New System.Drawing.Size(45, 24)
        Me.TxtTributo.TabIndex = 1
        '
        'TxtValor
        '
        Me.TxtValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor.Location = New System.Drawing.Point(581, 37)
        Me.TxtValor.MaxLength = 15
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(90, 24)
        Me.TxtValor.TabIndex = 6
        Me.TxtValor.Text = "0,00"
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(632, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 16)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "Valor"
        '
        'TxtQuantidade
        '
        Me.TxtQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQuantidade.Location = New System.Drawing.Point(376, 37)
        Me.TxtQuantidade.MaxLength = 10
        Me.TxtQuantidade.Name = "TxtQuantidade"
        Me.TxtQuantidade.Size = New System.Drawing.Size(43, 24)
        Me.TxtQuantidade.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(373, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 16)
        Me.Label8.TabIndex = 107
        Me.Label8.Text = "Quant."
        '
        'CmbTributo
        '
        Me.CmbTributo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbTributo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbTributo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTributo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTributo.FormattingEnabled = True
        Me.CmbTributo.Location = New System.Drawing.Point(58, 37)
        Me.CmbTributo.Name = "CmbTributo"
        Me.CmbTributo.Size = New System.Drawing.Size(312, 24)
        Me.CmbTributo.TabIndex = 2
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
        Me.TxtCep.Location = New System.Drawing.Point(599, 151)
        Me.TxtCep.MaxLength = 9
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.Size = New System.Drawing.Size(115, 24)
        Me.TxtCep.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(596, 131)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 16)
        Me.Label6.TabIndex = 115
        Me.Label6.Text = "CEP"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(559, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 16)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "UF"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 131)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 16)
        Me.Label4.TabIndex = 111
        Me.Label4.Text = "Cidade"
        '
        'TxtBairro
        '
        Me.TxtBairro.Enabled = False
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(400, 104)
        Me.TxtBairro.MaxLength = 150
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(314, 24)
        Me.TxtBairro.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(397, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 16)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "Bairro"
        '
        'TxtEndereco
        '
        Me.TxtEndereco.Enabled = False
        Me.TxtEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndereco.Location = New System.Drawing.Point(6, 104)
        Me.TxtEndereco.MaxLength = 150
        Me.TxtEndereco.Name = "TxtEndereco"
        Me.TxtEndereco.Size = New System.Drawing.Size(388, 24)
        Me.TxtEndereco.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 16)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "Endereço"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(121, 57)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(568, 24)
        Me.CmbContribuinte.TabIndex = 2
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(6, 57)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(79, 24)
        Me.TxtContribuinte.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(156, 16)
        Me.Label9.TabIndex = 105
        Me.Label9.Text = "Emitir para o Contribuinte"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(726, 496)
        Me.ShapeContainer1.TabIndex = 128
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 7
        Me.LineShape1.X2 = 713
        Me.LineShape1.Y1 = 33
        Me.LineShape1.Y2 = 33
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.BtImprimir})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(740, 25)
        Me.ToolBotoes.TabIndex = 32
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
        Me.BtAlterar.Visible = False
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
        Me.BtUltimo.ToolTipText = "Mover para o primeiro Registro"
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
        Me.BtProximo.ToolTipText = "Mover Registro Anterior"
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
        Me.BtAnterior.ToolTipText = "Mover para o Próximo"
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
        Me.BtPrimeiro.ToolTipText = "Ir para o Último"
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
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.GroupBox2)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(727, 20)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(728, 501)
        Me.PainelConsulta.TabIndex = 33
        Me.PainelConsulta.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.TxtCodContrib)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.CmbContribuinteCons)
        Me.GroupBox2.Controls.Add(Me.TxtGuiaCons)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(716, 82)
        Me.GroupBox2.TabIndex = 188
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChExcluidas)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 44)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(610, 32)
        Me.GroupBox3.TabIndex = 188
        Me.GroupBox3.TabStop = False
        '
        'ChExcluidas
        '
        Me.ChExcluidas.AutoSize = True
        Me.ChExcluidas.Checked = True
        Me.ChExcluidas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChExcluidas.Location = New System.Drawing.Point(11, 12)
        Me.ChExcluidas.Name = "ChExcluidas"
        Me.ChExcluidas.Size = New System.Drawing.Size(120, 17)
        Me.ChExcluidas.TabIndex = 187
        Me.ChExcluidas.Text = "Visualizar Excluídas"
        Me.ChExcluidas.UseVisualStyleBackColor = True
        '
        'TxtCodContrib
        '
        Me.TxtCodContrib.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodContrib.Location = New System.Drawing.Point(89, 18)
        Me.TxtCodContrib.MaxLength = 10
        Me.TxtCodContrib.Name = "TxtCodContrib"
        Me.TxtCodContrib.Size = New System.Drawing.Size(69, 24)
        Me.TxtCodContrib.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.consultar
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(623, 29)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(87, 35)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Consultar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.pesquisa
        Me.Button4.Location = New System.Drawing.Point(445, 17)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(25, 25)
        Me.Button4.TabIndex = 186
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CmbContribuinteCons
        '
        Me.CmbContribuinteCons.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinteCons.FormattingEnabled = True
        Me.CmbContribuinteCons.Location = New System.Drawing.Point(164, 18)
        Me.CmbContribuinteCons.Name = "CmbContribuinteCons"
        Me.CmbContribuinteCons.Size = New System.Drawing.Size(276, 24)
        Me.CmbContribuinteCons.TabIndex = 2
        '
        'TxtGuiaCons
        '
        Me.TxtGuiaCons.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGuiaCons.Location = New System.Drawing.Point(537, 17)
        Me.TxtGuiaCons.MaxLength = 10
        Me.TxtGuiaCons.Name = "TxtGuiaCons"
        Me.TxtGuiaCons.Size = New System.Drawing.Size(80, 24)
        Me.TxtGuiaCons.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(4, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(81, 16)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "Contribuinte:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(476, 21)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(57, 16)
        Me.Label21.TabIndex = 37
        Me.Label21.Text = "Guia N.º"
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(10, 92)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(706, 395)
        Me.DtGrid.TabIndex = 6
        '
        'FrmReceitas_Diversas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(740, 533)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmReceitas_Diversas"
        Me.Text = "Receitas - Emissão de Receitas Diversas"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtCep As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtEndereco As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbTributo As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtTributo As System.Windows.Forms.TextBox
    Friend WithEvents TxtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents TxtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtValorTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtQtdParcela As System.Windows.Forms.TextBox
    Friend WithEvents CmbCidade As System.Windows.Forms.ComboBox
    Friend WithEvents CmbUf As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDataEmissao As System.Windows.Forms.DateTimePicker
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
    Friend WithEvents TxtGuia As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents PainelConsulta As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CmbContribuinteCons As System.Windows.Forms.ComboBox
    Friend WithEvents BtImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TxtValor1 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtAliquota As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtValorBase As System.Windows.Forms.TextBox
    Friend WithEvents tributo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents desricao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quantidade As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents base As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents aliquota As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtGuiaCons As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents BtAdcContribuinte As System.Windows.Forms.Button
    Friend WithEvents ChRepeteVencto As System.Windows.Forms.CheckBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TxtCodContrib As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChExcluidas As System.Windows.Forms.CheckBox
    Friend WithEvents TxtImovel As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
