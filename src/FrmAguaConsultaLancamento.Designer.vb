<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaConsultaLancamento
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GrGeral = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.logradouro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.desricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.consumo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtTotalRecebido = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtDescontos = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtCorreMulJur = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtPagtoAposVencto = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtPagtoVencto = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtValorLancado = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtConsumo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtData = New System.Windows.Forms.TextBox()
        Me.painelaguarde = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.GroupBox1.SuspendLayout()
        Me.GrGeral.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TxtMes)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(715, 58)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Referência"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(665, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 36)
        Me.Button1.TabIndex = 46
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtMes
        '
        Me.TxtMes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(171, 22)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(32, 24)
        Me.TxtMes.TabIndex = 44
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(132, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Mês:"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(78, 22)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(48, 24)
        Me.TxtExercicio.TabIndex = 42
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 16)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Exercício:"
        '
        'GrGeral
        '
        Me.GrGeral.Controls.Add(Me.GroupBox5)
        Me.GrGeral.Controls.Add(Me.GroupBox4)
        Me.GrGeral.Controls.Add(Me.GroupBox3)
        Me.GrGeral.Location = New System.Drawing.Point(3, 62)
        Me.GrGeral.Name = "GrGeral"
        Me.GrGeral.Size = New System.Drawing.Size(715, 284)
        Me.GrGeral.TabIndex = 1
        Me.GrGeral.TabStop = False
        Me.GrGeral.Text = "Consumo / Lançamento"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GridItens)
        Me.GroupBox5.Location = New System.Drawing.Point(321, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(388, 256)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Consumo por logradouro"
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridItens.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.logradouro, Me.desricao, Me.consumo})
        Me.GridItens.Location = New System.Drawing.Point(6, 19)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(376, 231)
        Me.GridItens.TabIndex = 113
        '
        'logradouro
        '
        Me.logradouro.HeaderText = "Logr."
        Me.logradouro.Name = "logradouro"
        Me.logradouro.ReadOnly = True
        Me.logradouro.Width = 50
        '
        'desricao
        '
        Me.desricao.HeaderText = ""
        Me.desricao.Name = "desricao"
        Me.desricao.ReadOnly = True
        Me.desricao.Width = 235
        '
        'consumo
        '
        Me.consumo.HeaderText = "Consumo"
        Me.consumo.Name = "consumo"
        Me.consumo.ReadOnly = True
        Me.consumo.Width = 70
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.TxtTotalRecebido)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.TxtDescontos)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.TxtCorreMulJur)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.TxtPagtoAposVencto)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.TxtPagtoVencto)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.TxtValorLancado)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Red
        Me.GroupBox4.Location = New System.Drawing.Point(6, 75)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(309, 200)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Lançamento"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(6, 174)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 16)
        Me.Label9.TabIndex = 57
        Me.Label9.Text = "Valor Total Recebido"
        '
        'TxtTotalRecebido
        '
        Me.TxtTotalRecebido.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalRecebido.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalRecebido.Location = New System.Drawing.Point(181, 170)
        Me.TxtTotalRecebido.MaxLength = 1
        Me.TxtTotalRecebido.Name = "TxtTotalRecebido"
        Me.TxtTotalRecebido.Size = New System.Drawing.Size(122, 24)
        Me.TxtTotalRecebido.TabIndex = 56
        Me.TxtTotalRecebido.Text = "0,00"
        Me.TxtTotalRecebido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(6, 143)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 16)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "Descontos"
        '
        'TxtDescontos
        '
        Me.TxtDescontos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDescontos.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescontos.Location = New System.Drawing.Point(181, 139)
        Me.TxtDescontos.MaxLength = 1
        Me.TxtDescontos.Name = "TxtDescontos"
        Me.TxtDescontos.Size = New System.Drawing.Size(122, 24)
        Me.TxtDescontos.TabIndex = 54
        Me.TxtDescontos.Text = "0,00"
        Me.TxtDescontos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(6, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(169, 16)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "PG. Juros\Multa\Correções"
        '
        'TxtCorreMulJur
        '
        Me.TxtCorreMulJur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCorreMulJur.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCorreMulJur.Location = New System.Drawing.Point(181, 109)
        Me.TxtCorreMulJur.MaxLength = 1
        Me.TxtCorreMulJur.Name = "TxtCorreMulJur"
        Me.TxtCorreMulJur.Size = New System.Drawing.Size(122, 24)
        Me.TxtCorreMulJur.TabIndex = 52
        Me.TxtCorreMulJur.Text = "0,00"
        Me.TxtCorreMulJur.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(6, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(157, 16)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Vlr. Pago Após o Vencto."
        '
        'TxtPagtoAposVencto
        '
        Me.TxtPagtoAposVencto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPagtoAposVencto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagtoAposVencto.Location = New System.Drawing.Point(181, 79)
        Me.TxtPagtoAposVencto.MaxLength = 1
        Me.TxtPagtoAposVencto.Name = "TxtPagtoAposVencto"
        Me.TxtPagtoAposVencto.Size = New System.Drawing.Size(122, 24)
        Me.TxtPagtoAposVencto.TabIndex = 50
        Me.TxtPagtoAposVencto.Text = "0,00"
        Me.TxtPagtoAposVencto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(6, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(145, 16)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "Vlr. Pago Até o Vencto."
        '
        'TxtPagtoVencto
        '
        Me.TxtPagtoVencto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPagtoVencto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagtoVencto.Location = New System.Drawing.Point(181, 49)
        Me.TxtPagtoVencto.MaxLength = 1
        Me.TxtPagtoVencto.Name = "TxtPagtoVencto"
        Me.TxtPagtoVencto.Size = New System.Drawing.Size(122, 24)
        Me.TxtPagtoVencto.TabIndex = 48
        Me.TxtPagtoVencto.Text = "0,00"
        Me.TxtPagtoVencto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(6, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 16)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Valor Lançado:"
        '
        'TxtValorLancado
        '
        Me.TxtValorLancado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValorLancado.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorLancado.Location = New System.Drawing.Point(181, 19)
        Me.TxtValorLancado.MaxLength = 1
        Me.TxtValorLancado.Name = "TxtValorLancado"
        Me.TxtValorLancado.Size = New System.Drawing.Size(122, 24)
        Me.TxtValorLancado.TabIndex = 46
        Me.TxtValorLancado.Text = "0,00"
        Me.TxtValorLancado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TxtConsumo)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Red
        Me.GroupBox3.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(309, 50)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Consumo (Leitura)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 16)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "Consumo Total M3:"
        '
        'TxtConsumo
        '
        Me.TxtConsumo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsumo.Location = New System.Drawing.Point(181, 19)
        Me.TxtConsumo.MaxLength = 1
        Me.TxtConsumo.Name = "TxtConsumo"
        Me.TxtConsumo.Size = New System.Drawing.Size(122, 24)
        Me.TxtConsumo.TabIndex = 44
        Me.TxtConsumo.Text = "0"
        Me.TxtConsumo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(12, 355)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(182, 16)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Valores apurados até a data:"
        '
        'TxtData
        '
        Me.TxtData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtData.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData.Location = New System.Drawing.Point(222, 352)
        Me.TxtData.MaxLength = 4
        Me.TxtData.Name = "TxtData"
        Me.TxtData.Size = New System.Drawing.Size(90, 24)
        Me.TxtData.TabIndex = 48
        '
        'painelaguarde
        '
        Me.painelaguarde.Appearance.BackColor = System.Drawing.Color.White
        Me.painelaguarde.Appearance.Options.UseBackColor = True
        Me.painelaguarde.BarAnimationElementThickness = 2
        Me.painelaguarde.Caption = "Aguarde!"
        Me.painelaguarde.Description = "carregando ..."
        Me.painelaguarde.Location = New System.Drawing.Point(222, 170)
        Me.painelaguarde.Name = "painelaguarde"
        Me.painelaguarde.Size = New System.Drawing.Size(246, 66)
        Me.painelaguarde.TabIndex = 49
        Me.painelaguarde.Text = "ProgressPanel1"
        Me.painelaguarde.Visible = False
        '
        'FrmAguaConsultaLancamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 406)
        Me.Controls.Add(Me.painelaguarde)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GrGeral)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmAguaConsultaLancamento"
        Me.Text = "Consumo/Lançamento"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GrGeral.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GrGeral As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtConsumo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtValorLancado As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalRecebido As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtDescontos As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtCorreMulJur As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtPagtoAposVencto As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtPagtoVencto As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtData As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents logradouro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents desricao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents consumo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents painelaguarde As DevExpress.XtraWaitForm.ProgressPanel
End Class
