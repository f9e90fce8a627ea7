<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViaRapida_ConsultaEmpresas_RedeSim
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
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViaRapida_ConsultaEmpresas_RedeSim))
        Me.gvEnderecosViabilidade = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridProtocolos = New DevExpress.XtraGrid.GridControl()
        Me.gvProcotolo = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gvCnaes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.lbDataReferencia = New System.Windows.Forms.Label()
        Me.txtDataReferencia = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbProtocolo = New System.Windows.Forms.RadioButton()
        Me.rbData = New System.Windows.Forms.RadioButton()
        Me.txtNumeroProtocolo = New System.Windows.Forms.TextBox()
        Me.lbNumeroProtocolo = New System.Windows.Forms.Label()
        Me.btnRelatorio = New System.Windows.Forms.Button()
        CType(Me.gvEnderecosViabilidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridProtocolos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProcotolo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCnaes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gvEnderecosViabilidade
        '
        Me.gvEnderecosViabilidade.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn5, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumn10})
        Me.gvEnderecosViabilidade.GridControl = Me.GridProtocolos
        Me.gvEnderecosViabilidade.Name = "gvEnderecosViabilidade"
        Me.gvEnderecosViabilidade.OptionsDetail.ShowDetailTabs = False
        Me.gvEnderecosViabilidade.OptionsView.ShowGroupPanel = False
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Logradouro"
        Me.GridColumn5.FieldName = "Logradouro"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 0
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Número"
        Me.GridColumn6.FieldName = "Numero"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 1
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "Bairro"
        Me.GridColumn7.FieldName = "Bairro"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.OptionsColumn.AllowEdit = False
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 2
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "Cep"
        Me.GridColumn8.FieldName = "CEP"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.OptionsColumn.AllowEdit = False
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 3
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "Município"
        Me.GridColumn9.FieldName = "Municipio.Descricao"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.OptionsColumn.AllowEdit = False
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 4
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "UF"
        Me.GridColumn10.FieldName = "UF"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.OptionsColumn.AllowEdit = False
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 5
        '
        'GridProtocolos
        '
        GridLevelNode1.LevelTemplate = Me.gvEnderecosViabilidade
        GridLevelNode2.LevelTemplate = Me.gvCnaes
        GridLevelNode2.RelationName = "DetalhesCnaes"
        GridLevelNode1.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode2})
        GridLevelNode1.RelationName = "DetalhesEndereco"
        Me.GridProtocolos.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.GridProtocolos.Location = New System.Drawing.Point(12, 56)
        Me.GridProtocolos.MainView = Me.gvProcotolo
        Me.GridProtocolos.Name = "GridProtocolos"
        Me.GridProtocolos.Size = New System.Drawing.Size(911, 370)
        Me.GridProtocolos.TabIndex = 6
        Me.GridProtocolos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProcotolo, Me.gvCnaes, Me.gvEnderecosViabilidade})
        '
        'gvProcotolo
        '
        Me.gvProcotolo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4})
        Me.gvProcotolo.GridControl = Me.GridProtocolos
        Me.gvProcotolo.Name = "gvProcotolo"
        Me.gvProcotolo.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.[Default]
        Me.gvProcotolo.OptionsDetail.ShowDetailTabs = False
        Me.gvProcotolo.OptionsSelection.MultiSelect = True
        Me.gvProcotolo.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gvProcotolo.OptionsView.ShowGroupPanel = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Protocolo"
        Me.GridColumn1.FieldName = "ProtocoloViabilidade"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 1
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Validade viabilidade"
        Me.GridColumn2.FieldName = "ValidadeViabilidade"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 2
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "CNPJ"
        Me.GridColumn3.FieldName = "CNPJ"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 3
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Razão social"
        Me.GridColumn4.FieldName = "RazaoSocial"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 4
        '
        'gvCnaes
        '
        Me.gvCnaes.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn11, Me.GridColumn12, Me.GridColumn13, Me.GridColumn14})
        Me.gvCnaes.GridControl = Me.GridProtocolos
        Me.gvCnaes.Name = "gvCnaes"
        Me.gvCnaes.OptionsDetail.ShowDetailTabs = False
        Me.gvCnaes.OptionsView.ShowGroupPanel = False
        '
        'GridColumn11
        '
        Me.GridColumn11.Caption = "CNAE"
        Me.GridColumn11.FieldName = "Codigo"
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.OptionsColumn.AllowEdit = False
        Me.GridColumn11.Visible = True
        Me.GridColumn11.VisibleIndex = 0
        '
        'GridColumn12
        '
        Me.GridColumn12.Caption = "Descrição"
        Me.GridColumn12.FieldName = "Descricao"
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.OptionsColumn.AllowEdit = False
        Me.GridColumn12.Visible = True
        Me.GridColumn12.VisibleIndex = 1
        '
        'GridColumn13
        '
        Me.GridColumn13.Caption = "Exercida no local"
        Me.GridColumn13.FieldName = "ExercidaNoLocal"
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.OptionsColumn.AllowEdit = False
        Me.GridColumn13.Visible = True
        Me.GridColumn13.VisibleIndex = 2
        '
        'GridColumn14
        '
        Me.GridColumn14.Caption = "Selecionada para licenciamento"
        Me.GridColumn14.FieldName = "SelecionadaParaLicenciamento"
        Me.GridColumn14.Name = "GridColumn14"
        Me.GridColumn14.OptionsColumn.AllowEdit = False
        Me.GridColumn14.Visible = True
        Me.GridColumn14.VisibleIndex = 3
        '
        'btnConsultar
        '
        Me.btnConsultar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConsultar.Image = My.Resources.Resources.pesquisa
        Me.btnConsultar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultar.Location = New System.Drawing.Point(403, 21)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(160, 29)
        Me.btnConsultar.TabIndex = 5
        Me.btnConsultar.Text = "Consultar Empresas "
        Me.btnConsultar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportar.Image = My.Resources.Resources.icon_primary_confirma1
        Me.btnImportar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImportar.Location = New System.Drawing.Point(689, 432)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(234, 29)
        Me.btnImportar.TabIndex = 7
        Me.btnImportar.Text = "Importar Empresas Selecionadas"
        Me.btnImportar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'lbDataReferencia
        '
        Me.lbDataReferencia.AutoSize = True
        Me.lbDataReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDataReferencia.Location = New System.Drawing.Point(254, 5)
        Me.lbDataReferencia.Name = "lbDataReferencia"
        Me.lbDataReferencia.Size = New System.Drawing.Size(100, 16)
        Me.lbDataReferencia.TabIndex = 1
        Me.lbDataReferencia.Text = "Data referência"
        '
        'txtDataReferencia
        '
        Me.txtDataReferencia.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtDataReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataReferencia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataReferencia.Location = New System.Drawing.Point(257, 23)
        Me.txtDataReferencia.Name = "txtDataReferencia"
        Me.txtDataReferencia.Size = New System.Drawing.Size(140, 26)
        Me.txtDataReferencia.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbProtocolo)
        Me.GroupBox1.Controls.Add(Me.rbData)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 37)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Consultar por: "
        '
        'rbProtocolo
        '
        Me.rbProtocolo.AutoSize = True
        Me.rbProtocolo.Location = New System.Drawing.Point(127, 14)
        Me.rbProtocolo.Name = "rbProtocolo"
        Me.rbProtocolo.Size = New System.Drawing.Size(112, 17)
        Me.rbProtocolo.TabIndex = 1
        Me.rbProtocolo.Text = "Número protocolo "
        Me.rbProtocolo.UseVisualStyleBackColor = True
        '
        'rbData
        '
        Me.rbData.AutoSize = True
        Me.rbData.Checked = True
        Me.rbData.Location = New System.Drawing.Point(7, 14)
        Me.rbData.Name = "rbData"
        Me.rbData.Size = New System.Drawing.Size(113, 17)
        Me.rbData.TabIndex = 0
        Me.rbData.TabStop = True
        Me.rbData.Text = "Protocolos abertos"
        Me.rbData.UseVisualStyleBackColor = True
        '
        'txtNumeroProtocolo
        '
        Me.txtNumeroProtocolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroProtocolo.Location = New System.Drawing.Point(257, 23)
        Me.txtNumeroProtocolo.Name = "txtNumeroProtocolo"
        Me.txtNumeroProtocolo.Size = New System.Drawing.Size(140, 26)
        Me.txtNumeroProtocolo.TabIndex = 4
        Me.txtNumeroProtocolo.Visible = False
        '
        'lbNumeroProtocolo
        '
        Me.lbNumeroProtocolo.AutoSize = True
        Me.lbNumeroProtocolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroProtocolo.Location = New System.Drawing.Point(254, 5)
        Me.lbNumeroProtocolo.Name = "lbNumeroProtocolo"
        Me.lbNumeroProtocolo.Size = New System.Drawing.Size(116, 16)
        Me.lbNumeroProtocolo.TabIndex = 3
        Me.lbNumeroProtocolo.Text = "Número protocolo"
        Me.lbNumeroProtocolo.Visible = False
        '
        'btnRelatorio
        '
        Me.btnRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRelatorio.Image = My.Resources.Resources.ico_imprimir
        Me.btnRelatorio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRelatorio.Location = New System.Drawing.Point(12, 432)
        Me.btnRelatorio.Name = "btnRelatorio"
        Me.btnRelatorio.Size = New System.Drawing.Size(182, 29)
        Me.btnRelatorio.TabIndex = 8
        Me.btnRelatorio.Text = "Relatório de Importação"
        Me.btnRelatorio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRelatorio.UseVisualStyleBackColor = True
        '
        'FrmViaRapida_ConsultaEmpresas_RedeSim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(935, 473)
        Me.Controls.Add(Me.btnRelatorio)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GridProtocolos)
        Me.Controls.Add(Me.lbDataReferencia)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.btnConsultar)
        Me.Controls.Add(Me.lbNumeroProtocolo)
        Me.Controls.Add(Me.txtDataReferencia)
        Me.Controls.Add(Me.txtNumeroProtocolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmViaRapida_ConsultaEmpresas_RedeSim"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Via Rápida Empresas - Importação de Empresas"
        CType(Me.gvEnderecosViabilidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridProtocolos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProcotolo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCnaes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents lbDataReferencia As System.Windows.Forms.Label
    Friend WithEvents txtDataReferencia As System.Windows.Forms.DateTimePicker
    Friend WithEvents GridProtocolos As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProcotolo As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvEnderecosViabilidade As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvCnaes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbProtocolo As System.Windows.Forms.RadioButton
    Friend WithEvents rbData As System.Windows.Forms.RadioButton
    Friend WithEvents txtNumeroProtocolo As System.Windows.Forms.TextBox
    Friend WithEvents lbNumeroProtocolo As System.Windows.Forms.Label
    Friend WithEvents btnRelatorio As System.Windows.Forms.Button
End Class
