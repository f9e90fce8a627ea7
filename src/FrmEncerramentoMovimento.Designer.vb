<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEncerramentoMovimento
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEncerramentoMovimento))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.referenciaComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.buscarButton = New System.Windows.Forms.Button()
        Me.notasGridControl = New DevExpress.XtraGrid.GridControl()
        Me.notasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.totalRecolherLabel = New System.Windows.Forms.Label()
        Me.totalEmitidasLabel = New System.Windows.Forms.Label()
        Me.dataTextBox = New System.Windows.Forms.TextBox()
        Me.encerrarMovimentoButton = New System.Windows.Forms.Button()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.TxtCpfCnpjPrestador = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        CType(Me.referenciaComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.notasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.notasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(868, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ENCERRAMENTO DE MOVIMENTO"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(868, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Gere a guia de recolhimento para as notas emitidas"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LightGray
        Me.Label3.Location = New System.Drawing.Point(12, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(868, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "________________________________________________________________________________"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'referenciaComboBox
        '
        Me.referenciaComboBox.Location = New System.Drawing.Point(65, 83)
        Me.referenciaComboBox.Name = "referenciaComboBox"
        Me.referenciaComboBox.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.referenciaComboBox.Properties.Appearance.Options.UseFont = True
        Me.referenciaComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.referenciaComboBox.Properties.DropDownRows = 12
        Me.referenciaComboBox.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.referenciaComboBox.Size = New System.Drawing.Size(126, 24)
        Me.referenciaComboBox.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(139, 17)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Ano e Mês Referência"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(151, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 17)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "*"
        '
        'buscarButton
        '
        Me.buscarButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.buscarButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.buscarButton.FlatAppearance.BorderSize = 0
        Me.buscarButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buscarButton.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buscarButton.ForeColor = System.Drawing.Color.White
        Me.buscarButton.Location = New System.Drawing.Point(804, 82)
        Me.buscarButton.Name = "buscarButton"
        Me.buscarButton.Size = New System.Drawing.Size(75, 24)
        Me.buscarButton.TabIndex = 3
        Me.buscarButton.Text = "Buscar"
        Me.buscarButton.UseVisualStyleBackColor = False
        '
        'notasGridControl
        '
        Me.notasGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.notasGridControl.Location = New System.Drawing.Point(15, 114)
        Me.notasGridControl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.notasGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.notasGridControl.MainView = Me.notasGridView
        Me.notasGridControl.Name = "notasGridControl"
        Me.notasGridControl.Size = New System.Drawing.Size(865, 272)
        Me.notasGridControl.TabIndex = 7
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
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.Panel1.Controls.Add(Me.totalRecolherLabel)
        Me.Panel1.Controls.Add(Me.totalEmitidasLabel)
        Me.Panel1.Location = New System.Drawing.Point(15, 385)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(865, 49)
        Me.Panel1.TabIndex = 8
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
        'dataTextBox
        '
        Me.dataTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataTextBox.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.dataTextBox.Location = New System.Drawing.Point(651, 446)
        Me.dataTextBox.Name = "dataTextBox"
        Me.dataTextBox.Size = New System.Drawing.Size(92, 25)
        Me.dataTextBox.TabIndex = 3
        '
        'encerrarMovimentoButton
        '
        Me.encerrarMovimentoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.encerrarMovimentoButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.encerrarMovimentoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.encerrarMovimentoButton.FlatAppearance.BorderSize = 0
        Me.encerrarMovimentoButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.encerrarMovimentoButton.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.encerrarMovimentoButton.ForeColor = System.Drawing.Color.White
        Me.encerrarMovimentoButton.Location = New System.Drawing.Point(749, 446)
        Me.encerrarMovimentoButton.Name = "encerrarMovimentoButton"
        Me.encerrarMovimentoButton.Size = New System.Drawing.Size(130, 25)
        Me.encerrarMovimentoButton.TabIndex = 4
        Me.encerrarMovimentoButton.Text = "Encerrar Movimento"
        Me.encerrarMovimentoButton.UseVisualStyleBackColor = False
        '
        'TxtAno
        '
        Me.TxtAno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAno.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtAno.Location = New System.Drawing.Point(15, 83)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(42, 25)
        Me.TxtAno.TabIndex = 0
        '
        'TxtCpfCnpjPrestador
        '
        Me.TxtCpfCnpjPrestador.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCpfCnpjPrestador.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtCpfCnpjPrestador.Location = New System.Drawing.Point(197, 82)
        Me.TxtCpfCnpjPrestador.MaxLength = 14
        Me.TxtCpfCnpjPrestador.Name = "TxtCpfCnpjPrestador"
        Me.TxtCpfCnpjPrestador.Size = New System.Drawing.Size(127, 25)
        Me.TxtCpfCnpjPrestador.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(195, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 17)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "CPF\CNPJ Prestador"
        '
        'TxtRazaoSocial
        '
        Me.TxtRazaoSocial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtRazaoSocial.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.TxtRazaoSocial.Location = New System.Drawing.Point(330, 82)
        Me.TxtRazaoSocial.MaxLength = 0
        Me.TxtRazaoSocial.Name = "TxtRazaoSocial"
        Me.TxtRazaoSocial.Size = New System.Drawing.Size(427, 25)
        Me.TxtRazaoSocial.TabIndex = 11
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(760, 82)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 79
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'FrmEncerramentoMovimento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(892, 480)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.TxtRazaoSocial)
        Me.Controls.Add(Me.TxtCpfCnpjPrestador)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtAno)
        Me.Controls.Add(Me.encerrarMovimentoButton)
        Me.Controls.Add(Me.dataTextBox)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.notasGridControl)
        Me.Controls.Add(Me.buscarButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.referenciaComboBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmEncerramentoMovimento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Encerrar Movimento"
        CType(Me.referenciaComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.notasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.notasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents referenciaComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents buscarButton As System.Windows.Forms.Button
    Friend WithEvents notasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents notasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dataTextBox As System.Windows.Forms.TextBox
    Friend WithEvents encerrarMovimentoButton As System.Windows.Forms.Button
    Friend WithEvents totalRecolherLabel As System.Windows.Forms.Label
    Friend WithEvents totalEmitidasLabel As System.Windows.Forms.Label
    Friend WithEvents TxtAno As TextBox
    Friend WithEvents TxtCpfCnpjPrestador As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtRazaoSocial As TextBox
    Friend WithEvents btnImprimir As Button
End Class
