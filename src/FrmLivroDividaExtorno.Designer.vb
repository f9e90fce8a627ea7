<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLivroDividaExtorno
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
        Me.gbPrincipal = New System.Windows.Forms.GroupBox()
        Me.BtGerar = New System.Windows.Forms.Button()
        Me.btnConsulta = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtExercicio = New System.Windows.Forms.TextBox()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.gbPrincipal.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbPrincipal
        '
        Me.gbPrincipal.Controls.Add(Me.BtGerar)
        Me.gbPrincipal.Controls.Add(Me.btnConsulta)
        Me.gbPrincipal.Controls.Add(Me.Label4)
        Me.gbPrincipal.Controls.Add(Me.txtExercicio)
        Me.gbPrincipal.Controls.Add(Me.DtGrid)
        Me.gbPrincipal.Location = New System.Drawing.Point(12, 12)
        Me.gbPrincipal.Name = "gbPrincipal"
        Me.gbPrincipal.Size = New System.Drawing.Size(275, 303)
        Me.gbPrincipal.TabIndex = 1
        Me.gbPrincipal.TabStop = False
        '
        'BtGerar
        '
        Me.BtGerar.Image = Global.Arrecadacao.My.Resources.Resources.detalhar
        Me.BtGerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGerar.Location = New System.Drawing.Point(37, 261)
        Me.BtGerar.Name = "BtGerar"
        Me.BtGerar.Size = New System.Drawing.Size(201, 31)
        Me.BtGerar.TabIndex = 117
        Me.BtGerar.Text = "Gerar Estorno Livro Dívida Ativa"
        Me.BtGerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtGerar.UseVisualStyleBackColor = True
        '
        'btnConsulta
        '
        Me.btnConsulta.Image = Global.Arrecadacao.My.Resources.Resources.pesquisa
        Me.btnConsulta.Location = New System.Drawing.Point(203, 11)
        Me.btnConsulta.Name = "btnConsulta"
        Me.btnConsulta.Size = New System.Drawing.Size(66, 30)
        Me.btnConsulta.TabIndex = 7
        Me.btnConsulta.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 16)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Exercício Corrente:"
        '
        'txtExercicio
        '
        Me.txtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExercicio.Location = New System.Drawing.Point(132, 13)
        Me.txtExercicio.MaxLength = 4
        Me.txtExercicio.Name = "txtExercicio"
        Me.txtExercicio.Size = New System.Drawing.Size(43, 24)
        Me.txtExercicio.TabIndex = 63
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.AllowUserToResizeColumns = False
        Me.DtGrid.AllowUserToResizeRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(6, 47)
        Me.DtGrid.MultiSelect = False
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.RowHeadersVisible = False
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(263, 208)
        Me.DtGrid.TabIndex = 116
        '
        'FrmLivroDividaExtorno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(299, 327)
        Me.Controls.Add(Me.gbPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLivroDividaExtorno"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Estorno Livro Divida"
        Me.gbPrincipal.ResumeLayout(False)
        Me.gbPrincipal.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPrincipal As System.Windows.Forms.GroupBox
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents btnConsulta As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents BtGerar As System.Windows.Forms.Button
End Class
