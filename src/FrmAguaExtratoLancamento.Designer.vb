<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaExtratoLancamento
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
        Me.TxtAno1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtMes1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmbContribuinte1 = New System.Windows.Forms.ComboBox()
        Me.TxtCadastro1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BtRequerimento = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CmbSituacao = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ChLeitura = New System.Windows.Forms.CheckBox()
        Me.CmbCategoria = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtAno1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtMes1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtAno)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtMes)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(545, 51)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Referência"
        '
        'TxtAno1
        '
        Me.TxtAno1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno1.Location = New System.Drawing.Point(367, 18)
        Me.TxtAno1.MaxLength = 4
        Me.TxtAno1.Name = "TxtAno1"
        Me.TxtAno1.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno1.TabIndex = 3
        Me.TxtAno1.Text = "9999"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(354, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 16)
        Me.Label2.TabIndex = 93
        Me.Label2.Text = "/"
        '
        'TxtMes1
        '
        Me.TxtMes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes1.Location = New System.Drawing.Point(327, 18)
        Me.TxtMes1.MaxLength = 2
        Me.TxtMes1.Name = "TxtMes1"
        Me.TxtMes1.Size = New System.Drawing.Size(26, 24)
        Me.TxtMes1.TabIndex = 2
        Me.TxtMes1.Text = "01"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(219, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 16)
        Me.Label3.TabIndex = 91
        Me.Label3.Text = "Mês/Ano Final:"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(154, 18)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 1
        Me.TxtAno.Text = "9999"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(141, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 16)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "/"
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(114, 18)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(26, 24)
        Me.TxtMes.TabIndex = 0
        Me.TxtMes.Text = "01"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(6, 23)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(102, 16)
        Me.Label39.TabIndex = 87
        Me.Label39.Text = "Mês/Ano Inicial:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmbContribuinte1)
        Me.GroupBox2.Controls.Add(Me.TxtCadastro1)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.CmbContribuinte)
        Me.GroupBox2.Controls.Add(Me.TxtCadastro)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 69)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(545, 130)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cadastros"
        '
        'CmbContribuinte1
        '
        Me.CmbContribuinte1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbContribuinte1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbContribuinte1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContribuinte1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte1.FormattingEnabled = True
        Me.CmbContribuinte1.Location = New System.Drawing.Point(127, 93)
        Me.CmbContribuinte1.Name = "CmbContribuinte1"
        Me.CmbContribuinte1.Size = New System.Drawing.Size(412, 24)
        Me.CmbContribuinte1.TabIndex = 3
        '
        'TxtCadastro1
        '
        Me.TxtCadastro1.BackColor = System.Drawing.Color.White
        Me.TxtCadastro1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro1.Location = New System.Drawing.Point(8, 93)
        Me.TxtCadastro1.MaxLength = 10
        Me.TxtCadastro1.Name = "TxtCadastro1"
        Me.TxtCadastro1.Size = New System.Drawing.Size(113, 24)
        Me.TxtCadastro1.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 16)
        Me.Label6.TabIndex = 70
        Me.Label6.Text = "Cadastro Final"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbContribuinte.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbContribuinte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.Location = New System.Drawing.Point(127, 37)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(412, 24)
        Me.CmbContribuinte.TabIndex = 1
        '
        'TxtCadastro
        '
        Me.TxtCadastro.BackColor = System.Drawing.Color.White
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(8, 37)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(113, 24)
        Me.TxtCadastro.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "Cadastro Inicial"
        '
        'BtRequerimento
        '
        Me.BtRequerimento.Image = My.Resources.Resources.ico_imprimir3
        Me.BtRequerimento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRequerimento.Location = New System.Drawing.Point(207, 281)
        Me.BtRequerimento.Name = "BtRequerimento"
        Me.BtRequerimento.Size = New System.Drawing.Size(153, 41)
        Me.BtRequerimento.TabIndex = 5
        Me.BtRequerimento.Text = "Gerar Extrato"
        Me.BtRequerimento.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmbCategoria)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.CmbSituacao)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.ChLeitura)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 205)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(545, 71)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Parâmetros"
        '
        'CmbSituacao
        '
        Me.CmbSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSituacao.FormattingEnabled = True
        Me.CmbSituacao.Items.AddRange(New Object() {"0 - Funcionando", "1 - Lacrado", "2 - Esgoto", "3 - Desligado", "4 - Func. Sem Hidrometro", "5 - Corte de Lacre", "6 - Excluída", "7 - Hidr. Parado"})
        Me.CmbSituacao.Location = New System.Drawing.Point(73, 16)
        Me.CmbSituacao.Name = "CmbSituacao"
        Me.CmbSituacao.Size = New System.Drawing.Size(155, 24)
        Me.CmbSituacao.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 16)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Situação:"
        '
        'ChLeitura
        '
        Me.ChLeitura.AutoSize = True
        Me.ChLeitura.Location = New System.Drawing.Point(9, 47)
        Me.ChLeitura.Name = "ChLeitura"
        Me.ChLeitura.Size = New System.Drawing.Size(114, 17)
        Me.ChLeitura.TabIndex = 2
        Me.ChLeitura.Text = "Não houve Leitura"
        Me.ChLeitura.UseVisualStyleBackColor = True
        '
        'CmbCategoria
        '
        Me.CmbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCategoria.FormattingEnabled = True
        Me.CmbCategoria.Items.AddRange(New Object() {"0 - Funcionando", "1 - Lacrado", "2 - Esgoto", "3 - Desligado", "4 - Func. Sem Hidrometro", "5 - Corte de Lacre", "6 - Excluída", "7 - Hidr. Parado"})
        Me.CmbCategoria.Location = New System.Drawing.Point(313, 16)
        Me.CmbCategoria.Name = "CmbCategoria"
        Me.CmbCategoria.Size = New System.Drawing.Size(226, 24)
        Me.CmbCategoria.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(237, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Categoria:"
        '
        'FrmAguaExtratoLancamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 330)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.BtRequerimento)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAguaExtratoLancamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AGUA - EXTRATO DE LANÇAMENTO"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label39 As Label
    Friend WithEvents TxtAno1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtMes1 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtAno As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtMes As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents CmbContribuinte1 As ComboBox
    Friend WithEvents TxtCadastro1 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents CmbContribuinte As ComboBox
    Friend WithEvents TxtCadastro As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents BtRequerimento As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ChLeitura As CheckBox
    Friend WithEvents CmbSituacao As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents CmbCategoria As ComboBox
    Friend WithEvents Label4 As Label
End Class
