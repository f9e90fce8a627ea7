<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAnormalidade_Agua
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAnormalidade_Agua))
        Me.Frame = New System.Windows.Forms.Panel()
        Me.CmbZeraLeitura = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtMaximo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtProximo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtInicial = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtObservacao = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDescricao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OptDescricao = New System.Windows.Forms.RadioButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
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
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.OptCodigo = New System.Windows.Forms.RadioButton()
        Me.TxtParam = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.CmbMedia = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolBotoes.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PainelConsulta.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.CmbMedia)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.CmbZeraLeitura)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtObservacao)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtDescricao)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtCodigo)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Location = New System.Drawing.Point(3, 37)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(643, 165)
        Me.Frame.TabIndex = 0
        '
        'CmbZeraLeitura
        '
        Me.CmbZeraLeitura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbZeraLeitura.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbZeraLeitura.FormattingEnabled = True
        Me.CmbZeraLeitura.Items.AddRange(New Object() {"Não", "Sim"})
        Me.CmbZeraLeitura.Location = New System.Drawing.Point(68, 132)
        Me.CmbZeraLeitura.Name = "CmbZeraLeitura"
        Me.CmbZeraLeitura.Size = New System.Drawing.Size(65, 24)
        Me.CmbZeraLeitura.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(132, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Zerar Leitura Anterior"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtMaximo)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtProximo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtInicial)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(349, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(282, 90)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros de Cálculo Mensal na Anormalidade"
        '
        'TxtMaximo
        '
        Me.TxtMaximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaximo.Location = New System.Drawing.Point(209, 48)
        Me.TxtMaximo.MaxLength = 10
        Me.TxtMaximo.Name = "TxtMaximo"
        Me.TxtMaximo.Size = New System.Drawing.Size(57, 24)
        Me.TxtMaximo.TabIndex = 3
        Me.TxtMaximo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(200, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "M³ Máximo"
        '
        'TxtProximo
        '
        Me.TxtProximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProximo.Location = New System.Drawing.Point(118, 48)
        Me.TxtProximo.MaxLength = 10
        Me.TxtProximo.Name = "TxtProximo"
        Me.TxtProximo.Size = New System.Drawing.Size(57, 24)
        Me.TxtProximo.TabIndex = 2
        Me.TxtProximo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(104, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "M³ Próximo"
        '
        'TxtInicial
        '
        Me.TxtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInicial.Location = New System.Drawing.Point(25, 48)
        Me.TxtInicial.MaxLength = 10
        Me.TxtInicial.Name = "TxtInicial"
        Me.TxtInicial.Size = New System.Drawing.Size(57, 24)
        Me.TxtInicial.TabIndex = 1
        Me.TxtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(26, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "M³ Inicial"
        '
        'TxtObservacao
        '
        Me.TxtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtObservacao.Location = New System.Drawing.Point(5, 82)
        Me.TxtObservacao.MaxLength = 250
        Me.TxtObservacao.Name = "TxtObservacao"
        Me.TxtObservacao.Size = New System.Drawing.Size(330, 24)
        Me.TxtObservacao.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Observação"
        '
        'TxtDescricao
        '
        Me.TxtDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricao.Location = New System.Drawing.Point(95, 35)
        Me.TxtDescricao.MaxLength = 150
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(240, 24)
        Me.TxtDescricao.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(92, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descrição"
        '
        'TxtCodigo
        '
        Me.TxtCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigo.Location = New System.Drawing.Point(5, 35)
        Me.TxtCodigo.MaxLength = 10
        Me.TxtCodigo.Name = "TxtCodigo"
        Me.TxtCodigo.Size = New System.Drawing.Size(84, 24)
        Me.TxtCodigo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'OptDescricao
        '
        Me.OptDescricao.AutoSize = True
        Me.OptDescricao.Location = New System.Drawing.Point(67, 10)
        Me.OptDescricao.Name = "OptDescricao"
        Me.OptDescricao.Size = New System.Drawing.Size(53, 17)
        Me.OptDescricao.TabIndex = 12
        Me.OptDescricao.Text = "Nome"
        Me.OptDescricao.UseVisualStyleBackColor = True
        '
        'BtPesquisar
        '
        Me.BtPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtPesquisar.Image = CType(resources.GetObject("BtPesquisar.Image"), System.Drawing.Image)
        Me.BtPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtPesquisar.Name = "BtPesquisar"
        Me.BtPesquisar.Size = New System.Drawing.Size(23, 22)
        Me.BtPesquisar.Text = "ToolStripButton1"
        Me.BtPesquisar.ToolTipText = "Pesquisa Itens Cadastrado"
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(651, 25)
        Me.ToolBotoes.TabIndex = 16
        Me.ToolBotoes.Text = "ToolStrip1"
        '
        'BtNovo
        '
        Me.BtNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtNovo.Image = CType(resources.GetObject("BtNovo.Image"), System.Drawing.Image)
        Me.BtNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtNovo.Name = "BtNovo"
        Me.BtNovo.Size = New System.Drawing.Size(23, 22)
        Me.BtNovo.Text = "ToolStripButton1"
        Me.BtNovo.ToolTipText = "Incluir Novo Registro"
        '
        'BtAlterar
        '
        Me.BtAlterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtAlterar.Image = CType(resources.GetObject("BtAlterar.Image"), System.Drawing.Image)
        Me.BtAlterar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtAlterar.Name = "BtAlterar"
        Me.BtAlterar.Size = New System.Drawing.Size(23, 22)
        Me.BtAlterar.Text = "ToolStripButton2"
        Me.BtAlterar.ToolTipText = "Alterar um registro"
        '
        'BtSalvar
        '
        Me.BtSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtSalvar.Image = CType(resources.GetObject("BtSalvar.Image"), System.Drawing.Image)
        Me.BtSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtSalvar.Name = "BtSalvar"
        Me.BtSalvar.Size = New System.Drawing.Size(23, 22)
        Me.BtSalvar.Text = "ToolStripButton3"
        Me.BtSalvar.ToolTipText = "Salvar Registro"
        '
        'BtExcluir
        '
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtExcluir.Image = CType(resources.GetObject("BtExcluir.Image"), System.Drawing.Image)
        Me.BtExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Size = New System.Drawing.Size(23, 22)
        Me.BtExcluir.Text = "ToolStripButton4"
        Me.BtExcluir.ToolTipText = "Excluir Registro"
        '
        'BtCancela
        '
        Me.BtCancela.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtCancela.Image = CType(resources.GetObject("BtCancela.Image"), System.Drawing.Image)
        Me.BtCancela.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtCancela.Name = "BtCancela"
        Me.BtCancela.Size = New System.Drawing.Size(23, 22)
        Me.BtCancela.Text = "Cancela Operação"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BtUltimo
        '
        Me.BtUltimo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtUltimo.Image = CType(resources.GetObject("BtUltimo.Image"), System.Drawing.Image)
        Me.BtUltimo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtUltimo.Name = "BtUltimo"
        Me.BtUltimo.Size = New System.Drawing.Size(23, 22)
        Me.BtUltimo.Text = "ToolStripButton1"
        Me.BtUltimo.ToolTipText = "Mover para Último"
        '
        'BtProximo
        '
        Me.BtProximo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtProximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtProximo.Image = CType(resources.GetObject("BtProximo.Image"), System.Drawing.Image)
        Me.BtProximo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtProximo.Name = "BtProximo"
        Me.BtProximo.Size = New System.Drawing.Size(23, 22)
        Me.BtProximo.Text = "ToolStripButton2"
        Me.BtProximo.ToolTipText = "Mover para o Próximo"
        '
        'BtAnterior
        '
        Me.BtAnterior.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtAnterior.Image = CType(resources.GetObject("BtAnterior.Image"), System.Drawing.Image)
        Me.BtAnterior.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtAnterior.Name = "BtAnterior"
        Me.BtAnterior.Size = New System.Drawing.Size(23, 22)
        Me.BtAnterior.Text = "ToolStripButton3"
        Me.BtAnterior.ToolTipText = "Mover para o Anterior"
        '
        'BtPrimeiro
        '
        Me.BtPrimeiro.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtPrimeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtPrimeiro.Image = CType(resources.GetObject("BtPrimeiro.Image"), System.Drawing.Image)
        Me.BtPrimeiro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtPrimeiro.Name = "BtPrimeiro"
        Me.BtPrimeiro.Size = New System.Drawing.Size(23, 22)
        Me.BtPrimeiro.Text = "ToolStripButton4"
        Me.BtPrimeiro.ToolTipText = "Mover para o Primeiro"
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(4, 37)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(634, 119)
        Me.DtGrid.TabIndex = 6
        '
        'OptCodigo
        '
        Me.OptCodigo.AutoSize = True
        Me.OptCodigo.Checked = True
        Me.OptCodigo.Location = New System.Drawing.Point(3, 10)
        Me.OptCodigo.Name = "OptCodigo"
        Me.OptCodigo.Size = New System.Drawing.Size(58, 17)
        Me.OptCodigo.TabIndex = 11
        Me.OptCodigo.TabStop = True
        Me.OptCodigo.Text = "Código"
        Me.OptCodigo.UseVisualStyleBackColor = True
        '
        'TxtParam
        '
        Me.TxtParam.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TxtParam.Location = New System.Drawing.Point(126, 10)
        Me.TxtParam.Name = "TxtParam"
        Me.TxtParam.Size = New System.Drawing.Size(422, 20)
        Me.TxtParam.TabIndex = 10
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(560, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(77, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Consultar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.OptDescricao)
        Me.PainelConsulta.Controls.Add(Me.OptCodigo)
        Me.PainelConsulta.Controls.Add(Me.TxtParam)
        Me.PainelConsulta.Controls.Add(Me.Button1)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(3, 200)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(644, 168)
        Me.PainelConsulta.TabIndex = 17
        Me.PainelConsulta.Visible = False
        '
        'CmbMedia
        '
        Me.CmbMedia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMedia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbMedia.FormattingEnabled = True
        Me.CmbMedia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.CmbMedia.Location = New System.Drawing.Point(206, 132)
        Me.CmbMedia.Name = "CmbMedia"
        Me.CmbMedia.Size = New System.Drawing.Size(65, 24)
        Me.CmbMedia.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(178, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Informar Média"
        '
        'FrmAnormalidade_Agua
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(651, 212)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAnormalidade_Agua"
        Me.Text = "Agua - Cadastro de Anormalidades"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
