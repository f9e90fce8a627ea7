<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNotaEletronica_Declaracao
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
    'Não o modifique com o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.PainelDetalhar = New System.Windows.Forms.Panel()
        Me.DataGridDetalhes = New System.Windows.Forms.DataGridView()
        Me.numerocontrole = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.identrada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.atividade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descricaoservico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.aliquota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valorservico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.issservico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cidadeservico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iss_tomador = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbMes = New System.Windows.Forms.ComboBox()
        Me.txtexercicio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbStatus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.BtConsulta = New System.Windows.Forms.Button()
        Me.CmbCadFiscal = New System.Windows.Forms.ComboBox()
        Me.TxtCpfCnpj = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.FrameConfirma.SuspendLayout()
        Me.PainelDetalhar.SuspendLayout()
        CType(Me.DataGridDetalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.PainelDetalhar)
        Me.FrameConfirma.Controls.Add(Me.PictureCarregando)
        Me.FrameConfirma.Controls.Add(Me.Button4)
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.Controls.Add(Me.DataGridView1)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.servidor
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.TopRight
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(3, 6)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(771, 465)
        Me.FrameConfirma.TabIndex = 3
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.FrameConfirma
        '
        'PainelDetalhar
        '
        Me.PainelDetalhar.BackColor = System.Drawing.Color.Blue
        Me.PainelDetalhar.Controls.Add(Me.DataGridDetalhes)
        Me.PainelDetalhar.Location = New System.Drawing.Point(31, 176)
        Me.PainelDetalhar.Name = "PainelDetalhar"
        Me.PainelDetalhar.Size = New System.Drawing.Size(707, 164)
        Me.PainelDetalhar.TabIndex = 138
        Me.PainelDetalhar.Visible = False
        '
        'DataGridDetalhes
        '
        Me.DataGridDetalhes.AllowUserToAddRows = False
        Me.DataGridDetalhes.AllowUserToDeleteRows = False
        Me.DataGridDetalhes.AllowUserToResizeColumns = False
        Me.DataGridDetalhes.AllowUserToResizeRows = False
        Me.DataGridDetalhes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridDetalhes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.numerocontrole, Me.identrada, Me.atividade, Me.descricaoservico, Me.aliquota, Me.valorservico, Me.issservico, Me.cidadeservico, Me.iss_tomador})
        Me.DataGridDetalhes.Location = New System.Drawing.Point(6, 6)
        Me.DataGridDetalhes.MultiSelect = False
        Me.DataGridDetalhes.Name = "DataGridDetalhes"
        Me.DataGridDetalhes.ReadOnly = True
        Me.DataGridDetalhes.RowHeadersVisible = False
        Me.DataGridDetalhes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridDetalhes.Size = New System.Drawing.Size(695, 152)
        Me.DataGridDetalhes.TabIndex = 113
        '
        'numerocontrole
        '
        Me.numerocontrole.HeaderText = "Nº Controle"
        Me.numerocontrole.Name = "numerocontrole"
        Me.numerocontrole.ReadOnly = True
        Me.numerocontrole.Visible = False
        '
        'identrada
        '
        Me.identrada.HeaderText = "ID"
        Me.identrada.Name = "identrada"
        Me.identrada.ReadOnly = True
        Me.identrada.Width = 40
        '
        'atividade
        '
        Me.atividade.HeaderText = "Atividade"
        Me.atividade.Name = "atividade"
        Me.atividade.ReadOnly = True
        Me.atividade.Width = 210
        '
        'descricaoservico
        '
        Me.descricaoservico.HeaderText = "Descrição"
        Me.descricaoservico.Name = "descricaoservico"
        Me.descricaoservico.ReadOnly = True
        Me.descricaoservico.Width = 210
        '
        'aliquota
        '
        Me.aliquota.HeaderText = "Alíquota"
        Me.aliquota.Name = "aliquota"
        Me.aliquota.ReadOnly = True
        Me.aliquota.Width = 70
        '
        'valorservico
        '
        Me.valorservico.HeaderText = "Valor"
        Me.valorservico.Name = "valorservico"
        Me.valorservico.ReadOnly = True
        Me.valorservico.Width = 80
        '
        'issservico
        '
        Me.issservico.HeaderText = "ISS"
        Me.issservico.Name = "issservico"
        Me.issservico.ReadOnly = True
        Me.issservico.Width = 80
        '
        'cidadeservico
        '
        Me.cidadeservico.HeaderText = "Cidade"
        Me.cidadeservico.Name = "cidadeservico"
        Me.cidadeservico.ReadOnly = True
        Me.cidadeservico.Width = 80
        '
        'iss_tomador
        '
        Me.iss_tomador.HeaderText = "ISS Tomador"
        Me.iss_tomador.Name = "iss_tomador"
        Me.iss_tomador.ReadOnly = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(333, 217)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 2
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.detalhar
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(649, 419)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(77, 30)
        Me.Button4.TabIndex = 137
        Me.Button4.Text = "Detalhar"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbMes)
        Me.GroupBox1.Controls.Add(Me.txtexercicio)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CmbStatus)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.BtConsulta)
        Me.GroupBox1.Controls.Add(Me.CmbCadFiscal)
        Me.GroupBox1.Controls.Add(Me.TxtCpfCnpj)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(739, 97)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Prestador/Tomador"
        '
        'cmbMes
        '
        Me.cmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMes.FormattingEnabled = True
        Me.cmbMes.Items.AddRange(New Object() {"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"})
        Me.cmbMes.Location = New System.Drawing.Point(363, 66)
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(112, 24)
        Me.cmbMes.TabIndex = 3
        '
        'txtexercicio
        '
        Me.txtexercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtexercicio.Location = New System.Drawing.Point(264, 67)
        Me.txtexercicio.MaxLength = 4
        Me.txtexercicio.Name = "txtexercicio"
        Me.txtexercicio.Size = New System.Drawing.Size(55, 24)
        Me.txtexercicio.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(197, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 16)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "Exercício:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(481, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Status:"
        '
        'CmbStatus
        '
        Me.CmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbStatus.FormattingEnabled = True
        Me.CmbStatus.Items.AddRange(New Object() {"9 - Todas", "0 - Não Faturadas", "1 - Canceladas", "2 - Reemitidas", "3 - Faturadas"})
        Me.CmbStatus.Location = New System.Drawing.Point(534, 66)
        Me.CmbStatus.Name = "CmbStatus"
        Me.CmbStatus.Size = New System.Drawing.Size(138, 24)
        Me.CmbStatus.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(326, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Mês:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 16)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Período Declarado Tomador:"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(83, 14)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(15, 16)
        Me.Label40.TabIndex = 46
        Me.Label40.Text = "?"
        '
        'BtConsulta
        '
        Me.BtConsulta.Image = My.Resources.Resources.pesquisa
        Me.BtConsulta.Location = New System.Drawing.Point(681, 34)
        Me.BtConsulta.Name = "BtConsulta"
        Me.BtConsulta.Size = New System.Drawing.Size(45, 36)
        Me.BtConsulta.TabIndex = 5
        Me.BtConsulta.UseVisualStyleBackColor = True
        '
        'CmbCadFiscal
        '
        Me.CmbCadFiscal.DropDownHeight = 200
        Me.CmbCadFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCadFiscal.FormattingEnabled = True
        Me.CmbCadFiscal.IntegralHeight = False
        Me.CmbCadFiscal.Location = New System.Drawing.Point(164, 36)
        Me.CmbCadFiscal.Name = "CmbCadFiscal"
        Me.CmbCadFiscal.Size = New System.Drawing.Size(508, 24)
        Me.CmbCadFiscal.TabIndex = 1
        '
        'TxtCpfCnpj
        '
        Me.TxtCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpj.Location = New System.Drawing.Point(9, 36)
        Me.TxtCpfCnpj.MaxLength = 14
        Me.TxtCpfCnpj.Name = "TxtCpfCnpj"
        Me.TxtCpfCnpj.Size = New System.Drawing.Size(149, 24)
        Me.TxtCpfCnpj.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 16)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "CPF/CNPJ"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(16, 121)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(738, 292)
        Me.DataGridView1.TabIndex = 148
        '
        'FrmNotaEletronica_Declaracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(778, 474)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmNotaEletronica_Declaracao"
        Me.Text = "NOTA ELETRÔNICA - Consulta Declaração"
        Me.FrameConfirma.ResumeLayout(False)
        Me.PainelDetalhar.ResumeLayout(False)
        CType(Me.DataGridDetalhes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents BtConsulta As System.Windows.Forms.Button
    Friend WithEvents CmbCadFiscal As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCpfCnpj As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents cmbMes As ComboBox
    Friend WithEvents txtexercicio As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents PainelDetalhar As System.Windows.Forms.Panel
    Friend WithEvents DataGridDetalhes As System.Windows.Forms.DataGridView
    Friend WithEvents numerocontrole As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents identrada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents atividade As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents descricaoservico As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents aliquota As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valorservico As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents issservico As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cidadeservico As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iss_tomador As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
