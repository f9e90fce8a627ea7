<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAlterarUsuario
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
        Me.txt_Usuario = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Senha = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Nome = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Cargo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Documento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PBAssinatura = New System.Windows.Forms.PictureBox()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.BtGravar = New System.Windows.Forms.Button()
        Me.BtSair = New System.Windows.Forms.Button()
        CType(Me.PBAssinatura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Usuário"
        '
        'txt_Usuario
        '
        Me.txt_Usuario.Location = New System.Drawing.Point(90, 12)
        Me.txt_Usuario.MaxLength = 25
        Me.txt_Usuario.Name = "txt_Usuario"
        Me.txt_Usuario.Size = New System.Drawing.Size(180, 20)
        Me.txt_Usuario.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Senha"
        '
        'txt_Senha
        '
        Me.txt_Senha.Location = New System.Drawing.Point(90, 38)
        Me.txt_Senha.MaxLength = 25
        Me.txt_Senha.Name = "txt_Senha"
        Me.txt_Senha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Senha.Size = New System.Drawing.Size(180, 20)
        Me.txt_Senha.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Nome"
        '
        'txt_Nome
        '
        Me.txt_Nome.Location = New System.Drawing.Point(90, 64)
        Me.txt_Nome.MaxLength = 150
        Me.txt_Nome.Name = "txt_Nome"
        Me.txt_Nome.Size = New System.Drawing.Size(380, 20)
        Me.txt_Nome.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Cargo"
        '
        'txt_Cargo
        '
        Me.txt_Cargo.Location = New System.Drawing.Point(90, 90)
        Me.txt_Cargo.MaxLength = 150
        Me.txt_Cargo.Name = "txt_Cargo"
        Me.txt_Cargo.Size = New System.Drawing.Size(380, 20)
        Me.txt_Cargo.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Documento"
        '
        'txt_Documento
        '
        Me.txt_Documento.Location = New System.Drawing.Point(90, 116)
        Me.txt_Documento.MaxLength = 150
        Me.txt_Documento.Name = "txt_Documento"
        Me.txt_Documento.Size = New System.Drawing.Size(180, 20)
        Me.txt_Documento.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Assinatura"
        '
        'PBAssinatura
        '
        Me.PBAssinatura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBAssinatura.Location = New System.Drawing.Point(90, 142)
        Me.PBAssinatura.Name = "PBAssinatura"
        Me.PBAssinatura.Size = New System.Drawing.Size(280, 70)
        Me.PBAssinatura.TabStop = False
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Location = New System.Drawing.Point(380, 142)
        Me.BtLocalizar.Name = "BtLocalizar"
        Me.BtLocalizar.Size = New System.Drawing.Size(90, 25)
        Me.BtLocalizar.TabIndex = 5
        Me.BtLocalizar.Text = "Localizar..."
        Me.BtLocalizar.UseVisualStyleBackColor = True
        '
        'BtGravar
        '
        Me.BtGravar.Location = New System.Drawing.Point(290, 225)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(85, 28)
        Me.BtGravar.TabIndex = 6
        Me.BtGravar.Text = "Gravar"
        Me.BtGravar.UseVisualStyleBackColor = True
        '
        'BtSair
        '
        Me.BtSair.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtSair.Location = New System.Drawing.Point(385, 225)
        Me.BtSair.Name = "BtSair"
        Me.BtSair.Size = New System.Drawing.Size(85, 28)
        Me.BtSair.TabIndex = 7
        Me.BtSair.Text = "Sair"
        Me.BtSair.UseVisualStyleBackColor = True
        '
        'FrmAlterarUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 265)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txt_Usuario, Me.Label2, Me.txt_Senha, Me.Label3, Me.txt_Nome,
            Me.Label4, Me.txt_Cargo, Me.Label5, Me.txt_Documento, Me.Label6, Me.PBAssinatura, Me.BtLocalizar, Me.BtGravar, Me.BtSair})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAlterarUsuario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alterar Usuário"
        CType(Me.PBAssinatura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Senha As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Nome As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Cargo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Documento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PBAssinatura As System.Windows.Forms.PictureBox
    Friend WithEvents BtLocalizar As System.Windows.Forms.Button
    Friend WithEvents BtGravar As System.Windows.Forms.Button
    Friend WithEvents BtSair As System.Windows.Forms.Button
End Class
