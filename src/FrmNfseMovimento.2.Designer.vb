<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNfseMovimento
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.dtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.notasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.notasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.TxtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.totalEmitidasLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.totalRecolherLabel = New System.Windows.Forms.Label()
        Me.TxtCpfCnpjPrestador = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.buscarButton = New System.Windows.Forms.Button()
        Me.GrParametros = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaSimplesAmbos = New System.Windows.Forms.RadioButton()
        Me.RaSimplesSim = New System.Windows.Forms.RadioButton()
        Me.RaSimplesNao = New System.Windows.Forms.RadioButton()
        Me.btnAtualizarDadosFiscaisPnl = New System.Windows.Forms.Button()
        CType(Me.notasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.notasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GrParametros.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(125, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 17)
        Me.Label7.TabIndex = 170
        Me.Label7.Text = "até"
        '
        'dtDataFinal
        '
        Me.dtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataFinal.Location = New System.Drawing.Point(246, 80)
        Me.dtDataFinal.Name = "dtDataFinal"
        Me.dtDataFinal.Size = New System.Drawing.Size(14, 24)
        Me.dtDataFinal.TabIndex = 169
        Me.dtDataFinal.TabStop = False
        '
        'dtDataInicial
        '
        Me.dtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataInicial.Location = New System.Drawing.Point(109, 80)
        Me.dtDataInicial.Name = "dtDataInicial"
        Me.dtDataInicial.Size = New System.Drawing.Size(14, 24)
        Me.dtDataInicial.TabIndex = 168
        Me.dtDataInicial.TabStop = False
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(152, 80)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(93, 24)
        Me.TxtDataFin.TabIndex = 155
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(16, 80)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(93, 24)
        Me.TxtDataIni.TabIndex = 154
        '
        'notasGridView
        '
        Me.notasGridView.Appearance.HeaderPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.notasGridView.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.White
        Me.notasGridView.Appearance.HeaderPanel.Options.UseBackColor = True
        Me.notasGridView.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.notasGridView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.notasGridView.ColumnPanelRowHeight = 25
        Me.notasGridView.GridControl = Me.notasGridControl
        Me.notasGridView.Name = "notasGridView"
        Me.notasGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.notasGridView.OptionsView.ColumnAutoWidth = False
        Me.notasGridView.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.notasGridView.OptionsView.ShowGroupPanel = False
        Me.notasGridView.OptionsView.ShowIndicator = False
        '
        'notasGridControl
        '
        Me.notasGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.notasGridControl.Location = New System.Drawing.Point(15, 181)
        Me.notasGridControl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.notasGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.notasGridControl.MainView = Me.notasGridView
        Me.notasGridControl.Name = "notasGridControl"
        Me.notasGridControl.Size = New System.Drawing.Size(865, 240)
        Me.notasGridControl.TabIndex = 164
        Me.notasGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.notasGridView})
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(760, 79)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 157
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'TxtRazaoSocial
        '
        Me.TxtRazaoSocial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtRazaoSocial.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtRazaoSocial.Location = New System.Drawing.Point(403, 80)
        Me.TxtRazaoSocial.MaxLength = 0
        Me.TxtRazaoSocial.Name = "TxtRazaoSocial"
        Me.TxtRazaoSocial.Size = New System.Drawing.Size(355, 25)
        Me.TxtRazaoSocial.TabIndex = 167
        '
        'totalEmitidasLabel
        '
        Me.totalEmitidasLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.totalEmitidasLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalEmitidasLabel.ForeColor = System.Drawing.Color.White
        Me.totalEmitidasLabel.Location = New System.Drawing.Point(673, 9)
        Me.totalEmitidasLabel.Name = "totalEmitidasLabel"
        Me.totalEmitidasLabel.Size = New System.Drawing.Size(186, 15)
        Me.totalEmitidasLabel.TabIndex = 13
        Me.totalEmitidasLabel.Text = "Total de notas emitidas: 0"
        Me.totalEmitidasLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 17)
        Me.Label4.TabIndex = 162
        Me.Label4.Text = "Período de Emissão"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(868, 19)
        Me.Label2.TabIndex = 160
        Me.Label2.Text = "Consulta de notas emitidas no período determinado"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LightGray
        Me.Label3.Location = New System.Drawing.Point(12, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(868, 17)
        Me.Label3.TabIndex = 161
        Me.Label3.Text = "________________________________________________________________________________"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(137, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 17)
        Me.Label5.TabIndex = 163
        Me.Label5.Text = "*"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(868, 28)
        Me.Label1.TabIndex = 159
        Me.Label1.Text = "MOVIMENTAÇÃO DE NOTAS EMITIDAS"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'totalRecolherLabel
        '
        Me.totalRecolherLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.totalRecolherLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalRecolherLabel.ForeColor = System.Drawing.Color.White
        Me.totalRecolherLabel.Location = New System.Drawing.Point(605, 27)
        Me.totalRecolherLabel.Name = "totalRecolherLabel"
        Me.totalRecolherLabel.Size = New System.Drawing.Size(254, 15)
        Me.totalRecolherLabel.TabIndex = 14
        Me.totalRecolherLabel.Text = "Total a recolher: R$ 0,00"
        Me.totalRecolherLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtCpfCnpjPrestador
        '
        Me.TxtCpfCnpjPrestador.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCpfCnpjPrestador.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtCpfCnpjPrestador.Location = New System.Drawing.Point(270, 80)
        Me.TxtCpfCnpjPrestador.MaxLength = 14
        Me.TxtCpfCnpjPrestador.Name = "TxtCpfCnpjPrestador"
        Me.TxtCpfCnpjPrestador.Size = New System.Drawing.Size(127, 25)
        Me.TxtCpfCnpjPrestador.TabIndex = 156
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(268, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 17)
        Me.Label6.TabIndex = 166
        Me.Label6.Text = "CPF\CNPJ Prestador"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.Panel1.Controls.Add(Me.totalRecolherLabel)
        Me.Panel1.Controls.Add(Me.totalEmitidasLabel)
        Me.Panel1.Location = New System.Drawing.Point(15, 427)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(865, 49)
        Me.Panel1.TabIndex = 165
        '
        'buscarButton
        '
        Me.buscarButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.buscarButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.buscarButton.FlatAppearance.BorderSize = 0
        Me.buscarButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buscarButton.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buscarButton.ForeColor = System.Drawing.Color.White
        Me.buscarButton.Location = New System.Drawing.Point(804, 79)
        Me.buscarButton.Name = "buscarButton"
        Me.buscarButton.Size = New System.Drawing.Size(75, 24)
        Me.buscarButton.TabIndex = 158
        Me.buscarButton.Text = "Buscar"
        Me.buscarButton.UseVisualStyleBackColor = False
        '
        'GrParametros
        '
        Me.GrParametros.Controls.Add(Me.GroupBox1)
        Me.GrParametros.Location = New System.Drawing.Point(15, 110)
        Me.GrParametros.Name = "GrParametros"
        Me.GrParametros.Size = New System.Drawing.Size(864, 64)
        Me.GrParametros.TabIndex = 171
        Me.GrParametros.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaSimplesNao)
        Me.GroupBox1.Controls.Add(Me.RaSimplesSim)
        Me.GroupBox1.Controls.Add(Me.RaSimplesAmbos)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 49)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Simples Nacional"
        '
        'RaSimplesAmbos
        '
        Me.RaSimplesAmbos.AutoSize = True
        Me.RaSimplesAmbos.Checked = True
        Me.RaSimplesAmbos.Location = New System.Drawing.Point(11, 21)
        Me.RaSimplesAmbos.Name = "RaSimplesAmbos"
        Me.RaSimplesAmbos.Size = New System.Drawing.Size(57, 17)
        Me.RaSimplesAmbos.TabIndex = 0
        Me.RaSimplesAmbos.TabStop = True
        Me.RaSimplesAmbos.Text = "Ambos"
        Me.RaSimplesAmbos.UseVisualStyleBackColor = True
        '
        'RaSimplesSim
        '
        Me.RaSimplesSim.AutoSize = True
        Me.RaSimplesSim.Location = New System.Drawing.Point(72, 21)
        Me.RaSimplesSim.Name = "RaSimplesSim"
        Me.RaSimplesSim.Size = New System.Drawing.Size(42, 17)
        Me.RaSimplesSim.TabIndex = 1
        Me.RaSimplesSim.TabStop = True
        Me.RaSimplesSim.Text = "Sim"
        Me.RaSimplesSim.UseVisualStyleBackColor = True
        '
        'RaSimplesNao
        '
        Me.RaSimplesNao.AutoSize = True
        Me.RaSimplesNao.Location = New System.Drawing.Point(120, 21)
        Me.RaSimplesNao.Name = "RaSimplesNao"
        Me.RaSimplesNao.Size = New System.Drawing.Size(45, 17)
        Me.RaSimplesNao.TabIndex = 2
        Me.RaSimplesNao.TabStop = True
        Me.RaSimplesNao.Text = "Não"
        Me.RaSimplesNao.UseVisualStyleBackColor = True
        '
        'btnAtualizarDadosFiscaisPnl
        '
        Me.btnAtualizarDadosFiscaisPnl.BackColor = System.Drawing.Color.MidnightBlue
        Me.btnAtualizarDadosFiscaisPnl.FlatAppearance.BorderSize = 0
        Me.btnAtualizarDadosFiscaisPnl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAtualizarDadosFiscaisPnl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtualizarDadosFiscaisPnl.ForeColor = System.Drawing.Color.White
        Me.btnAtualizarDadosFiscaisPnl.Location = New System.Drawing.Point(366, 482)
        Me.btnAtualizarDadosFiscaisPnl.Name = "btnAtualizarDadosFiscaisPnl"
        Me.btnAtualizarDadosFiscaisPnl.Size = New System.Drawing.Size(172, 23)
        Me.btnAtualizarDadosFiscaisPnl.TabIndex = 172
        Me.btnAtualizarDadosFiscaisPnl.Text = "IMPRIMIR CONSULTA"
        Me.btnAtualizarDadosFiscaisPnl.UseVisualStyleBackColor = False
        '
        'FrmNfseMovimento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(892, 513)
        Me.Controls.Add(Me.btnAtualizarDadosFiscaisPnl)
        Me.Controls.Add(Me.GrParametros)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dtDataFinal)
        Me.Controls.Add(Me.dtDataInicial)
        Me.Controls.Add(Me.TxtDataFin)
        Me.Controls.Add(Me.TxtDataIni)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.TxtRazaoSocial)
        Me.Controls.Add(Me.notasGridControl)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCpfCnpjPrestador)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.buscarButton)
        Me.Name = "FrmNfseMovimento"
        Me.Text = "NFse - Movimentação de Notas"
        CType(Me.notasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.notasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GrParametros.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
