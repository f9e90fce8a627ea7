<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDebitoAuto_AtuCad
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbNome_Banco = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtArquivo = New System.Windows.Forms.TextBox()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.tipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.banco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.agencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.conta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtImportar = New System.Windows.Forms.Button()
        Me.BtLimpar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CmbNome_Banco)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtArquivo)
        Me.GroupBox1.Controls.Add(Me.BtLocalizar)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(660, 120)
        Me.GroupBox1.Text = "Arquivo de Atualização Cadastral (Registro B)"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Banco"
        '
        'CmbNome_Banco
        '
        Me.CmbNome_Banco.Location = New System.Drawing.Point(10, 36)
        Me.CmbNome_Banco.Name = "CmbNome_Banco"
        Me.CmbNome_Banco.Size = New System.Drawing.Size(640, 21)
        Me.CmbNome_Banco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.AutoSize = True
        Me.Label2.Text = "Arquivo"
        '
        'TxtArquivo
        '
        Me.TxtArquivo.Location = New System.Drawing.Point(10, 80)
        Me.TxtArquivo.Name = "TxtArquivo"
        Me.TxtArquivo.Size = New System.Drawing.Size(530, 20)
        Me.TxtArquivo.ReadOnly = True
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Location = New System.Drawing.Point(546, 76)
        Me.BtLocalizar.Name = "BtLocalizar"
        Me.BtLocalizar.Size = New System.Drawing.Size(104, 28)
        Me.BtLocalizar.Text = "Localizar"
        Me.BtLocalizar.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tipo, Me.cadastro, Me.banco, Me.agencia, Me.conta})
        Me.DtGrid.Location = New System.Drawing.Point(12, 134)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.Size = New System.Drawing.Size(660, 220)
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.RowHeadersVisible = False
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'tipo
        '
        Me.tipo.Name = "tipo"
        Me.tipo.HeaderText = "Movimento"
        Me.tipo.Width = 190
        '
        'cadastro
        '
        Me.cadastro.Name = "cadastro"
        Me.cadastro.HeaderText = "Cadastro"
        Me.cadastro.Width = 100
        '
        'banco
        '
        Me.banco.Name = "banco"
        Me.banco.HeaderText = "Banco"
        Me.banco.Width = 60
        '
        'agencia
        '
        Me.agencia.Name = "agencia"
        Me.agencia.HeaderText = "Agência"
        Me.agencia.Width = 80
        '
        'conta
        '
        Me.conta.Name = "conta"
        Me.conta.HeaderText = "Conta"
        Me.conta.Width = 140
        '
        'BtImportar
        '
        Me.BtImportar.Location = New System.Drawing.Point(446, 362)
        Me.BtImportar.Name = "BtImportar"
        Me.BtImportar.Size = New System.Drawing.Size(110, 32)
        Me.BtImportar.Text = "Importar"
        Me.BtImportar.UseVisualStyleBackColor = True
        '
        'BtLimpar
        '
        Me.BtLimpar.Location = New System.Drawing.Point(562, 362)
        Me.BtLimpar.Name = "BtLimpar"
        Me.BtLimpar.Size = New System.Drawing.Size(110, 32)
        Me.BtLimpar.Text = "Limpar"
        Me.BtLimpar.UseVisualStyleBackColor = True
        '
        'FrmDebitoAuto_AtuCad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 404)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DtGrid)
        Me.Controls.Add(Me.BtImportar)
        Me.Controls.Add(Me.BtLimpar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmDebitoAuto_AtuCad"
        Me.Text = "DÉBITO AUTOMÁTICO - Atualização de Cadastros (B)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbNome_Banco As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtArquivo As System.Windows.Forms.TextBox
    Friend WithEvents BtLocalizar As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents tipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cadastro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents banco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents agencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents conta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtImportar As System.Windows.Forms.Button
    Friend WithEvents BtLimpar As System.Windows.Forms.Button
End Class
