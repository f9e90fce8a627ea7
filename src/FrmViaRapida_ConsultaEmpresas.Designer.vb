<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViaRapida_ConsultaEmpresas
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
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViaRapida_ConsultaEmpresas))
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.cmbStatusLicenca = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnDetalhar = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPeriodoInicial = New System.Windows.Forms.DateTimePicker()
        Me.txtPeriodoFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDetalhar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnConsultar
        '
        Me.btnConsultar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConsultar.Image = My.Resources.Resources.pesquisa
        Me.btnConsultar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultar.Location = New System.Drawing.Point(448, 21)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(160, 29)
        Me.btnConsultar.TabIndex = 6
        Me.btnConsultar.Text = "Consultar Empresas "
        Me.btnConsultar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'cmbStatusLicenca
        '
        Me.cmbStatusLicenca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatusLicenca.Enabled = False
        Me.cmbStatusLicenca.FormattingEnabled = True
        Me.cmbStatusLicenca.Location = New System.Drawing.Point(9, 28)
        Me.cmbStatusLicenca.Name = "cmbStatusLicenca"
        Me.cmbStatusLicenca.Size = New System.Drawing.Size(197, 21)
        Me.cmbStatusLicenca.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(134, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Status da Solicitação"
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(9, 55)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.btnDetalhar})
        Me.GridConsulta.Size = New System.Drawing.Size(852, 320)
        Me.GridConsulta.TabIndex = 7
        Me.GridConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn5, Me.GridColumn2, Me.GridColumn3, Me.BandedGridColumn1, Me.BandedGridColumn2, Me.BandedGridColumn3, Me.BandedGridColumn4, Me.BandedGridColumn5, Me.BandedGridColumn6, Me.BandedGridColumn7, Me.GridColumn4})
        Me.GridView1.GridControl = Me.GridConsulta
        Me.GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridView1.OptionsPrint.AutoWidth = False
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Data Protocolo"
        Me.GridColumn1.FieldName = "DataHoraInclusao"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 2
        Me.GridColumn1.Width = 85
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Protocolo"
        Me.GridColumn5.FieldName = "NumeroProtocolo"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.OptionsColumn.ReadOnly = True
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 3
        Me.GridColumn5.Width = 85
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "CNPJ Empresa"
        Me.GridColumn2.FieldName = "Empresa.Cpnj"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 4
        Me.GridColumn2.Width = 95
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Nome Empresa"
        Me.GridColumn3.FieldName = "Empresa.NomeEmpresa"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.OptionsColumn.ReadOnly = True
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 5
        Me.GridColumn3.Width = 130
        '
        'BandedGridColumn1
        '
        Me.BandedGridColumn1.Caption = "Mei"
        Me.BandedGridColumn1.FieldName = "Empresa.Mei"
        Me.BandedGridColumn1.Name = "BandedGridColumn1"
        Me.BandedGridColumn1.OptionsColumn.AllowEdit = False
        Me.BandedGridColumn1.OptionsColumn.ReadOnly = True
        Me.BandedGridColumn1.Visible = True
        Me.BandedGridColumn1.VisibleIndex = 6
        Me.BandedGridColumn1.Width = 35
        '
        'BandedGridColumn2
        '
        Me.BandedGridColumn2.Caption = "Logradouro"
        Me.BandedGridColumn2.FieldName = "Empresa.Logradouro"
        Me.BandedGridColumn2.Name = "BandedGridColumn2"
        Me.BandedGridColumn2.OptionsColumn.AllowEdit = False
        Me.BandedGridColumn2.OptionsColumn.ReadOnly = True
        Me.BandedGridColumn2.Visible = True
        Me.BandedGridColumn2.VisibleIndex = 7
        Me.BandedGridColumn2.Width = 130
        '
        'BandedGridColumn3
        '
        Me.BandedGridColumn3.Caption = "Complemento"
        Me.BandedGridColumn3.FieldName = "Empresa.Complemento"
        Me.BandedGridColumn3.Name = "BandedGridColumn3"
        Me.BandedGridColumn3.OptionsColumn.AllowEdit = False
        Me.BandedGridColumn3.OptionsColumn.ReadOnly = True
        Me.BandedGridColumn3.Visible = True
        Me.BandedGridColumn3.VisibleIndex = 8
        Me.BandedGridColumn3.Width = 110
        '
        'BandedGridColumn4
        '
        Me.BandedGridColumn4.Caption = "Bairro"
        Me.BandedGridColumn4.FieldName = "Empresa.Bairro"
        Me.BandedGridColumn4.Name = "BandedGridColumn4"
        Me.BandedGridColumn4.OptionsColumn.AllowEdit = False
        Me.BandedGridColumn4.OptionsColumn.ReadOnly = True
        Me.BandedGridColumn4.Visible = True
        Me.BandedGridColumn4.VisibleIndex = 9
        Me.BandedGridColumn4.Width = 110
        '
        'BandedGridColumn5
        '
        Me.BandedGridColumn5.Caption = "CEP"
        Me.BandedGridColumn5.FieldName = "Empresa.Cep"
        Me.BandedGridColumn5.Name = "BandedGridColumn5"
        Me.BandedGridColumn5.OptionsColumn.AllowEdit = False
        Me.BandedGridColumn5.OptionsColumn.ReadOnly = True
        Me.BandedGridColumn5.Visible = True
        Me.BandedGridColumn5.VisibleIndex = 10
        '
        'BandedGridColumn6
        '
        Me.BandedGridColumn6.Caption = "Município"
        Me.BandedGridColumn6.FieldName = "Empresa.Municipio.Nome"
        Me.BandedGridColumn6.Name = "BandedGridColumn6"
        Me.BandedGridColumn6.OptionsColumn.AllowEdit = False
        Me.BandedGridColumn6.OptionsColumn.ReadOnly = True
        Me.BandedGridColumn6.Visible = True
        Me.BandedGridColumn6.VisibleIndex = 11
        Me.BandedGridColumn6.Width = 100
        '
        'BandedGridColumn7
        '
        Me.BandedGridColumn7.Caption = "UF"
        Me.BandedGridColumn7.FieldName = "Empresa.Municipio.Estado.Sigla"
        Me.BandedGridColumn7.Name = "BandedGridColumn7"
        Me.BandedGridColumn7.OptionsColumn.AllowEdit = False
        Me.BandedGridColumn7.OptionsColumn.ReadOnly = True
        Me.BandedGridColumn7.Visible = True
        Me.BandedGridColumn7.VisibleIndex = 12
        Me.BandedGridColumn7.Width = 35
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Detalhar"
        Me.GridColumn4.ColumnEdit = Me.btnDetalhar
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 1
        Me.GridColumn4.Width = 50
        '
        'btnDetalhar
        '
        Me.btnDetalhar.AutoHeight = False
        EditorButtonImageOptions1.Image = CType(resources.GetObject("EditorButtonImageOptions1.Image"), System.Drawing.Image)
        Me.btnDetalhar.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(EditorButtonImageOptions1, DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, CType(Nothing, DevExpress.Utils.SuperToolTip))})
        Me.btnDetalhar.Name = "btnDetalhar"
        Me.btnDetalhar.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'btnImportar
        '
        Me.btnImportar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportar.Location = New System.Drawing.Point(640, 381)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(221, 29)
        Me.btnImportar.TabIndex = 8
        Me.btnImportar.Text = "Importar Empresas Selecionadas"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(209, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Período Inicial"
        '
        'txtPeriodoInicial
        '
        Me.txtPeriodoInicial.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtPeriodoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeriodoInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtPeriodoInicial.Location = New System.Drawing.Point(212, 25)
        Me.txtPeriodoInicial.Name = "txtPeriodoInicial"
        Me.txtPeriodoInicial.Size = New System.Drawing.Size(112, 24)
        Me.txtPeriodoInicial.TabIndex = 3
        '
        'txtPeriodoFinal
        '
        Me.txtPeriodoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeriodoFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtPeriodoFinal.Location = New System.Drawing.Point(330, 25)
        Me.txtPeriodoFinal.Name = "txtPeriodoFinal"
        Me.txtPeriodoFinal.Size = New System.Drawing.Size(112, 24)
        Me.txtPeriodoFinal.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(327, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Período Final"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources.ico_imprimir
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(9, 381)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(181, 29)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Relatório de Importação"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'FrmViaRapida_ConsultaEmpresas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(870, 422)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPeriodoInicial)
        Me.Controls.Add(Me.txtPeriodoFinal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.GridConsulta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbStatusLicenca)
        Me.Controls.Add(Me.btnConsultar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmViaRapida_ConsultaEmpresas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Via Rápida Empresas - Importação de Empresas"
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDetalhar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents cmbStatusLicenca As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GridConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BandedGridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BandedGridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BandedGridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BandedGridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BandedGridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BandedGridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BandedGridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnDetalhar As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPeriodoInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPeriodoFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
