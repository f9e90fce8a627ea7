<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAgua_ControleCorte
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
        Me.Grupo1 = New System.Windows.Forms.GroupBox()
        Me.TxtRota = New System.Windows.Forms.TextBox()
        Me.TxtQtd = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtRazao = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDataFin = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.DateTimePicker()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencidas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChTodos = New System.Windows.Forms.CheckBox()
        Me.BtnGerarNotificacao = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GrupoImprimir = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaResumida = New System.Windows.Forms.RadioButton()
        Me.RaDetalhada = New System.Windows.Forms.RadioButton()
        Me.Grupo1.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrupoImprimir.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grupo1
        '
        Me.Grupo1.Controls.Add(Me.TxtRota)
        Me.Grupo1.Controls.Add(Me.TxtQtd)
        Me.Grupo1.Controls.Add(Me.Label7)
        Me.Grupo1.Controls.Add(Me.TxtRazao)
        Me.Grupo1.Controls.Add(Me.Label6)
        Me.Grupo1.Controls.Add(Me.Button2)
        Me.Grupo1.Controls.Add(Me.Button1)
        Me.Grupo1.Controls.Add(Me.Label4)
        Me.Grupo1.Controls.Add(Me.Label3)
        Me.Grupo1.Controls.Add(Me.Label1)
        Me.Grupo1.Controls.Add(Me.TxtDataFin)
        Me.Grupo1.Controls.Add(Me.Label2)
        Me.Grupo1.Controls.Add(Me.TxtDataIni)
        Me.Grupo1.Location = New System.Drawing.Point(3, 1)
        Me.Grupo1.Name = "Grupo1"
        Me.Grupo1.Size = New System.Drawing.Size(738, 73)
        Me.Grupo1.TabIndex = 1
        Me.Grupo1.TabStop = False
        '
        'TxtRota
        '
        Me.TxtRota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRota.Location = New System.Drawing.Point(350, 33)
        Me.TxtRota.MaxLength = 10
        Me.TxtRota.Name = "TxtRota"
        Me.TxtRota.Size = New System.Drawing.Size(40, 24)
        Me.TxtRota.TabIndex = 7
        '
        'TxtQtd
        '
        Me.TxtQtd.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtd.Location = New System.Drawing.Point(596, 32)
        Me.TxtQtd.MaxLength = 2
        Me.TxtQtd.Name = "TxtQtd"
        Me.TxtQtd.Size = New System.Drawing.Size(34, 24)
        Me.TxtQtd.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(352, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Rota"
        '
        'TxtRazao
        '
        Me.TxtRazao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazao.Location = New System.Drawing.Point(304, 33)
        Me.TxtRazao.MaxLength = 10
        Me.TxtRazao.Name = "TxtRazao"
        Me.TxtRazao.Size = New System.Drawing.Size(40, 24)
        Me.TxtRazao.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(301, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Razão"
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.ico_imprimir4
        Me.Button2.Location = New System.Drawing.Point(687, 21)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 36)
        Me.Button2.TabIndex = 13
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(636, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 12
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(396, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(194, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Qtd. Mínima Conta(s) Vencidas:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(138, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "até"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(172, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Período Final"
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFin.Location = New System.Drawing.Point(175, 33)
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataFin.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Período Inicial"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataIni.Location = New System.Drawing.Point(9, 33)
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataIni.TabIndex = 1
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.cadastro, Me.nome, Me.vencidas})
        Me.GridItens.Location = New System.Drawing.Point(3, 80)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(738, 277)
        Me.GridItens.TabIndex = 0
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "Seleciona"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 65
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.ReadOnly = True
        Me.cadastro.Width = 80
        '
        'nome
        '
        Me.nome.HeaderText = ""
        Me.nome.Name = "nome"
        Me.nome.ReadOnly = True
        Me.nome.Width = 485
        '
        'vencidas
        '
        Me.vencidas.HeaderText = "Qtd. Vencidas"
        Me.vencidas.Name = "vencidas"
        Me.vencidas.ReadOnly = True
        '
        'ChTodos
        '
        Me.ChTodos.AutoSize = True
        Me.ChTodos.Checked = True
        Me.ChTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChTodos.Location = New System.Drawing.Point(3, 363)
        Me.ChTodos.Name = "ChTodos"
        Me.ChTodos.Size = New System.Drawing.Size(92, 17)
        Me.ChTodos.TabIndex = 140
        Me.ChTodos.Text = "Marcar Todos"
        Me.ChTodos.UseVisualStyleBackColor = True
        '
        'BtnGerarNotificacao
        '
        Me.BtnGerarNotificacao.Image = My.Resources.Resources.ico_imprimir4
        Me.BtnGerarNotificacao.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnGerarNotificacao.Location = New System.Drawing.Point(618, 363)
        Me.BtnGerarNotificacao.Name = "BtnGerarNotificacao"
        Me.BtnGerarNotificacao.Size = New System.Drawing.Size(123, 36)
        Me.BtnGerarNotificacao.TabIndex = 139
        Me.BtnGerarNotificacao.Text = "Gerar Notificações"
        Me.BtnGerarNotificacao.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnGerarNotificacao.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(338, 186)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'GrupoImprimir
        '
        Me.GrupoImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GrupoImprimir.Controls.Add(Me.Button4)
        Me.GrupoImprimir.Controls.Add(Me.Button3)
        Me.GrupoImprimir.Controls.Add(Me.GroupBox2)
        Me.GrupoImprimir.Location = New System.Drawing.Point(498, 262)
        Me.GrupoImprimir.Name = "GrupoImprimir"
        Me.GrupoImprimir.Size = New System.Drawing.Size(228, 97)
        Me.GrupoImprimir.TabIndex = 141
        Me.GrupoImprimir.TabStop = False
        Me.GrupoImprimir.Text = "Imprimir"
        Me.GrupoImprimir.Visible = False
        '
        'Button4
        '
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(119, 60)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(83, 27)
        Me.Button4.TabIndex = 15
        Me.Button4.Text = "Cancela\Volta"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.ico_imprimir4
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(29, 60)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(83, 27)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "Imprimir"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaResumida)
        Me.GroupBox2.Controls.Add(Me.RaDetalhada)
        Me.GroupBox2.Location = New System.Drawing.Point(23, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(181, 38)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'RaResumida
        '
        Me.RaResumida.AutoSize = True
        Me.RaResumida.Location = New System.Drawing.Point(101, 15)
        Me.RaResumida.Name = "RaResumida"
        Me.RaResumida.Size = New System.Drawing.Size(72, 17)
        Me.RaResumida.TabIndex = 1
        Me.RaResumida.Text = "Resumida"
        Me.RaResumida.UseVisualStyleBackColor = True
        '
        'RaDetalhada
        '
        Me.RaDetalhada.AutoSize = True
        Me.RaDetalhada.Checked = True
        Me.RaDetalhada.Location = New System.Drawing.Point(10, 15)
        Me.RaDetalhada.Name = "RaDetalhada"
        Me.RaDetalhada.Size = New System.Drawing.Size(74, 17)
        Me.RaDetalhada.TabIndex = 0
        Me.RaDetalhada.TabStop = True
        Me.RaDetalhada.Text = "Detalhada"
        Me.RaDetalhada.UseVisualStyleBackColor = True
        '
        'FrmAgua_ControleCorte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 404)
        Me.Controls.Add(Me.GrupoImprimir)
        Me.Controls.Add(Me.ChTodos)
        Me.Controls.Add(Me.BtnGerarNotificacao)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.Grupo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAgua_ControleCorte"
        Me.Text = "Àgua - Controle de Corte"
        Me.Grupo1.ResumeLayout(False)
        Me.Grupo1.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrupoImprimir.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grupo1 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtDataFin As DateTimePicker
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtDataIni As DateTimePicker
    Friend WithEvents TxtQtd As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents PictureCarregando As PictureBox
    Friend WithEvents Button2 As Button
    Friend WithEvents TxtRota As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TxtRazao As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents BtnGerarNotificacao As Button
    Friend WithEvents GridItens As DataGridView
    Friend WithEvents ChTodos As CheckBox
    Friend WithEvents seleciona As DataGridViewCheckBoxColumn
    Friend WithEvents cadastro As DataGridViewTextBoxColumn
    Friend WithEvents nome As DataGridViewTextBoxColumn
    Friend WithEvents vencidas As DataGridViewTextBoxColumn
    Friend WithEvents GrupoImprimir As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents RaResumida As RadioButton
    Friend WithEvents RaDetalhada As RadioButton
    Friend WithEvents Button4 As Button
    Friend WithEvents Button3 As Button
End Class
