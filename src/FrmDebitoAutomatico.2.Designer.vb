<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDebitoAutomatico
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtSequencia = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtData_Geracao = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbNome_Banco = New System.Windows.Forms.ComboBox()
        Me.BtConsulta = New System.Windows.Forms.Button()
        Me.BtGerarDisco = New System.Windows.Forms.Button()
        Me.BtImprimir = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PainelConsulta.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtData_Geracao)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbSistema)
        Me.Frame.Controls.Add(Me.Label20)
        Me.Frame.Controls.Add(Me.CmbNome_Banco)
        Me.Frame.Location = New System.Drawing.Point(5, 9)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(525, 224)
        Me.Frame.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtSequencia)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtMes)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(134, 150)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(221, 63)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'TxtSequencia
        '
        Me.TxtSequencia.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtSequencia.Enabled = False
        Me.TxtSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSequencia.Location = New System.Drawing.Point(139, 33)
        Me.TxtSequencia.MaxLength = 10
        Me.TxtSequencia.Name = "TxtSequencia"
        Me.TxtSequencia.Size = New System.Drawing.Size(70, 24)
        Me.TxtSequencia.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(136, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Sequência"
        '
        'TxtMes
        '
        Me.TxtMes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(84, 33)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(81, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Mês"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(10, 33)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(44, 24)
        Me.TxtExercicio.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Exercício"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(404, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Data da Geração"
        '
        'TxtData_Geracao
        '
        Me.TxtData_Geracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Geracao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtData_Geracao.Location = New System.Drawing.Point(394, 27)
        Me.TxtData_Geracao.Name = "TxtData_Geracao"
        Me.TxtData_Geracao.Size = New System.Drawing.Size(119, 24)
        Me.TxtData_Geracao.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Enabled = False
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(6, 120)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(507, 24)
        Me.CmbSistema.TabIndex = 3
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(4, 50)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(173, 16)
        Me.Label20.TabIndex = 57
        Me.Label20.Text = "Gerar Dados para o Banco:"
        '
        'CmbNome_Banco
        '
        Me.CmbNome_Banco.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbNome_Banco.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbNome_Banco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbNome_Banco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbNome_Banco.FormattingEnabled = True
        Me.CmbNome_Banco.Location = New System.Drawing.Point(6, 69)
        Me.CmbNome_Banco.Name = "CmbNome_Banco"
        Me.CmbNome_Banco.Size = New System.Drawing.Size(507, 24)
        Me.CmbNome_Banco.TabIndex = 2
        '
        'BtConsulta
        '
        Me.BtConsulta.Image = My.Resources.Resources.pesquisa2
        Me.BtConsulta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtConsulta.Location = New System.Drawing.Point(325, 244)
        Me.BtConsulta.Name = "BtConsulta"
        Me.BtConsulta.Size = New System.Drawing.Size(98, 36)
        Me.BtConsulta.TabIndex = 8
        Me.BtConsulta.Text = "Consultar"
        Me.BtConsulta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtConsulta.UseVisualStyleBackColor = True
        '
        'BtGerarDisco
        '
        Me.BtGerarDisco.Image = My.Resources.Resources.ico_salvar
        Me.BtGerarDisco.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGerarDisco.Location = New System.Drawing.Point(219, 244)
        Me.BtGerarDisco.Name = "BtGerarDisco"
        Me.BtGerarDisco.Size = New System.Drawing.Size(98, 36)
        Me.BtGerarDisco.TabIndex = 7
        Me.BtGerarDisco.Text = "Gerar Disco"
        Me.BtGerarDisco.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtGerarDisco.UseVisualStyleBackColor = True
        '
        'BtImprimir
        '
        Me.BtImprimir.Image = My.Resources.Resources.ico_imprimir4
        Me.BtImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtImprimir.Location = New System.Drawing.Point(112, 244)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(98, 36)
        Me.BtImprimir.TabIndex = 6
        Me.BtImprimir.Text = "Imprimir"
        Me.BtImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtImprimir.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.incluir_off4
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(5, 244)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 36)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Gerar Dados"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(10, 11)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(518, 211)
        Me.DtGrid.TabIndex = 6
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(466, 286)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(535, 232)
        Me.PainelConsulta.TabIndex = 21
        Me.PainelConsulta.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.cancelar
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(430, 244)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 36)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "Limpar\Cancel"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FrmDebitoAutomatico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 292)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.BtConsulta)
        Me.Controls.Add(Me.BtGerarDisco)
        Me.Controls.Add(Me.BtImprimir)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmDebitoAutomatico"
        Me.Text = "DÉBITO AUTOMÁTICO - Geração de Arquivo"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PainelConsulta.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
