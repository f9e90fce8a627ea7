<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaLancamento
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dtGrid = New System.Windows.Forms.DataGridView()
        Me.Tributo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor_Lancado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorReceber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor_Pago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor_Pago_Original = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.cmbSistema = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtLancado = New System.Windows.Forms.TextBox()
        Me.TxtAReceber = New System.Windows.Forms.TextBox()
        Me.TxtPago = New System.Windows.Forms.TextBox()
        Me.TxtPagoOriginal = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.ChVencimento = New System.Windows.Forms.CheckBox()
        CType(Me.dtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtGrid
        '
        Me.dtGrid.AllowUserToAddRows = False
        Me.dtGrid.AllowUserToDeleteRows = False
        Me.dtGrid.AllowUserToResizeColumns = False
        Me.dtGrid.AllowUserToResizeRows = False
        Me.dtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dtGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Tributo, Me.Valor_Lancado, Me.ValorReceber, Me.Valor_Pago, Me.Valor_Pago_Original})
        Me.dtGrid.Location = New System.Drawing.Point(12, 62)
        Me.dtGrid.MultiSelect = False
        Me.dtGrid.Name = "dtGrid"
        Me.dtGrid.ReadOnly = True
        Me.dtGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtGrid.Size = New System.Drawing.Size(759, 406)
        Me.dtGrid.TabIndex = 40
        '
        'Tributo
        '
        Me.Tributo.HeaderText = "Tributo"
        Me.Tributo.Name = "Tributo"
        Me.Tributo.ReadOnly = True
        Me.Tributo.Width = 300
        '
        'Valor_Lancado
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.Valor_Lancado.DefaultCellStyle = DataGridViewCellStyle1
        Me.Valor_Lancado.HeaderText = "Vlr. Lançado"
        Me.Valor_Lancado.Name = "Valor_Lancado"
        Me.Valor_Lancado.ReadOnly = True
        '
        'ValorReceber
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.ValorReceber.DefaultCellStyle = DataGridViewCellStyle2
        Me.ValorReceber.HeaderText = "Vlr. à Receber"
        Me.ValorReceber.Name = "ValorReceber"
        Me.ValorReceber.ReadOnly = True
        '
        'Valor_Pago
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.Valor_Pago.DefaultCellStyle = DataGridViewCellStyle3
        Me.Valor_Pago.HeaderText = "Vlr. Pago"
        Me.Valor_Pago.Name = "Valor_Pago"
        Me.Valor_Pago.ReadOnly = True
        '
        'Valor_Pago_Original
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Valor_Pago_Original.DefaultCellStyle = DataGridViewCellStyle4
        Me.Valor_Pago_Original.HeaderText = "Vlr. Pago Original"
        Me.Valor_Pago_Original.Name = "Valor_Pago_Original"
        Me.Valor_Pago_Original.ReadOnly = True
        '
        'btnConsultar
        '
        Me.btnConsultar.Image = My.Resources.Resources.pesquisa
        Me.btnConsultar.Location = New System.Drawing.Point(721, 15)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(48, 36)
        Me.btnConsultar.TabIndex = 4
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'cmbSistema
        '
        Me.cmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSistema.FormattingEnabled = True
        Me.cmbSistema.Location = New System.Drawing.Point(115, 27)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(194, 24)
        Me.cmbSistema.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(112, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 17)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Sistema"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(12, 27)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(43, 24)
        Me.TxtExercicio.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Exercício"
        '
        'TxtLancado
        '
        Me.TxtLancado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLancado.Location = New System.Drawing.Point(355, 474)
        Me.TxtLancado.Name = "TxtLancado"
        Me.TxtLancado.Size = New System.Drawing.Size(93, 21)
        Me.TxtLancado.TabIndex = 44
        Me.TxtLancado.Text = "0,00"
        Me.TxtLancado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAReceber
        '
        Me.TxtAReceber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAReceber.Location = New System.Drawing.Point(454, 474)
        Me.TxtAReceber.Name = "TxtAReceber"
        Me.TxtAReceber.Size = New System.Drawing.Size(93, 21)
        Me.TxtAReceber.TabIndex = 45
        Me.TxtAReceber.Text = "0,00"
        Me.TxtAReceber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPago
        '
        Me.TxtPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPago.Location = New System.Drawing.Point(553, 474)
        Me.TxtPago.Name = "TxtPago"
        Me.TxtPago.Size = New System.Drawing.Size(93, 21)
        Me.TxtPago.TabIndex = 46
        Me.TxtPago.Text = "0,00"
        Me.TxtPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPagoOriginal
        '
        Me.TxtPagoOriginal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagoOriginal.Location = New System.Drawing.Point(652, 474)
        Me.TxtPagoOriginal.Name = "TxtPagoOriginal"
        Me.TxtPagoOriginal.Size = New System.Drawing.Size(93, 21)
        Me.TxtPagoOriginal.TabIndex = 47
        Me.TxtPagoOriginal.Text = "0,00"
        Me.TxtPagoOriginal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(294, 476)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 16)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "TOTAL:"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(12, 471)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(85, 27)
        Me.Button1.TabIndex = 50
        Me.Button1.Text = "Imprimir"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(351, 211)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(76, 27)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(75, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 16)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Mês"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.ChVencimento)
        Me.GroupBox1.Location = New System.Drawing.Point(317, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(395, 54)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "P e r í o d o   d e    P a g a m e n t o"
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(145, 22)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataFin.TabIndex = 2
        Me.TxtDataFin.Text = "99/99/9999"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(112, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 16)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "até"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(21, 22)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataIni.TabIndex = 1
        Me.TxtDataIni.Text = "99/99/9999"
        '
        'ChVencimento
        '
        Me.ChVencimento.AutoSize = True
        Me.ChVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChVencimento.Location = New System.Drawing.Point(258, 22)
        Me.ChVencimento.Name = "ChVencimento"
        Me.ChVencimento.Size = New System.Drawing.Size(124, 20)
        Me.ChVencimento.TabIndex = 3
        Me.ChVencimento.Text = "Pago no vencto."
        Me.ChVencimento.UseVisualStyleBackColor = True
        '
        'FrmConsultaLancamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(783, 497)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TxtMes)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtPagoOriginal)
        Me.Controls.Add(Me.TxtPago)
        Me.Controls.Add(Me.TxtAReceber)
        Me.Controls.Add(Me.TxtLancado)
        Me.Controls.Add(Me.dtGrid)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbSistema)
        Me.Controls.Add(Me.btnConsultar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConsultaLancamento"
        Me.Text = "Consulta Lançamento(s)/Pagamento(s)"
        CType(Me.dtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents dtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents cmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtLancado As System.Windows.Forms.TextBox
    Friend WithEvents TxtAReceber As System.Windows.Forms.TextBox
    Friend WithEvents TxtPago As System.Windows.Forms.TextBox
    Friend WithEvents TxtPagoOriginal As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents Tributo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valor_Lancado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValorReceber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valor_Pago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valor_Pago_Original As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChVencimento As System.Windows.Forms.CheckBox
    Friend WithEvents TxtDataFin As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.TextBox
End Class
