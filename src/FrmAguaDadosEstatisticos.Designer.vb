<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaDadosEstatisticos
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCategoria = New System.Windows.Forms.TextBox()
        Me.BtConsultar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.LblTotal1 = New System.Windows.Forms.Label()
        Me.TxtQtd = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DtGridSituacoes = New System.Windows.Forms.DataGridView()
        Me.LblTotal2 = New System.Windows.Forms.Label()
        Me.TxtQtdSituacoes = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtGridMicroMedido = New System.Windows.Forms.DataGridView()
        Me.LblTotal3 = New System.Windows.Forms.Label()
        Me.TxtQtdMicroMedido = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DtGridFaturado = New System.Windows.Forms.DataGridView()
        Me.LblTotal4 = New System.Windows.Forms.Label()
        Me.TxtQtdFaturado = New System.Windows.Forms.TextBox()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtGridSituacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtGridMicroMedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtGridFaturado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Text = "Exercício"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Location = New System.Drawing.Point(70, 9)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Size = New System.Drawing.Size(60, 20)
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(145, 12)
        Me.Label2.Text = "Categoria"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        '
        'TxtCategoria
        '
        Me.TxtCategoria.Location = New System.Drawing.Point(205, 9)
        Me.TxtCategoria.MaxLength = 5
        Me.TxtCategoria.Size = New System.Drawing.Size(50, 20)
        Me.TxtCategoria.Name = "TxtCategoria"
        Me.TxtCategoria.TabIndex = 3
        '
        'BtConsultar
        '
        Me.BtConsultar.Location = New System.Drawing.Point(270, 7)
        Me.BtConsultar.Size = New System.Drawing.Size(90, 23)
        Me.BtConsultar.Text = "Consultar"
        Me.BtConsultar.Name = "BtConsultar"
        Me.BtConsultar.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 42)
        Me.Label3.Text = "Ligações por Categoria"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.Location = New System.Drawing.Point(8, 60)
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.Size = New System.Drawing.Size(390, 190)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.TabIndex = 6
        '
        'LblTotal1
        '
        Me.LblTotal1.AutoSize = True
        Me.LblTotal1.Location = New System.Drawing.Point(238, 257)
        Me.LblTotal1.Text = "Total"
        Me.LblTotal1.Name = "LblTotal1"
        Me.LblTotal1.TabIndex = 7
        '
        'TxtQtd
        '
        Me.TxtQtd.Location = New System.Drawing.Point(278, 254)
        Me.TxtQtd.ReadOnly = True
        Me.TxtQtd.Size = New System.Drawing.Size(120, 20)
        Me.TxtQtd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtQtd.Name = "TxtQtd"
        Me.TxtQtd.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(408, 42)
        Me.Label4.Text = "Ligações por Situação"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 9
        '
        'DtGridSituacoes
        '
        Me.DtGridSituacoes.AllowUserToAddRows = False
        Me.DtGridSituacoes.AllowUserToDeleteRows = False
        Me.DtGridSituacoes.Location = New System.Drawing.Point(408, 60)
        Me.DtGridSituacoes.ReadOnly = True
        Me.DtGridSituacoes.Size = New System.Drawing.Size(390, 190)
        Me.DtGridSituacoes.Name = "DtGridSituacoes"
        Me.DtGridSituacoes.TabIndex = 10
        '
        'LblTotal2
        '
        Me.LblTotal2.AutoSize = True
        Me.LblTotal2.Location = New System.Drawing.Point(638, 257)
        Me.LblTotal2.Text = "Total"
        Me.LblTotal2.Name = "LblTotal2"
        Me.LblTotal2.TabIndex = 11
        '
        'TxtQtdSituacoes
        '
        Me.TxtQtdSituacoes.Location = New System.Drawing.Point(678, 254)
        Me.TxtQtdSituacoes.ReadOnly = True
        Me.TxtQtdSituacoes.Size = New System.Drawing.Size(120, 20)
        Me.TxtQtdSituacoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtQtdSituacoes.Name = "TxtQtdSituacoes"
        Me.TxtQtdSituacoes.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 292)
        Me.Label5.Text = "Consumo Medido por Situação (m³)"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 13
        '
        'DtGridMicroMedido
        '
        Me.DtGridMicroMedido.AllowUserToAddRows = False
        Me.DtGridMicroMedido.AllowUserToDeleteRows = False
        Me.DtGridMicroMedido.Location = New System.Drawing.Point(8, 310)
        Me.DtGridMicroMedido.ReadOnly = True
        Me.DtGridMicroMedido.Size = New System.Drawing.Size(390, 190)
        Me.DtGridMicroMedido.Name = "DtGridMicroMedido"
        Me.DtGridMicroMedido.TabIndex = 14
        '
        'LblTotal3
        '
        Me.LblTotal3.AutoSize = True
        Me.LblTotal3.Location = New System.Drawing.Point(238, 507)
        Me.LblTotal3.Text = "Total"
        Me.LblTotal3.Name = "LblTotal3"
        Me.LblTotal3.TabIndex = 15
        '
        'TxtQtdMicroMedido
        '
        Me.TxtQtdMicroMedido.Location = New System.Drawing.Point(278, 504)
        Me.TxtQtdMicroMedido.ReadOnly = True
        Me.TxtQtdMicroMedido.Size = New System.Drawing.Size(120, 20)
        Me.TxtQtdMicroMedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtQtdMicroMedido.Name = "TxtQtdMicroMedido"
        Me.TxtQtdMicroMedido.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(408, 292)
        Me.Label6.Text = "Consumo Faturado por Categoria (m³)"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 17
        '
        'DtGridFaturado
        '
        Me.DtGridFaturado.AllowUserToAddRows = False
        Me.DtGridFaturado.AllowUserToDeleteRows = False
        Me.DtGridFaturado.Location = New System.Drawing.Point(408, 310)
        Me.DtGridFaturado.ReadOnly = True
        Me.DtGridFaturado.Size = New System.Drawing.Size(390, 190)
        Me.DtGridFaturado.Name = "DtGridFaturado"
        Me.DtGridFaturado.TabIndex = 18
        '
        'LblTotal4
        '
        Me.LblTotal4.AutoSize = True
        Me.LblTotal4.Location = New System.Drawing.Point(638, 507)
        Me.LblTotal4.Text = "Total"
        Me.LblTotal4.Name = "LblTotal4"
        Me.LblTotal4.TabIndex = 19
        '
        'TxtQtdFaturado
        '
        Me.TxtQtdFaturado.Location = New System.Drawing.Point(678, 504)
        Me.TxtQtdFaturado.ReadOnly = True
        Me.TxtQtdFaturado.Size = New System.Drawing.Size(120, 20)
        Me.TxtQtdFaturado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtQtdFaturado.Name = "TxtQtdFaturado"
        Me.TxtQtdFaturado.TabIndex = 20
        '
        'FrmAguaDadosEstatisticos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 545)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtExercicio, Me.Label2, Me.TxtCategoria, Me.BtConsultar, Me.Label3, Me.DtGrid, Me.LblTotal1, Me.TxtQtd, Me.Label4, Me.DtGridSituacoes, Me.LblTotal2, Me.TxtQtdSituacoes, Me.Label5, Me.DtGridMicroMedido, Me.LblTotal3, Me.TxtQtdMicroMedido, Me.Label6, Me.DtGridFaturado, Me.LblTotal4, Me.TxtQtdFaturado})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAguaDadosEstatisticos"
        Me.Text = "Água - Dados Estatísticos"
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtGridSituacoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtGridMicroMedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtGridFaturado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtCategoria As System.Windows.Forms.TextBox
    Friend WithEvents BtConsultar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LblTotal1 As System.Windows.Forms.Label
    Friend WithEvents TxtQtd As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DtGridSituacoes As System.Windows.Forms.DataGridView
    Friend WithEvents LblTotal2 As System.Windows.Forms.Label
    Friend WithEvents TxtQtdSituacoes As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtGridMicroMedido As System.Windows.Forms.DataGridView
    Friend WithEvents LblTotal3 As System.Windows.Forms.Label
    Friend WithEvents TxtQtdMicroMedido As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DtGridFaturado As System.Windows.Forms.DataGridView
    Friend WithEvents LblTotal4 As System.Windows.Forms.Label
    Friend WithEvents TxtQtdFaturado As System.Windows.Forms.TextBox
End Class
