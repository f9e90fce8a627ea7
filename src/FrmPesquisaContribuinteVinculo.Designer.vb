<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPesquisaContribuinteVinculo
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridContribuinte = New DevExpress.XtraGrid.GridControl()
        Me.TxtEndereco = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TxtNome = New System.Windows.Forms.TextBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblOrigem = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblDescricao = New System.Windows.Forms.Label()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridContribuinte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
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
        'GridContribuinte
        '
        Me.GridContribuinte.Location = New System.Drawing.Point(12, 101)
        Me.GridContribuinte.MainView = Me.GridView1
        Me.GridContribuinte.Name = "GridContribuinte"
        Me.GridContribuinte.Size = New System.Drawing.Size(776, 337)
        Me.GridContribuinte.TabIndex = 17
        Me.GridContribuinte.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'TxtEndereco
        '
        Me.TxtEndereco.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndereco.Location = New System.Drawing.Point(78, 43)
        Me.TxtEndereco.MaxLength = 10
        Me.TxtEndereco.Name = "TxtEndereco"
        Me.TxtEndereco.Size = New System.Drawing.Size(691, 24)
        Me.TxtEndereco.TabIndex = 32
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(5, 47)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(70, 16)
        Me.Label50.TabIndex = 33
        Me.Label50.Text = "Endereço:"
        '
        'TxtNome
        '
        Me.TxtNome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNome.Location = New System.Drawing.Point(443, 13)
        Me.TxtNome.MaxLength = 10
        Me.TxtNome.Name = "TxtNome"
        Me.TxtNome.Size = New System.Drawing.Size(326, 24)
        Me.TxtNome.TabIndex = 31
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(365, 13)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(75, 24)
        Me.TxtContribuinte.TabIndex = 29
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(281, 17)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(81, 16)
        Me.Label49.TabIndex = 30
        Me.Label49.Text = "Contribuinte:"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(169, 13)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(107, 24)
        Me.TxtCadastro.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(104, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Cadastro"
        '
        'LblOrigem
        '
        Me.LblOrigem.AutoSize = True
        Me.LblOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrigem.Location = New System.Drawing.Point(5, 17)
        Me.LblOrigem.Name = "LblOrigem"
        Me.LblOrigem.Size = New System.Drawing.Size(43, 16)
        Me.LblOrigem.TabIndex = 36
        Me.LblOrigem.Text = "IPTU"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtNome)
        Me.GroupBox1.Controls.Add(Me.TxtEndereco)
        Me.GroupBox1.Controls.Add(Me.LblOrigem)
        Me.GroupBox1.Controls.Add(Me.TxtCadastro)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.TxtContribuinte)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(13, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(775, 77)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "O r i g e m"
        '
        'LblDescricao
        '
        Me.LblDescricao.AutoSize = True
        Me.LblDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDescricao.Location = New System.Drawing.Point(9, 82)
        Me.LblDescricao.Name = "LblDescricao"
        Me.LblDescricao.Size = New System.Drawing.Size(56, 15)
        Me.LblDescricao.TabIndex = 38
        Me.LblDescricao.Text = "Cadastro"
        '
        'FrmPesquisaContribuinteVinculo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.LblDescricao)
        Me.Controls.Add(Me.GridContribuinte)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmPesquisaContribuinteVinculo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmPesquisaContribuinteVinculo"
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridContribuinte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridContribuinte As DevExpress.XtraGrid.GridControl
    Friend WithEvents TxtEndereco As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents TxtNome As System.Windows.Forms.TextBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblOrigem As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LblDescricao As System.Windows.Forms.Label
End Class
