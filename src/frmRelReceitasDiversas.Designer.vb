<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelReceitasDiversas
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.dtpDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.dtpDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbTributo = New System.Windows.Forms.ComboBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaSExcluidas = New System.Windows.Forms.RadioButton()
        Me.RaExcluidas = New System.Windows.Forms.RadioButton()
        Me.RaNaoExcluidas = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TxtImovel = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(157, 274)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(144, 34)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dtpDataInicial
        '
        Me.dtpDataInicial.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.dtpDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataInicial.Location = New System.Drawing.Point(205, 16)
        Me.dtpDataInicial.Name = "dtpDataInicial"
        Me.dtpDataInicial.Size = New System.Drawing.Size(112, 24)
        Me.dtpDataInicial.TabIndex = 0
        '
        'dtpDataFinal
        '
        Me.dtpDataFinal.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.dtpDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.dtpDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataFinal.Location = New System.Drawing.Point(342, 16)
        Me.dtpDataFinal.Name = "dtpDataFinal"
        Me.dtpDataFinal.Size = New System.Drawing.Size(110, 24)
        Me.dtpDataFinal.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(197, 17)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Guias emitidas no período de:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(321, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 17)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "à"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(209, 17)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Contenha o tributo selecionado:"
        '
        'CmbTributo
        '
        Me.CmbTributo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbTributo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbTributo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTributo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTributo.FormattingEnabled = True
        Me.CmbTributo.Location = New System.Drawing.Point(6, 132)
        Me.CmbTributo.Name = "CmbTributo"
        Me.CmbTributo.Size = New System.Drawing.Size(446, 24)
        Me.CmbTributo.TabIndex = 4
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(116, 77)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(336, 24)
        Me.CmbContribuinte.TabIndex = 3
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(6, 77)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 57)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 161
        Me.Label9.Text = "Contribuinte"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaSExcluidas)
        Me.GroupBox1.Controls.Add(Me.RaExcluidas)
        Me.GroupBox1.Controls.Add(Me.RaNaoExcluidas)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 162)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(446, 51)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros"
        '
        'RaSExcluidas
        '
        Me.RaSExcluidas.AutoSize = True
        Me.RaSExcluidas.Location = New System.Drawing.Point(318, 20)
        Me.RaSExcluidas.Name = "RaSExcluidas"
        Me.RaSExcluidas.Size = New System.Drawing.Size(117, 17)
        Me.RaSExcluidas.TabIndex = 2
        Me.RaSExcluidas.Text = "Somente Excluídas"
        Me.RaSExcluidas.UseVisualStyleBackColor = True
        '
        'RaExcluidas
        '
        Me.RaExcluidas.AutoSize = True
        Me.RaExcluidas.Location = New System.Drawing.Point(175, 20)
        Me.RaExcluidas.Name = "RaExcluidas"
        Me.RaExcluidas.Size = New System.Drawing.Size(100, 17)
        Me.RaExcluidas.TabIndex = 1
        Me.RaExcluidas.Text = "Listar Excluídas"
        Me.RaExcluidas.UseVisualStyleBackColor = True
        '
        'RaNaoExcluidas
        '
        Me.RaNaoExcluidas.AutoSize = True
        Me.RaNaoExcluidas.Checked = True
        Me.RaNaoExcluidas.Location = New System.Drawing.Point(14, 20)
        Me.RaNaoExcluidas.Name = "RaNaoExcluidas"
        Me.RaNaoExcluidas.Size = New System.Drawing.Size(119, 17)
        Me.RaNaoExcluidas.TabIndex = 0
        Me.RaNaoExcluidas.TabStop = True
        Me.RaNaoExcluidas.Text = "Não listar Excluídas"
        Me.RaNaoExcluidas.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.TxtImovel)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 219)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(446, 49)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Imóvel"
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.pesquisa
        Me.Button5.Location = New System.Drawing.Point(341, 17)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(25, 25)
        Me.Button5.TabIndex = 1
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TxtImovel
        '
        Me.TxtImovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtImovel.Location = New System.Drawing.Point(216, 18)
        Me.TxtImovel.MaxLength = 10
        Me.TxtImovel.Name = "TxtImovel"
        Me.TxtImovel.Size = New System.Drawing.Size(123, 24)
        Me.TxtImovel.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(80, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(133, 16)
        Me.Label16.TabIndex = 191
        Me.Label16.Text = "Vinculada ao Imóvel:"
        '
        'frmRelReceitasDiversas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 320)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CmbContribuinte)
        Me.Controls.Add(Me.TxtContribuinte)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CmbTributo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpDataFinal)
        Me.Controls.Add(Me.dtpDataInicial)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimizeBox = False
        Me.Name = "frmRelReceitasDiversas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RELATÓRIO - Receitas Diversas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dtpDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbTributo As System.Windows.Forms.ComboBox
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaSExcluidas As System.Windows.Forms.RadioButton
    Friend WithEvents RaExcluidas As System.Windows.Forms.RadioButton
    Friend WithEvents RaNaoExcluidas As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TxtImovel As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label

End Class
