<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDebitoCredito_Parametros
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDebitoCredito_Parametros))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnSistema = New System.Windows.Forms.ComboBox()
        Me.txtVencimentoInicial = New System.Windows.Forms.DateTimePicker()
        Me.txtVencimentoFinal = New System.Windows.Forms.DateTimePicker()
        Me.pnDebito = New System.Windows.Forms.ComboBox()
        Me.pnCredito = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtObservacoes = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnLimpar = New System.Windows.Forms.Button()
        Me.btnDeletar = New System.Windows.Forms.Button()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.txtID = New System.Windows.Forms.TextBox()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sistema"
        '
        'pnSistema
        '
        Me.pnSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.pnSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.pnSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.pnSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnSistema.FormattingEnabled = True
        Me.pnSistema.Location = New System.Drawing.Point(9, 35)
        Me.pnSistema.Name = "pnSistema"
        Me.pnSistema.Size = New System.Drawing.Size(406, 24)
        Me.pnSistema.TabIndex = 1
        '
        'txtVencimentoInicial
        '
        Me.txtVencimentoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVencimentoInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtVencimentoInicial.Location = New System.Drawing.Point(9, 81)
        Me.txtVencimentoInicial.Name = "txtVencimentoInicial"
        Me.txtVencimentoInicial.Size = New System.Drawing.Size(109, 24)
        Me.txtVencimentoInicial.TabIndex = 3
        '
        'txtVencimentoFinal
        '
        Me.txtVencimentoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVencimentoFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtVencimentoFinal.Location = New System.Drawing.Point(124, 81)
        Me.txtVencimentoFinal.Name = "txtVencimentoFinal"
        Me.txtVencimentoFinal.Size = New System.Drawing.Size(109, 24)
        Me.txtVencimentoFinal.TabIndex = 5
        '
        'pnDebito
        '
        Me.pnDebito.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.pnDebito.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.pnDebito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.pnDebito.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnDebito.FormattingEnabled = True
        Me.pnDebito.Items.AddRange(New Object() {"NÃO", "SIM"})
        Me.pnDebito.Location = New System.Drawing.Point(239, 81)
        Me.pnDebito.Name = "pnDebito"
        Me.pnDebito.Size = New System.Drawing.Size(85, 24)
        Me.pnDebito.TabIndex = 7
        '
        'pnCredito
        '
        Me.pnCredito.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.pnCredito.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.pnCredito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.pnCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnCredito.FormattingEnabled = True
        Me.pnCredito.Items.AddRange(New Object() {"NÃO", "SIM"})
        Me.pnCredito.Location = New System.Drawing.Point(330, 81)
        Me.pnCredito.Name = "pnCredito"
        Me.pnCredito.Size = New System.Drawing.Size(85, 24)
        Me.pnCredito.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(236, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Débito"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(322, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Crédito"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Observações (lei)"
        '
        'txtObservacoes
        '
        Me.txtObservacoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacoes.Location = New System.Drawing.Point(9, 127)
        Me.txtObservacoes.Multiline = True
        Me.txtObservacoes.Name = "txtObservacoes"
        Me.txtObservacoes.Size = New System.Drawing.Size(406, 45)
        Me.txtObservacoes.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Período Inicial"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(121, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Período Final"
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(10, 241)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(425, 158)
        Me.DtGrid.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 15)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Registros"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnLimpar)
        Me.GroupBox1.Controls.Add(Me.btnDeletar)
        Me.GroupBox1.Controls.Add(Me.btnSalvar)
        Me.GroupBox1.Controls.Add(Me.txtID)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.pnSistema)
        Me.GroupBox1.Controls.Add(Me.pnDebito)
        Me.GroupBox1.Controls.Add(Me.pnCredito)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtVencimentoInicial)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtVencimentoFinal)
        Me.GroupBox1.Controls.Add(Me.txtObservacoes)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(425, 216)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnLimpar
        '
        Me.btnLimpar.Image = My.Resources.Resources.limpar
        Me.btnLimpar.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnLimpar.Location = New System.Drawing.Point(251, 178)
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(65, 28)
        Me.btnLimpar.TabIndex = 14
        Me.btnLimpar.Text = "Limpar"
        Me.btnLimpar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLimpar.UseVisualStyleBackColor = True
        '
        'btnDeletar
        '
        Me.btnDeletar.Enabled = False
        Me.btnDeletar.Image = CType(resources.GetObject("btnDeletar.Image"), System.Drawing.Image)
        Me.btnDeletar.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnDeletar.Location = New System.Drawing.Point(180, 178)
        Me.btnDeletar.Name = "btnDeletar"
        Me.btnDeletar.Size = New System.Drawing.Size(65, 28)
        Me.btnDeletar.TabIndex = 13
        Me.btnDeletar.Text = "Deletar"
        Me.btnDeletar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeletar.UseVisualStyleBackColor = True
        '
        'btnSalvar
        '
        Me.btnSalvar.Image = My.Resources.Resources.ico_salvar
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvar.Location = New System.Drawing.Point(109, 178)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(65, 28)
        Me.btnSalvar.TabIndex = 12
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'txtID
        '
        Me.txtID.Enabled = False
        Me.txtID.Location = New System.Drawing.Point(9, 186)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(10, 20)
        Me.txtID.TabIndex = 15
        Me.txtID.Visible = False
        '
        'FrmDebitoCredito_Parametros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(445, 409)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.DtGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDebitoCredito_Parametros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração de Parâmetros"
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnSistema As System.Windows.Forms.ComboBox
    Friend WithEvents txtVencimentoInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtVencimentoFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnDebito As System.Windows.Forms.ComboBox
    Friend WithEvents pnCredito As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents btnDeletar As System.Windows.Forms.Button
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents btnLimpar As System.Windows.Forms.Button
End Class
