<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExecucaoBaixaParcial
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtValorPago = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.TxtPagamento = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.buscarButton = New System.Windows.Forms.Button()
        Me.TxtNumeroCDA = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.notasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.notasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LblPago = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblReceber = New System.Windows.Forms.Label()
        Me.LblCdaAtualizada = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbBanco = New System.Windows.Forms.ComboBox()
        Me.DtDataCredito = New System.Windows.Forms.DateTimePicker()
        Me.TxtCredito = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtObservacao = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.notasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.notasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semilight", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(7, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(842, 19)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Acordo de Pagamento \ Valor Parcial CDA"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(842, 28)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "MOVIMENTAÇÃO DE CDA"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtValorPago)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.dtDataInicial)
        Me.GroupBox1.Controls.Add(Me.TxtPagamento)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.buscarButton)
        Me.GroupBox1.Controls.Add(Me.TxtNumeroCDA)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtAno)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(854, 54)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados CDA"
        '
        'TxtValorPago
        '
        Me.TxtValorPago.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtValorPago.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtValorPago.Location = New System.Drawing.Point(550, 18)
        Me.TxtValorPago.MaxLength = 10
        Me.TxtValorPago.Name = "TxtValorPago"
        Me.TxtValorPago.Size = New System.Drawing.Size(86, 25)
        Me.TxtValorPago.TabIndex = 4
        Me.TxtValorPago.Text = "0,00"
        Me.TxtValorPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(483, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 17)
        Me.Label6.TabIndex = 150
        Me.Label6.Text = "Vlr. Pago:"
        '
        'dtDataInicial
        '
        Me.dtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataInicial.Location = New System.Drawing.Point(461, 19)
        Me.dtDataInicial.Name = "dtDataInicial"
        Me.dtDataInicial.Size = New System.Drawing.Size(14, 24)
        Me.dtDataInicial.TabIndex = 148
        Me.dtDataInicial.TabStop = False
        '
        'TxtPagamento
        '
        Me.TxtPagamento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPagamento.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtPagamento.Location = New System.Drawing.Point(383, 18)
        Me.TxtPagamento.MaxLength = 10
        Me.TxtPagamento.Name = "TxtPagamento"
        Me.TxtPagamento.Size = New System.Drawing.Size(76, 25)
        Me.TxtPagamento.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(279, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 17)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Dt. Pagamento:"
        '
        'buscarButton
        '
        Me.buscarButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.buscarButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.buscarButton.FlatAppearance.BorderSize = 0
        Me.buscarButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buscarButton.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buscarButton.ForeColor = System.Drawing.Color.White
        Me.buscarButton.Location = New System.Drawing.Point(757, 19)
        Me.buscarButton.Name = "buscarButton"
        Me.buscarButton.Size = New System.Drawing.Size(75, 24)
        Me.buscarButton.TabIndex = 5
        Me.buscarButton.Text = "Buscar"
        Me.buscarButton.UseVisualStyleBackColor = False
        '
        'TxtNumeroCDA
        '
        Me.TxtNumeroCDA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtNumeroCDA.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtNumeroCDA.Location = New System.Drawing.Point(190, 19)
        Me.TxtNumeroCDA.MaxLength = 0
        Me.TxtNumeroCDA.Name = "TxtNumeroCDA"
        Me.TxtNumeroCDA.Size = New System.Drawing.Size(84, 25)
        Me.TxtNumeroCDA.TabIndex = 2
        Me.TxtNumeroCDA.Text = "9999999"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(126, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 17)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "N.º CDA:"
        '
        'TxtAno
        '
        Me.TxtAno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAno.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtAno.Location = New System.Drawing.Point(74, 19)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(42, 25)
        Me.TxtAno.TabIndex = 1
        Me.TxtAno.Text = "9999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Exercício:"
        '
        'notasGridControl
        '
        Me.notasGridControl.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.notasGridControl.Location = New System.Drawing.Point(7, 110)
        Me.notasGridControl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.notasGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.notasGridControl.MainView = Me.notasGridView
        Me.notasGridControl.Name = "notasGridControl"
        Me.notasGridControl.Size = New System.Drawing.Size(854, 173)
        Me.notasGridControl.TabIndex = 8
        Me.notasGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.notasGridView})
        '
        'notasGridView
        '
        Me.notasGridView.Appearance.HeaderPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.notasGridView.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.White
        Me.notasGridView.Appearance.HeaderPanel.Options.UseBackColor = True
        Me.notasGridView.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.notasGridView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.notasGridView.ColumnPanelRowHeight = 25
        Me.notasGridView.GridControl = Me.notasGridControl
        Me.notasGridView.Name = "notasGridView"
        Me.notasGridView.OptionsCustomization.AllowFilter = False
        Me.notasGridView.OptionsCustomization.AllowSort = False
        Me.notasGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.notasGridView.OptionsView.ColumnAutoWidth = False
        Me.notasGridView.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.notasGridView.OptionsView.ShowGroupPanel = False
        Me.notasGridView.OptionsView.ShowIndicator = False
        '
        'LblPago
        '
        Me.LblPago.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPago.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPago.ForeColor = System.Drawing.Color.White
        Me.LblPago.Location = New System.Drawing.Point(605, 27)
        Me.LblPago.Name = "LblPago"
        Me.LblPago.Size = New System.Drawing.Size(254, 15)
        Me.LblPago.TabIndex = 14
        Me.LblPago.Text = "Valor Pago: R$ 0,00"
        Me.LblPago.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LblReceber)
        Me.Panel1.Controls.Add(Me.LblPago)
        Me.Panel1.Controls.Add(Me.LblCdaAtualizada)
        Me.Panel1.Location = New System.Drawing.Point(1, 286)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(865, 64)
        Me.Panel1.TabIndex = 9
        '
        'LblReceber
        '
        Me.LblReceber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblReceber.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblReceber.ForeColor = System.Drawing.Color.White
        Me.LblReceber.Location = New System.Drawing.Point(605, 46)
        Me.LblReceber.Name = "LblReceber"
        Me.LblReceber.Size = New System.Drawing.Size(254, 15)
        Me.LblReceber.TabIndex = 15
        Me.LblReceber.Text = "Valor Receber: R$ 0,00"
        Me.LblReceber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblCdaAtualizada
        '
        Me.LblCdaAtualizada.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblCdaAtualizada.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCdaAtualizada.ForeColor = System.Drawing.Color.White
        Me.LblCdaAtualizada.Location = New System.Drawing.Point(673, 7)
        Me.LblCdaAtualizada.Name = "LblCdaAtualizada"
        Me.LblCdaAtualizada.Size = New System.Drawing.Size(186, 15)
        Me.LblCdaAtualizada.TabIndex = 13
        Me.LblCdaAtualizada.Text = "Valor CDA atualizado: R$ 0,00"
        Me.LblCdaAtualizada.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtObservacao)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.CmbBanco)
        Me.GroupBox2.Controls.Add(Me.DtDataCredito)
        Me.GroupBox2.Controls.Add(Me.TxtCredito)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 351)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(854, 97)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(716, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 50)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Confirmar Pagamento"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(161, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(171, 17)
        Me.Label8.TabIndex = 153
        Me.Label8.Text = "Banco \ Local Recebimento"
        '
        'CmbBanco
        '
        Me.CmbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBanco.FormattingEnabled = True
        Me.CmbBanco.Location = New System.Drawing.Point(164, 32)
        Me.CmbBanco.Name = "CmbBanco"
        Me.CmbBanco.Size = New System.Drawing.Size(499, 24)
        Me.CmbBanco.TabIndex = 2
        '
        'DtDataCredito
        '
        Me.DtDataCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtDataCredito.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtDataCredito.Location = New System.Drawing.Point(88, 33)
        Me.DtDataCredito.Name = "DtDataCredito"
        Me.DtDataCredito.Size = New System.Drawing.Size(14, 24)
        Me.DtDataCredito.TabIndex = 151
        Me.DtDataCredito.TabStop = False
        '
        'TxtCredito
        '
        Me.TxtCredito.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCredito.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtCredito.Location = New System.Drawing.Point(10, 32)
        Me.TxtCredito.MaxLength = 10
        Me.TxtCredito.Name = "TxtCredito"
        Me.TxtCredito.Size = New System.Drawing.Size(76, 25)
        Me.TxtCredito.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 17)
        Me.Label7.TabIndex = 150
        Me.Label7.Text = "Dt. Crédito em conta:"
        '
        'TxtObservacao
        '
        Me.TxtObservacao.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtObservacao.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtObservacao.Location = New System.Drawing.Point(164, 66)
        Me.TxtObservacao.MaxLength = 0
        Me.TxtObservacao.Name = "TxtObservacao"
        Me.TxtObservacao.Size = New System.Drawing.Size(499, 25)
        Me.TxtObservacao.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(8, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 17)
        Me.Label9.TabIndex = 155
        Me.Label9.Text = "Observações................:"
        '
        'FrmExecucaoBaixaParcial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(866, 473)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.notasGridControl)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmExecucaoBaixaParcial"
        Me.Text = "Execução - Pagamento"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.notasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.notasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtNumeroCDA As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtAno As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents buscarButton As System.Windows.Forms.Button
    Friend WithEvents notasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents notasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents TxtPagamento As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtValorPago As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LblPago As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblCdaAtualizada As System.Windows.Forms.Label
    Friend WithEvents LblReceber As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DtDataCredito As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtCredito As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbBanco As System.Windows.Forms.ComboBox
    Friend WithEvents TxtObservacao As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
