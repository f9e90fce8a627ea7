<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaParcelamento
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.ChExclusao = New System.Windows.Forms.CheckBox()
        Me.BtConsultar = New System.Windows.Forms.Button()
        Me.BtLimpar = New System.Windows.Forms.Button()
        Me.BtSair = New System.Windows.Forms.Button()
        Me.GridParcelamentos = New System.Windows.Forms.DataGridView()
        Me.GridDetalhes = New System.Windows.Forms.DataGridView()
        Me.LblDebitos = New System.Windows.Forms.Label()
        Me.Frame.SuspendLayout()
        CType(Me.GridParcelamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridDetalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.CmbSistema)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtDataIni)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.TxtDataFin)
        Me.Frame.Controls.Add(Me.ChExclusao)
        Me.Frame.Location = New System.Drawing.Point(8, 4)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(840, 100)
        Me.Frame.Text = "Filtros"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Contribuinte"
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Location = New System.Drawing.Point(10, 36)
        Me.TxtContribuinte.MaxLength = 9
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(70, 20)
        Me.TxtContribuinte.TabIndex = 0
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.Location = New System.Drawing.Point(86, 36)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(330, 21)
        Me.CmbContribuinte.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(426, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Location = New System.Drawing.Point(426, 36)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(250, 21)
        Me.CmbSistema.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(686, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Cadastro"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Location = New System.Drawing.Point(686, 36)
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(140, 20)
        Me.TxtCadastro.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Parcelamento de"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Location = New System.Drawing.Point(110, 64)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(80, 20)
        Me.TxtDataIni.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(196, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "até"
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Location = New System.Drawing.Point(224, 64)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(80, 20)
        Me.TxtDataFin.TabIndex = 5
        '
        'ChExclusao
        '
        Me.ChExclusao.AutoSize = True
        Me.ChExclusao.Location = New System.Drawing.Point(330, 66)
        Me.ChExclusao.Name = "ChExclusao"
        Me.ChExclusao.TabIndex = 6
        Me.ChExclusao.Text = "Listar também os excluídos"
        '
        'BtConsultar
        '
        Me.BtConsultar.Location = New System.Drawing.Point(856, 12)
        Me.BtConsultar.Name = "BtConsultar"
        Me.BtConsultar.Size = New System.Drawing.Size(100, 28)
        Me.BtConsultar.TabIndex = 7
        Me.BtConsultar.Text = "Consultar"
        '
        'BtLimpar
        '
        Me.BtLimpar.Location = New System.Drawing.Point(856, 44)
        Me.BtLimpar.Name = "BtLimpar"
        Me.BtLimpar.Size = New System.Drawing.Size(100, 28)
        Me.BtLimpar.TabIndex = 8
        Me.BtLimpar.Text = "Limpar"
        '
        'BtSair
        '
        Me.BtSair.Location = New System.Drawing.Point(856, 76)
        Me.BtSair.Name = "BtSair"
        Me.BtSair.Size = New System.Drawing.Size(100, 28)
        Me.BtSair.TabIndex = 9
        Me.BtSair.Text = "Sair"
        '
        'GridParcelamentos
        '
        Me.GridParcelamentos.AllowUserToAddRows = False
        Me.GridParcelamentos.AllowUserToDeleteRows = False
        Me.GridParcelamentos.Location = New System.Drawing.Point(8, 110)
        Me.GridParcelamentos.Name = "GridParcelamentos"
        Me.GridParcelamentos.ReadOnly = True
        Me.GridParcelamentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridParcelamentos.Size = New System.Drawing.Size(948, 230)
        Me.GridParcelamentos.TabIndex = 10
        '
        'GridDetalhes
        '
        Me.GridDetalhes.AllowUserToAddRows = False
        Me.GridDetalhes.AllowUserToDeleteRows = False
        Me.GridDetalhes.Location = New System.Drawing.Point(8, 346)
        Me.GridDetalhes.Name = "GridDetalhes"
        Me.GridDetalhes.ReadOnly = True
        Me.GridDetalhes.Size = New System.Drawing.Size(948, 170)
        Me.GridDetalhes.TabIndex = 11
        '
        'LblDebitos
        '
        Me.LblDebitos.Location = New System.Drawing.Point(8, 520)
        Me.LblDebitos.Name = "LblDebitos"
        Me.LblDebitos.Size = New System.Drawing.Size(948, 40)
        '
        'FrmConsultaParcelamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 566)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.BtConsultar)
        Me.Controls.Add(Me.BtLimpar)
        Me.Controls.Add(Me.BtSair)
        Me.Controls.Add(Me.GridParcelamentos)
        Me.Controls.Add(Me.GridDetalhes)
        Me.Controls.Add(Me.LblDebitos)
        Me.Name = "FrmConsultaParcelamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PARCELAMENTO - Consulta"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        CType(Me.GridParcelamentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridDetalhes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Frame As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtDataFin As System.Windows.Forms.TextBox
    Friend WithEvents ChExclusao As System.Windows.Forms.CheckBox
    Friend WithEvents BtConsultar As System.Windows.Forms.Button
    Friend WithEvents BtLimpar As System.Windows.Forms.Button
    Friend WithEvents BtSair As System.Windows.Forms.Button
    Friend WithEvents GridParcelamentos As System.Windows.Forms.DataGridView
    Friend WithEvents GridDetalhes As System.Windows.Forms.DataGridView
    Friend WithEvents LblDebitos As System.Windows.Forms.Label
End Class
