<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCaixa
    Inherits System.Windows.Forms.Form

    'Form invalida dispose para limpar a lista de componentes.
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
        Me.GrupoGeral = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtDevolucao = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtDinheiro = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtDesconto = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtCorrecao = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtJuros = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtMulta = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtValorCorrigido = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LblUsuario = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblMovimento = New System.Windows.Forms.Label()
        Me.TxtCodigoBarra = New System.Windows.Forms.TextBox()
        Me.GrupoFilho = New System.Windows.Forms.GroupBox()
        Me.TxtDivida = New System.Windows.Forms.TextBox()
        Me.TxtPagamento = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TxtTipo = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtNossoNumero = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtSistema = New System.Windows.Forms.TextBox()
        Me.TxtSubDivida = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCodDivida = New System.Windows.Forms.TextBox()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtReceita = New System.Windows.Forms.TextBox()
        Me.PainelConfirma = New System.Windows.Forms.Panel()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtAutenticacao = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtAcumulado = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GrupoGeral.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GrupoFilho.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.PainelConfirma.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrupoGeral
        '
        Me.GrupoGeral.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GrupoGeral.Controls.Add(Me.Button2)
        Me.GrupoGeral.Controls.Add(Me.Label21)
        Me.GrupoGeral.Controls.Add(Me.Label23)
        Me.GrupoGeral.Controls.Add(Me.TxtDevolucao)
        Me.GrupoGeral.Controls.Add(Me.TxtAcumulado)
        Me.GrupoGeral.Controls.Add(Me.Label20)
        Me.GrupoGeral.Controls.Add(Me.TxtDinheiro)
        Me.GrupoGeral.Controls.Add(Me.Label19)
        Me.GrupoGeral.Controls.Add(Me.TxtDesconto)
        Me.GrupoGeral.Controls.Add(Me.Label18)
        Me.GrupoGeral.Controls.Add(Me.TxtCorrecao)
        Me.GrupoGeral.Controls.Add(Me.Label17)
        Me.GrupoGeral.Controls.Add(Me.TxtJuros)
        Me.GrupoGeral.Controls.Add(Me.Label16)
        Me.GrupoGeral.Controls.Add(Me.TxtMulta)
        Me.GrupoGeral.Controls.Add(Me.Label15)
        Me.GrupoGeral.Controls.Add(Me.TxtValorCorrigido)
        Me.GrupoGeral.Controls.Add(Me.Label14)
        Me.GrupoGeral.Controls.Add(Me.TxtValor)
        Me.GrupoGeral.Controls.Add(Me.LblStatus)
        Me.GrupoGeral.Controls.Add(Me.GroupBox2)
        Me.GrupoGeral.Controls.Add(Me.Label9)
        Me.GrupoGeral.Controls.Add(Me.GroupBox1)
        Me.GrupoGeral.Controls.Add(Me.TxtCodigoBarra)
        Me.GrupoGeral.Controls.Add(Me.GrupoFilho)
        Me.GrupoGeral.Location = New System.Drawing.Point(2, 11)
        Me.GrupoGeral.Name = "GrupoGeral"
        Me.GrupoGeral.Size = New System.Drawing.Size(811, 423)
        Me.GrupoGeral.TabIndex = 0
        Me.GrupoGeral.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(224, 358)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(74, 16)
        Me.Label21.TabIndex = 75
        Me.Label21.Text = "Devolução"
        '
        'TxtDevolucao
        '
        Me.TxtDevolucao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDevolucao.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDevolucao.Location = New System.Drawing.Point(173, 377)
        Me.TxtDevolucao.Name = "TxtDevolucao"
        Me.TxtDevolucao.ReadOnly = True
        Me.TxtDevolucao.Size = New System.Drawing.Size(120, 39)
        Me.TxtDevolucao.TabIndex = 74
        Me.TxtDevolucao.Text = "0,00"
        Me.TxtDevolucao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(2, 358)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(152, 16)
        Me.Label20.TabIndex = 73
        Me.Label20.Text = "Dinheiro\Cheque\Outros"
        '
        'TxtDinheiro
        '
        Me.TxtDinheiro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDinheiro.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDinheiro.Location = New System.Drawing.Point(6, 377)
        Me.TxtDinheiro.Name = "TxtDinheiro"
        Me.TxtDinheiro.ReadOnly = True
        Me.TxtDinheiro.Size = New System.Drawing.Size(161, 39)
        Me.TxtDinheiro.TabIndex = 1
        Me.TxtDinheiro.Text = "0,00"
        Me.TxtDinheiro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(583, 292)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(66, 16)
        Me.Label19.TabIndex = 71
        Me.Label19.Text = "Desconto"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDesconto.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDesconto.Location = New System.Drawing.Point(525, 311)
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.ReadOnly = True
        Me.TxtDesconto.Size = New System.Drawing.Size(120, 39)
        Me.TxtDesconto.TabIndex = 70
        Me.TxtDesconto.Text = "0,00"
        Me.TxtDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Red
        Me.Label18.Location = New System.Drawing.Point(218, 292)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 16)
        Me.Label18.TabIndex = 69
        Me.Label18.Text = "Correção"
        '
        'TxtCorrecao
        '
        Me.TxtCorrecao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCorrecao.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCorrecao.Location = New System.Drawing.Point(158, 311)
        Me.TxtCorrecao.Name = "TxtCorrecao"
        Me.TxtCorrecao.ReadOnly = True
        Me.TxtCorrecao.Size = New System.Drawing.Size(120, 39)
        Me.TxtCorrecao.TabIndex = 68
        Me.TxtCorrecao.Text = "0,00"
        Me.TxtCorrecao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(486, 292)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 16)
        Me.Label17.TabIndex = 67
        Me.Label17.Text = "Juros"
        '
        'TxtJuros
        '
        Me.TxtJuros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtJuros.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtJuros.Location = New System.Drawing.Point(402, 311)
        Me.TxtJuros.Name = "TxtJuros"
        Me.TxtJuros.ReadOnly = True
        Me.TxtJuros.Size = New System.Drawing.Size(120, 39)
        Me.TxtJuros.TabIndex = 66
        Me.TxtJuros.Text = "0,00"
        Me.TxtJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(365, 292)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.TabIndex = 65
        Me.Label16.Text = "Multa"
        '
        'TxtMulta
        '
        Me.TxtMulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMulta.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMulta.Location = New System.Drawing.Point(280, 311)
        Me.TxtMulta.Name = "TxtMulta"
        Me.TxtMulta.ReadOnly = True
        Me.TxtMulta.Size = New System.Drawing.Size(120, 39)
        Me.TxtMulta.TabIndex = 64
        Me.TxtMulta.Text = "0,00"
        Me.TxtMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(690, 289)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(118, 20)
        Me.Label15.TabIndex = 63
        Me.Label15.Text = "Valor a Pagar"
        '
        'TxtValorCorrigido
        '
        Me.TxtValorCorrigido.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValorCorrigido.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorCorrigido.Location = New System.Drawing.Point(648, 311)
        Me.TxtValorCorrigido.Name = "TxtValorCorrigido"
        Me.TxtValorCorrigido.ReadOnly = True
        Me.TxtValorCorrigido.Size = New System.Drawing.Size(155, 39)
        Me.TxtValorCorrigido.TabIndex = 62
        Me.TxtValorCorrigido.Text = "0,00"
        Me.TxtValorCorrigido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(59, 292)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.TabIndex = 46
        Me.Label14.Text = "Valor"
        '
        'TxtValor
        '
        Me.TxtValor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValor.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor.Location = New System.Drawing.Point(6, 311)
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.ReadOnly = True
        Me.TxtValor.Size = New System.Drawing.Size(145, 39)
        Me.TxtValor.TabIndex = 45
        Me.TxtValor.Text = "0,00"
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblStatus
        '
        Me.LblStatus.AutoSize = True
        Me.LblStatus.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStatus.ForeColor = System.Drawing.Color.Blue
        Me.LblStatus.Location = New System.Drawing.Point(408, 28)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(223, 36)
        Me.LblStatus.TabIndex = 39
        Me.LblStatus.Text = "Caixa Liberado"
        Me.LblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LblUsuario)
        Me.GroupBox2.Location = New System.Drawing.Point(634, 17)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(65, 51)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "  Usuário"
        '
        'LblUsuario
        '
        Me.LblUsuario.AutoSize = True
        Me.LblUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUsuario.Location = New System.Drawing.Point(15, 16)
        Me.LblUsuario.Name = "LblUsuario"
        Me.LblUsuario.Size = New System.Drawing.Size(39, 29)
        Me.LblUsuario.TabIndex = 0
        Me.LblUsuario.Text = "00"
        Me.LblUsuario.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(3, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Linha Digitavél"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblMovimento)
        Me.GroupBox1.Location = New System.Drawing.Point(705, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(100, 51)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " M o v i m e n t o"
        '
        'LblMovimento
        '
        Me.LblMovimento.AutoSize = True
        Me.LblMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMovimento.Location = New System.Drawing.Point(5, 16)
        Me.LblMovimento.Name = "LblMovimento"
        Me.LblMovimento.Size = New System.Drawing.Size(91, 29)
        Me.LblMovimento.TabIndex = 0
        Me.LblMovimento.Text = "000000"
        Me.LblMovimento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtCodigoBarra
        '
        Me.TxtCodigoBarra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCodigoBarra.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoBarra.Location = New System.Drawing.Point(6, 35)
        Me.TxtCodigoBarra.Name = "TxtCodigoBarra"
        Me.TxtCodigoBarra.Size = New System.Drawing.Size(399, 29)
        Me.TxtCodigoBarra.TabIndex = 0
        '
        'GrupoFilho
        '
        Me.GrupoFilho.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GrupoFilho.Controls.Add(Me.TxtDivida)
        Me.GrupoFilho.Controls.Add(Me.TxtPagamento)
        Me.GrupoFilho.Controls.Add(Me.Label13)
        Me.GrupoFilho.Controls.Add(Me.GroupBox3)
        Me.GrupoFilho.Controls.Add(Me.Label3)
        Me.GrupoFilho.Controls.Add(Me.TxtVencimento)
        Me.GrupoFilho.Controls.Add(Me.Label2)
        Me.GrupoFilho.Controls.Add(Me.TxtContribuinte)
        Me.GrupoFilho.Controls.Add(Me.Label1)
        Me.GrupoFilho.Controls.Add(Me.TxtReceita)
        Me.GrupoFilho.Location = New System.Drawing.Point(10, 70)
        Me.GrupoFilho.Name = "GrupoFilho"
        Me.GrupoFilho.Size = New System.Drawing.Size(788, 213)
        Me.GrupoFilho.TabIndex = 4
        Me.GrupoFilho.TabStop = False
        '
        'TxtDivida
        '
        Me.TxtDivida.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtDivida.Enabled = False
        Me.TxtDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDivida.Location = New System.Drawing.Point(6, 168)
        Me.TxtDivida.Name = "TxtDivida"
        Me.TxtDivida.Size = New System.Drawing.Size(18, 24)
        Me.TxtDivida.TabIndex = 63
        Me.TxtDivida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtDivida.Visible = False
        '
        'TxtPagamento
        '
        Me.TxtPagamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPagamento.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagamento.Location = New System.Drawing.Point(445, 168)
        Me.TxtPagamento.Name = "TxtPagamento"
        Me.TxtPagamento.ReadOnly = True
        Me.TxtPagamento.Size = New System.Drawing.Size(145, 39)
        Me.TxtPagamento.TabIndex = 62
        Me.TxtPagamento.Text = "99/99/9999"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(396, 145)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(247, 20)
        Me.Label13.TabIndex = 61
        Me.Label13.Text = "Data Pagamento (Movimento)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxtTipo)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.TxtNossoNumero)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.TxtCadastro)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.TxtSistema)
        Me.GroupBox3.Controls.Add(Me.TxtSubDivida)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.TxtCodDivida)
        Me.GroupBox3.Controls.Add(Me.TxtAno)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.TxtParcela)
        Me.GroupBox3.Controls.Add(Me.TxtMes)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(6, 67)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(777, 73)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Chave"
        '
        'TxtTipo
        '
        Me.TxtTipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTipo.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTipo.Location = New System.Drawing.Point(56, 36)
        Me.TxtTipo.Name = "TxtTipo"
        Me.TxtTipo.ReadOnly = True
        Me.TxtTipo.Size = New System.Drawing.Size(98, 29)
        Me.TxtTipo.TabIndex = 61
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.SlateGray
        Me.Label22.Location = New System.Drawing.Point(53, 17)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(36, 16)
        Me.Label22.TabIndex = 62
        Me.Label22.Text = "Tipo"
        '
        'TxtNossoNumero
        '
        Me.TxtNossoNumero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNossoNumero.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNossoNumero.Location = New System.Drawing.Point(160, 36)
        Me.TxtNossoNumero.Name = "TxtNossoNumero"
        Me.TxtNossoNumero.ReadOnly = True
        Me.TxtNossoNumero.Size = New System.Drawing.Size(132, 29)
        Me.TxtNossoNumero.TabIndex = 59
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.SlateGray
        Me.Label12.Location = New System.Drawing.Point(157, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(99, 16)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "Nosso Número"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCadastro.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(357, 36)
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.ReadOnly = True
        Me.TxtCadastro.Size = New System.Drawing.Size(132, 29)
        Me.TxtCadastro.TabIndex = 47
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.SlateGray
        Me.Label11.Location = New System.Drawing.Point(688, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 16)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "SD"
        '
        'TxtSistema
        '
        Me.TxtSistema.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSistema.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSistema.Location = New System.Drawing.Point(298, 36)
        Me.TxtSistema.Name = "TxtSistema"
        Me.TxtSistema.ReadOnly = True
        Me.TxtSistema.Size = New System.Drawing.Size(52, 29)
        Me.TxtSistema.TabIndex = 45
        '
        'TxtSubDivida
        '
        Me.TxtSubDivida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSubDivida.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSubDivida.Location = New System.Drawing.Point(688, 36)
        Me.TxtSubDivida.Name = "TxtSubDivida"
        Me.TxtSubDivida.ReadOnly = True
        Me.TxtSubDivida.Size = New System.Drawing.Size(28, 29)
        Me.TxtSubDivida.TabIndex = 57
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SlateGray
        Me.Label4.Location = New System.Drawing.Point(295, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 16)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "Sistema"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SlateGray
        Me.Label10.Location = New System.Drawing.Point(658, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 16)
        Me.Label10.TabIndex = 56
        Me.Label10.Text = "D"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SlateGray
        Me.Label5.Location = New System.Drawing.Point(354, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 16)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Cadastro"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCodDivida.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodDivida.Location = New System.Drawing.Point(654, 36)
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.ReadOnly = True
        Me.TxtCodDivida.Size = New System.Drawing.Size(28, 29)
        Me.TxtCodDivida.TabIndex = 55
        '
        'TxtAno
        '
        Me.TxtAno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAno.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(496, 36)
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.ReadOnly = True
        Me.TxtAno.Size = New System.Drawing.Size(53, 29)
        Me.TxtAno.TabIndex = 49
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.SlateGray
        Me.Label8.Location = New System.Drawing.Point(593, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 16)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "Parcela"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.SlateGray
        Me.Label6.Location = New System.Drawing.Point(493, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 16)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Ano"
        '
        'TxtParcela
        '
        Me.TxtParcela.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtParcela.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(596, 36)
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.ReadOnly = True
        Me.TxtParcela.Size = New System.Drawing.Size(40, 29)
        Me.TxtParcela.TabIndex = 53
        '
        'TxtMes
        '
        Me.TxtMes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMes.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(557, 36)
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.ReadOnly = True
        Me.TxtMes.Size = New System.Drawing.Size(31, 29)
        Me.TxtMes.TabIndex = 51
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.SlateGray
        Me.Label7.Location = New System.Drawing.Point(554, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 16)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Mês"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(252, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 20)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Vencimento"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtVencimento.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Location = New System.Drawing.Point(234, 168)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.ReadOnly = True
        Me.TxtVencimento.Size = New System.Drawing.Size(145, 39)
        Me.TxtVencimento.TabIndex = 43
        Me.TxtVencimento.Text = "99/99/9999"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(319, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Contribuinte"
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtContribuinte.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(322, 32)
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.ReadOnly = True
        Me.TxtContribuinte.Size = New System.Drawing.Size(460, 29)
        Me.TxtContribuinte.TabIndex = 41
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 16)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Receita"
        '
        'TxtReceita
        '
        Me.TxtReceita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtReceita.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtReceita.Location = New System.Drawing.Point(6, 32)
        Me.TxtReceita.Name = "TxtReceita"
        Me.TxtReceita.ReadOnly = True
        Me.TxtReceita.Size = New System.Drawing.Size(310, 29)
        Me.TxtReceita.TabIndex = 39
        '
        'PainelConfirma
        '
        Me.PainelConfirma.Controls.Add(Me.Button6)
        Me.PainelConfirma.Controls.Add(Me.Button5)
        Me.PainelConfirma.Controls.Add(Me.Button4)
        Me.PainelConfirma.Location = New System.Drawing.Point(375, 448)
        Me.PainelConfirma.Name = "PainelConfirma"
        Me.PainelConfirma.Size = New System.Drawing.Size(438, 37)
        Me.PainelConfirma.TabIndex = 62
        Me.PainelConfirma.Visible = False
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Image = My.Resources.Resources.autenticadora1
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(155, 4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(133, 30)
        Me.Button6.TabIndex = 18
        Me.Button6.Text = "Autenticar"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.cancelar1
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(13, 4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(133, 30)
        Me.Button5.TabIndex = 19
        Me.Button5.Text = "Cancelar\Limpar"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.incluir_off2
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(296, 4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(133, 30)
        Me.Button4.TabIndex = 17
        Me.Button4.Text = "Confirma Baixa"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(309, 444)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 33)
        Me.Button1.TabIndex = 63
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TxtAutenticacao
        '
        Me.TxtAutenticacao.Location = New System.Drawing.Point(280, 440)
        Me.TxtAutenticacao.Name = "TxtAutenticacao"
        Me.TxtAutenticacao.Size = New System.Drawing.Size(23, 20)
        Me.TxtAutenticacao.TabIndex = 64
        Me.TxtAutenticacao.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(300, 358)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 16)
        Me.Label23.TabIndex = 75
        Me.Label23.Text = "Acumulado"
        '
        'TxtAcumulado
        '
        Me.TxtAcumulado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAcumulado.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAcumulado.Location = New System.Drawing.Point(304, 377)
        Me.TxtAcumulado.Name = "TxtAcumulado"
        Me.TxtAcumulado.ReadOnly = True
        Me.TxtAcumulado.Size = New System.Drawing.Size(161, 39)
        Me.TxtAcumulado.TabIndex = 74
        Me.TxtAcumulado.Text = "0,00"
        Me.TxtAcumulado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(471, 377)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(46, 38)
        Me.Button2.TabIndex = 76
        Me.Button2.Text = "Limpar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FrmCaixa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(817, 493)
        Me.Controls.Add(Me.TxtAutenticacao)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PainelConfirma)
        Me.Controls.Add(Me.GrupoGeral)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmCaixa"
        Me.Text = "CAIXA - Recebimento"
        Me.GrupoGeral.ResumeLayout(False)
        Me.GrupoGeral.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GrupoFilho.ResumeLayout(False)
        Me.GrupoFilho.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.PainelConfirma.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GrupoGeral As System.Windows.Forms.GroupBox
    Friend WithEvents GrupoFilho As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCodigoBarra As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LblMovimento As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblUsuario As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtReceita As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtSistema As System.Windows.Forms.TextBox
    Friend WithEvents TxtSubDivida As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCodDivida As System.Windows.Forms.TextBox
    Friend WithEvents TxtAno As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtParcela As System.Windows.Forms.TextBox
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtVencimento As System.Windows.Forms.TextBox
    Friend WithEvents TxtNossoNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtCorrecao As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtJuros As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtMulta As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtValorCorrigido As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtDevolucao As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtDinheiro As System.Windows.Forms.TextBox
    Friend WithEvents TxtPagamento As System.Windows.Forms.TextBox
    Friend WithEvents TxtDivida As System.Windows.Forms.TextBox
    Friend WithEvents TxtTipo As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents PainelConfirma As System.Windows.Forms.Panel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtAutenticacao As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtAcumulado As System.Windows.Forms.TextBox

End Class
