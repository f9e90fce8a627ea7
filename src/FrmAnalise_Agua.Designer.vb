<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAnalise_Agua
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtUltimo = New System.Windows.Forms.ToolStripButton()
        Me.BtProximo = New System.Windows.Forms.ToolStripButton()
        Me.BtAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbSetor = New System.Windows.Forms.ComboBox()
        Me.ChTodos = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtValor1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtValor2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtValor3 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtValor4 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtValor5 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtValor6 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtValor7 = New System.Windows.Forms.TextBox()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.LblParam = New System.Windows.Forms.Label()
        Me.TxtParam = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(654, 25)
        Me.ToolBotoes.TabIndex = 0
        '
        'BtNovo
        '
        Me.BtNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtNovo.Name = "BtNovo"
        Me.BtNovo.Text = "Novo"
        Me.BtNovo.ToolTipText = "Incluir Novo Registro"
        '
        'BtAlterar
        '
        Me.BtAlterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtAlterar.Name = "BtAlterar"
        Me.BtAlterar.Text = "Alterar"
        Me.BtAlterar.ToolTipText = "Alterar um registro"
        '
        'BtSalvar
        '
        Me.BtSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtSalvar.Name = "BtSalvar"
        Me.BtSalvar.Text = "Salvar"
        Me.BtSalvar.ToolTipText = "Salvar Registro"
        '
        'BtExcluir
        '
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Text = "Excluir"
        Me.BtExcluir.ToolTipText = "Excluir Registro"
        '
        'BtCancela
        '
        Me.BtCancela.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtCancela.Name = "BtCancela"
        Me.BtCancela.Text = "Cancelar"
        Me.BtCancela.ToolTipText = "Cancela Operação"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BtUltimo
        '
        Me.BtUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtUltimo.Name = "BtUltimo"
        Me.BtUltimo.Text = "Último"
        Me.BtUltimo.ToolTipText = "Mover para o Último"
        '
        'BtProximo
        '
        Me.BtProximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtProximo.Name = "BtProximo"
        Me.BtProximo.Text = "Próximo"
        Me.BtProximo.ToolTipText = "Mover para o Próximo"
        '
        'BtAnterior
        '
        Me.BtAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtAnterior.Name = "BtAnterior"
        Me.BtAnterior.Text = "Anterior"
        Me.BtAnterior.ToolTipText = "Mover para o Anterior"
        '
        'BtPrimeiro
        '
        Me.BtPrimeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtPrimeiro.Name = "BtPrimeiro"
        Me.BtPrimeiro.Text = "Primeiro"
        Me.BtPrimeiro.ToolTipText = "Mover para o Primeiro"
        '
        'BtPesquisar
        '
        Me.BtPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtPesquisar.Name = "BtPesquisar"
        Me.BtPesquisar.Text = "Pesquisar"
        Me.BtPesquisar.ToolTipText = "Pesquisa Itens Cadastrados"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtExercicio, Me.Label2, Me.TxtMes, Me.Label3, Me.CmbSetor, Me.ChTodos, Me.Label4, Me.TxtValor1, Me.Label5, Me.TxtValor2, Me.Label6, Me.TxtValor3, Me.Label7, Me.TxtValor4, Me.Label8, Me.TxtValor5, Me.Label9, Me.TxtValor6, Me.Label10, Me.TxtValor7})
        Me.Frame.Location = New System.Drawing.Point(4, 31)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(645, 150)
        Me.Frame.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 8)
        Me.Label1.Text = "Exercício *"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Location = New System.Drawing.Point(5, 26)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Size = New System.Drawing.Size(70, 20)
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(85, 8)
        Me.Label2.Text = "Mês *"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        '
        'TxtMes
        '
        Me.TxtMes.Location = New System.Drawing.Point(85, 26)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Size = New System.Drawing.Size(40, 20)
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(135, 8)
        Me.Label3.Text = "Setor *"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        '
        'CmbSetor
        '
        Me.CmbSetor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSetor.Location = New System.Drawing.Point(135, 25)
        Me.CmbSetor.Size = New System.Drawing.Size(340, 21)
        Me.CmbSetor.Name = "CmbSetor"
        Me.CmbSetor.TabIndex = 6
        '
        'ChTodos
        '
        Me.ChTodos.AutoSize = True
        Me.ChTodos.Location = New System.Drawing.Point(490, 27)
        Me.ChTodos.Text = "Todos os Setores"
        Me.ChTodos.Name = "ChTodos"
        Me.ChTodos.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 58)
        Me.Label4.Text = "Cloro Res. Livre (mg/L)"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 8
        '
        'TxtValor1
        '
        Me.TxtValor1.Location = New System.Drawing.Point(5, 76)
        Me.TxtValor1.MaxLength = 30
        Me.TxtValor1.Size = New System.Drawing.Size(150, 20)
        Me.TxtValor1.Name = "TxtValor1"
        Me.TxtValor1.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(165, 58)
        Me.Label5.Text = "Flúor (mg/L)"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 10
        '
        'TxtValor2
        '
        Me.TxtValor2.Location = New System.Drawing.Point(165, 76)
        Me.TxtValor2.MaxLength = 30
        Me.TxtValor2.Size = New System.Drawing.Size(150, 20)
        Me.TxtValor2.Name = "TxtValor2"
        Me.TxtValor2.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(325, 58)
        Me.Label6.Text = "pH"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 12
        '
        'TxtValor3
        '
        Me.TxtValor3.Location = New System.Drawing.Point(325, 76)
        Me.TxtValor3.MaxLength = 30
        Me.TxtValor3.Size = New System.Drawing.Size(150, 20)
        Me.TxtValor3.Name = "TxtValor3"
        Me.TxtValor3.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(485, 58)
        Me.Label7.Text = "Turbidez (UT)"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 14
        '
        'TxtValor4
        '
        Me.TxtValor4.Location = New System.Drawing.Point(485, 76)
        Me.TxtValor4.MaxLength = 30
        Me.TxtValor4.Size = New System.Drawing.Size(150, 20)
        Me.TxtValor4.Name = "TxtValor4"
        Me.TxtValor4.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 104)
        Me.Label8.Text = "Cor (uH)"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 16
        '
        'TxtValor5
        '
        Me.TxtValor5.Location = New System.Drawing.Point(5, 122)
        Me.TxtValor5.MaxLength = 30
        Me.TxtValor5.Size = New System.Drawing.Size(150, 20)
        Me.TxtValor5.Name = "TxtValor5"
        Me.TxtValor5.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(165, 104)
        Me.Label9.Text = "Coliformes Totais/Termot."
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 18
        '
        'TxtValor6
        '
        Me.TxtValor6.Location = New System.Drawing.Point(165, 122)
        Me.TxtValor6.MaxLength = 30
        Me.TxtValor6.Size = New System.Drawing.Size(150, 20)
        Me.TxtValor6.Name = "TxtValor6"
        Me.TxtValor6.TabIndex = 19
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(325, 104)
        Me.Label10.Text = "Sabor/Odor"
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 20
        '
        'TxtValor7
        '
        Me.TxtValor7.Location = New System.Drawing.Point(325, 122)
        Me.TxtValor7.MaxLength = 30
        Me.TxtValor7.Size = New System.Drawing.Size(150, 20)
        Me.TxtValor7.Name = "TxtValor7"
        Me.TxtValor7.TabIndex = 21
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblParam, Me.TxtParam, Me.Button1, Me.DtGrid})
        Me.PainelConsulta.Location = New System.Drawing.Point(3, 190)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(645, 280)
        Me.PainelConsulta.TabIndex = 2
        Me.PainelConsulta.Visible = False
        '
        'LblParam
        '
        Me.LblParam.AutoSize = True
        Me.LblParam.Location = New System.Drawing.Point(5, 9)
        Me.LblParam.Text = "Exercício"
        Me.LblParam.Name = "LblParam"
        Me.LblParam.TabIndex = 1
        '
        'TxtParam
        '
        Me.TxtParam.Location = New System.Drawing.Point(70, 6)
        Me.TxtParam.MaxLength = 4
        Me.TxtParam.Size = New System.Drawing.Size(70, 20)
        Me.TxtParam.Name = "TxtParam"
        Me.TxtParam.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(150, 4)
        Me.Button1.Size = New System.Drawing.Size(90, 23)
        Me.Button1.Text = "Consultar"
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 3
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.Location = New System.Drawing.Point(3, 32)
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(637, 243)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.TabIndex = 4
        '
        'FrmAnalise_Agua
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 315)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmAnalise_Agua"
        Me.Text = "Água - Análise de Tratamento"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolBotoes As System.Windows.Forms.ToolStrip
    Friend WithEvents BtNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAlterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtCancela As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtUltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtProximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPrimeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbSetor As System.Windows.Forms.ComboBox
    Friend WithEvents ChTodos As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtValor1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtValor2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtValor3 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtValor4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtValor5 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtValor6 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtValor7 As System.Windows.Forms.TextBox
    Friend WithEvents PainelConsulta As System.Windows.Forms.Panel
    Friend WithEvents LblParam As System.Windows.Forms.Label
    Friend WithEvents TxtParam As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
End Class
