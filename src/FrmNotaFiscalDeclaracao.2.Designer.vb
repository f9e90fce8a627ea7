<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNotaFiscalDeclaracao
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
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.TxtCpfCnpjPrestador = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.totalEscrituradoLabel = New System.Windows.Forms.Label()
        Me.totalEmitidasLabel = New System.Windows.Forms.Label()
        Me.TxtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.totalISSLabel = New System.Windows.Forms.Label()
        Me.notasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.notasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.buscarButton = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.dtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbStatus = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.imprimirExtratoButton = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.notasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.notasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(779, 90)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 100
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'TxtCpfCnpjPrestador
        '
        Me.TxtCpfCnpjPrestador.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCpfCnpjPrestador.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtCpfCnpjPrestador.Location = New System.Drawing.Point(423, 90)
        Me.TxtCpfCnpjPrestador.MaxLength = 14
        Me.TxtCpfCnpjPrestador.Name = "TxtCpfCnpjPrestador"
        Me.TxtCpfCnpjPrestador.Size = New System.Drawing.Size(127, 25)
        Me.TxtCpfCnpjPrestador.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(421, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 17)
        Me.Label6.TabIndex = 93
        Me.Label6.Text = "CPF\CNPJ Prestador"
        '
        'totalEscrituradoLabel
        '
        Me.totalEscrituradoLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.totalEscrituradoLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalEscrituradoLabel.ForeColor = System.Drawing.Color.White
        Me.totalEscrituradoLabel.Location = New System.Drawing.Point(345, 27)
        Me.totalEscrituradoLabel.Name = "totalEscrituradoLabel"
        Me.totalEscrituradoLabel.Size = New System.Drawing.Size(254, 15)
        Me.totalEscrituradoLabel.TabIndex = 14
        Me.totalEscrituradoLabel.Text = "Total Escriturado: R$ 0,00"
        Me.totalEscrituradoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'TxtRazaoSocial
        '
        Me.TxtRazaoSocial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtRazaoSocial.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtRazaoSocial.Location = New System.Drawing.Point(555, 90)
        Me.TxtRazaoSocial.MaxLength = 0
        Me.TxtRazaoSocial.Name = "TxtRazaoSocial"
        Me.TxtRazaoSocial.Size = New System.Drawing.Size(224, 25)
        Me.TxtRazaoSocial.TabIndex = 94
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.Panel1.Controls.Add(Me.totalISSLabel)
        Me.Panel1.Controls.Add(Me.totalEscrituradoLabel)
        Me.Panel1.Controls.Add(Me.totalEmitidasLabel)
        Me.Panel1.Location = New System.Drawing.Point(15, 387)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(865, 49)
        Me.Panel1.TabIndex = 92
        '
        'totalISSLabel
        '
        Me.totalISSLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.totalISSLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalISSLabel.ForeColor = System.Drawing.Color.White
        Me.totalISSLabel.Location = New System.Drawing.Point(605, 27)
        Me.totalISSLabel.Name = "totalISSLabel"
        Me.totalISSLabel.Size = New System.Drawing.Size(254, 15)
        Me.totalISSLabel.TabIndex = 15
        Me.totalISSLabel.Text = "Total ISS: R$ 0,00"
        Me.totalISSLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'notasGridControl
        '
        Me.notasGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.notasGridControl.Location = New System.Drawing.Point(15, 121)
        Me.notasGridControl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.notasGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.notasGridControl.MainView = Me.notasGridView
        Me.notasGridControl.Name = "notasGridControl"
        Me.notasGridControl.Size = New System.Drawing.Size(865, 267)
        Me.notasGridControl.TabIndex = 91
        Me.notasGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.notasGridView})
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
        'buscarButton
        '
        Me.buscarButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.buscarButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.buscarButton.FlatAppearance.BorderSize = 0
        Me.buscarButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buscarButton.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buscarButton.ForeColor = System.Drawing.Color.White
        Me.buscarButton.Location = New System.Drawing.Point(809, 90)
        Me.buscarButton.Name = "buscarButton"
        Me.buscarButton.Size = New System.Drawing.Size(75, 24)
        Me.buscarButton.TabIndex = 4
        Me.buscarButton.Text = "Buscar"
        Me.buscarButton.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 17)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Período de Emissão"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(868, 19)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "Visualize gere extrato das declarações já realizadas"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LightGray
        Me.Label3.Location = New System.Drawing.Point(12, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(868, 17)
        Me.Label3.TabIndex = 85
        Me.Label3.Text = "________________________________________________________________________________"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(141, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 17)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "*"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(868, 28)
        Me.Label1.TabIndex = 81
        Me.Label1.Text = "DECLARAÇÕES"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtDataFinal
        '
        Me.dtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataFinal.Location = New System.Drawing.Point(244, 90)
        Me.dtDataFinal.Name = "dtDataFinal"
        Me.dtDataFinal.Size = New System.Drawing.Size(14, 24)
        Me.dtDataFinal.TabIndex = 152
        Me.dtDataFinal.TabStop = False
        '
        'dtDataInicial
        '
        Me.dtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataInicial.Location = New System.Drawing.Point(108, 90)
        Me.dtDataInicial.Name = "dtDataInicial"
        Me.dtDataInicial.Size = New System.Drawing.Size(14, 24)
        Me.dtDataInicial.TabIndex = 151
        Me.dtDataInicial.TabStop = False
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(150, 90)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(93, 24)
        Me.TxtDataFin.TabIndex = 1
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(13, 90)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(93, 24)
        Me.TxtDataIni.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(123, 93)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 17)
        Me.Label7.TabIndex = 153
        Me.Label7.Text = "até"
        '
        'CmbStatus
        '
        Me.CmbStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbStatus.FormattingEnabled = True
        Me.CmbStatus.Location = New System.Drawing.Point(263, 90)
        Me.CmbStatus.Name = "CmbStatus"
        Me.CmbStatus.Size = New System.Drawing.Size(154, 24)
        Me.CmbStatus.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(260, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 17)
        Me.Label8.TabIndex = 155
        Me.Label8.Text = "Status"
        '
        'imprimirExtratoButton
        '
        Me.imprimirExtratoButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.imprimirExtratoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imprimirExtratoButton.FlatAppearance.BorderSize = 0
        Me.imprimirExtratoButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.imprimirExtratoButton.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imprimirExtratoButton.ForeColor = System.Drawing.Color.White
        Me.imprimirExtratoButton.Location = New System.Drawing.Point(752, 442)
        Me.imprimirExtratoButton.Name = "imprimirExtratoButton"
        Me.imprimirExtratoButton.Size = New System.Drawing.Size(127, 24)
        Me.imprimirExtratoButton.TabIndex = 156
        Me.imprimirExtratoButton.Text = "Imprimir Extrato"
        Me.imprimirExtratoButton.UseVisualStyleBackColor = False
        '
        'FrmNotaFiscalDeclaracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(892, 480)
        Me.Controls.Add(Me.imprimirExtratoButton)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CmbStatus)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dtDataFinal)
        Me.Controls.Add(Me.dtDataInicial)
        Me.Controls.Add(Me.TxtDataFin)
        Me.Controls.Add(Me.TxtDataIni)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.TxtCpfCnpjPrestador)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtRazaoSocial)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.notasGridControl)
        Me.Controls.Add(Me.buscarButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmNotaFiscalDeclaracao"
        Me.Text = "Nota Fiscal - Declaração"
        Me.Panel1.ResumeLayout(False)
        CType(Me.notasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.notasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
