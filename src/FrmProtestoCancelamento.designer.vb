<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmProtestoCancelamento
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProtestoCancelamento))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtData = New System.Windows.Forms.DateTimePicker()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtQtdeSelecionada = New System.Windows.Forms.TextBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.tipo_cancelamento = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.idProtestoDetalhe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idProtesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_remessa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codigo_cartorio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome_praca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.exercicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.certidao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.numero_protocolo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_protocolo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_importacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id_log = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btConsultar = New System.Windows.Forms.Button()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.btnCancelamento = New System.Windows.Forms.Button()
        Me.btnDesistencia = New System.Windows.Forms.Button()
        Me.cmbTipoProcedimento = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnAutCancel = New System.Windows.Forms.Button()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(185, 351)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Data Remessa"
        '
        'TxtData
        '
        Me.TxtData.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtData.Location = New System.Drawing.Point(188, 367)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.Size = New System.Drawing.Size(119, 24)
        Me.TxtData.TabIndex = 10
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(638, 8)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(52, 24)
        Me.TxtExercicio.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(415, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(217, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Certidões emitidas no exercício de:"
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Location = New System.Drawing.Point(12, 351)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(72, 17)
        Me.ch_sel.TabIndex = 6
        Me.ch_sel.Text = "Sel. Tudo"
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(87, 351)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Qtde Selecionada"
        '
        'txtQtdeSelecionada
        '
        Me.txtQtdeSelecionada.Enabled = False
        Me.txtQtdeSelecionada.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQtdeSelecionada.Location = New System.Drawing.Point(90, 367)
        Me.txtQtdeSelecionada.MaxLength = 15
        Me.txtQtdeSelecionada.Name = "txtQtdeSelecionada"
        Me.txtQtdeSelecionada.Size = New System.Drawing.Size(89, 24)
        Me.txtQtdeSelecionada.TabIndex = 8
        Me.txtQtdeSelecionada.Text = "0"
        Me.txtQtdeSelecionada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToOrderColumns = True
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.tipo_cancelamento, Me.idProtestoDetalhe, Me.idProtesto, Me.data_remessa, Me.codigo_cartorio, Me.nome_praca, Me.exercicio, Me.certidao, Me.contribuinte, Me.sistema, Me.cadastro, Me.valor, Me.numero_protocolo, Me.data_protocolo, Me.data_importacao, Me.Status, Me.id_log, Me.data_status, Me.status_id})
        Me.GridItens.Location = New System.Drawing.Point(12, 40)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(785, 305)
        Me.GridItens.TabIndex = 5
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.seleciona.Width = 25
        '
        'tipo_cancelamento
        '
        Me.tipo_cancelamento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.tipo_cancelamento.HeaderText = "tipo_cancelamento"
        Me.tipo_cancelamento.Items.AddRange(New Object() {" ", "Anuência do título", "Cancelamento Imediato"})
        Me.tipo_cancelamento.Name = "tipo_cancelamento"
        Me.tipo_cancelamento.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tipo_cancelamento.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.tipo_cancelamento.Visible = False
        '
        'idProtestoDetalhe
        '
        Me.idProtestoDetalhe.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.idProtestoDetalhe.HeaderText = "idProtestoDetalhe"
        Me.idProtestoDetalhe.Name = "idProtestoDetalhe"
        Me.idProtestoDetalhe.ReadOnly = True
        Me.idProtestoDetalhe.Visible = False
        '
        'idProtesto
        '
        Me.idProtesto.HeaderText = "Sequência Protesto"
        Me.idProtesto.Name = "idProtesto"
        Me.idProtesto.ReadOnly = True
        '
        'data_remessa
        '
        Me.data_remessa.HeaderText = "Dt. Remessa"
        Me.data_remessa.Name = "data_remessa"
        Me.data_remessa.ReadOnly = True
        Me.data_remessa.Width = 90
        '
        'codigo_cartorio
        '
        Me.codigo_cartorio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.codigo_cartorio.HeaderText = "Cod. Cartorio"
        Me.codigo_cartorio.Name = "codigo_cartorio"
        Me.codigo_cartorio.ReadOnly = True
        Me.codigo_cartorio.Width = 86
        '
        'nome_praca
        '
        Me.nome_praca.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.nome_praca.HeaderText = "N. Praça"
        Me.nome_praca.Name = "nome_praca"
        Me.nome_praca.ReadOnly = True
        Me.nome_praca.Width = 69
        '
        'exercicio
        '
        Me.exercicio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.exercicio.HeaderText = "Exercício"
        Me.exercicio.Name = "exercicio"
        Me.exercicio.ReadOnly = True
        Me.exercicio.Width = 77
        '
        'certidao
        '
        Me.certidao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.certidao.HeaderText = "Certidão"
        Me.certidao.Name = "certidao"
        Me.certidao.ReadOnly = True
        Me.certidao.Width = 71
        '
        'contribuinte
        '
        Me.contribuinte.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.contribuinte.HeaderText = "Contribuinte"
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.ReadOnly = True
        Me.contribuinte.Width = 88
        '
        'sistema
        '
        Me.sistema.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.ReadOnly = True
        Me.sistema.Width = 69
        '
        'cadastro
        '
        Me.cadastro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cadastro.HeaderText = "Cadastro"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.ReadOnly = True
        Me.cadastro.Width = 74
        '
        'valor
        '
        Me.valor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.valor.HeaderText = "Vr. Corrigido"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 82
        '
        'numero_protocolo
        '
        Me.numero_protocolo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.numero_protocolo.HeaderText = "Num. Protocolo"
        Me.numero_protocolo.Name = "numero_protocolo"
        Me.numero_protocolo.ReadOnly = True
        Me.numero_protocolo.Width = 96
        '
        'data_protocolo
        '
        Me.data_protocolo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.data_protocolo.HeaderText = "Dt.Protocolo"
        Me.data_protocolo.Name = "data_protocolo"
        Me.data_protocolo.ReadOnly = True
        Me.data_protocolo.Width = 91
        '
        'data_importacao
        '
        Me.data_importacao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.data_importacao.HeaderText = "Dt. Importação"
        Me.data_importacao.Name = "data_importacao"
        Me.data_importacao.ReadOnly = True
        Me.data_importacao.Width = 94
        '
        'Status
        '
        Me.Status.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.Width = 62
        '
        'id_log
        '
        Me.id_log.HeaderText = "id_log"
        Me.id_log.Name = "id_log"
        Me.id_log.ReadOnly = True
        Me.id_log.Visible = False
        '
        'data_status
        '
        Me.data_status.HeaderText = "data_status"
        Me.data_status.Name = "data_status"
        Me.data_status.ReadOnly = True
        Me.data_status.Visible = False
        '
        'status_id
        '
        Me.status_id.HeaderText = "status_id"
        Me.status_id.Name = "status_id"
        Me.status_id.Visible = False
        '
        'btConsultar
        '
        Me.btConsultar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btConsultar.Image = My.Resources.Resources.pesquisa
        Me.btConsultar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btConsultar.Location = New System.Drawing.Point(696, 6)
        Me.btConsultar.Name = "btConsultar"
        Me.btConsultar.Size = New System.Drawing.Size(101, 30)
        Me.btConsultar.TabIndex = 4
        Me.btConsultar.Text = "Consultar"
        Me.btConsultar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btConsultar.UseVisualStyleBackColor = True
        '
        'btLimpar
        '
        Me.btLimpar.Image = My.Resources.Resources.limpar
        Me.btLimpar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLimpar.Location = New System.Drawing.Point(731, 357)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(66, 35)
        Me.btLimpar.TabIndex = 13
        Me.btLimpar.Text = "Limpar"
        Me.btLimpar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btLimpar.UseVisualStyleBackColor = True
        '
        'btnCancelamento
        '
        Me.btnCancelamento.Image = My.Resources.Resources.ico_salvar
        Me.btnCancelamento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelamento.Location = New System.Drawing.Point(624, 357)
        Me.btnCancelamento.Name = "btnCancelamento"
        Me.btnCancelamento.Size = New System.Drawing.Size(101, 34)
        Me.btnCancelamento.TabIndex = 12
        Me.btnCancelamento.Text = "Gerar Arquivo Cancelamento"
        Me.btnCancelamento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelamento.UseVisualStyleBackColor = True
        Me.btnCancelamento.Visible = False
        '
        'btnDesistencia
        '
        Me.btnDesistencia.Image = My.Resources.Resources.ico_salvar
        Me.btnDesistencia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDesistencia.Location = New System.Drawing.Point(624, 357)
        Me.btnDesistencia.Name = "btnDesistencia"
        Me.btnDesistencia.Size = New System.Drawing.Size(101, 35)
        Me.btnDesistencia.TabIndex = 11
        Me.btnDesistencia.Text = "Gerar Arquivo Desistência"
        Me.btnDesistencia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDesistencia.UseVisualStyleBackColor = True
        Me.btnDesistencia.Visible = False
        '
        'cmbTipoProcedimento
        '
        Me.cmbTipoProcedimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoProcedimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoProcedimento.FormattingEnabled = True
        Me.cmbTipoProcedimento.Items.AddRange(New Object() {"DESISTÊNCIA", "CANCELAMENTO", "AUTORIZAÇÃO DE CANCELAMENTO"})
        Me.cmbTipoProcedimento.Location = New System.Drawing.Point(165, 8)
        Me.cmbTipoProcedimento.Name = "cmbTipoProcedimento"
        Me.cmbTipoProcedimento.Size = New System.Drawing.Size(234, 24)
        Me.cmbTipoProcedimento.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(147, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Tipo de procedimento: "
        '
        'BtnAutCancel
        '
        Me.BtnAutCancel.Image = My.Resources.Resources.ico_salvar
        Me.BtnAutCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAutCancel.Location = New System.Drawing.Point(624, 358)
        Me.BtnAutCancel.Name = "BtnAutCancel"
        Me.BtnAutCancel.Size = New System.Drawing.Size(101, 34)
        Me.BtnAutCancel.TabIndex = 14
        Me.BtnAutCancel.Text = "Gerar Arquivo Aut. Canc."
        Me.BtnAutCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAutCancel.UseVisualStyleBackColor = True
        Me.BtnAutCancel.Visible = False
        '
        'FrmProtestoCancelamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(809, 404)
        Me.Controls.Add(Me.BtnAutCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbTipoProcedimento)
        Me.Controls.Add(Me.btnDesistencia)
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.btnCancelamento)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtQtdeSelecionada)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.btConsultar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmProtestoCancelamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle de Protesto(s) - Cancelamento/Desistência"
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As Label
    Friend WithEvents TxtData As DateTimePicker
    Friend WithEvents TxtExercicio As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ch_sel As CheckBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtQtdeSelecionada As TextBox
    Friend WithEvents GridItens As DataGridView
    Friend WithEvents btConsultar As Button
    Friend WithEvents btLimpar As Button
    Friend WithEvents btnCancelamento As Button
    Friend WithEvents btnDesistencia As Button
    Friend WithEvents cmbTipoProcedimento As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents seleciona As DataGridViewCheckBoxColumn
    Friend WithEvents tipo_cancelamento As DataGridViewComboBoxColumn
    Friend WithEvents idProtestoDetalhe As DataGridViewTextBoxColumn
    Friend WithEvents idProtesto As DataGridViewTextBoxColumn
    Friend WithEvents data_remessa As DataGridViewTextBoxColumn
    Friend WithEvents codigo_cartorio As DataGridViewTextBoxColumn
    Friend WithEvents nome_praca As DataGridViewTextBoxColumn
    Friend WithEvents exercicio As DataGridViewTextBoxColumn
    Friend WithEvents certidao As DataGridViewTextBoxColumn
    Friend WithEvents contribuinte As DataGridViewTextBoxColumn
    Friend WithEvents sistema As DataGridViewTextBoxColumn
    Friend WithEvents cadastro As DataGridViewTextBoxColumn
    Friend WithEvents valor As DataGridViewTextBoxColumn
    Friend WithEvents numero_protocolo As DataGridViewTextBoxColumn
    Friend WithEvents data_protocolo As DataGridViewTextBoxColumn
    Friend WithEvents data_importacao As DataGridViewTextBoxColumn
    Friend WithEvents Status As DataGridViewTextBoxColumn
    Friend WithEvents id_log As DataGridViewTextBoxColumn
    Friend WithEvents data_status As DataGridViewTextBoxColumn
    Friend WithEvents status_id As DataGridViewTextBoxColumn
    Friend WithEvents BtnAutCancel As Button
End Class
