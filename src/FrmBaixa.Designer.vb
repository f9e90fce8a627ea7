<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBaixa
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
        Me.GroupDivida = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtNossoNumero = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtCodDivida = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtCodSubDivida = New System.Windows.Forms.TextBox()
        Me.BtConsultar = New System.Windows.Forms.Button()
        Me.GroupDados = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtDivida = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtData_Inscricao = New System.Windows.Forms.TextBox()
        Me.TxtData_Inscricao1 = New System.Windows.Forms.TextBox()
        Me.GroupPagamento = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmbBanco = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtPagamento = New System.Windows.Forms.DateTimePicker()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtData_Credito = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtCorrecao = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtMulta = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtJuros = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtDesconto = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtOutros = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtValorSugerido = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtValorPago = New System.Windows.Forms.TextBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.tributo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.correcao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.multa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.juros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.desconto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.outros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtGravar = New System.Windows.Forms.Button()
        Me.BtLimpar = New System.Windows.Forms.Button()
        Me.GroupDivida.SuspendLayout()
        Me.GroupDados.SuspendLayout()
        Me.GroupPagamento.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupDivida
        '
        Me.GroupDivida.Controls.Add(Me.Label1)
        Me.GroupDivida.Controls.Add(Me.TxtNossoNumero)
        Me.GroupDivida.Controls.Add(Me.Label2)
        Me.GroupDivida.Controls.Add(Me.CmbSistema)
        Me.GroupDivida.Controls.Add(Me.Label3)
        Me.GroupDivida.Controls.Add(Me.TxtCadastro)
        Me.GroupDivida.Controls.Add(Me.Label4)
        Me.GroupDivida.Controls.Add(Me.TxtAno)
        Me.GroupDivida.Controls.Add(Me.Label5)
        Me.GroupDivida.Controls.Add(Me.TxtMes)
        Me.GroupDivida.Controls.Add(Me.Label6)
        Me.GroupDivida.Controls.Add(Me.TxtParcela)
        Me.GroupDivida.Controls.Add(Me.Label7)
        Me.GroupDivida.Controls.Add(Me.TxtCodDivida)
        Me.GroupDivida.Controls.Add(Me.Label8)
        Me.GroupDivida.Controls.Add(Me.TxtCodSubDivida)
        Me.GroupDivida.Controls.Add(Me.BtConsultar)
        Me.GroupDivida.Location = New System.Drawing.Point(12, 8)
        Me.GroupDivida.Name = "GroupDivida"
        Me.GroupDivida.Size = New System.Drawing.Size(760, 110)
        Me.GroupDivida.Text = "Dívida"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Nosso Número"
        '
        'TxtNossoNumero
        '
        Me.TxtNossoNumero.Location = New System.Drawing.Point(10, 36)
        Me.TxtNossoNumero.Name = "TxtNossoNumero"
        Me.TxtNossoNumero.Size = New System.Drawing.Size(130, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(150, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.AutoSize = True
        Me.Label2.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.Location = New System.Drawing.Point(150, 36)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(220, 21)
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(380, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.AutoSize = True
        Me.Label3.Text = "Cadastro"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Location = New System.Drawing.Point(380, 36)
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(90, 20)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(480, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.AutoSize = True
        Me.Label4.Text = "Ano"
        '
        'TxtAno
        '
        Me.TxtAno.Location = New System.Drawing.Point(480, 36)
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(50, 20)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(540, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.AutoSize = True
        Me.Label5.Text = "Mês"
        '
        'TxtMes
        '
        Me.TxtMes.Location = New System.Drawing.Point(540, 36)
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(35, 20)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(585, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.AutoSize = True
        Me.Label6.Text = "Parcela"
        '
        'TxtParcela
        '
        Me.TxtParcela.Location = New System.Drawing.Point(585, 36)
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(45, 20)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(640, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.AutoSize = True
        Me.Label7.Text = "D"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.Location = New System.Drawing.Point(640, 36)
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.Size = New System.Drawing.Size(35, 20)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(685, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.AutoSize = True
        Me.Label8.Text = "SD"
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(685, 36)
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(35, 20)
        '
        'BtConsultar
        '
        Me.BtConsultar.Location = New System.Drawing.Point(640, 68)
        Me.BtConsultar.Name = "BtConsultar"
        Me.BtConsultar.Size = New System.Drawing.Size(110, 30)
        Me.BtConsultar.Text = "Consultar"
        Me.BtConsultar.UseVisualStyleBackColor = True
        '
        'GroupDados
        '
        Me.GroupDados.Controls.Add(Me.Label9)
        Me.GroupDados.Controls.Add(Me.TxtContribuinte)
        Me.GroupDados.Controls.Add(Me.Label10)
        Me.GroupDados.Controls.Add(Me.TxtVencimento)
        Me.GroupDados.Controls.Add(Me.Label11)
        Me.GroupDados.Controls.Add(Me.TxtValor)
        Me.GroupDados.Controls.Add(Me.Label12)
        Me.GroupDados.Controls.Add(Me.TxtDivida)
        Me.GroupDados.Controls.Add(Me.Label13)
        Me.GroupDados.Controls.Add(Me.TxtData_Inscricao)
        Me.GroupDados.Controls.Add(Me.TxtData_Inscricao1)
        Me.GroupDados.Location = New System.Drawing.Point(12, 122)
        Me.GroupDados.Name = "GroupDados"
        Me.GroupDados.Size = New System.Drawing.Size(760, 70)
        Me.GroupDados.Text = "Débito"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.AutoSize = True
        Me.Label9.Text = "Contribuinte"
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Location = New System.Drawing.Point(10, 34)
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(330, 20)
        Me.TxtContribuinte.ReadOnly = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(350, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.AutoSize = True
        Me.Label10.Text = "Vencimento"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Location = New System.Drawing.Point(350, 34)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(80, 20)
        Me.TxtVencimento.ReadOnly = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(440, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.AutoSize = True
        Me.Label11.Text = "Valor"
        '
        'TxtValor
        '
        Me.TxtValor.Location = New System.Drawing.Point(440, 34)
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(80, 20)
        Me.TxtValor.ReadOnly = True
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(530, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.AutoSize = True
        Me.Label12.Text = "Inclusão Dívida"
        '
        'TxtDivida
        '
        Me.TxtDivida.Location = New System.Drawing.Point(530, 34)
        Me.TxtDivida.Name = "TxtDivida"
        Me.TxtDivida.Size = New System.Drawing.Size(80, 20)
        Me.TxtDivida.ReadOnly = True
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(620, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.AutoSize = True
        Me.Label13.Text = "Inscrita"
        '
        'TxtData_Inscricao
        '
        Me.TxtData_Inscricao.Location = New System.Drawing.Point(620, 34)
        Me.TxtData_Inscricao.Name = "TxtData_Inscricao"
        Me.TxtData_Inscricao.Size = New System.Drawing.Size(30, 20)
        Me.TxtData_Inscricao.ReadOnly = True
        '
        'TxtData_Inscricao1
        '
        Me.TxtData_Inscricao1.Location = New System.Drawing.Point(655, 34)
        Me.TxtData_Inscricao1.Name = "TxtData_Inscricao1"
        Me.TxtData_Inscricao1.Size = New System.Drawing.Size(95, 20)
        Me.TxtData_Inscricao1.ReadOnly = True
        '
        'GroupPagamento
        '
        Me.GroupPagamento.Controls.Add(Me.Label14)
        Me.GroupPagamento.Controls.Add(Me.CmbBanco)
        Me.GroupPagamento.Controls.Add(Me.Label15)
        Me.GroupPagamento.Controls.Add(Me.TxtPagamento)
        Me.GroupPagamento.Controls.Add(Me.Label16)
        Me.GroupPagamento.Controls.Add(Me.TxtData_Credito)
        Me.GroupPagamento.Controls.Add(Me.Label17)
        Me.GroupPagamento.Controls.Add(Me.TxtCorrecao)
        Me.GroupPagamento.Controls.Add(Me.Label18)
        Me.GroupPagamento.Controls.Add(Me.TxtMulta)
        Me.GroupPagamento.Controls.Add(Me.Label19)
        Me.GroupPagamento.Controls.Add(Me.TxtJuros)
        Me.GroupPagamento.Controls.Add(Me.Label20)
        Me.GroupPagamento.Controls.Add(Me.TxtDesconto)
        Me.GroupPagamento.Controls.Add(Me.Label21)
        Me.GroupPagamento.Controls.Add(Me.TxtOutros)
        Me.GroupPagamento.Controls.Add(Me.Label22)
        Me.GroupPagamento.Controls.Add(Me.TxtValorSugerido)
        Me.GroupPagamento.Controls.Add(Me.Label23)
        Me.GroupPagamento.Controls.Add(Me.TxtValorPago)
        Me.GroupPagamento.Location = New System.Drawing.Point(12, 196)
        Me.GroupPagamento.Name = "GroupPagamento"
        Me.GroupPagamento.Size = New System.Drawing.Size(760, 110)
        Me.GroupPagamento.Text = "Pagamento"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.AutoSize = True
        Me.Label14.Text = "Banco"
        '
        'CmbBanco
        '
        Me.CmbBanco.Location = New System.Drawing.Point(10, 34)
        Me.CmbBanco.Name = "CmbBanco"
        Me.CmbBanco.Size = New System.Drawing.Size(330, 21)
        Me.CmbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(350, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.AutoSize = True
        Me.Label15.Text = "Pagamento"
        '
        'TxtPagamento
        '
        Me.TxtPagamento.Location = New System.Drawing.Point(350, 34)
        Me.TxtPagamento.Name = "TxtPagamento"
        Me.TxtPagamento.Size = New System.Drawing.Size(100, 20)
        Me.TxtPagamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(460, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.AutoSize = True
        Me.Label16.Text = "Crédito"
        '
        'TxtData_Credito
        '
        Me.TxtData_Credito.Location = New System.Drawing.Point(460, 34)
        Me.TxtData_Credito.Name = "TxtData_Credito"
        Me.TxtData_Credito.Size = New System.Drawing.Size(100, 20)
        Me.TxtData_Credito.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 62)
        Me.Label17.Name = "Label17"
        Me.Label17.AutoSize = True
        Me.Label17.Text = "Correção"
        '
        'TxtCorrecao
        '
        Me.TxtCorrecao.Location = New System.Drawing.Point(10, 78)
        Me.TxtCorrecao.Name = "TxtCorrecao"
        Me.TxtCorrecao.Size = New System.Drawing.Size(80, 20)
        Me.TxtCorrecao.ReadOnly = True
        Me.TxtCorrecao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(100, 62)
        Me.Label18.Name = "Label18"
        Me.Label18.AutoSize = True
        Me.Label18.Text = "Multa"
        '
        'TxtMulta
        '
        Me.TxtMulta.Location = New System.Drawing.Point(100, 78)
        Me.TxtMulta.Name = "TxtMulta"
        Me.TxtMulta.Size = New System.Drawing.Size(80, 20)
        Me.TxtMulta.ReadOnly = True
        Me.TxtMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(190, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.AutoSize = True
        Me.Label19.Text = "Juros"
        '
        'TxtJuros
        '
        Me.TxtJuros.Location = New System.Drawing.Point(190, 78)
        Me.TxtJuros.Name = "TxtJuros"
        Me.TxtJuros.Size = New System.Drawing.Size(80, 20)
        Me.TxtJuros.ReadOnly = True
        Me.TxtJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(280, 62)
        Me.Label20.Name = "Label20"
        Me.Label20.AutoSize = True
        Me.Label20.Text = "Desconto"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.Location = New System.Drawing.Point(280, 78)
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(80, 20)
        Me.TxtDesconto.ReadOnly = True
        Me.TxtDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(370, 62)
        Me.Label21.Name = "Label21"
        Me.Label21.AutoSize = True
        Me.Label21.Text = "Outros"
        '
        'TxtOutros
        '
        Me.TxtOutros.Location = New System.Drawing.Point(370, 78)
        Me.TxtOutros.Name = "TxtOutros"
        Me.TxtOutros.Size = New System.Drawing.Size(80, 20)
        Me.TxtOutros.ReadOnly = True
        Me.TxtOutros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(460, 62)
        Me.Label22.Name = "Label22"
        Me.Label22.AutoSize = True
        Me.Label22.Text = "Valor Sugerido"
        '
        'TxtValorSugerido
        '
        Me.TxtValorSugerido.Location = New System.Drawing.Point(460, 78)
        Me.TxtValorSugerido.Name = "TxtValorSugerido"
        Me.TxtValorSugerido.Size = New System.Drawing.Size(100, 20)
        Me.TxtValorSugerido.ReadOnly = True
        Me.TxtValorSugerido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(570, 62)
        Me.Label23.Name = "Label23"
        Me.Label23.AutoSize = True
        Me.Label23.Text = "Valor Pago"
        '
        'TxtValorPago
        '
        Me.TxtValorPago.Location = New System.Drawing.Point(570, 78)
        Me.TxtValorPago.Name = "TxtValorPago"
        Me.TxtValorPago.Size = New System.Drawing.Size(100, 20)
        Me.TxtValorPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GridItens
        '
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tributo, Me.descricao, Me.valor, Me.correcao, Me.multa, Me.juros, Me.desconto, Me.outros})
        Me.GridItens.Location = New System.Drawing.Point(12, 312)
        Me.GridItens.Name = "GridItens"
        Me.GridItens.Size = New System.Drawing.Size(760, 150)
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'tributo
        '
        Me.tributo.Name = "tributo"
        Me.tributo.HeaderText = "Tributo"
        Me.tributo.Width = 55
        '
        'descricao
        '
        Me.descricao.Name = "descricao"
        Me.descricao.HeaderText = "Descrição"
        Me.descricao.Width = 205
        '
        'valor
        '
        Me.valor.Name = "valor"
        Me.valor.HeaderText = "Valor"
        Me.valor.Width = 80
        '
        'correcao
        '
        Me.correcao.Name = "correcao"
        Me.correcao.HeaderText = "Correção"
        Me.correcao.Width = 80
        '
        'multa
        '
        Me.multa.Name = "multa"
        Me.multa.HeaderText = "Multa"
        Me.multa.Width = 80
        '
        'juros
        '
        Me.juros.Name = "juros"
        Me.juros.HeaderText = "Juros"
        Me.juros.Width = 80
        '
        'desconto
        '
        Me.desconto.Name = "desconto"
        Me.desconto.HeaderText = "Desconto"
        Me.desconto.Width = 80
        '
        'outros
        '
        Me.outros.Name = "outros"
        Me.outros.HeaderText = "Outros"
        Me.outros.Width = 80
        '
        'BtGravar
        '
        Me.BtGravar.Location = New System.Drawing.Point(546, 470)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(110, 32)
        Me.BtGravar.Text = "Baixar"
        Me.BtGravar.UseVisualStyleBackColor = True
        '
        'BtLimpar
        '
        Me.BtLimpar.Location = New System.Drawing.Point(662, 470)
        Me.BtLimpar.Name = "BtLimpar"
        Me.BtLimpar.Size = New System.Drawing.Size(110, 32)
        Me.BtLimpar.Text = "Limpar"
        Me.BtLimpar.UseVisualStyleBackColor = True
        '
        'FrmBaixa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 512)
        Me.Controls.Add(Me.GroupDivida)
        Me.Controls.Add(Me.GroupDados)
        Me.Controls.Add(Me.GroupPagamento)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.BtLimpar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmBaixa"
        Me.Text = "BAIXA - Manual de Dívida"
        Me.GroupPagamento.ResumeLayout(False)
        Me.GroupPagamento.PerformLayout()
        Me.GroupDados.ResumeLayout(False)
        Me.GroupDados.PerformLayout()
        Me.GroupDivida.ResumeLayout(False)
        Me.GroupDivida.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupDivida As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtNossoNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtAno As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtCodDivida As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtCodSubDivida As System.Windows.Forms.TextBox
    Friend WithEvents BtConsultar As System.Windows.Forms.Button
    Friend WithEvents GroupDados As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtVencimento As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtDivida As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtData_Inscricao As System.Windows.Forms.TextBox
    Friend WithEvents TxtData_Inscricao1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupPagamento As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CmbBanco As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtPagamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtData_Credito As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtCorrecao As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMulta As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtJuros As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtOutros As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtValorSugerido As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtValorPago As System.Windows.Forms.TextBox
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents tributo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents descricao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents correcao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents multa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents juros As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents desconto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents outros As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtGravar As System.Windows.Forms.Button
    Friend WithEvents BtLimpar As System.Windows.Forms.Button
End Class
