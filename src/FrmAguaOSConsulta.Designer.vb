<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaOSConsulta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAguaOSConsulta))
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnPesquisar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkLigacao = New System.Windows.Forms.CheckBox()
        Me.chkContribuinte = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkExclusao = New System.Windows.Forms.CheckBox()
        Me.chkConclusao = New System.Windows.Forms.CheckBox()
        Me.chkAbertura = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkServico = New System.Windows.Forms.CheckBox()
        Me.chkOcorrencia = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkOS = New System.Windows.Forms.CheckBox()
        Me.chkStatus = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbStatus = New System.Windows.Forms.ComboBox()
        Me.txtCadastro = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDataAbertura = New System.Windows.Forms.TextBox()
        Me.LblContribuinte = New System.Windows.Forms.Label()
        Me.txtContribuinte = New System.Windows.Forms.TextBox()
        Me.btnLimpar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(5, 119)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(852, 259)
        Me.GridConsulta.TabIndex = 4
        Me.GridConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridConsulta
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'btnPesquisar
        '
        Me.btnPesquisar.Image = My.Resources.Resources.pesquisa
        Me.btnPesquisar.Location = New System.Drawing.Point(775, 79)
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(40, 29)
        Me.btnPesquisar.TabIndex = 2
        Me.btnPesquisar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPesquisar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnImprimir)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 394)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(862, 34)
        Me.Panel1.TabIndex = 5
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(785, 3)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(72, 28)
        Me.btnImprimir.TabIndex = 0
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkLigacao)
        Me.GroupBox2.Controls.Add(Me.chkContribuinte)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(601, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(157, 32)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'chkLigacao
        '
        Me.chkLigacao.AutoSize = True
        Me.chkLigacao.Location = New System.Drawing.Point(87, 11)
        Me.chkLigacao.Name = "chkLigacao"
        Me.chkLigacao.Size = New System.Drawing.Size(64, 17)
        Me.chkLigacao.TabIndex = 1
        Me.chkLigacao.Text = "Ligação"
        Me.chkLigacao.UseVisualStyleBackColor = True
        '
        'chkContribuinte
        '
        Me.chkContribuinte.AutoSize = True
        Me.chkContribuinte.Location = New System.Drawing.Point(5, 11)
        Me.chkContribuinte.Name = "chkContribuinte"
        Me.chkContribuinte.Size = New System.Drawing.Size(82, 17)
        Me.chkContribuinte.TabIndex = 0
        Me.chkContribuinte.Text = "Contribuinte"
        Me.chkContribuinte.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkExclusao)
        Me.GroupBox3.Controls.Add(Me.chkConclusao)
        Me.GroupBox3.Controls.Add(Me.chkAbertura)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(131, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(309, 32)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'chkExclusao
        '
        Me.chkExclusao.AutoSize = True
        Me.chkExclusao.Location = New System.Drawing.Point(212, 11)
        Me.chkExclusao.Name = "chkExclusao"
        Me.chkExclusao.Size = New System.Drawing.Size(95, 17)
        Me.chkExclusao.TabIndex = 2
        Me.chkExclusao.Text = "Data Exclusão"
        Me.chkExclusao.UseVisualStyleBackColor = True
        '
        'chkConclusao
        '
        Me.chkConclusao.AutoSize = True
        Me.chkConclusao.Location = New System.Drawing.Point(104, 11)
        Me.chkConclusao.Name = "chkConclusao"
        Me.chkConclusao.Size = New System.Drawing.Size(102, 17)
        Me.chkConclusao.TabIndex = 1
        Me.chkConclusao.Text = "Data Conclusão"
        Me.chkConclusao.UseVisualStyleBackColor = True
        '
        'chkAbertura
        '
        Me.chkAbertura.AutoSize = True
        Me.chkAbertura.Location = New System.Drawing.Point(6, 11)
        Me.chkAbertura.Name = "chkAbertura"
        Me.chkAbertura.Size = New System.Drawing.Size(92, 17)
        Me.chkAbertura.TabIndex = 0
        Me.chkAbertura.Text = "Data Abertura"
        Me.chkAbertura.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkServico)
        Me.GroupBox4.Controls.Add(Me.chkOcorrencia)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(444, 13)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(151, 32)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        '
        'chkServico
        '
        Me.chkServico.AutoSize = True
        Me.chkServico.Location = New System.Drawing.Point(83, 11)
        Me.chkServico.Name = "chkServico"
        Me.chkServico.Size = New System.Drawing.Size(62, 17)
        Me.chkServico.TabIndex = 1
        Me.chkServico.Text = "Serviço"
        Me.chkServico.UseVisualStyleBackColor = True
        '
        'chkOcorrencia
        '
        Me.chkOcorrencia.AutoSize = True
        Me.chkOcorrencia.Location = New System.Drawing.Point(6, 11)
        Me.chkOcorrencia.Name = "chkOcorrencia"
        Me.chkOcorrencia.Size = New System.Drawing.Size(78, 17)
        Me.chkOcorrencia.TabIndex = 0
        Me.chkOcorrencia.Text = "Ocorrência"
        Me.chkOcorrencia.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkOS)
        Me.GroupBox5.Controls.Add(Me.chkStatus)
        Me.GroupBox5.Controls.Add(Me.GroupBox4)
        Me.GroupBox5.Controls.Add(Me.GroupBox2)
        Me.GroupBox5.Controls.Add(Me.GroupBox3)
        Me.GroupBox5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(5, 62)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(764, 51)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Ordenação do Grid"
        '
        'chkOS
        '
        Me.chkOS.AutoSize = True
        Me.chkOS.Location = New System.Drawing.Point(75, 24)
        Me.chkOS.Name = "chkOS"
        Me.chkOS.Size = New System.Drawing.Size(43, 17)
        Me.chkOS.TabIndex = 1
        Me.chkOS.Text = "OS"
        Me.chkOS.UseVisualStyleBackColor = True
        '
        'chkStatus
        '
        Me.chkStatus.AutoSize = True
        Me.chkStatus.Checked = True
        Me.chkStatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStatus.Location = New System.Drawing.Point(7, 24)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Size = New System.Drawing.Size(62, 17)
        Me.chkStatus.TabIndex = 0
        Me.chkStatus.Text = "Status"
        Me.chkStatus.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtServico)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.cmbStatus)
        Me.GroupBox6.Controls.Add(Me.txtCadastro)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.txtDataAbertura)
        Me.GroupBox6.Controls.Add(Me.LblContribuinte)
        Me.GroupBox6.Controls.Add(Me.txtContribuinte)
        Me.GroupBox6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(5, 4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(852, 52)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Pesquisa"
        '
        'txtServico
        '
        Me.txtServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(467, 16)
        Me.txtServico.MaxLength = 2
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(37, 24)
        Me.txtServico.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Status"
        '
        'cmbStatus
        '
        Me.cmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatus.FormattingEnabled = True
        Me.cmbStatus.Items.AddRange(New Object() {"ABERTOS", "CONCLUÍDOS", "EXCLUÍDOS", "TODOS"})
        Me.cmbStatus.Location = New System.Drawing.Point(54, 20)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(134, 21)
        Me.cmbStatus.TabIndex = 1
        '
        'txtCadastro
        '
        Me.txtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCadastro.Location = New System.Drawing.Point(760, 16)
        Me.txtCadastro.MaxLength = 5
        Me.txtCadastro.Name = "txtCadastro"
        Me.txtCadastro.Size = New System.Drawing.Size(85, 24)
        Me.txtCadastro.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(404, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 16)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Serviço:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(194, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Data de Abertura:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(688, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Cadastro:"
        '
        'txtDataAbertura
        '
        Me.txtDataAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataAbertura.Location = New System.Drawing.Point(313, 16)
        Me.txtDataAbertura.MaxLength = 10
        Me.txtDataAbertura.Name = "txtDataAbertura"
        Me.txtDataAbertura.Size = New System.Drawing.Size(85, 24)
        Me.txtDataAbertura.TabIndex = 3
        '
        'LblContribuinte
        '
        Me.LblContribuinte.AutoSize = True
        Me.LblContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblContribuinte.Location = New System.Drawing.Point(510, 21)
        Me.LblContribuinte.Name = "LblContribuinte"
        Me.LblContribuinte.Size = New System.Drawing.Size(81, 16)
        Me.LblContribuinte.TabIndex = 6
        Me.LblContribuinte.Text = "Contribuinte:"
        '
        'txtContribuinte
        '
        Me.txtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContribuinte.Location = New System.Drawing.Point(597, 16)
        Me.txtContribuinte.MaxLength = 5
        Me.txtContribuinte.Name = "txtContribuinte"
        Me.txtContribuinte.Size = New System.Drawing.Size(85, 24)
        Me.txtContribuinte.TabIndex = 7
        '
        'btnLimpar
        '
        Me.btnLimpar.Image = My.Resources.Resources.cancelar3
        Me.btnLimpar.Location = New System.Drawing.Point(821, 79)
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(29, 28)
        Me.btnLimpar.TabIndex = 3
        Me.btnLimpar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLimpar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 379)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(369, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "* independente da ordenação do grid, o relatório é agrupado por status e por núm" & _
    "ero de OS"
        '
        'FrmAguaOSConsulta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(862, 428)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnLimpar)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnPesquisar)
        Me.Controls.Add(Me.GridConsulta)
        Me.Controls.Add(Me.GroupBox6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmAguaOSConsulta"
        Me.Text = "Água - Consulta e relatórios das Ordens de Serviços"
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnPesquisar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtServico As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDataAbertura As System.Windows.Forms.TextBox
    Friend WithEvents txtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblContribuinte As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents chkLigacao As System.Windows.Forms.CheckBox
    Friend WithEvents chkContribuinte As System.Windows.Forms.CheckBox
    Friend WithEvents chkExclusao As System.Windows.Forms.CheckBox
    Friend WithEvents chkConclusao As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbertura As System.Windows.Forms.CheckBox
    Friend WithEvents chkServico As System.Windows.Forms.CheckBox
    Friend WithEvents chkOcorrencia As System.Windows.Forms.CheckBox
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkOS As System.Windows.Forms.CheckBox
    Friend WithEvents btnLimpar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
