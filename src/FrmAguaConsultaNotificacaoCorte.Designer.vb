<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaConsultaNotificacaoCorte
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
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDataFin = New System.Windows.Forms.DateTimePicker()
        Me.BtConsultar = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.BtReimprimir = New System.Windows.Forms.Button()
        Me.BtExcluir = New System.Windows.Forms.Button()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Text = "Cadastro"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Location = New System.Drawing.Point(65, 9)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Size = New System.Drawing.Size(80, 20)
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(160, 12)
        Me.Label2.Text = "Período"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.TxtDataIni.Location = New System.Drawing.Point(210, 9)
        Me.TxtDataIni.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(318, 12)
        Me.Label3.Text = "até"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.TxtDataFin.Location = New System.Drawing.Point(345, 9)
        Me.TxtDataFin.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.TabIndex = 5
        '
        'BtConsultar
        '
        Me.BtConsultar.Location = New System.Drawing.Point(460, 7)
        Me.BtConsultar.Size = New System.Drawing.Size(90, 23)
        Me.BtConsultar.Text = "Consultar"
        Me.BtConsultar.Name = "BtConsultar"
        Me.BtConsultar.TabIndex = 6
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.Location = New System.Drawing.Point(8, 40)
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(760, 330)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.TabIndex = 7
        '
        'BtReimprimir
        '
        Me.BtReimprimir.Location = New System.Drawing.Point(578, 378)
        Me.BtReimprimir.Size = New System.Drawing.Size(90, 23)
        Me.BtReimprimir.Text = "Reimprimir"
        Me.BtReimprimir.Name = "BtReimprimir"
        Me.BtReimprimir.TabIndex = 8
        '
        'BtExcluir
        '
        Me.BtExcluir.Location = New System.Drawing.Point(678, 378)
        Me.BtExcluir.Size = New System.Drawing.Size(90, 23)
        Me.BtExcluir.Text = "Excluir"
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.TabIndex = 9
        '
        'FrmAguaConsultaNotificacaoCorte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 410)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtCadastro, Me.Label2, Me.TxtDataIni, Me.Label3, Me.TxtDataFin, Me.BtConsultar, Me.DtGrid, Me.BtReimprimir, Me.BtExcluir})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAguaConsultaNotificacaoCorte"
        Me.Text = "Água - Consulta Notificações de Corte"
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtDataFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtConsultar As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents BtReimprimir As System.Windows.Forms.Button
    Friend WithEvents BtExcluir As System.Windows.Forms.Button
End Class
