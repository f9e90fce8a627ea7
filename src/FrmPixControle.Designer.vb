<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPixControle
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
        Me.Grupo1 = New System.Windows.Forms.GroupBox()
        Me.CmbBanco = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Grupo2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.Grupo3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ChUnica = New System.Windows.Forms.CheckBox()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RaLancamentoAnual = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PainelGeracao = New System.Windows.Forms.Panel()
        Me.LblGeracao = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblErro = New System.Windows.Forms.Label()
        Me.Grupo1.SuspendLayout()
        Me.Grupo2.SuspendLayout()
        Me.Grupo3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.PainelGeracao.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grupo1
        '
        Me.Grupo1.Controls.Add(Me.CmbBanco)
        Me.Grupo1.Controls.Add(Me.Label2)
        Me.Grupo1.Location = New System.Drawing.Point(12, 12)
        Me.Grupo1.Name = "Grupo1"
        Me.Grupo1.Size = New System.Drawing.Size(712, 71)
        Me.Grupo1.TabIndex = 0
        Me.Grupo1.TabStop = False
        Me.Grupo1.Text = "Banco"
        '
        'CmbBanco
        '
        Me.CmbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBanco.FormattingEnabled = True
        Me.CmbBanco.Location = New System.Drawing.Point(6, 41)
        Me.CmbBanco.Name = "CmbBanco"
        Me.CmbBanco.Size = New System.Drawing.Size(700, 24)
        Me.CmbBanco.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(204, 16)
        Me.Label2.TabIndex = 159
        Me.Label2.Text = "Tipo de Arrecadação \ Convênio"
        '
        'Grupo2
        '
        Me.Grupo2.Controls.Add(Me.Label1)
        Me.Grupo2.Controls.Add(Me.CmbSistema)
        Me.Grupo2.Location = New System.Drawing.Point(12, 89)
        Me.Grupo2.Name = "Grupo2"
        Me.Grupo2.Size = New System.Drawing.Size(712, 71)
        Me.Grupo2.TabIndex = 1
        Me.Grupo2.TabStop = False
        Me.Grupo2.Text = "Sistema \ Módulo"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 16)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Sistema (Módulo)"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(6, 40)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(700, 24)
        Me.CmbSistema.TabIndex = 37
        '
        'Grupo3
        '
        Me.Grupo3.Controls.Add(Me.GroupBox5)
        Me.Grupo3.Controls.Add(Me.GroupBox4)
        Me.Grupo3.Location = New System.Drawing.Point(12, 163)
        Me.Grupo3.Name = "Grupo3"
        Me.Grupo3.Size = New System.Drawing.Size(712, 67)
        Me.Grupo3.TabIndex = 2
        Me.Grupo3.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ChUnica)
        Me.GroupBox5.Controls.Add(Me.TxtExercicio)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Location = New System.Drawing.Point(360, 9)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(346, 50)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'ChUnica
        '
        Me.ChUnica.AutoSize = True
        Me.ChUnica.Location = New System.Drawing.Point(202, 22)
        Me.ChUnica.Name = "ChUnica"
        Me.ChUnica.Size = New System.Drawing.Size(138, 17)
        Me.ChUnica.TabIndex = 1
        Me.ChUnica.Text = "Somente Parcela Única"
        Me.ChUnica.UseVisualStyleBackColor = True
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(74, 18)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(43, 24)
        Me.TxtExercicio.TabIndex = 61
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 16)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Exercício:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RaLancamentoAnual)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(346, 50)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'RaLancamentoAnual
        '
        Me.RaLancamentoAnual.AutoSize = True
        Me.RaLancamentoAnual.Checked = True
        Me.RaLancamentoAnual.Location = New System.Drawing.Point(6, 19)
        Me.RaLancamentoAnual.Name = "RaLancamentoAnual"
        Me.RaLancamentoAnual.Size = New System.Drawing.Size(114, 17)
        Me.RaLancamentoAnual.TabIndex = 0
        Me.RaLancamentoAnual.TabStop = True
        Me.RaLancamentoAnual.Text = "Lançamento Anual"
        Me.RaLancamentoAnual.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.icon_primary_confirma
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(603, 236)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(121, 36)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Confirma Geração"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PainelGeracao
        '
        Me.PainelGeracao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PainelGeracao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelGeracao.Controls.Add(Me.LblErro)
        Me.PainelGeracao.Controls.Add(Me.LblGeracao)
        Me.PainelGeracao.Controls.Add(Me.Label3)
        Me.PainelGeracao.Location = New System.Drawing.Point(301, 78)
        Me.PainelGeracao.Name = "PainelGeracao"
        Me.PainelGeracao.Size = New System.Drawing.Size(131, 80)
        Me.PainelGeracao.TabIndex = 12
        Me.PainelGeracao.Visible = False
        '
        'LblGeracao
        '
        Me.LblGeracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblGeracao.Location = New System.Drawing.Point(3, 31)
        Me.LblGeracao.Name = "LblGeracao"
        Me.LblGeracao.Size = New System.Drawing.Size(123, 16)
        Me.LblGeracao.TabIndex = 64
        Me.LblGeracao.Text = "Carregando"
        Me.LblGeracao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Gerando - Aguarde"
        '
        'LblErro
        '
        Me.LblErro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblErro.Location = New System.Drawing.Point(3, 50)
        Me.LblErro.Name = "LblErro"
        Me.LblErro.Size = New System.Drawing.Size(123, 16)
        Me.LblErro.TabIndex = 65
        Me.LblErro.Text = "Carregando"
        Me.LblErro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmPixControle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(736, 281)
        Me.Controls.Add(Me.PainelGeracao)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Grupo3)
        Me.Controls.Add(Me.Grupo2)
        Me.Controls.Add(Me.Grupo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmPixControle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Geração Codigo Pix via API"
        Me.Grupo1.ResumeLayout(False)
        Me.Grupo1.PerformLayout()
        Me.Grupo2.ResumeLayout(False)
        Me.Grupo2.PerformLayout()
        Me.Grupo3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.PainelGeracao.ResumeLayout(False)
        Me.PainelGeracao.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grupo1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbBanco As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Grupo2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents Grupo3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RaLancamentoAnual As System.Windows.Forms.RadioButton
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PainelGeracao As System.Windows.Forms.Panel
    Friend WithEvents LblGeracao As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChUnica As System.Windows.Forms.CheckBox
    Friend WithEvents LblErro As System.Windows.Forms.Label
End Class
