<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProtestoImportacao
    Inherits System.Windows.Forms.Form

    'Descartar substitui??es de formul?rio para limpar a lista de componentes.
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

    'OBSERVA??O: o procedimento a seguir ? exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'N?o o modifique usando o editor de c?digo.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProtestoImportacao))
        Me.btnLimpar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLocalArquivo = New System.Windows.Forms.TextBox()
        Me.btnLocalizar = New System.Windows.Forms.Button()
        Me.btnImportarConfirmacao = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.openDlg = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLimpar
        '
        Me.btnLimpar.Image = My.Resources.Resources.limpar
        Me.btnLimpar.Location = New System.Drawing.Point(552, 27)
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(36, 40)
        Me.btnLimpar.TabIndex = 10
        Me.btnLimpar.Text = " "
        Me.btnLimpar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Local do Arquivo"
        '
        'txtLocalArquivo
        '
        Me.txtLocalArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalArquivo.Location = New System.Drawing.Point(9, 35)
        Me.txtLocalArquivo.Name = "txtLocalArquivo"
        Me.txtLocalArquivo.Size = New System.Drawing.Size(490, 24)
        Me.txtLocalArquivo.TabIndex = 8
        '
        'btnLocalizar
        '
        Me.btnLocalizar.Image = My.Resources.Resources.open_file
        Me.btnLocalizar.Location = New System.Drawing.Point(508, 27)
        Me.btnLocalizar.Name = "btnLocalizar"
        Me.btnLocalizar.Size = New System.Drawing.Size(38, 40)
        Me.btnLocalizar.TabIndex = 9
        Me.btnLocalizar.UseVisualStyleBackColor = True
        '
        'btnImportarConfirmacao
        '
        Me.btnImportarConfirmacao.Image = My.Resources.Resources.txt_32x32
        Me.btnImportarConfirmacao.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImportarConfirmacao.Location = New System.Drawing.Point(240, 94)
        Me.btnImportarConfirmacao.Name = "btnImportarConfirmacao"
        Me.btnImportarConfirmacao.Size = New System.Drawing.Size(129, 40)
        Me.btnImportarConfirmacao.TabIndex = 6
        Me.btnImportarConfirmacao.Text = "Importar Arquivo"
        Me.btnImportarConfirmacao.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImportarConfirmacao.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnLimpar)
        Me.GroupBox1.Controls.Add(Me.btnLocalizar)
        Me.GroupBox1.Controls.Add(Me.txtLocalArquivo)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(596, 80)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        '
        'openDlg
        '
        Me.openDlg.Title = "Localizar arquivo para importação"
        '
        'FrmProtestoImportacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(621, 140)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnImportarConfirmacao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmProtestoImportacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle de Protesto(s) - Importação"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLimpar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLocalArquivo As System.Windows.Forms.TextBox
    Friend WithEvents btnLocalizar As System.Windows.Forms.Button
    Friend WithEvents btnImportarConfirmacao As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents openDlg As System.Windows.Forms.OpenFileDialog
End Class
