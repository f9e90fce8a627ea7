<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConferencia_Rubrica_da_Receita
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
        Me.dtGrid = New System.Windows.Forms.DataGridView()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.btnAlterarPlano = New System.Windows.Forms.Button()
        Me.btnAlterarFicha = New System.Windows.Forms.Button()
        Me.btnPesquisar = New System.Windows.Forms.Button()
        CType(Me.dtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtGrid
        '
        Me.dtGrid.AllowUserToAddRows = False
        Me.dtGrid.AllowUserToDeleteRows = False
        Me.dtGrid.AllowUserToResizeColumns = False
        Me.dtGrid.AllowUserToResizeRows = False
        Me.dtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtGrid.Location = New System.Drawing.Point(9, 59)
        Me.dtGrid.Name = "dtGrid"
        Me.dtGrid.ReadOnly = True
        Me.dtGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtGrid.Size = New System.Drawing.Size(649, 380)
        Me.dtGrid.TabIndex = 2
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(9, 29)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(39, 24)
        Me.TxtExercicio.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 16)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Exercício"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.btnAlterarPlano)
        Me.Frame.Controls.Add(Me.btnAlterarFicha)
        Me.Frame.Controls.Add(Me.btnPesquisar)
        Me.Frame.Controls.Add(Me.dtGrid)
        Me.Frame.Controls.Add(Me.TxtExercicio)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Location = New System.Drawing.Point(12, 12)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(673, 459)
        Me.Frame.TabIndex = 0
        '
        'btnAlterarPlano
        '
        Me.btnAlterarPlano.Location = New System.Drawing.Point(489, 9)
        Me.btnAlterarPlano.Name = "btnAlterarPlano"
        Me.btnAlterarPlano.Size = New System.Drawing.Size(169, 44)
        Me.btnAlterarPlano.TabIndex = 45
        Me.btnAlterarPlano.Text = "Alterar Plano"
        Me.btnAlterarPlano.UseVisualStyleBackColor = True
        '
        'btnAlterarFicha
        '
        Me.btnAlterarFicha.Location = New System.Drawing.Point(314, 9)
        Me.btnAlterarFicha.Name = "btnAlterarFicha"
        Me.btnAlterarFicha.Size = New System.Drawing.Size(169, 44)
        Me.btnAlterarFicha.TabIndex = 44
        Me.btnAlterarFicha.Text = "Alterar Ficha"
        Me.btnAlterarFicha.UseVisualStyleBackColor = True
        '
        'btnPesquisar
        '
        Me.btnPesquisar.Image = Global.Arrecadacao.My.Resources.Resources.pesquisa
        Me.btnPesquisar.Location = New System.Drawing.Point(104, 17)
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(45, 36)
        Me.btnPesquisar.TabIndex = 1
        Me.btnPesquisar.UseVisualStyleBackColor = True
        '
        'FrmConferencia_Rubrica_da_Receita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 475)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmConferencia_Rubrica_da_Receita"
        Me.Text = "Conferência Rubrica da Receita"
        CType(Me.dtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents btnPesquisar As System.Windows.Forms.Button
    Friend WithEvents btnAlterarPlano As System.Windows.Forms.Button
    Friend WithEvents btnAlterarFicha As System.Windows.Forms.Button
End Class
