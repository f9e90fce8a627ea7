<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNotaEletronica_Movimentacao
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
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.BtAlterarNota = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.BtDetalhar = New System.Windows.Forms.Button()
        Me.GroupDetalhar = New System.Windows.Forms.GroupBox()
        Me.TxtOutros2 = New System.Windows.Forms.TextBox()
        Me.TxtFixoAnual2 = New System.Windows.Forms.TextBox()
        Me.TxtMei2 = New System.Windows.Forms.TextBox()
        Me.TxtAutonomo2 = New System.Windows.Forms.TextBox()
        Me.TxtSimples2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtOutros1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtFixoAnual1 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtMei1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtAutonomo1 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtSimples1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtValorIssDevido = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtValorIssRetido = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtTotalIss = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtTotalNota = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtQtd = New System.Windows.Forms.TextBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbStatus = New System.Windows.Forms.ComboBox()
        Me.TxtDataFin = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.DateTimePicker()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.BtConsulta = New System.Windows.Forms.Button()
        Me.CmbCadFiscal = New System.Windows.Forms.ComboBox()
        Me.TxtCpfCnpj = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PanelItens = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DataGridItens = New System.Windows.Forms.DataGridView()
        Me.FrameConfirma.SuspendLayout()
        Me.GroupDetalhar.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelItens.SuspendLayout()
        CType(Me.DataGridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.Button2)
        Me.FrameConfirma.Controls.Add(Me.BtAlterarNota)
        Me.FrameConfirma.Controls.Add(Me.Button1)
        Me.FrameConfirma.Controls.Add(Me.Label10)
        Me.FrameConfirma.Controls.Add(Me.BtDetalhar)
        Me.FrameConfirma.Controls.Add(Me.GroupDetalhar)
        Me.FrameConfirma.Controls.Add(Me.PictureCarregando)
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.Controls.Add(Me.DataGridView1)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = BlueActivity.Controls.Corner.All
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.servidor
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.BottomRight
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(-3, 2)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(771, 465)
        Me.FrameConfirma.TabIndex = 1
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.FrameConfirma
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.detalhar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(244, 414)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(143, 32)
        Me.Button2.TabIndex = 162
        Me.Button2.Text = "Detalhar Itens Nota"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'BtAlterarNota
        '
        Me.BtAlterarNota.Image = My.Resources.Resources.editar2
        Me.BtAlterarNota.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAlterarNota.Location = New System.Drawing.Point(95, 414)
        Me.BtAlterarNota.Name = "BtAlterarNota"
        Me.BtAlterarNota.Size = New System.Drawing.Size(141, 32)
        Me.BtAlterarNota.TabIndex = 161
        Me.BtAlterarNota.Text = "Editar Nota Fiscal"
        Me.BtAlterarNota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtAlterarNota.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(544, 414)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(143, 32)
        Me.Button1.TabIndex = 160
        Me.Button1.Text = "Imprimir Nota"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, 392)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(308, 13)
        Me.Label10.TabIndex = 159
        Me.Label10.Text = "** ST (Status) - 0 Emitida, 1 Cancelada, 2 Reemitida, 3 Faturada"
        '
        'BtDetalhar
        '
        Me.BtDetalhar.Image = My.Resources.Resources.detalhar
        Me.BtDetalhar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDetalhar.Location = New System.Drawing.Point(394, 414)
        Me.BtDetalhar.Name = "BtDetalhar"
        Me.BtDetalhar.Size = New System.Drawing.Size(143, 32)
        Me.BtDetalhar.TabIndex = 158
        Me.BtDetalhar.Text = "Detalhar Notas Acima"
        Me.BtDetalhar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtDetalhar.UseVisualStyleBackColor = True
        '
        'GroupDetalhar
        '
        Me.GroupDetalhar.Controls.Add(Me.TxtOutros2)
        Me.GroupDetalhar.Controls.Add(Me.TxtFixoAnual2)
        Me.GroupDetalhar.Controls.Add(Me.TxtMei2)
        Me.GroupDetalhar.Controls.Add(Me.TxtAutonomo2)
        Me.GroupDetalhar.Controls.Add(Me.TxtSimples2)
        Me.GroupDetalhar.Controls.Add(Me.Label13)
        Me.GroupDetalhar.Controls.Add(Me.TxtOutros1)
        Me.GroupDetalhar.Controls.Add(Me.Label14)
        Me.GroupDetalhar.Controls.Add(Me.TxtFixoAnual1)
        Me.GroupDetalhar.Controls.Add(Me.Label15)
        Me.GroupDetalhar.Controls.Add(Me.TxtMei1)
        Me.GroupDetalhar.Controls.Add(Me.Label16)
        Me.GroupDetalhar.Controls.Add(Me.TxtAutonomo1)
        Me.GroupDetalhar.Controls.Add(Me.Label17)
        Me.GroupDetalhar.Controls.Add(Me.TxtSimples1)
        Me.GroupDetalhar.Controls.Add(Me.Label12)
        Me.GroupDetalhar.Controls.Add(Me.Label11)
        Me.GroupDetalhar.Controls.Add(Me.Label8)
        Me.GroupDetalhar.Controls.Add(Me.TxtValorIssDevido)
        Me.GroupDetalhar.Controls.Add(Me.Label7)
        Me.GroupDetalhar.Controls.Add(Me.TxtValorIssRetido)
        Me.GroupDetalhar.Controls.Add(Me.Label6)
        Me.GroupDetalhar.Controls.Add(Me.TxtTotalIss)
        Me.GroupDetalhar.Controls.Add(Me.Label5)
        Me.GroupDetalhar.Controls.Add(Me.TxtTotalNota)
        Me.GroupDetalhar.Controls.Add(Me.Label4)
        Me.GroupDetalhar.Controls.Add(Me.TxtQtd)
        Me.GroupDetalhar.Controls.Add(Me.ShapeContainer1)
        Me.GroupDetalhar.Location = New System.Drawing.Point(51, 153)
        Me.GroupDetalhar.Name = "GroupDetalhar"
        Me.GroupDetalhar.Size = New System.Drawing.Size(671, 176)
        Me.GroupDetalhar.TabIndex = 157
        Me.GroupDetalhar.TabStop = False
        Me.GroupDetalhar.Text = "Detalhamento"
        Me.GroupDetalhar.Visible = False
        '
        'TxtOutros2
        '
        Me.TxtOutros2.BackColor = System.Drawing.Color.Gold
        Me.TxtOutros2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOutros2.Enabled = False
        Me.TxtOutros2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOutros2.Location = New System.Drawing.Point(565, 146)
        Me.TxtOutros2.Name = "TxtOutros2"
        Me.TxtOutros2.Size = New System.Drawing.Size(99, 24)
        Me.TxtOutros2.TabIndex = 177
        Me.TxtOutros2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtFixoAnual2
        '
        Me.TxtFixoAnual2.BackColor = System.Drawing.Color.Gold
        Me.TxtFixoAnual2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFixoAnual2.Enabled = False
        Me.TxtFixoAnual2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFixoAnual2.Location = New System.Drawing.Point(565, 116)
        Me.TxtFixoAnual2.Name = "TxtFixoAnual2"
        Me.TxtFixoAnual2.Size = New System.Drawing.Size(99, 24)
        Me.TxtFixoAnual2.TabIndex = 176
        Me.TxtFixoAnual2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMei2
        '
        Me.TxtMei2.BackColor = System.Drawing.Color.Gold
        Me.TxtMei2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMei2.Enabled = False
        Me.TxtMei2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMei2.Location = New System.Drawing.Point(565, 86)
        Me.TxtMei2.Name = "TxtMei2"
        Me.TxtMei2.Size = New System.Drawing.Size(99, 24)
        Me.TxtMei2.TabIndex = 175
        Me.TxtMei2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAutonomo2
        '
        Me.TxtAutonomo2.BackColor = System.Drawing.Color.Gold
        Me.TxtAutonomo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAutonomo2.Enabled = False
        Me.TxtAutonomo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAutonomo2.Location = New System.Drawing.Point(565, 56)
        Me.TxtAutonomo2.Name = "TxtAutonomo2"
        Me.TxtAutonomo2.Size = New System.Drawing.Size(99, 24)
        Me.TxtAutonomo2.TabIndex = 174
        Me.TxtAutonomo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSimples2
        '
        Me.TxtSimples2.BackColor = System.Drawing.Color.Gold
        Me.TxtSimples2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSimples2.Enabled = False
        Me.TxtSimples2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSimples2.Location = New System.Drawing.Point(565, 26)
        Me.TxtSimples2.Name = "TxtSimples2"
        Me.TxtSimples2.Size = New System.Drawing.Size(99, 24)
        Me.TxtSimples2.TabIndex = 173
        Me.TxtSimples2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(408, 150)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 16)
        Me.Label13.TabIndex = 172
        Me.Label13.Text = "Outros"
        '
        'TxtOutros1
        '
        Me.TxtOutros1.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtOutros1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOutros1.Enabled = False
        Me.TxtOutros1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOutros1.Location = New System.Drawing.Point(458, 146)
        Me.TxtOutros1.Name = "TxtOutros1"
        Me.TxtOutros1.Size = New System.Drawing.Size(99, 24)
        Me.TxtOutros1.TabIndex = 171
        Me.TxtOutros1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(385, 120)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 16)
        Me.Label14.TabIndex = 170
        Me.Label14.Text = "Fixo Anual"
        '
        'TxtFixoAnual1
        '
        Me.TxtFixoAnual1.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtFixoAnual1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFixoAnual1.Enabled = False
        Me.TxtFixoAnual1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFixoAnual1.Location = New System.Drawing.Point(458, 116)
        Me.TxtFixoAnual1.Name = "TxtFixoAnual1"
        Me.TxtFixoAnual1.Size = New System.Drawing.Size(99, 24)
        Me.TxtFixoAnual1.TabIndex = 169
        Me.TxtFixoAnual1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(424, 90)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 16)
        Me.Label15.TabIndex = 168
        Me.Label15.Text = "MEI"
        '
        'TxtMei1
        '
        Me.TxtMei1.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtMei1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMei1.Enabled = False
        Me.TxtMei1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMei1.Location = New System.Drawing.Point(458, 86)
        Me.TxtMei1.Name = "TxtMei1"
        Me.TxtMei1.Size = New System.Drawing.Size(99, 24)
        Me.TxtMei1.TabIndex = 167
        Me.TxtMei1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(386, 60)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 16)
        Me.Label16.TabIndex = 166
        Me.Label16.Text = "Autônomo"
        '
        'TxtAutonomo1
        '
        Me.TxtAutonomo1.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtAutonomo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAutonomo1.Enabled = False
        Me.TxtAutonomo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAutonomo1.Location = New System.Drawing.Point(458, 56)
        Me.TxtAutonomo1.Name = "TxtAutonomo1"
        Me.TxtAutonomo1.Size = New System.Drawing.Size(99, 24)
        Me.TxtAutonomo1.TabIndex = 165
        Me.TxtAutonomo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(341, 30)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(114, 16)
        Me.Label17.TabIndex = 164
        Me.Label17.Text = "Simples Nacional"
        '
        'TxtSimples1
        '
        Me.TxtSimples1.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtSimples1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSimples1.Enabled = False
        Me.TxtSimples1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSimples1.Location = New System.Drawing.Point(458, 26)
        Me.TxtSimples1.Name = "TxtSimples1"
        Me.TxtSimples1.Size = New System.Drawing.Size(99, 24)
        Me.TxtSimples1.TabIndex = 163
        Me.TxtSimples1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(560, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 15)
        Me.Label12.TabIndex = 162
        Me.Label12.Text = "Valor Recolher ISS"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(440, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(117, 15)
        Me.Label11.TabIndex = 161
        Me.Label11.Text = "Valor Total Faturado"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(39, 150)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 16)
        Me.Label8.TabIndex = 160
        Me.Label8.Text = "Vlr. ISS Devido:"
        '
        'TxtValorIssDevido
        '
        Me.TxtValorIssDevido.BackColor = System.Drawing.Color.Gold
        Me.TxtValorIssDevido.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValorIssDevido.Enabled = False
        Me.TxtValorIssDevido.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorIssDevido.Location = New System.Drawing.Point(143, 146)
        Me.TxtValorIssDevido.Name = "TxtValorIssDevido"
        Me.TxtValorIssDevido.Size = New System.Drawing.Size(99, 24)
        Me.TxtValorIssDevido.TabIndex = 159
        Me.TxtValorIssDevido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(42, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 16)
        Me.Label7.TabIndex = 158
        Me.Label7.Text = "Vlr. ISS Retido:"
        '
        'TxtValorIssRetido
        '
        Me.TxtValorIssRetido.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValorIssRetido.Enabled = False
        Me.TxtValorIssRetido.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorIssRetido.Location = New System.Drawing.Point(143, 116)
        Me.TxtValorIssRetido.Name = "TxtValorIssRetido"
        Me.TxtValorIssRetido.Size = New System.Drawing.Size(99, 24)
        Me.TxtValorIssRetido.TabIndex = 157
        Me.TxtValorIssRetido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(50, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 156
        Me.Label6.Text = "Vlr. Total ISS:"
        '
        'TxtTotalIss
        '
        Me.TxtTotalIss.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalIss.Enabled = False
        Me.TxtTotalIss.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalIss.Location = New System.Drawing.Point(143, 86)
        Me.TxtTotalIss.Name = "TxtTotalIss"
        Me.TxtTotalIss.Size = New System.Drawing.Size(99, 24)
        Me.TxtTotalIss.TabIndex = 155
        Me.TxtTotalIss.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(26, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 16)
        Me.Label5.TabIndex = 154
        Me.Label5.Text = "Vlr. Total Nota(s):"
        '
        'TxtTotalNota
        '
        Me.TxtTotalNota.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtTotalNota.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTotalNota.Enabled = False
        Me.TxtTotalNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalNota.Location = New System.Drawing.Point(143, 56)
        Me.TxtTotalNota.Name = "TxtTotalNota"
        Me.TxtTotalNota.Size = New System.Drawing.Size(99, 24)
        Me.TxtTotalNota.TabIndex = 153
        Me.TxtTotalNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 16)
        Me.Label4.TabIndex = 152
        Me.Label4.Text = "Qtd. Notas Emitidas:"
        '
        'TxtQtd
        '
        Me.TxtQtd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtQtd.Enabled = False
        Me.TxtQtd.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtd.Location = New System.Drawing.Point(143, 26)
        Me.TxtQtd.Name = "TxtQtd"
        Me.TxtQtd.Size = New System.Drawing.Size(99, 24)
        Me.TxtQtd.TabIndex = 151
        Me.TxtQtd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(665, 157)
        Me.ShapeContainer1.TabIndex = 178
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.White
        Me.LineShape1.BorderWidth = 2
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 284
        Me.LineShape1.X2 = 284
        Me.LineShape1.Y1 = -1
        Me.LineShape1.Y2 = 148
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CmbStatus)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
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
        Me.GroupBox1.Text = "Prestador"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(473, 70)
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
        Me.CmbStatus.Location = New System.Drawing.Point(527, 66)
        Me.CmbStatus.Name = "CmbStatus"
        Me.CmbStatus.Size = New System.Drawing.Size(145, 24)
        Me.CmbStatus.TabIndex = 51
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFin.Location = New System.Drawing.Point(354, 66)
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(114, 24)
        Me.TxtDataFin.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(317, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 16)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "até"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(188, 16)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Notas emitidas no período de:"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataIni.Location = New System.Drawing.Point(196, 66)
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(114, 24)
        Me.TxtDataIni.TabIndex = 47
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
        Me.BtConsulta.TabIndex = 3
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
        Me.CmbCadFiscal.TabIndex = 2
        '
        'TxtCpfCnpj
        '
        Me.TxtCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpj.Location = New System.Drawing.Point(9, 36)
        Me.TxtCpfCnpj.MaxLength = 14
        Me.TxtCpfCnpj.Name = "TxtCpfCnpj"
        Me.TxtCpfCnpj.Size = New System.Drawing.Size(149, 24)
        Me.TxtCpfCnpj.TabIndex = 1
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
        Me.DataGridView1.Size = New System.Drawing.Size(738, 269)
        Me.DataGridView1.TabIndex = 148
        '
        'PanelItens
        '
        Me.PanelItens.Controls.Add(Me.Label18)
        Me.PanelItens.Controls.Add(Me.DataGridItens)
        Me.PanelItens.Location = New System.Drawing.Point(74, 171)
        Me.PanelItens.Name = "PanelItens"
        Me.PanelItens.Size = New System.Drawing.Size(555, 210)
        Me.PanelItens.TabIndex = 2
        Me.PanelItens.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(5, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(223, 16)
        Me.Label18.TabIndex = 150
        Me.Label18.Text = "Detalhamento da Nota Selecionada"
        '
        'DataGridItens
        '
        Me.DataGridItens.AllowUserToAddRows = False
        Me.DataGridItens.AllowUserToDeleteRows = False
        Me.DataGridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridItens.Location = New System.Drawing.Point(8, 37)
        Me.DataGridItens.Name = "DataGridItens"
        Me.DataGridItens.ReadOnly = True
        Me.DataGridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridItens.Size = New System.Drawing.Size(538, 164)
        Me.DataGridItens.TabIndex = 149
        '
        'FrmNotaEletronica_Movimentacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(766, 490)
        Me.Controls.Add(Me.PanelItens)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmNotaEletronica_Movimentacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NOTA ELETRÔNICA - Movimentação"
        Me.FrameConfirma.ResumeLayout(False)
        Me.FrameConfirma.PerformLayout()
        Me.GroupDetalhar.ResumeLayout(False)
        Me.GroupDetalhar.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelItens.ResumeLayout(False)
        Me.PanelItens.PerformLayout()
        CType(Me.DataGridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents BtConsulta As System.Windows.Forms.Button
    Friend WithEvents CmbCadFiscal As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCpfCnpj As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtDataFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupDetalhar As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtValorIssDevido As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtValorIssRetido As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalIss As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalNota As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtQtd As System.Windows.Forms.TextBox
    Friend WithEvents BtDetalhar As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtOutros2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtFixoAnual2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMei2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAutonomo2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSimples2 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtOutros1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtFixoAnual1 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtMei1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtAutonomo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtSimples1 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtAlterarNota As System.Windows.Forms.Button
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PanelItens As System.Windows.Forms.Panel
    Friend WithEvents DataGridItens As System.Windows.Forms.DataGridView
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
