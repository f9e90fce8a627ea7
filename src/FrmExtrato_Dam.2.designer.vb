<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExtrato_Dam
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.btnExpandir = New System.Windows.Forms.Button()
        Me.pnDividaAtiva = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtProrrogado = New System.Windows.Forms.TextBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.TxtCadastroFinal = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ChParcelamento = New System.Windows.Forms.CheckBox()
        Me.ChUnica = New System.Windows.Forms.CheckBox()
        Me.ChVencidos = New System.Windows.Forms.CheckBox()
        Me.TxtConsulta = New System.Windows.Forms.TextBox()
        Me.TxtAnoFinal = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GrCorrecoes = New System.Windows.Forms.GroupBox()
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
        Me.LblContribuinte = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCorrecao = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtMulta = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtJuros = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtValorCorrigido = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtDesconto = New System.Windows.Forms.TextBox()
        Me.LblDescontos = New System.Windows.Forms.Label()
        Me.GrAtualiza = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.TxtDataAtualizada = New System.Windows.Forms.DateTimePicker()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.FrameAlteraValor = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtNovoValor = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtVlrAtual = New System.Windows.Forms.TextBox()
        Me.BtAlteraValor = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtJuros_Original = New System.Windows.Forms.TextBox()
        Me.TxtMulta_Original = New System.Windows.Forms.TextBox()
        Me.TxtCorrecao_Original = New System.Windows.Forms.TextBox()
        Me.txtvalor_desconto = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtHonorarios = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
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
        Me.desconto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.honorarios = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.divida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.certidao_ano = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.certidao_numero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.najuizamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frame.SuspendLayout()
        Me.GrCorrecoes.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrAtualiza.SuspendLayout()
        Me.FrameAlteraValor.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.btnExpandir)
        Me.Frame.Controls.Add(Me.pnDividaAtiva)
        Me.Frame.Controls.Add(Me.Label23)
        Me.Frame.Controls.Add(Me.TxtProrrogado)
        Me.Frame.Controls.Add(Me.btnImprimir)
        Me.Frame.Controls.Add(Me.TxtCadastroFinal)
        Me.Frame.Controls.Add(Me.Label19)
        Me.Frame.Controls.Add(Me.Button5)
        Me.Frame.Controls.Add(Me.ChParcelamento)
        Me.Frame.Controls.Add(Me.ChUnica)
        Me.Frame.Controls.Add(Me.ChVencidos)
        Me.Frame.Controls.Add(Me.TxtConsulta)
        Me.Frame.Controls.Add(Me.TxtAnoFinal)
        Me.Frame.Controls.Add(Me.Label17)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.GrCorrecoes)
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
        Me.Frame.Controls.Add(Me.LblContribuinte)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtVencimento)
        Me.Frame.Controls.Add(Me.ShapeContainer1)
        Me.Frame.Location = New System.Drawing.Point(3, 5)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(764, 163)
        Me.Frame.TabIndex = 0
        '
        'btnExpandir
        '
        Me.btnExpandir.Image = My.Resources.Resources.pesquisa
        Me.btnExpandir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpandir.Location = New System.Drawing.Point(8, 135)
        Me.btnExpandir.Name = "btnExpandir"
        Me.btnExpandir.Size = New System.Drawing.Size(74, 25)
        Me.btnExpandir.TabIndex = 162
        Me.btnExpandir.Text = "Expandir"
        Me.btnExpandir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExpandir.UseVisualStyleBackColor = True
        '
        'pnDividaAtiva
        '
        Me.pnDividaAtiva.BackColor = System.Drawing.Color.Cyan
        Me.pnDividaAtiva.Location = New System.Drawing.Point(99, 9)
        Me.pnDividaAtiva.Name = "pnDividaAtiva"
        Me.pnDividaAtiva.Size = New System.Drawing.Size(16, 16)
        Me.pnDividaAtiva.TabIndex = 190
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(116, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(82, 13)
        Me.Label23.TabIndex = 189
        Me.Label23.Text = "Dívida Ajuizada"
        '
        'TxtProrrogado
        '
        Me.TxtProrrogado.Location = New System.Drawing.Point(348, 4)
        Me.TxtProrrogado.Name = "TxtProrrogado"
        Me.TxtProrrogado.Size = New System.Drawing.Size(20, 20)
        Me.TxtProrrogado.TabIndex = 188
        Me.TxtProrrogado.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(430, 56)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 187
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'TxtCadastroFinal
        '
        Me.TxtCadastroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFinal.Location = New System.Drawing.Point(117, 108)
        Me.TxtCadastroFinal.MaxLength = 0
        Me.TxtCadastroFinal.Name = "TxtCadastroFinal"
        Me.TxtCadastroFinal.Size = New System.Drawing.Size(103, 24)
        Me.TxtCadastroFinal.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(114, 89)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 16)
        Me.Label19.TabIndex = 147
        Me.Label19.Text = "Cadastro Final"
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.editar2
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(728, 5)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(26, 25)
        Me.Button5.TabIndex = 143
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ChParcelamento
        '
        Me.ChParcelamento.AutoSize = True
        Me.ChParcelamento.Location = New System.Drawing.Point(523, 94)
        Me.ChParcelamento.Name = "ChParcelamento"
        Me.ChParcelamento.Size = New System.Drawing.Size(91, 17)
        Me.ChParcelamento.TabIndex = 13
        Me.ChParcelamento.Text = "Parcelamento"
        Me.ChParcelamento.UseVisualStyleBackColor = True
        '
        'ChUnica
        '
        Me.ChUnica.AutoSize = True
        Me.ChUnica.Location = New System.Drawing.Point(523, 116)
        Me.ChUnica.Name = "ChUnica"
        Me.ChUnica.Size = New System.Drawing.Size(82, 17)
        Me.ChUnica.TabIndex = 14
        Me.ChUnica.Text = "Parc. Única"
        Me.ChUnica.UseVisualStyleBackColor = True
        '
        'ChVencidos
        '
        Me.ChVencidos.AutoSize = True
        Me.ChVencidos.Location = New System.Drawing.Point(523, 137)
        Me.ChVencidos.Name = "ChVencidos"
        Me.ChVencidos.Size = New System.Drawing.Size(70, 17)
        Me.ChVencidos.TabIndex = 15
        Me.ChVencidos.Text = "Vencidos"
        Me.ChVencidos.UseVisualStyleBackColor = True
        '
        'TxtConsulta
        '
        Me.TxtConsulta.Location = New System.Drawing.Point(374, 4)
        Me.TxtConsulta.Name = "TxtConsulta"
        Me.TxtConsulta.Size = New System.Drawing.Size(20, 20)
        Me.TxtConsulta.TabIndex = 140
        Me.TxtConsulta.Visible = False
        '
        'TxtAnoFinal
        '
        Me.TxtAnoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoFinal.Location = New System.Drawing.Point(289, 108)
        Me.TxtAnoFinal.MaxLength = 4
        Me.TxtAnoFinal.Name = "TxtAnoFinal"
        Me.TxtAnoFinal.Size = New System.Drawing.Size(43, 24)
        Me.TxtAnoFinal.TabIndex = 8
        Me.TxtAnoFinal.Text = "9999"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(284, 89)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 16)
        Me.Label17.TabIndex = 142
        Me.Label17.Text = "Ano Fin."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(32, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 140
        Me.Label16.Text = "com CDA"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(710, 104)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 17
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GrCorrecoes
        '
        Me.GrCorrecoes.Controls.Add(Me.ChJuros)
        Me.GrCorrecoes.Controls.Add(Me.ChMulta)
        Me.GrCorrecoes.Controls.Add(Me.ChCorrecao)
        Me.GrCorrecoes.Location = New System.Drawing.Point(621, 85)
        Me.GrCorrecoes.Name = "GrCorrecoes"
        Me.GrCorrecoes.Size = New System.Drawing.Size(83, 73)
        Me.GrCorrecoes.TabIndex = 16
        Me.GrCorrecoes.TabStop = False
        Me.GrCorrecoes.Text = "Calcular"
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChJuros.Location = New System.Drawing.Point(12, 52)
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
        Me.ChMulta.Location = New System.Drawing.Point(12, 33)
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
        Me.ChCorrecao.Location = New System.Drawing.Point(12, 15)
        Me.ChCorrecao.Name = "ChCorrecao"
        Me.ChCorrecao.Size = New System.Drawing.Size(69, 17)
        Me.ChCorrecao.TabIndex = 0
        Me.ChCorrecao.Text = "Correção"
        Me.ChCorrecao.UseVisualStyleBackColor = True
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(349, 108)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(25, 24)
        Me.TxtMes.TabIndex = 9
        Me.TxtMes.Text = "99"
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(473, 108)
        Me.TxtCodSubDivida.MaxLength = 10
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodSubDivida.TabIndex = 12
        Me.TxtCodSubDivida.Text = "99"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(473, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 16)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "SB"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodDivida.Location = New System.Drawing.Point(437, 108)
        Me.TxtCodDivida.MaxLength = 10
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodDivida.TabIndex = 11
        Me.TxtCodDivida.Text = "99"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(442, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "D"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(393, 108)
        Me.TxtParcela.MaxLength = 10
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(31, 24)
        Me.TxtParcela.TabIndex = 10
        Me.TxtParcela.Text = "99"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(382, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 16)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Parcela"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(346, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 16)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Mês"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(240, 108)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 7
        Me.TxtAno.Text = "9999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(241, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Ano I."
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(8, 108)
        Me.TxtCadastro.MaxLength = 0
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(103, 24)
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
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(117, 57)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(307, 24)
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
        'LblContribuinte
        '
        Me.LblContribuinte.AutoSize = True
        Me.LblContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblContribuinte.Location = New System.Drawing.Point(4, 37)
        Me.LblContribuinte.Name = "LblContribuinte"
        Me.LblContribuinte.Size = New System.Drawing.Size(78, 16)
        Me.LblContribuinte.TabIndex = 34
        Me.LblContribuinte.Text = "Contribuinte"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(505, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 16)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Atualizar até:"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(605, 6)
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
        Me.ShapeContainer1.Size = New System.Drawing.Size(762, 161)
        Me.ShapeContainer1.TabIndex = 67
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BackColor = System.Drawing.Color.Gold
        Me.RectangleShape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.RectangleShape1.Location = New System.Drawing.Point(11, 8)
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
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.sistema, Me.cadastro, Me.ano, Me.mes, Me.parcela, Me.cddivida, Me.cdsubdivida, Me.valor, Me.correcao, Me.multa, Me.juros, Me.desconto, Me.honorarios, Me.corrigido, Me.vencimento, Me.divida, Me.certidao_ano, Me.certidao_numero, Me.najuizamento})
        Me.GridItens.Location = New System.Drawing.Point(2, 172)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(764, 250)
        Me.GridItens.TabIndex = 114
        '
        'TxtValor
        '
        Me.TxtValor.Enabled = False
        Me.TxtValor.Location = New System.Drawing.Point(62, 27)
        Me.TxtValor.MaxLength = 15
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(69, 20)
        Me.TxtValor.TabIndex = 115
        Me.TxtValor.Text = "0,00"
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(0, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 116
        Me.Label10.Text = "Totalização"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(103, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 117
        Me.Label11.Text = "Valor"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(160, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 119
        Me.Label12.Text = "Correção"
        '
        'TxtCorrecao
        '
        Me.TxtCorrecao.Enabled = False
        Me.TxtCorrecao.Location = New System.Drawing.Point(137, 27)
        Me.TxtCorrecao.MaxLength = 15
        Me.TxtCorrecao.Name = "TxtCorrecao"
        Me.TxtCorrecao.Size = New System.Drawing.Size(69, 20)
        Me.TxtCorrecao.TabIndex = 118
        Me.TxtCorrecao.Text = "0,00"
        Me.TxtCorrecao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(251, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 121
        Me.Label13.Text = "Multa"
        '
        'TxtMulta
        '
        Me.TxtMulta.Enabled = False
        Me.TxtMulta.Location = New System.Drawing.Point(212, 27)
        Me.TxtMulta.MaxLength = 15
        Me.TxtMulta.Name = "TxtMulta"
        Me.TxtMulta.Size = New System.Drawing.Size(69, 20)
        Me.TxtMulta.TabIndex = 120
        Me.TxtMulta.Text = "0,00"
        Me.TxtMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(326, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 123
        Me.Label14.Text = "Juros"
        '
        'TxtJuros
        '
        Me.TxtJuros.Enabled = False
        Me.TxtJuros.Location = New System.Drawing.Point(287, 27)
        Me.TxtJuros.MaxLength = 15
        Me.TxtJuros.Name = "TxtJuros"
        Me.TxtJuros.Size = New System.Drawing.Size(69, 20)
        Me.TxtJuros.TabIndex = 122
        Me.TxtJuros.Text = "0,00"
        Me.TxtJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(516, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 13)
        Me.Label15.TabIndex = 125
        Me.Label15.Text = "Valor Corrigido"
        '
        'TxtValorCorrigido
        '
        Me.TxtValorCorrigido.Enabled = False
        Me.TxtValorCorrigido.Location = New System.Drawing.Point(514, 27)
        Me.TxtValorCorrigido.MaxLength = 15
        Me.TxtValorCorrigido.Name = "TxtValorCorrigido"
        Me.TxtValorCorrigido.Size = New System.Drawing.Size(73, 20)
        Me.TxtValorCorrigido.TabIndex = 124
        Me.TxtValorCorrigido.Text = "0,00"
        Me.TxtValorCorrigido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.ico_imprimir1
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(603, 7)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(77, 30)
        Me.Button4.TabIndex = 128
        Me.Button4.Text = "Extrato"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.ico_imprimir2
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(684, 7)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(77, 30)
        Me.Button3.TabIndex = 127
        Me.Button3.Text = "DAM"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.limpar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(603, 40)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 30)
        Me.Button2.TabIndex = 126
        Me.Button2.Text = "Limpar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(339, 204)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Checked = True
        Me.ch_sel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_sel.Location = New System.Drawing.Point(5, 3)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(44, 17)
        Me.ch_sel.TabIndex = 139
        Me.ch_sel.Text = "Sel."
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(379, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 13)
        Me.Label18.TabIndex = 141
        Me.Label18.Text = "Desconto"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.Enabled = False
        Me.TxtDesconto.Location = New System.Drawing.Point(361, 27)
        Me.TxtDesconto.MaxLength = 15
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(69, 20)
        Me.TxtDesconto.TabIndex = 140
        Me.TxtDesconto.Text = "0,00"
        Me.TxtDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblDescontos
        '
        Me.LblDescontos.AutoSize = True
        Me.LblDescontos.ForeColor = System.Drawing.Color.Black
        Me.LblDescontos.Location = New System.Drawing.Point(0, 49)
        Me.LblDescontos.Name = "LblDescontos"
        Me.LblDescontos.Size = New System.Drawing.Size(32, 13)
        Me.LblDescontos.TabIndex = 142
        Me.LblDescontos.Text = "Obs.:"
        '
        'GrAtualiza
        '
        Me.GrAtualiza.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GrAtualiza.Controls.Add(Me.Button6)
        Me.GrAtualiza.Controls.Add(Me.TxtDataAtualizada)
        Me.GrAtualiza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrAtualiza.Location = New System.Drawing.Point(479, 36)
        Me.GrAtualiza.Name = "GrAtualiza"
        Me.GrAtualiza.Size = New System.Drawing.Size(225, 53)
        Me.GrAtualiza.TabIndex = 144
        Me.GrAtualiza.TabStop = False
        Me.GrAtualiza.Text = "Atualizar Até"
        Me.GrAtualiza.Visible = False
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(132, 18)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(87, 25)
        Me.Button6.TabIndex = 144
        Me.Button6.Text = "ATUALIZAR"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button6.UseVisualStyleBackColor = True
        '
        'TxtDataAtualizada
        '
        Me.TxtDataAtualizada.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataAtualizada.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataAtualizada.Location = New System.Drawing.Point(7, 19)
        Me.TxtDataAtualizada.Name = "TxtDataAtualizada"
        Me.TxtDataAtualizada.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataAtualizada.TabIndex = 2
        '
        'Button7
        '
        Me.Button7.Image = My.Resources.Resources.editar2
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(684, 39)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(77, 30)
        Me.Button7.TabIndex = 149
        Me.Button7.Text = "Altera Vlr."
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.UseVisualStyleBackColor = True
        '
        'FrameAlteraValor
        '
        Me.FrameAlteraValor.BackColor = System.Drawing.Color.Transparent
        Me.FrameAlteraValor.Border = True
        Me.FrameAlteraValor.BorderColor = System.Drawing.Color.Black
        Me.FrameAlteraValor.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameAlteraValor.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameAlteraValor.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameAlteraValor.Controls.Add(Me.Label22)
        Me.FrameAlteraValor.Controls.Add(Me.TxtNovoValor)
        Me.FrameAlteraValor.Controls.Add(Me.Label21)
        Me.FrameAlteraValor.Controls.Add(Me.TxtVlrAtual)
        Me.FrameAlteraValor.Controls.Add(Me.BtAlteraValor)
        Me.FrameAlteraValor.Controls.Add(Me.Button8)
        Me.FrameAlteraValor.Controls.Add(Me.Label20)
        Me.FrameAlteraValor.CornerRadius = 20
        Me.FrameAlteraValor.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameAlteraValor.Gradient = True
        Me.FrameAlteraValor.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameAlteraValor.GradientOffset = 1!
        Me.FrameAlteraValor.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameAlteraValor.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameAlteraValor.Grayscale = False
        Me.FrameAlteraValor.Image = My.Resources.Resources.cifrao
        Me.FrameAlteraValor.ImageAlpha = 85
        Me.FrameAlteraValor.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameAlteraValor.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.FrameAlteraValor.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameAlteraValor.Location = New System.Drawing.Point(441, 220)
        Me.FrameAlteraValor.Name = "FrameAlteraValor"
        Me.FrameAlteraValor.Rounded = True
        Me.FrameAlteraValor.Size = New System.Drawing.Size(284, 179)
        Me.FrameAlteraValor.TabIndex = 150
        Me.FrameAlteraValor.Visible = False
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.FrameAlteraValor
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 100
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameAlteraValor
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(189, 33)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 16)
        Me.Label22.TabIndex = 145
        Me.Label22.Text = "Novo Valor"
        '
        'TxtNovoValor
        '
        Me.TxtNovoValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNovoValor.Location = New System.Drawing.Point(156, 52)
        Me.TxtNovoValor.MaxLength = 15
        Me.TxtNovoValor.Name = "TxtNovoValor"
        Me.TxtNovoValor.Size = New System.Drawing.Size(103, 26)
        Me.TxtNovoValor.TabIndex = 144
        Me.TxtNovoValor.Text = "0,00"
        Me.TxtNovoValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(11, 33)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(131, 16)
        Me.Label21.TabIndex = 143
        Me.Label21.Text = "Valor Corrigido Atual"
        '
        'TxtVlrAtual
        '
        Me.TxtVlrAtual.Enabled = False
        Me.TxtVlrAtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVlrAtual.Location = New System.Drawing.Point(34, 51)
        Me.TxtVlrAtual.MaxLength = 15
        Me.TxtVlrAtual.Name = "TxtVlrAtual"
        Me.TxtVlrAtual.Size = New System.Drawing.Size(103, 26)
        Me.TxtVlrAtual.TabIndex = 142
        Me.TxtVlrAtual.Text = "0,00"
        Me.TxtVlrAtual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtAlteraValor
        '
        Me.BtAlteraValor.Image = My.Resources.Resources.icon_primary_confirma
        Me.BtAlteraValor.Location = New System.Drawing.Point(147, 136)
        Me.BtAlteraValor.Name = "BtAlteraValor"
        Me.BtAlteraValor.Size = New System.Drawing.Size(65, 22)
        Me.BtAlteraValor.TabIndex = 145
        Me.BtAlteraValor.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Image = My.Resources.Resources.cancelar3
        Me.Button8.Location = New System.Drawing.Point(76, 136)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(65, 22)
        Me.Button8.TabIndex = 146
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(85, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 16)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Alteração de Valor"
        '
        'TxtJuros_Original
        '
        Me.TxtJuros_Original.Location = New System.Drawing.Point(274, 318)
        Me.TxtJuros_Original.Name = "TxtJuros_Original"
        Me.TxtJuros_Original.Size = New System.Drawing.Size(48, 20)
        Me.TxtJuros_Original.TabIndex = 161
        Me.TxtJuros_Original.Visible = False
        '
        'TxtMulta_Original
        '
        Me.TxtMulta_Original.Location = New System.Drawing.Point(220, 318)
        Me.TxtMulta_Original.Name = "TxtMulta_Original"
        Me.TxtMulta_Original.Size = New System.Drawing.Size(48, 20)
        Me.TxtMulta_Original.TabIndex = 160
        Me.TxtMulta_Original.Visible = False
        '
        'TxtCorrecao_Original
        '
        Me.TxtCorrecao_Original.Location = New System.Drawing.Point(166, 318)
        Me.TxtCorrecao_Original.Name = "TxtCorrecao_Original"
        Me.TxtCorrecao_Original.Size = New System.Drawing.Size(48, 20)
        Me.TxtCorrecao_Original.TabIndex = 159
        Me.TxtCorrecao_Original.Visible = False
        '
        'txtvalor_desconto
        '
        Me.txtvalor_desconto.Location = New System.Drawing.Point(112, 318)
        Me.txtvalor_desconto.Name = "txtvalor_desconto"
        Me.txtvalor_desconto.Size = New System.Drawing.Size(48, 20)
        Me.txtvalor_desconto.TabIndex = 158
        Me.txtvalor_desconto.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TxtHonorarios)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TxtDesconto)
        Me.Panel1.Controls.Add(Me.TxtValor)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.TxtCorrecao)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.TxtMulta)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.TxtJuros)
        Me.Panel1.Controls.Add(Me.LblDescontos)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.TxtValorCorrigido)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.ch_sel)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Location = New System.Drawing.Point(2, 428)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(764, 77)
        Me.Panel1.TabIndex = 162
        '
        'TxtHonorarios
        '
        Me.TxtHonorarios.Enabled = False
        Me.TxtHonorarios.Location = New System.Drawing.Point(435, 27)
        Me.TxtHonorarios.MaxLength = 15
        Me.TxtHonorarios.Name = "TxtHonorarios"
        Me.TxtHonorarios.Size = New System.Drawing.Size(69, 20)
        Me.TxtHonorarios.TabIndex = 150
        Me.TxtHonorarios.Text = "0,00"
        Me.TxtHonorarios.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(449, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 151
        Me.Label9.Text = "Honorários"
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
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle3
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 80
        '
        'correcao
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.correcao.DefaultCellStyle = DataGridViewCellStyle4
        Me.correcao.HeaderText = "Correção"
        Me.correcao.Name = "correcao"
        Me.correcao.ReadOnly = True
        Me.correcao.Width = 60
        '
        'multa
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.multa.DefaultCellStyle = DataGridViewCellStyle5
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
        'desconto
        '
        Me.desconto.HeaderText = "Desconto"
        Me.desconto.Name = "desconto"
        Me.desconto.Width = 60
        '
        'honorarios
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.honorarios.DefaultCellStyle = DataGridViewCellStyle10
        Me.honorarios.HeaderText = "Honorários"
        Me.honorarios.Name = "honorarios"
        Me.honorarios.ReadOnly = True
        Me.honorarios.Width = 60
        '
        'corrigido
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.corrigido.DefaultCellStyle = DataGridViewCellStyle11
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
        'certidao_ano
        '
        Me.certidao_ano.HeaderText = "Ano Certidão"
        Me.certidao_ano.Name = "certidao_ano"
        Me.certidao_ano.ReadOnly = True
        '
        'certidao_numero
        '
        Me.certidao_numero.HeaderText = "N.º Certidão"
        Me.certidao_numero.Name = "certidao_numero"
        Me.certidao_numero.ReadOnly = True
        '
        'najuizamento
        '
        Me.najuizamento.HeaderText = "Ajuizamento"
        Me.najuizamento.Name = "najuizamento"
        Me.najuizamento.ReadOnly = True
        '
        'FrmExtrato_Dam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 509)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TxtJuros_Original)
        Me.Controls.Add(Me.TxtMulta_Original)
        Me.Controls.Add(Me.TxtCorrecao_Original)
        Me.Controls.Add(Me.txtvalor_desconto)
        Me.Controls.Add(Me.FrameAlteraValor)
        Me.Controls.Add(Me.GrAtualiza)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmExtrato_Dam"
        Me.Text = "EXTRATO-DAM"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GrCorrecoes.ResumeLayout(False)
        Me.GrCorrecoes.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrAtualiza.ResumeLayout(False)
        Me.FrameAlteraValor.ResumeLayout(False)
        Me.FrameAlteraValor.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
