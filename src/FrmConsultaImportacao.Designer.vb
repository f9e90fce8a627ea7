<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaImportacao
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
        Me.PainelSimulacao = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaDebito = New System.Windows.Forms.RadioButton()
        Me.RaBaixas = New System.Windows.Forms.RadioButton()
        Me.TxtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GrParametros = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbImportado = New System.Windows.Forms.ComboBox()
        Me.CmbObservacoes = New System.Windows.Forms.ComboBox()
        Me.PainelSimulacao.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrParametros.SuspendLayout()
        Me.SuspendLayout()
        '
        'PainelSimulacao
        '
        Me.PainelSimulacao.BackColor = System.Drawing.Color.Transparent
        Me.PainelSimulacao.Border = True
        Me.PainelSimulacao.BorderColor = System.Drawing.Color.Black
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha1)
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha2)
        Me.PainelSimulacao.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.PainelSimulacao.Controls.Add(Me.GroupBox1)
        Me.PainelSimulacao.Controls.Add(Me.TxtDataFinal)
        Me.PainelSimulacao.Controls.Add(Me.Label17)
        Me.PainelSimulacao.Controls.Add(Me.Label16)
        Me.PainelSimulacao.Controls.Add(Me.TxtDataInicial)
        Me.PainelSimulacao.Controls.Add(Me.Button1)
        Me.PainelSimulacao.Controls.Add(Me.DtGrid)
        Me.PainelSimulacao.CornerRadius = 20
        Me.PainelSimulacao.Corners = BlueActivity.Controls.Corner.BottomLeft Or BlueActivity.Controls.Corner.BottomRight
        Me.PainelSimulacao.Gradient = True
        Me.PainelSimulacao.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PainelSimulacao.GradientOffset = 1.0!
        Me.PainelSimulacao.GradientSize = New System.Drawing.Size(0, 0)
        Me.PainelSimulacao.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.PainelSimulacao.Grayscale = False
        Me.PainelSimulacao.Image = Global.Arrecadacao.My.Resources.Resources.consulta_debitos
        Me.PainelSimulacao.ImageAlpha = 85
        Me.PainelSimulacao.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.PainelSimulacao.ImagePosition = BlueActivity.Controls.ImagePosition.BottomRight
        Me.PainelSimulacao.ImageSize = New System.Drawing.Size(48, 48)
        Me.PainelSimulacao.Location = New System.Drawing.Point(3, 3)
        Me.PainelSimulacao.Name = "PainelSimulacao"
        Me.PainelSimulacao.Rounded = True
        Me.PainelSimulacao.Size = New System.Drawing.Size(672, 369)
        Me.PainelSimulacao.TabIndex = 150
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.PainelSimulacao
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.PainelSimulacao
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaDebito)
        Me.GroupBox1.Controls.Add(Me.RaBaixas)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(507, 36)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo"
        '
        'RaDebito
        '
        Me.RaDebito.AutoSize = True
        Me.RaDebito.Location = New System.Drawing.Point(223, 13)
        Me.RaDebito.Name = "RaDebito"
        Me.RaDebito.Size = New System.Drawing.Size(112, 17)
        Me.RaDebito.TabIndex = 1
        Me.RaDebito.Text = "Débito Automático"
        Me.RaDebito.UseVisualStyleBackColor = True
        '
        'RaBaixas
        '
        Me.RaBaixas.AutoSize = True
        Me.RaBaixas.Checked = True
        Me.RaBaixas.Location = New System.Drawing.Point(28, 13)
        Me.RaBaixas.Name = "RaBaixas"
        Me.RaBaixas.Size = New System.Drawing.Size(189, 17)
        Me.RaBaixas.TabIndex = 0
        Me.RaBaixas.TabStop = True
        Me.RaBaixas.Text = "Pagamento Caixa/Caixa Eletrônico"
        Me.RaBaixas.UseVisualStyleBackColor = True
        '
        'TxtDataFinal
        '
        Me.TxtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFinal.Location = New System.Drawing.Point(412, 20)
        Me.TxtDataFinal.Name = "TxtDataFinal"
        Me.TxtDataFinal.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataFinal.TabIndex = 39
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(390, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 16)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "a"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(21, 25)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(236, 16)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "Importações efetuadas no período de:"
        '
        'TxtDataInicial
        '
        Me.TxtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataInicial.Location = New System.Drawing.Point(267, 20)
        Me.TxtDataInicial.Name = "TxtDataInicial"
        Me.TxtDataInicial.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataInicial.TabIndex = 36
        '
        'Button1
        '
        Me.Button1.Image = Global.Arrecadacao.My.Resources.Resources.pesquisa2
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(554, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(79, 33)
        Me.Button1.TabIndex = 35
        Me.Button1.Text = "Consultar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(18, 93)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(625, 253)
        Me.DtGrid.TabIndex = 34
        '
        'Button2
        '
        Me.Button2.Image = Global.Arrecadacao.My.Resources.Resources.ico_imprimir
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(548, 385)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(127, 36)
        Me.Button2.TabIndex = 151
        Me.Button2.Text = "Imprimir"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GrParametros
        '
        Me.GrParametros.Controls.Add(Me.Label2)
        Me.GrParametros.Controls.Add(Me.Label1)
        Me.GrParametros.Controls.Add(Me.CmbImportado)
        Me.GrParametros.Controls.Add(Me.CmbObservacoes)
        Me.GrParametros.Location = New System.Drawing.Point(12, 374)
        Me.GrParametros.Name = "GrParametros"
        Me.GrParametros.Size = New System.Drawing.Size(522, 50)
        Me.GrParametros.TabIndex = 152
        Me.GrParametros.TabStop = False
        Me.GrParametros.Text = "Parâmetros"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(160, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 16)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Observações:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Importado:"
        '
        'CmbImportado
        '
        Me.CmbImportado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbImportado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbImportado.FormattingEnabled = True
        Me.CmbImportado.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbImportado.Location = New System.Drawing.Point(86, 18)
        Me.CmbImportado.Name = "CmbImportado"
        Me.CmbImportado.Size = New System.Drawing.Size(70, 24)
        Me.CmbImportado.TabIndex = 16
        '
        'CmbObservacoes
        '
        Me.CmbObservacoes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbObservacoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbObservacoes.FormattingEnabled = True
        Me.CmbObservacoes.Items.AddRange(New Object() {"Baixa Tipo: DAM", "Nosso Número Não Econtrado", "Consta Pagamento no dia", "Arquivo nao importado!", "valor original da guia diferente do sistema", "Erro"})
        Me.CmbObservacoes.Location = New System.Drawing.Point(258, 18)
        Me.CmbObservacoes.Name = "CmbObservacoes"
        Me.CmbObservacoes.Size = New System.Drawing.Size(258, 24)
        Me.CmbObservacoes.TabIndex = 15
        '
        'FrmConsultaImportacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(679, 429)
        Me.Controls.Add(Me.GrParametros)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.PainelSimulacao)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConsultaImportacao"
        Me.Text = "CONSULTA - Importação de Baixa"
        Me.PainelSimulacao.ResumeLayout(False)
        Me.PainelSimulacao.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrParametros.ResumeLayout(False)
        Me.GrParametros.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PainelSimulacao As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents TxtDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaDebito As System.Windows.Forms.RadioButton
    Friend WithEvents RaBaixas As System.Windows.Forms.RadioButton
    Friend WithEvents GrParametros As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbImportado As System.Windows.Forms.ComboBox
    Friend WithEvents CmbObservacoes As System.Windows.Forms.ComboBox
End Class
