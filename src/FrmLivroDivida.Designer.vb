<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLivroDivida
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDataInscricao = New System.Windows.Forms.DateTimePicker()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtObservacao = New System.Windows.Forms.TextBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.ChAnteriores = New System.Windows.Forms.CheckBox()
        Me.BtGerar = New System.Windows.Forms.Button()
        Me.ChManual = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CmbSistema)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtDataInscricao)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(653, 66)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(57, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(19, 18)
        Me.Button1.TabIndex = 67
        Me.Button1.Text = "A"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(272, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 16)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(275, 34)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(367, 24)
        Me.CmbSistema.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(136, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 16)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Data da Inscrição"
        '
        'TxtDataInscricao
        '
        Me.TxtDataInscricao.Enabled = False
        Me.TxtDataInscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataInscricao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataInscricao.Location = New System.Drawing.Point(139, 34)
        Me.TxtDataInscricao.Name = "TxtDataInscricao"
        Me.TxtDataInscricao.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataInscricao.TabIndex = 2
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Enabled = False
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(9, 34)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(43, 24)
        Me.TxtExercicio.TabIndex = 1
        Me.TxtExercicio.Text = "9999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 16)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Exercício Corrente"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtObservacao)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 76)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(653, 78)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Observações"
        '
        'TxtObservacao
        '
        Me.TxtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtObservacao.Location = New System.Drawing.Point(9, 19)
        Me.TxtObservacao.MaxLength = 0
        Me.TxtObservacao.Multiline = True
        Me.TxtObservacao.Name = "TxtObservacao"
        Me.TxtObservacao.Size = New System.Drawing.Size(633, 53)
        Me.TxtObservacao.TabIndex = 1
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(280, 71)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 139
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'ChAnteriores
        '
        Me.ChAnteriores.AutoSize = True
        Me.ChAnteriores.Location = New System.Drawing.Point(12, 170)
        Me.ChAnteriores.Name = "ChAnteriores"
        Me.ChAnteriores.Size = New System.Drawing.Size(246, 17)
        Me.ChAnteriores.TabIndex = 140
        Me.ChAnteriores.Text = "Somente Débito(s) de Exercício(s) Anterior(es)."
        Me.ChAnteriores.UseVisualStyleBackColor = True
        '
        'BtGerar
        '
        Me.BtGerar.Image = My.Resources.Resources.detalhar
        Me.BtGerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGerar.Location = New System.Drawing.Point(485, 174)
        Me.BtGerar.Name = "BtGerar"
        Me.BtGerar.Size = New System.Drawing.Size(160, 31)
        Me.BtGerar.TabIndex = 2
        Me.BtGerar.Text = "Gerar Livro Dívida Ativa"
        Me.BtGerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtGerar.UseVisualStyleBackColor = True
        '
        'ChManual
        '
        Me.ChManual.AutoSize = True
        Me.ChManual.Location = New System.Drawing.Point(12, 188)
        Me.ChManual.Name = "ChManual"
        Me.ChManual.Size = New System.Drawing.Size(225, 17)
        Me.ChManual.TabIndex = 141
        Me.ChManual.Text = "Somente Débito(s) Incluído Manualmente."
        Me.ChManual.UseVisualStyleBackColor = True
        '
        'FrmLivroDivida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 217)
        Me.Controls.Add(Me.ChManual)
        Me.Controls.Add(Me.ChAnteriores)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.BtGerar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmLivroDivida"
        Me.Text = "Geração - Livro Dívida Ativa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDataInscricao As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtObservacao As System.Windows.Forms.TextBox
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents ChAnteriores As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtGerar As System.Windows.Forms.Button
    Friend WithEvents ChManual As System.Windows.Forms.CheckBox
End Class
