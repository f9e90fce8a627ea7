<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExportaLivroDividaTxt
    Inherits DevExpress.XtraEditors.XtraForm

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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BarraDeStatus = New System.Windows.Forms.StatusStrip()
        Me.BtnGerar = New DevExpress.XtraEditors.SimpleButton()
        Me.MySqlDataAdapter1 = New MySql.Data.MySqlClient.MySqlDataAdapter()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New DevExpress.XtraEditors.TextEdit()
        Me.TxtNumeroLivro = New DevExpress.XtraEditors.TextEdit()
        Me.LblNumLivro = New System.Windows.Forms.Label()
        Me.BtnLimpar = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSaIr = New DevExpress.XtraEditors.SimpleButton()
        Me.LblTotalLivro = New System.Windows.Forms.Label()
        Me.LblStatus = New System.Windows.Forms.Label()
        CType(Me.TxtExercicio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtNumeroLivro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarraDeStatus
        '
        Me.BarraDeStatus.Location = New System.Drawing.Point(0, 151)
        Me.BarraDeStatus.Name = "BarraDeStatus"
        Me.BarraDeStatus.Size = New System.Drawing.Size(379, 22)
        Me.BarraDeStatus.TabIndex = 29
        Me.BarraDeStatus.Text = "StatusStrip1"
        '
        'BtnGerar
        '
        Me.BtnGerar.Location = New System.Drawing.Point(16, 62)
        Me.BtnGerar.Name = "BtnGerar"
        Me.BtnGerar.Size = New System.Drawing.Size(165, 41)
        Me.BtnGerar.TabIndex = 30
        Me.BtnGerar.Text = "Gerar Txt"
        '
        'MySqlDataAdapter1
        '
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Exercício"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.EditValue = ""
        Me.TxtExercicio.Location = New System.Drawing.Point(13, 32)
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Properties.AutoHeight = False
        Me.TxtExercicio.Properties.Mask.ShowPlaceHolders = False
        Me.TxtExercicio.Size = New System.Drawing.Size(165, 25)
        Me.TxtExercicio.TabIndex = 122
        '
        'TxtNumeroLivro
        '
        Me.TxtNumeroLivro.EditValue = ""
        Me.TxtNumeroLivro.Location = New System.Drawing.Point(198, 32)
        Me.TxtNumeroLivro.Name = "TxtNumeroLivro"
        Me.TxtNumeroLivro.Properties.AutoHeight = False
        Me.TxtNumeroLivro.Size = New System.Drawing.Size(169, 25)
        Me.TxtNumeroLivro.TabIndex = 123
        '
        'LblNumLivro
        '
        Me.LblNumLivro.AutoSize = True
        Me.LblNumLivro.Location = New System.Drawing.Point(198, 16)
        Me.LblNumLivro.Name = "LblNumLivro"
        Me.LblNumLivro.Size = New System.Drawing.Size(82, 13)
        Me.LblNumLivro.TabIndex = 124
        Me.LblNumLivro.Text = "Número Livro"
        '
        'BtnLimpar
        '
        Me.BtnLimpar.Location = New System.Drawing.Point(198, 62)
        Me.BtnLimpar.Name = "BtnLimpar"
        Me.BtnLimpar.Size = New System.Drawing.Size(169, 41)
        Me.BtnLimpar.TabIndex = 125
        Me.BtnLimpar.Text = "Limpar"
        '
        'BtnSaIr
        '
        Me.BtnSaIr.Location = New System.Drawing.Point(16, 109)
        Me.BtnSaIr.Name = "BtnSaIr"
        Me.BtnSaIr.Size = New System.Drawing.Size(351, 41)
        Me.BtnSaIr.TabIndex = 127
        Me.BtnSaIr.Text = "Sair"
        '
        'LblTotalLivro
        '
        Me.LblTotalLivro.AutoSize = True
        Me.LblTotalLivro.Location = New System.Drawing.Point(16, 247)
        Me.LblTotalLivro.Name = "LblTotalLivro"
        Me.LblTotalLivro.Size = New System.Drawing.Size(73, 13)
        Me.LblTotalLivro.TabIndex = 128
        Me.LblTotalLivro.Text = "Total do Livro"
        '
        'LblStatus
        '
        Me.LblStatus.AutoSize = True
        Me.LblStatus.Location = New System.Drawing.Point(13, 266)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(73, 13)
        Me.LblStatus.TabIndex = 129
        Me.LblStatus.Text = "Total do Livro"
        '
        'FrmExportaLivroDividaTxt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 301)
        Me.Controls.Add(Me.LblStatus)
        Me.Controls.Add(Me.LblTotalLivro)
        Me.Controls.Add(Me.BtnSaIr)
        Me.Controls.Add(Me.BtnLimpar)
        Me.Controls.Add(Me.LblNumLivro)
        Me.Controls.Add(Me.TxtNumeroLivro)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnGerar)
        Me.Controls.Add(Me.BarraDeStatus)
        Me.Name = "FrmExportaLivroDividaTxt"
        Me.Text = "Exportar Livro Dívida p/Txt"
        CType(Me.TxtExercicio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtNumeroLivro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarraDeStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents MySqlDataAdapter1 As MySql.Data.MySqlClient.MySqlDataAdapter
    Friend WithEvents BtnGerar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents LblNumLivro As System.Windows.Forms.Label
    Friend WithEvents BtnLimpar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnSaIr As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LblTotalLivro As System.Windows.Forms.Label
End Class
