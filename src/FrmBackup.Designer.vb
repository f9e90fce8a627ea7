<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBackup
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCaminhoServidor = New System.Windows.Forms.TextBox()
        Me.BtServidor = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCaminhoLocal = New System.Windows.Forms.TextBox()
        Me.BtLocal = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtGravar = New System.Windows.Forms.Button()
        Me.BtBackup = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Pasta de backup no servidor (gravada pelo SQL Server)"
        '
        'txtCaminhoServidor
        '
        Me.txtCaminhoServidor.Location = New System.Drawing.Point(12, 30)
        Me.txtCaminhoServidor.MaxLength = 255
        Me.txtCaminhoServidor.Name = "txtCaminhoServidor"
        Me.txtCaminhoServidor.Size = New System.Drawing.Size(430, 20)
        Me.txtCaminhoServidor.TabIndex = 0
        '
        'BtServidor
        '
        Me.BtServidor.Location = New System.Drawing.Point(448, 28)
        Me.BtServidor.Name = "BtServidor"
        Me.BtServidor.Size = New System.Drawing.Size(30, 23)
        Me.BtServidor.TabIndex = 1
        Me.BtServidor.Text = "..."
        Me.BtServidor.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Pasta compartilhada (cópia do backup)"
        '
        'txtCaminhoLocal
        '
        Me.txtCaminhoLocal.Location = New System.Drawing.Point(12, 80)
        Me.txtCaminhoLocal.MaxLength = 255
        Me.txtCaminhoLocal.Name = "txtCaminhoLocal"
        Me.txtCaminhoLocal.Size = New System.Drawing.Size(430, 20)
        Me.txtCaminhoLocal.TabIndex = 2
        '
        'BtLocal
        '
        Me.BtLocal.Location = New System.Drawing.Point(448, 78)
        Me.BtLocal.Name = "BtLocal"
        Me.BtLocal.Size = New System.Drawing.Size(30, 23)
        Me.BtLocal.TabIndex = 3
        Me.BtLocal.Text = "..."
        Me.BtLocal.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(466, 30)
        Me.Label3.Text = "Cada dia da semana tem sua pasta; o backup do dia substitui o da semana anterior."
        '
        'BtGravar
        '
        Me.BtGravar.Location = New System.Drawing.Point(252, 148)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(110, 28)
        Me.BtGravar.TabIndex = 4
        Me.BtGravar.Text = "Gravar Caminhos"
        Me.BtGravar.UseVisualStyleBackColor = True
        '
        'BtBackup
        '
        Me.BtBackup.Location = New System.Drawing.Point(368, 148)
        Me.BtBackup.Name = "BtBackup"
        Me.BtBackup.Size = New System.Drawing.Size(110, 28)
        Me.BtBackup.TabIndex = 5
        Me.BtBackup.Text = "Realizar Backup"
        Me.BtBackup.UseVisualStyleBackColor = True
        '
        'FrmBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 188)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtCaminhoServidor, Me.BtServidor, Me.Label2, Me.txtCaminhoLocal,
            Me.BtLocal, Me.Label3, Me.BtGravar, Me.BtBackup})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmBackup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup - Cópia de Segurança"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCaminhoServidor As System.Windows.Forms.TextBox
    Friend WithEvents BtServidor As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCaminhoLocal As System.Windows.Forms.TextBox
    Friend WithEvents BtLocal As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtGravar As System.Windows.Forms.Button
    Friend WithEvents BtBackup As System.Windows.Forms.Button
End Class
