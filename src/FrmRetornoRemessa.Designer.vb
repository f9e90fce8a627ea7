<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRetornoRemessa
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbBanco = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtArquivo = New System.Windows.Forms.TextBox()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.btnImportarDaf = New System.Windows.Forms.Button()
        Me.btnLimpar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CmbBanco)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtArquivo)
        Me.GroupBox1.Controls.Add(Me.BtLocalizar)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(560, 120)
        Me.GroupBox1.Text = "Arquivo de Retorno da Remessa"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.AutoSize = True
        Me.Label2.Text = "Tipo de Arrecadação"
        '
        'CmbBanco
        '
        Me.CmbBanco.Location = New System.Drawing.Point(10, 36)
        Me.CmbBanco.Name = "CmbBanco"
        Me.CmbBanco.Size = New System.Drawing.Size(540, 21)
        Me.CmbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Arquivo"
        '
        'TxtArquivo
        '
        Me.TxtArquivo.Location = New System.Drawing.Point(10, 80)
        Me.TxtArquivo.Name = "TxtArquivo"
        Me.TxtArquivo.Size = New System.Drawing.Size(430, 20)
        Me.TxtArquivo.ReadOnly = True
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Location = New System.Drawing.Point(446, 76)
        Me.BtLocalizar.Name = "BtLocalizar"
        Me.BtLocalizar.Size = New System.Drawing.Size(104, 28)
        Me.BtLocalizar.Text = "Localizar"
        Me.BtLocalizar.UseVisualStyleBackColor = True
        '
        'btnImportarDaf
        '
        Me.btnImportarDaf.Location = New System.Drawing.Point(346, 136)
        Me.btnImportarDaf.Name = "btnImportarDaf"
        Me.btnImportarDaf.Size = New System.Drawing.Size(110, 32)
        Me.btnImportarDaf.Text = "Importar"
        Me.btnImportarDaf.UseVisualStyleBackColor = True
        '
        'btnLimpar
        '
        Me.btnLimpar.Location = New System.Drawing.Point(462, 136)
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(110, 32)
        Me.btnLimpar.Text = "Limpar"
        Me.btnLimpar.UseVisualStyleBackColor = True
        '
        'FrmRetornoRemessa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 180)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnImportarDaf)
        Me.Controls.Add(Me.btnLimpar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRetornoRemessa"
        Me.Text = "COBRANÇA - Importar Retorno Remessa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbBanco As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtArquivo As System.Windows.Forms.TextBox
    Friend WithEvents BtLocalizar As System.Windows.Forms.Button
    Friend WithEvents btnImportarDaf As System.Windows.Forms.Button
    Friend WithEvents btnLimpar As System.Windows.Forms.Button
End Class
