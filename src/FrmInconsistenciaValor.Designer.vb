<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInconsistenciaValor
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.chestorna = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtPagamento = New System.Windows.Forms.DateTimePicker()
        Me.ChPagamento = New System.Windows.Forms.CheckBox()
        Me.ChAtualiza = New System.Windows.Forms.CheckBox()
        Me.ChDivida = New System.Windows.Forms.CheckBox()
        Me.cmbSistema = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGerar = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.TxtAno)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.chestorna)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TxtPagamento)
        Me.GroupBox1.Controls.Add(Me.ChPagamento)
        Me.GroupBox1.Controls.Add(Me.ChAtualiza)
        Me.GroupBox1.Controls.Add(Me.ChDivida)
        Me.GroupBox1.Controls.Add(Me.cmbSistema)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnGerar)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(351, 363)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = My.Resources.Resources.icon_cadastro
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(12, 304)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(331, 36)
        Me.Button3.TabIndex = 144
        Me.Button3.Text = "Corrigir Data Pagto no Seq"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TxtAno
        '
        Me.TxtAno.Location = New System.Drawing.Point(270, 17)
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(64, 20)
        Me.TxtAno.TabIndex = 143
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(190, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 16)
        Me.Label2.TabIndex = 142
        Me.Label2.Text = "Ano Pagto:"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = My.Resources.Resources.icon_cadastro
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(12, 262)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(331, 36)
        Me.Button2.TabIndex = 141
        Me.Button2.Text = "Gerar Inconsistência Vlr Pago Finan/Seq"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'chestorna
        '
        Me.chestorna.AutoSize = True
        Me.chestorna.Location = New System.Drawing.Point(68, 155)
        Me.chestorna.Name = "chestorna"
        Me.chestorna.Size = New System.Drawing.Size(203, 17)
        Me.chestorna.TabIndex = 140
        Me.chestorna.Text = "Estorna Pagamentos Finan com Erros"
        Me.chestorna.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources.icon_cadastro
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(12, 220)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(331, 36)
        Me.Button1.TabIndex = 139
        Me.Button1.Text = "Gerar Inconsistência Vlr Origem Finan/Seq"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtPagamento
        '
        Me.TxtPagamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtPagamento.Location = New System.Drawing.Point(193, 117)
        Me.TxtPagamento.Name = "TxtPagamento"
        Me.TxtPagamento.Size = New System.Drawing.Size(95, 24)
        Me.TxtPagamento.TabIndex = 80
        '
        'ChPagamento
        '
        Me.ChPagamento.AutoSize = True
        Me.ChPagamento.Location = New System.Drawing.Point(68, 121)
        Me.ChPagamento.Name = "ChPagamento"
        Me.ChPagamento.Size = New System.Drawing.Size(121, 17)
        Me.ChPagamento.TabIndex = 79
        Me.ChPagamento.Text = "Somente Pagos em:"
        Me.ChPagamento.UseVisualStyleBackColor = True
        '
        'ChAtualiza
        '
        Me.ChAtualiza.AutoSize = True
        Me.ChAtualiza.Location = New System.Drawing.Point(239, 81)
        Me.ChAtualiza.Name = "ChAtualiza"
        Me.ChAtualiza.Size = New System.Drawing.Size(104, 17)
        Me.ChAtualiza.TabIndex = 78
        Me.ChAtualiza.Text = "Atualizar Valores"
        Me.ChAtualiza.UseVisualStyleBackColor = True
        '
        'ChDivida
        '
        Me.ChDivida.AutoSize = True
        Me.ChDivida.Location = New System.Drawing.Point(12, 81)
        Me.ChDivida.Name = "ChDivida"
        Me.ChDivida.Size = New System.Drawing.Size(155, 17)
        Me.ChDivida.TabIndex = 77
        Me.ChDivida.Text = "Somente Inscrito em dívida"
        Me.ChDivida.UseVisualStyleBackColor = True
        '
        'cmbSistema
        '
        Me.cmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSistema.FormattingEnabled = True
        Me.cmbSistema.Location = New System.Drawing.Point(11, 41)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(332, 24)
        Me.cmbSistema.TabIndex = 76
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Sistema"
        '
        'btnGerar
        '
        Me.btnGerar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGerar.Image = My.Resources.Resources.icon_cadastro
        Me.btnGerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGerar.Location = New System.Drawing.Point(81, 178)
        Me.btnGerar.Name = "btnGerar"
        Me.btnGerar.Size = New System.Drawing.Size(183, 36)
        Me.btnGerar.TabIndex = 72
        Me.btnGerar.Text = "Gerar Inconsistência"
        Me.btnGerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGerar.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(139, 30)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'FrmInconsistenciaValor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 428)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmInconsistenciaValor"
        Me.Text = "Inconsistência de Valor - Financeiro Seq"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnGerar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents ChDivida As System.Windows.Forms.CheckBox
    Friend WithEvents ChAtualiza As System.Windows.Forms.CheckBox
    Friend WithEvents ChPagamento As System.Windows.Forms.CheckBox
    Friend WithEvents TxtPagamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chestorna As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TxtAno As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
