<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaImportaImoveis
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
        Me.Grupo1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.TxtDescricaoContribuinte = New System.Windows.Forms.TextBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtLoteamento = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCadastroFinal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCadastroInicial = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GridContribuinte = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ChTodos = New System.Windows.Forms.CheckBox()
        Me.Grupo2 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Cobranca = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmbCod_Setor = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Isencao = New System.Windows.Forms.ComboBox()
        Me.CmbSituacao = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CmbCategoria = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbEsgoto = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BtDeletar = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.Grupo1.SuspendLayout()
        CType(Me.GridContribuinte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grupo2.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grupo1
        '
        Me.Grupo1.Controls.Add(Me.Button1)
        Me.Grupo1.Controls.Add(Me.btnImprimir)
        Me.Grupo1.Controls.Add(Me.TxtDescricaoContribuinte)
        Me.Grupo1.Controls.Add(Me.TxtContribuinte)
        Me.Grupo1.Controls.Add(Me.Label3)
        Me.Grupo1.Controls.Add(Me.TxtLoteamento)
        Me.Grupo1.Controls.Add(Me.Label2)
        Me.Grupo1.Controls.Add(Me.TxtCadastroFinal)
        Me.Grupo1.Controls.Add(Me.Label1)
        Me.Grupo1.Controls.Add(Me.TxtCadastroInicial)
        Me.Grupo1.Controls.Add(Me.Label9)
        Me.Grupo1.Location = New System.Drawing.Point(6, 4)
        Me.Grupo1.Name = "Grupo1"
        Me.Grupo1.Size = New System.Drawing.Size(794, 73)
        Me.Grupo1.TabIndex = 0
        Me.Grupo1.TabStop = False
        Me.Grupo1.Text = "Filtros do IPTU"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(731, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 40)
        Me.Button1.TabIndex = 80
        Me.Button1.Text = "Pesquisa"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(493, 37)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 26)
        Me.btnImprimir.TabIndex = 79
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'TxtDescricaoContribuinte
        '
        Me.TxtDescricaoContribuinte.BackColor = System.Drawing.Color.White
        Me.TxtDescricaoContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDescricaoContribuinte.Enabled = False
        Me.TxtDescricaoContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricaoContribuinte.Location = New System.Drawing.Point(521, 38)
        Me.TxtDescricaoContribuinte.MaxLength = 0
        Me.TxtDescricaoContribuinte.Name = "TxtDescricaoContribuinte"
        Me.TxtDescricaoContribuinte.Size = New System.Drawing.Size(205, 24)
        Me.TxtDescricaoContribuinte.TabIndex = 75
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.BackColor = System.Drawing.Color.White
        Me.TxtContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(422, 38)
        Me.TxtContribuinte.MaxLength = 0
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(70, 24)
        Me.TxtContribuinte.TabIndex = 73
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(419, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 15)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Contribuinte"
        '
        'TxtLoteamento
        '
        Me.TxtLoteamento.BackColor = System.Drawing.Color.White
        Me.TxtLoteamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLoteamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLoteamento.Location = New System.Drawing.Point(214, 38)
        Me.TxtLoteamento.MaxLength = 0
        Me.TxtLoteamento.Name = "TxtLoteamento"
        Me.TxtLoteamento.Size = New System.Drawing.Size(205, 24)
        Me.TxtLoteamento.TabIndex = 71
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(211, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 15)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = "Loteamento"
        '
        'TxtCadastroFinal
        '
        Me.TxtCadastroFinal.BackColor = System.Drawing.Color.White
        Me.TxtCadastroFinal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCadastroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFinal.Location = New System.Drawing.Point(111, 38)
        Me.TxtCadastroFinal.MaxLength = 0
        Me.TxtCadastroFinal.Name = "TxtCadastroFinal"
        Me.TxtCadastroFinal.Size = New System.Drawing.Size(97, 24)
        Me.TxtCadastroFinal.TabIndex = 69
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(108, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 15)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Cadastro Final"
        '
        'TxtCadastroInicial
        '
        Me.TxtCadastroInicial.BackColor = System.Drawing.Color.White
        Me.TxtCadastroInicial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCadastroInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroInicial.Location = New System.Drawing.Point(8, 38)
        Me.TxtCadastroInicial.MaxLength = 0
        Me.TxtCadastroInicial.Name = "TxtCadastroInicial"
        Me.TxtCadastroInicial.Size = New System.Drawing.Size(97, 24)
        Me.TxtCadastroInicial.TabIndex = 67
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 15)
        Me.Label9.TabIndex = 68
        Me.Label9.Text = "Cadastro Inicial"
        '
        'GridContribuinte
        '
        Me.GridContribuinte.Location = New System.Drawing.Point(6, 83)
        Me.GridContribuinte.MainView = Me.GridView1
        Me.GridContribuinte.Name = "GridContribuinte"
        Me.GridContribuinte.Size = New System.Drawing.Size(794, 240)
        Me.GridContribuinte.TabIndex = 16
        Me.GridContribuinte.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridContribuinte
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'ChTodos
        '
        Me.ChTodos.AutoSize = True
        Me.ChTodos.Checked = True
        Me.ChTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChTodos.Location = New System.Drawing.Point(6, 329)
        Me.ChTodos.Name = "ChTodos"
        Me.ChTodos.Size = New System.Drawing.Size(92, 17)
        Me.ChTodos.TabIndex = 17
        Me.ChTodos.Text = "Marcar Todos"
        Me.ChTodos.UseVisualStyleBackColor = True
        '
        'Grupo2
        '
        Me.Grupo2.Controls.Add(Me.Label18)
        Me.Grupo2.Controls.Add(Me.CmbCodigo_Cobranca)
        Me.Grupo2.Controls.Add(Me.Label14)
        Me.Grupo2.Controls.Add(Me.CmbCod_Setor)
        Me.Grupo2.Controls.Add(Me.Label13)
        Me.Grupo2.Controls.Add(Me.CmbCodigo_Isencao)
        Me.Grupo2.Controls.Add(Me.CmbSituacao)
        Me.Grupo2.Controls.Add(Me.Label12)
        Me.Grupo2.Controls.Add(Me.CmbCategoria)
        Me.Grupo2.Controls.Add(Me.Label4)
        Me.Grupo2.Controls.Add(Me.CmbEsgoto)
        Me.Grupo2.Controls.Add(Me.Label11)
        Me.Grupo2.Location = New System.Drawing.Point(6, 352)
        Me.Grupo2.Name = "Grupo2"
        Me.Grupo2.Size = New System.Drawing.Size(794, 71)
        Me.Grupo2.TabIndex = 18
        Me.Grupo2.TabStop = False
        Me.Grupo2.Text = "Parâmetros para importação AGUA"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(660, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 16)
        Me.Label18.TabIndex = 63
        Me.Label18.Text = "Código Cobrança"
        '
        'CmbCodigo_Cobranca
        '
        Me.CmbCodigo_Cobranca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Cobranca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Cobranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Cobranca.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Cobranca.FormattingEnabled = True
        Me.CmbCodigo_Cobranca.Location = New System.Drawing.Point(662, 36)
        Me.CmbCodigo_Cobranca.Name = "CmbCodigo_Cobranca"
        Me.CmbCodigo_Cobranca.Size = New System.Drawing.Size(126, 24)
        Me.CmbCodigo_Cobranca.TabIndex = 57
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(5, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Setor"
        '
        'CmbCod_Setor
        '
        Me.CmbCod_Setor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCod_Setor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCod_Setor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCod_Setor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCod_Setor.FormattingEnabled = True
        Me.CmbCod_Setor.Location = New System.Drawing.Point(8, 36)
        Me.CmbCod_Setor.Name = "CmbCod_Setor"
        Me.CmbCod_Setor.Size = New System.Drawing.Size(150, 24)
        Me.CmbCod_Setor.TabIndex = 56
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(502, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 61
        Me.Label13.Text = "Isenção"
        '
        'CmbCodigo_Isencao
        '
        Me.CmbCodigo_Isencao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Isencao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Isencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Isencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Isencao.FormattingEnabled = True
        Me.CmbCodigo_Isencao.Location = New System.Drawing.Point(505, 36)
        Me.CmbCodigo_Isencao.Name = "CmbCodigo_Isencao"
        Me.CmbCodigo_Isencao.Size = New System.Drawing.Size(151, 24)
        Me.CmbCodigo_Isencao.TabIndex = 55
        '
        'CmbSituacao
        '
        Me.CmbSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSituacao.FormattingEnabled = True
        Me.CmbSituacao.Items.AddRange(New Object() {"0 - Funcionando", "1 - Lacrado", "2 - Esgoto", "3 - Desligado", "4 - Func. Sem Hidrometro", "5 - Corte de Lacre", "6 - Excluída", "7 - Hidr. Parado"})
        Me.CmbSituacao.Location = New System.Drawing.Point(370, 36)
        Me.CmbSituacao.Name = "CmbSituacao"
        Me.CmbSituacao.Size = New System.Drawing.Size(129, 24)
        Me.CmbSituacao.TabIndex = 54
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(367, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 16)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "Situação"
        '
        'CmbCategoria
        '
        Me.CmbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCategoria.FormattingEnabled = True
        Me.CmbCategoria.Location = New System.Drawing.Point(235, 36)
        Me.CmbCategoria.Name = "CmbCategoria"
        Me.CmbCategoria.Size = New System.Drawing.Size(129, 24)
        Me.CmbCategoria.TabIndex = 53
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(232, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "Categoria"
        '
        'CmbEsgoto
        '
        Me.CmbEsgoto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEsgoto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbEsgoto.FormattingEnabled = True
        Me.CmbEsgoto.Items.AddRange(New Object() {"1 - Sim", "2 - Não"})
        Me.CmbEsgoto.Location = New System.Drawing.Point(164, 36)
        Me.CmbEsgoto.Name = "CmbEsgoto"
        Me.CmbEsgoto.Size = New System.Drawing.Size(65, 24)
        Me.CmbEsgoto.TabIndex = 52
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(161, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 16)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "Esgoto"
        '
        'BtDeletar
        '
        Me.BtDeletar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtDeletar.Image = My.Resources.Resources.icon_primary_confirma1
        Me.BtDeletar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtDeletar.Location = New System.Drawing.Point(511, 429)
        Me.BtDeletar.Name = "BtDeletar"
        Me.BtDeletar.Size = New System.Drawing.Size(289, 30)
        Me.BtDeletar.TabIndex = 19
        Me.BtDeletar.Text = ">>> IMPORTAR IMÓVEIS <<<"
        Me.BtDeletar.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(363, 194)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'FrmAguaImportaImoveis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(806, 463)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.BtDeletar)
        Me.Controls.Add(Me.Grupo2)
        Me.Controls.Add(Me.ChTodos)
        Me.Controls.Add(Me.GridContribuinte)
        Me.Controls.Add(Me.Grupo1)
        Me.Name = "FrmAguaImportaImoveis"
        Me.Text = "Agua - Importação de Cadastros"
        Me.Grupo1.ResumeLayout(False)
        Me.Grupo1.PerformLayout()
        CType(Me.GridContribuinte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grupo2.ResumeLayout(False)
        Me.Grupo2.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grupo1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCadastroFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastroInicial As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtLoteamento As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDescricaoContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GridContribuinte As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ChTodos As System.Windows.Forms.CheckBox
    Friend WithEvents Grupo2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_Cobranca As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CmbCod_Setor As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_Isencao As System.Windows.Forms.ComboBox
    Friend WithEvents CmbSituacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CmbCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbEsgoto As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BtDeletar As System.Windows.Forms.Button
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
End Class
