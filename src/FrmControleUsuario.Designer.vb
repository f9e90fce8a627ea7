<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmControleUsuario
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbUsuario = New System.Windows.Forms.ComboBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.textForm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nameForm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.incluir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.alterar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.excluir = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pesquisar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtQtdeSelecionada = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtQtdeTotal = New System.Windows.Forms.TextBox()
        Me.BtMarcar = New System.Windows.Forms.Button()
        Me.BtDesmarcar = New System.Windows.Forms.Button()
        Me.BtFormularios = New System.Windows.Forms.Button()
        Me.BtGravar = New System.Windows.Forms.Button()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Usuário"
        '
        'cmbUsuario
        '
        Me.cmbUsuario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsuario.Location = New System.Drawing.Point(70, 12)
        Me.cmbUsuario.Name = "cmbUsuario"
        Me.cmbUsuario.Size = New System.Drawing.Size(300, 21)
        Me.cmbUsuario.TabIndex = 0
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.id, Me.textForm, Me.nameForm, Me.incluir, Me.alterar, Me.excluir, Me.pesquisar})
        Me.GridItens.Location = New System.Drawing.Point(12, 42)
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.Size = New System.Drawing.Size(760, 400)
        Me.GridItens.TabIndex = 1
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "Liberado"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 60
        '
        'id
        '
        Me.id.HeaderText = "Id"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Width = 40
        '
        'textForm
        '
        Me.textForm.HeaderText = "Tela"
        Me.textForm.Name = "textForm"
        Me.textForm.ReadOnly = True
        Me.textForm.Width = 250
        '
        'nameForm
        '
        Me.nameForm.HeaderText = "Formulário"
        Me.nameForm.Name = "nameForm"
        Me.nameForm.ReadOnly = True
        Me.nameForm.Width = 170
        '
        'incluir
        '
        Me.incluir.HeaderText = "Incluir"
        Me.incluir.Name = "incluir"
        Me.incluir.Width = 55
        '
        'alterar
        '
        Me.alterar.HeaderText = "Alterar"
        Me.alterar.Name = "alterar"
        Me.alterar.Width = 55
        '
        'excluir
        '
        Me.excluir.HeaderText = "Excluir"
        Me.excluir.Name = "excluir"
        Me.excluir.Width = 55
        '
        'pesquisar
        '
        Me.pesquisar.HeaderText = "Pesquisar"
        Me.pesquisar.Name = "pesquisar"
        Me.pesquisar.Width = 60
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 455)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Selecionados"
        '
        'txtQtdeSelecionada
        '
        Me.txtQtdeSelecionada.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtQtdeSelecionada.Location = New System.Drawing.Point(90, 452)
        Me.txtQtdeSelecionada.Name = "txtQtdeSelecionada"
        Me.txtQtdeSelecionada.ReadOnly = True
        Me.txtQtdeSelecionada.Size = New System.Drawing.Size(50, 20)
        Me.txtQtdeSelecionada.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(150, 455)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Total"
        '
        'txtQtdeTotal
        '
        Me.txtQtdeTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtQtdeTotal.Location = New System.Drawing.Point(190, 452)
        Me.txtQtdeTotal.Name = "txtQtdeTotal"
        Me.txtQtdeTotal.ReadOnly = True
        Me.txtQtdeTotal.Size = New System.Drawing.Size(50, 20)
        Me.txtQtdeTotal.TabStop = False
        '
        'BtMarcar
        '
        Me.BtMarcar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtMarcar.Location = New System.Drawing.Point(352, 450)
        Me.BtMarcar.Name = "BtMarcar"
        Me.BtMarcar.Size = New System.Drawing.Size(100, 25)
        Me.BtMarcar.TabIndex = 2
        Me.BtMarcar.Text = "Marcar Todos"
        Me.BtMarcar.UseVisualStyleBackColor = True
        '
        'BtDesmarcar
        '
        Me.BtDesmarcar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtDesmarcar.Location = New System.Drawing.Point(458, 450)
        Me.BtDesmarcar.Name = "BtDesmarcar"
        Me.BtDesmarcar.Size = New System.Drawing.Size(100, 25)
        Me.BtDesmarcar.TabIndex = 3
        Me.BtDesmarcar.Text = "Desmarcar Todos"
        Me.BtDesmarcar.UseVisualStyleBackColor = True
        '
        'BtFormularios
        '
        Me.BtFormularios.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtFormularios.Location = New System.Drawing.Point(564, 450)
        Me.BtFormularios.Name = "BtFormularios"
        Me.BtFormularios.Size = New System.Drawing.Size(120, 25)
        Me.BtFormularios.TabIndex = 4
        Me.BtFormularios.Text = "Atualizar Telas"
        Me.BtFormularios.UseVisualStyleBackColor = True
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtGravar.Location = New System.Drawing.Point(690, 450)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(82, 25)
        Me.BtGravar.TabIndex = 5
        Me.BtGravar.Text = "Gravar"
        Me.BtGravar.UseVisualStyleBackColor = True
        '
        'FrmControleUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 485)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.cmbUsuario, Me.GridItens, Me.Label2, Me.txtQtdeSelecionada,
            Me.Label3, Me.txtQtdeTotal, Me.BtMarcar, Me.BtDesmarcar, Me.BtFormularios, Me.BtGravar})
        Me.Name = "FrmControleUsuario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle de Usuário - Permissões por Tela"
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbUsuario As System.Windows.Forms.ComboBox
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents seleciona As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents textForm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nameForm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents incluir As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents alterar As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents excluir As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents pesquisar As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtQtdeSelecionada As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtQtdeTotal As System.Windows.Forms.TextBox
    Friend WithEvents BtMarcar As System.Windows.Forms.Button
    Friend WithEvents BtDesmarcar As System.Windows.Forms.Button
    Friend WithEvents BtFormularios As System.Windows.Forms.Button
    Friend WithEvents BtGravar As System.Windows.Forms.Button
End Class
