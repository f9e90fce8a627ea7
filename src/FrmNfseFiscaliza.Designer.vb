<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNfseFiscaliza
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNfseFiscaliza))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnBuscarPrestadores = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radSimples = New System.Windows.Forms.RadioButton()
        Me.radNenhum = New System.Windows.Forms.RadioButton()
        Me.radNotas = New System.Windows.Forms.RadioButton()
        Me.radBoleto = New System.Windows.Forms.RadioButton()
        Me.radEncerradas = New System.Windows.Forms.RadioButton()
        Me.radAtivas = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpDataReferencia = New System.Windows.Forms.DateTimePicker()
        Me.cboPrestadorRazaoSocial = New System.Windows.Forms.ComboBox()
        Me.txtPrestadorCpfCnpj = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grdFiscaliza = New DevExpress.XtraGrid.GridControl()
        Me.grdViewFiscaliza = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblTotalPrestadores = New System.Windows.Forms.Label()
        Me.btnAtualizarDadosFiscaisPnl = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlDetalhes = New System.Windows.Forms.Panel()
        Me.btnFecharDetalhes = New System.Windows.Forms.Button()
        Me.pnlDetTotais = New System.Windows.Forms.Panel()
        Me.lblEmitidas = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSistemaAntigo = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblAbertas = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCanceladas = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblFaturadas = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblPrestadorDetalhes = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.grdFiscaliza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdViewFiscaliza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.pnlDetalhes.SuspendLayout()
        Me.pnlDetTotais.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnBuscarPrestadores)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1048, 145)
        Me.Panel1.TabIndex = 0
        '
        'btnBuscarPrestadores
        '
        Me.btnBuscarPrestadores.BackColor = System.Drawing.Color.MidnightBlue
        Me.btnBuscarPrestadores.FlatAppearance.BorderSize = 0
        Me.btnBuscarPrestadores.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBuscarPrestadores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarPrestadores.ForeColor = System.Drawing.Color.White
        Me.btnBuscarPrestadores.Location = New System.Drawing.Point(913, 87)
        Me.btnBuscarPrestadores.Name = "btnBuscarPrestadores"
        Me.btnBuscarPrestadores.Size = New System.Drawing.Size(123, 45)
        Me.btnBuscarPrestadores.TabIndex = 2
        Me.btnBuscarPrestadores.Text = "BUSCAR PRESTADORES"
        Me.btnBuscarPrestadores.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radSimples)
        Me.GroupBox2.Controls.Add(Me.radNenhum)
        Me.GroupBox2.Controls.Add(Me.radNotas)
        Me.GroupBox2.Controls.Add(Me.radBoleto)
        Me.GroupBox2.Controls.Add(Me.radEncerradas)
        Me.GroupBox2.Controls.Add(Me.radAtivas)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(892, 51)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Parâmetros de exibição"
        '
        'radSimples
        '
        Me.radSimples.AutoSize = True
        Me.radSimples.Location = New System.Drawing.Point(725, 19)
        Me.radSimples.Name = "radSimples"
        Me.radSimples.Size = New System.Drawing.Size(152, 17)
        Me.radSimples.TabIndex = 5
        Me.radSimples.Text = "Optantes Simples Nacional"
        Me.radSimples.UseVisualStyleBackColor = True
        '
        'radNenhum
        '
        Me.radNenhum.AutoSize = True
        Me.radNenhum.Checked = True
        Me.radNenhum.Location = New System.Drawing.Point(16, 19)
        Me.radNenhum.Name = "radNenhum"
        Me.radNenhum.Size = New System.Drawing.Size(65, 17)
        Me.radNenhum.TabIndex = 0
        Me.radNenhum.TabStop = True
        Me.radNenhum.Text = "Nenhum"
        Me.radNenhum.UseVisualStyleBackColor = True
        '
        'radNotas
        '
        Me.radNotas.AutoSize = True
        Me.radNotas.Location = New System.Drawing.Point(517, 19)
        Me.radNotas.Name = "radNotas"
        Me.radNotas.Size = New System.Drawing.Size(202, 17)
        Me.radNotas.TabIndex = 4
        Me.radNotas.Text = "Não emitiram nota nos últimos 30 dias"
        Me.radNotas.UseVisualStyleBackColor = True
        '
        'radBoleto
        '
        Me.radBoleto.AutoSize = True
        Me.radBoleto.Location = New System.Drawing.Point(325, 19)
        Me.radBoleto.Name = "radBoleto"
        Me.radBoleto.Size = New System.Drawing.Size(186, 17)
        Me.radBoleto.TabIndex = 3
        Me.radBoleto.Text = "Empresas que não geraram boleto"
        Me.radBoleto.UseVisualStyleBackColor = True
        '
        'radEncerradas
        '
        Me.radEncerradas.AutoSize = True
        Me.radEncerradas.Location = New System.Drawing.Point(192, 19)
        Me.radEncerradas.Name = "radEncerradas"
        Me.radEncerradas.Size = New System.Drawing.Size(127, 17)
        Me.radEncerradas.TabIndex = 2
        Me.radEncerradas.Text = "Empresas encerradas"
        Me.radEncerradas.UseVisualStyleBackColor = True
        '
        'radAtivas
        '
        Me.radAtivas.AutoSize = True
        Me.radAtivas.Location = New System.Drawing.Point(84, 19)
        Me.radAtivas.Name = "radAtivas"
        Me.radAtivas.Size = New System.Drawing.Size(102, 17)
        Me.radAtivas.TabIndex = 1
        Me.radAtivas.Text = "Empresas ativas"
        Me.radAtivas.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpDataReferencia)
        Me.GroupBox1.Controls.Add(Me.cboPrestadorRazaoSocial)
        Me.GroupBox1.Controls.Add(Me.txtPrestadorCpfCnpj)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1024, 73)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros de busca: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(898, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Notas emitidas até"
        '
        'dtpDataReferencia
        '
        Me.dtpDataReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataReferencia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataReferencia.Location = New System.Drawing.Point(901, 36)
        Me.dtpDataReferencia.Name = "dtpDataReferencia"
        Me.dtpDataReferencia.Size = New System.Drawing.Size(118, 24)
        Me.dtpDataReferencia.TabIndex = 4
        '
        'cboPrestadorRazaoSocial
        '
        Me.cboPrestadorRazaoSocial.DropDownHeight = 200
        Me.cboPrestadorRazaoSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrestadorRazaoSocial.FormattingEnabled = True
        Me.cboPrestadorRazaoSocial.IntegralHeight = False
        Me.cboPrestadorRazaoSocial.Location = New System.Drawing.Point(164, 36)
        Me.cboPrestadorRazaoSocial.Name = "cboPrestadorRazaoSocial"
        Me.cboPrestadorRazaoSocial.Size = New System.Drawing.Size(728, 24)
        Me.cboPrestadorRazaoSocial.TabIndex = 2
        '
        'txtPrestadorCpfCnpj
        '
        Me.txtPrestadorCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrestadorCpfCnpj.Location = New System.Drawing.Point(9, 36)
        Me.txtPrestadorCpfCnpj.MaxLength = 14
        Me.txtPrestadorCpfCnpj.Name = "txtPrestadorCpfCnpj"
        Me.txtPrestadorCpfCnpj.Size = New System.Drawing.Size(149, 24)
        Me.txtPrestadorCpfCnpj.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(135, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "CPF/CNPJ Prestador"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.grdFiscaliza, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDetalhes, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 145)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 83.28612!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.71388!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1048, 414)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'grdFiscaliza
        '
        Me.grdFiscaliza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdFiscaliza.Location = New System.Drawing.Point(3, 3)
        Me.grdFiscaliza.MainView = Me.grdViewFiscaliza
        Me.grdFiscaliza.Name = "grdFiscaliza"
        Me.grdFiscaliza.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1})
        Me.grdFiscaliza.Size = New System.Drawing.Size(1042, 310)
        Me.grdFiscaliza.TabIndex = 0
        Me.grdFiscaliza.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grdViewFiscaliza})
        '
        'grdViewFiscaliza
        '
        Me.grdViewFiscaliza.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn7})
        Me.grdViewFiscaliza.GridControl = Me.grdFiscaliza
        Me.grdViewFiscaliza.Name = "grdViewFiscaliza"
        Me.grdViewFiscaliza.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.grdViewFiscaliza.OptionsView.ShowAutoFilterRow = True
        Me.grdViewFiscaliza.OptionsView.ShowGroupPanel = False
        Me.grdViewFiscaliza.OptionsView.ShowIndicator = False
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "CPF/CNPJ"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 0
        Me.GridColumn2.Width = 173
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Razão social"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 1
        Me.GridColumn3.Width = 473
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Última emissão"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 2
        Me.GridColumn4.Width = 116
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Dias sem emitir"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 3
        Me.GridColumn5.Width = 99
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Data encerramento"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 4
        Me.GridColumn6.Width = 122
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "Detalhar"
        Me.GridColumn7.ColumnEdit = Me.RepositoryItemButtonEdit1
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 5
        Me.GridColumn7.Width = 57
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        EditorButtonImageOptions1.Image = CType(resources.GetObject("EditorButtonImageOptions1.Image"), System.Drawing.Image)
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(EditorButtonImageOptions1, DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, CType(Nothing, DevExpress.Utils.SuperToolTip))})
        Me.RepositoryItemButtonEdit1.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        Me.RepositoryItemButtonEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblTotalPrestadores)
        Me.Panel3.Controls.Add(Me.btnAtualizarDadosFiscaisPnl)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(3, 384)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1042, 27)
        Me.Panel3.TabIndex = 2
        '
        'lblTotalPrestadores
        '
        Me.lblTotalPrestadores.AutoSize = True
        Me.lblTotalPrestadores.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPrestadores.Location = New System.Drawing.Point(284, 6)
        Me.lblTotalPrestadores.Name = "lblTotalPrestadores"
        Me.lblTotalPrestadores.Size = New System.Drawing.Size(0, 16)
        Me.lblTotalPrestadores.TabIndex = 1
        '
        'btnAtualizarDadosFiscaisPnl
        '
        Me.btnAtualizarDadosFiscaisPnl.BackColor = System.Drawing.Color.MidnightBlue
        Me.btnAtualizarDadosFiscaisPnl.FlatAppearance.BorderSize = 0
        Me.btnAtualizarDadosFiscaisPnl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAtualizarDadosFiscaisPnl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtualizarDadosFiscaisPnl.ForeColor = System.Drawing.Color.White
        Me.btnAtualizarDadosFiscaisPnl.Location = New System.Drawing.Point(864, 3)
        Me.btnAtualizarDadosFiscaisPnl.Name = "btnAtualizarDadosFiscaisPnl"
        Me.btnAtualizarDadosFiscaisPnl.Size = New System.Drawing.Size(172, 23)
        Me.btnAtualizarDadosFiscaisPnl.TabIndex = 2
        Me.btnAtualizarDadosFiscaisPnl.Text = "IMPRIMIR RELATÓRIO"
        Me.btnAtualizarDadosFiscaisPnl.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(286, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "TOTAL DE PRESTADORES LISTADOS: "
        '
        'pnlDetalhes
        '
        Me.pnlDetalhes.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlDetalhes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDetalhes.Controls.Add(Me.btnFecharDetalhes)
        Me.pnlDetalhes.Controls.Add(Me.pnlDetTotais)
        Me.pnlDetalhes.Controls.Add(Me.lblPrestadorDetalhes)
        Me.pnlDetalhes.Controls.Add(Me.Label10)
        Me.pnlDetalhes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetalhes.Location = New System.Drawing.Point(3, 319)
        Me.pnlDetalhes.Name = "pnlDetalhes"
        Me.pnlDetalhes.Size = New System.Drawing.Size(1042, 57)
        Me.pnlDetalhes.TabIndex = 1
        '
        'btnFecharDetalhes
        '
        Me.btnFecharDetalhes.FlatAppearance.BorderSize = 0
        Me.btnFecharDetalhes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFecharDetalhes.Location = New System.Drawing.Point(1025, -3)
        Me.btnFecharDetalhes.Name = "btnFecharDetalhes"
        Me.btnFecharDetalhes.Size = New System.Drawing.Size(13, 19)
        Me.btnFecharDetalhes.TabIndex = 3
        Me.btnFecharDetalhes.Text = "x"
        Me.btnFecharDetalhes.UseVisualStyleBackColor = True
        '
        'pnlDetTotais
        '
        Me.pnlDetTotais.Controls.Add(Me.lblEmitidas)
        Me.pnlDetTotais.Controls.Add(Me.Label3)
        Me.pnlDetTotais.Controls.Add(Me.lblSistemaAntigo)
        Me.pnlDetTotais.Controls.Add(Me.Label8)
        Me.pnlDetTotais.Controls.Add(Me.lblAbertas)
        Me.pnlDetTotais.Controls.Add(Me.Label7)
        Me.pnlDetTotais.Controls.Add(Me.lblCanceladas)
        Me.pnlDetTotais.Controls.Add(Me.Label6)
        Me.pnlDetTotais.Controls.Add(Me.lblFaturadas)
        Me.pnlDetTotais.Controls.Add(Me.Label5)
        Me.pnlDetTotais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDetTotais.Location = New System.Drawing.Point(0, 19)
        Me.pnlDetTotais.Name = "pnlDetTotais"
        Me.pnlDetTotais.Size = New System.Drawing.Size(1040, 36)
        Me.pnlDetTotais.TabIndex = 2
        Me.pnlDetTotais.Visible = False
        '
        'lblEmitidas
        '
        Me.lblEmitidas.AutoSize = True
        Me.lblEmitidas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitidas.Location = New System.Drawing.Point(984, 10)
        Me.lblEmitidas.Name = "lblEmitidas"
        Me.lblEmitidas.Size = New System.Drawing.Size(39, 16)
        Me.lblEmitidas.TabIndex = 9
        Me.lblEmitidas.Text = "Total"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(803, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(189, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "TOTAL NFS-E EMITIDAS: "
        '
        'lblSistemaAntigo
        '
        Me.lblSistemaAntigo.AutoSize = True
        Me.lblSistemaAntigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSistemaAntigo.Location = New System.Drawing.Point(758, 10)
        Me.lblSistemaAntigo.Name = "lblSistemaAntigo"
        Me.lblSistemaAntigo.Size = New System.Drawing.Size(39, 16)
        Me.lblSistemaAntigo.TabIndex = 7
        Me.lblSistemaAntigo.Text = "Total"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(620, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(146, 16)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "NOTAS V. ANTIGA: "
        '
        'lblAbertas
        '
        Me.lblAbertas.AutoSize = True
        Me.lblAbertas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbertas.Location = New System.Drawing.Point(167, 10)
        Me.lblAbertas.Name = "lblAbertas"
        Me.lblAbertas.Size = New System.Drawing.Size(39, 16)
        Me.lblAbertas.TabIndex = 1
        Me.lblAbertas.Text = "Total"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "NOTAS EM ABERTO: "
        '
        'lblCanceladas
        '
        Me.lblCanceladas.AutoSize = True
        Me.lblCanceladas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCanceladas.Location = New System.Drawing.Point(575, 10)
        Me.lblCanceladas.Name = "lblCanceladas"
        Me.lblCanceladas.Size = New System.Drawing.Size(39, 16)
        Me.lblCanceladas.TabIndex = 5
        Me.lblCanceladas.Text = "Total"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(411, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(172, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "NOTAS CANCELADAS: "
        '
        'lblFaturadas
        '
        Me.lblFaturadas.AutoSize = True
        Me.lblFaturadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFaturadas.Location = New System.Drawing.Point(366, 10)
        Me.lblFaturadas.Name = "lblFaturadas"
        Me.lblFaturadas.Size = New System.Drawing.Size(39, 16)
        Me.lblFaturadas.TabIndex = 3
        Me.lblFaturadas.Text = "Total"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(210, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(164, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "NOTAS FATURADAS: "
        '
        'lblPrestadorDetalhes
        '
        Me.lblPrestadorDetalhes.AutoSize = True
        Me.lblPrestadorDetalhes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrestadorDetalhes.Location = New System.Drawing.Point(113, 5)
        Me.lblPrestadorDetalhes.Name = "lblPrestadorDetalhes"
        Me.lblPrestadorDetalhes.Size = New System.Drawing.Size(0, 13)
        Me.lblPrestadorDetalhes.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Detalhes do prestador"
        '
        'GridColumn1
        '
        Me.GridColumn1.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.GridColumn1.Caption = "Detalhes"
        Me.GridColumn1.ImageAlignment = System.Drawing.StringAlignment.Center
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        Me.GridColumn1.Width = 62
        '
        'FrmNfseFiscaliza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1048, 561)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmNfseFiscaliza"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NFS-e: Fiscalização"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.grdFiscaliza, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdViewFiscaliza, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlDetalhes.ResumeLayout(False)
        Me.pnlDetalhes.PerformLayout()
        Me.pnlDetTotais.ResumeLayout(False)
        Me.pnlDetTotais.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboPrestadorRazaoSocial As ComboBox
    Friend WithEvents txtPrestadorCpfCnpj As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents dtpDataReferencia As DateTimePicker
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents radNotas As RadioButton
    Friend WithEvents radBoleto As RadioButton
    Friend WithEvents radEncerradas As RadioButton
    Friend WithEvents radAtivas As RadioButton
    Friend WithEvents radNenhum As RadioButton
    Friend WithEvents btnBuscarPrestadores As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdFiscaliza As DevExpress.XtraGrid.GridControl
    Friend WithEvents grdViewFiscaliza As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents Panel3 As Panel
    Friend WithEvents lblTotalPrestadores As Label
    Friend WithEvents btnAtualizarDadosFiscaisPnl As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents pnlDetalhes As Panel
    Friend WithEvents lblPrestadorDetalhes As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents pnlDetTotais As Panel
    Friend WithEvents lblSistemaAntigo As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblAbertas As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblCanceladas As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblFaturadas As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents radSimples As RadioButton
    Friend WithEvents btnFecharDetalhes As Button
    Friend WithEvents lblEmitidas As Label
    Friend WithEvents Label3 As Label
End Class
