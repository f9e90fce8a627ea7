<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAtualizaEnderecos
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
    'Pode ser modificado no Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaRural = New System.Windows.Forms.RadioButton()
        Me.RaIptu = New System.Windows.Forms.RadioButton()
        Me.RaFiscal = New System.Windows.Forms.RadioButton()
        Me.RaAgua = New System.Windows.Forms.RadioButton()
        Me.PicEstrada = New System.Windows.Forms.PictureBox()
        Me.PicIptu = New System.Windows.Forms.PictureBox()
        Me.PicFiscal = New System.Windows.Forms.PictureBox()
        Me.PicAgua = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCep = New System.Windows.Forms.MaskedTextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.btConsLogr = New System.Windows.Forms.Button()
        Me.TxtCod_Logradouro = New System.Windows.Forms.TextBox()
        Me.CmbLogradouro = New System.Windows.Forms.ComboBox()
        Me.ChTodos = New System.Windows.Forms.CheckBox()
        Me.GridContribuinte = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChCEP = New System.Windows.Forms.CheckBox()
        Me.ChBairro = New System.Windows.Forms.CheckBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PicEstrada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicIptu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicFiscal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAgua, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridContribuinte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaRural)
        Me.GroupBox1.Controls.Add(Me.RaIptu)
        Me.GroupBox1.Controls.Add(Me.RaFiscal)
        Me.GroupBox1.Controls.Add(Me.RaAgua)
        Me.GroupBox1.Controls.Add(Me.PicEstrada)
        Me.GroupBox1.Controls.Add(Me.PicIptu)
        Me.GroupBox1.Controls.Add(Me.PicFiscal)
        Me.GroupBox1.Controls.Add(Me.PicAgua)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(853, 108)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Módulos"
        '
        'RaRural
        '
        Me.RaRural.AutoSize = True
        Me.RaRural.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaRural.Location = New System.Drawing.Point(529, 80)
        Me.RaRural.Name = "RaRural"
        Me.RaRural.Size = New System.Drawing.Size(72, 20)
        Me.RaRural.TabIndex = 21
        Me.RaRural.Text = "RURAL"
        Me.RaRural.UseVisualStyleBackColor = True
        '
        'RaIptu
        '
        Me.RaIptu.AutoSize = True
        Me.RaIptu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaIptu.Location = New System.Drawing.Point(446, 80)
        Me.RaIptu.Name = "RaIptu"
        Me.RaIptu.Size = New System.Drawing.Size(57, 20)
        Me.RaIptu.TabIndex = 20
        Me.RaIptu.Text = "IPTU"
        Me.RaIptu.UseVisualStyleBackColor = True
        '
        'RaFiscal
        '
        Me.RaFiscal.AutoSize = True
        Me.RaFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaFiscal.Location = New System.Drawing.Point(357, 80)
        Me.RaFiscal.Name = "RaFiscal"
        Me.RaFiscal.Size = New System.Drawing.Size(62, 20)
        Me.RaFiscal.TabIndex = 19
        Me.RaFiscal.Text = "Fiscal"
        Me.RaFiscal.UseVisualStyleBackColor = True
        '
        'RaAgua
        '
        Me.RaAgua.AutoSize = True
        Me.RaAgua.Checked = True
        Me.RaAgua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaAgua.Location = New System.Drawing.Point(260, 80)
        Me.RaAgua.Name = "RaAgua"
        Me.RaAgua.Size = New System.Drawing.Size(58, 20)
        Me.RaAgua.TabIndex = 18
        Me.RaAgua.TabStop = True
        Me.RaAgua.Text = "Água"
        Me.RaAgua.UseVisualStyleBackColor = True
        '
        'PicEstrada
        '
        Me.PicEstrada.Image = My.Resources.Resources.estrada
        Me.PicEstrada.Location = New System.Drawing.Point(532, 10)
        Me.PicEstrada.Name = "PicEstrada"
        Me.PicEstrada.Size = New System.Drawing.Size(65, 67)
        Me.PicEstrada.TabIndex = 13
        Me.PicEstrada.TabStop = False
        '
        'PicIptu
        '
        Me.PicIptu.Image = My.Resources.Resources.iptu
        Me.PicIptu.Location = New System.Drawing.Point(448, 20)
        Me.PicIptu.Name = "PicIptu"
        Me.PicIptu.Size = New System.Drawing.Size(48, 51)
        Me.PicIptu.TabIndex = 12
        Me.PicIptu.TabStop = False
        '
        'PicFiscal
        '
        Me.PicFiscal.Image = My.Resources.Resources.empresa
        Me.PicFiscal.Location = New System.Drawing.Point(362, 19)
        Me.PicFiscal.Name = "PicFiscal"
        Me.PicFiscal.Size = New System.Drawing.Size(48, 51)
        Me.PicFiscal.TabIndex = 11
        Me.PicFiscal.TabStop = False
        '
        'PicAgua
        '
        Me.PicAgua.Image = My.Resources.Resources.agua_gd
        Me.PicAgua.Location = New System.Drawing.Point(256, 12)
        Me.PicAgua.Name = "PicAgua"
        Me.PicAgua.Size = New System.Drawing.Size(64, 63)
        Me.PicAgua.TabIndex = 10
        Me.PicAgua.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxtCep)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.TxtBairro)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.btConsLogr)
        Me.GroupBox2.Controls.Add(Me.TxtCod_Logradouro)
        Me.GroupBox2.Controls.Add(Me.CmbLogradouro)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 126)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(853, 64)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cadastro Logradouro"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(785, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 41)
        Me.Button1.TabIndex = 200
        Me.Button1.Text = "Pesquisa"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 16)
        Me.Label1.TabIndex = 199
        Me.Label1.Text = "Logradouro"
        '
        'TxtCep
        '
        Me.TxtCep.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep.Location = New System.Drawing.Point(696, 34)
        Me.TxtCep.Mask = "00000-000"
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.Size = New System.Drawing.Size(78, 24)
        Me.TxtCep.TabIndex = 197
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(693, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(35, 16)
        Me.Label27.TabIndex = 198
        Me.Label27.Text = "CEP"
        '
        'TxtBairro
        '
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(425, 35)
        Me.TxtBairro.MaxLength = 0
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(265, 24)
        Me.TxtBairro.TabIndex = 195
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(422, 17)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(44, 16)
        Me.Label26.TabIndex = 196
        Me.Label26.Text = "Bairro"
        '
        'btConsLogr
        '
        Me.btConsLogr.Image = My.Resources.Resources.pesquisa
        Me.btConsLogr.Location = New System.Drawing.Point(394, 34)
        Me.btConsLogr.Name = "btConsLogr"
        Me.btConsLogr.Size = New System.Drawing.Size(25, 25)
        Me.btConsLogr.TabIndex = 194
        Me.btConsLogr.UseVisualStyleBackColor = True
        '
        'TxtCod_Logradouro
        '
        Me.TxtCod_Logradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCod_Logradouro.Location = New System.Drawing.Point(8, 35)
        Me.TxtCod_Logradouro.MaxLength = 10
        Me.TxtCod_Logradouro.Name = "TxtCod_Logradouro"
        Me.TxtCod_Logradouro.Size = New System.Drawing.Size(53, 24)
        Me.TxtCod_Logradouro.TabIndex = 192
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.DropDownHeight = 90
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.IntegralHeight = False
        Me.CmbLogradouro.Location = New System.Drawing.Point(63, 35)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(329, 24)
        Me.CmbLogradouro.TabIndex = 193
        '
        'ChTodos
        '
        Me.ChTodos.AutoSize = True
        Me.ChTodos.Checked = True
        Me.ChTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChTodos.Location = New System.Drawing.Point(12, 442)
        Me.ChTodos.Name = "ChTodos"
        Me.ChTodos.Size = New System.Drawing.Size(92, 17)
        Me.ChTodos.TabIndex = 22
        Me.ChTodos.Text = "Marcar Todos"
        Me.ChTodos.UseVisualStyleBackColor = True
        '
        'GridContribuinte
        '
        Me.GridContribuinte.Location = New System.Drawing.Point(12, 196)
        Me.GridContribuinte.MainView = Me.GridView1
        Me.GridContribuinte.Name = "GridContribuinte"
        Me.GridContribuinte.Size = New System.Drawing.Size(853, 240)
        Me.GridContribuinte.TabIndex = 21
        Me.GridContribuinte.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridContribuinte
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.cadastro
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(797, 442)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 58)
        Me.Button2.TabIndex = 201
        Me.Button2.Text = "Atualizar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChCEP)
        Me.GroupBox3.Controls.Add(Me.ChBairro)
        Me.GroupBox3.Location = New System.Drawing.Point(620, 442)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(166, 58)
        Me.GroupBox3.TabIndex = 202
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Atualizar"
        '
        'ChCEP
        '
        Me.ChCEP.AutoSize = True
        Me.ChCEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChCEP.Location = New System.Drawing.Point(94, 25)
        Me.ChCEP.Name = "ChCEP"
        Me.ChCEP.Size = New System.Drawing.Size(58, 22)
        Me.ChCEP.TabIndex = 24
        Me.ChCEP.Text = "CEP"
        Me.ChCEP.UseVisualStyleBackColor = True
        '
        'ChBairro
        '
        Me.ChBairro.AutoSize = True
        Me.ChBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChBairro.Location = New System.Drawing.Point(11, 25)
        Me.ChBairro.Name = "ChBairro"
        Me.ChBairro.Size = New System.Drawing.Size(67, 22)
        Me.ChBairro.TabIndex = 23
        Me.ChBairro.Text = "Bairro"
        Me.ChBairro.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(398, 216)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 203
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'FrmAtualizaEnderecos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(877, 506)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ChTodos)
        Me.Controls.Add(Me.GridContribuinte)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAtualizaEnderecos"
        Me.Text = "Manutenção de Endereços"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PicEstrada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicIptu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicFiscal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAgua, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridContribuinte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaRural As System.Windows.Forms.RadioButton
    Friend WithEvents RaIptu As System.Windows.Forms.RadioButton
    Friend WithEvents RaFiscal As System.Windows.Forms.RadioButton
    Friend WithEvents RaAgua As System.Windows.Forms.RadioButton
    Friend WithEvents PicEstrada As System.Windows.Forms.PictureBox
    Friend WithEvents PicIptu As System.Windows.Forms.PictureBox
    Friend WithEvents PicFiscal As System.Windows.Forms.PictureBox
    Friend WithEvents PicAgua As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btConsLogr As System.Windows.Forms.Button
    Friend WithEvents TxtCod_Logradouro As System.Windows.Forms.TextBox
    Friend WithEvents CmbLogradouro As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCep As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ChTodos As System.Windows.Forms.CheckBox
    Friend WithEvents GridContribuinte As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChCEP As System.Windows.Forms.CheckBox
    Friend WithEvents ChBairro As System.Windows.Forms.CheckBox
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
End Class
