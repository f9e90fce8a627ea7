<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaNotificacaoEmitida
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
    'Pode ser modificado com o Windows Form Designer.  
    'Não o modifique com o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnExportarPdf = New System.Windows.Forms.Button()
        Me.btnDetalhar = New System.Windows.Forms.Button()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtValorPago = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtValorNotificado = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtQtd = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GrDetalhe = New System.Windows.Forms.GroupBox()
        Me.btnVoltar = New System.Windows.Forms.Button()
        Me.lblDetalhe = New System.Windows.Forms.Label()
        Me.DtGridDetalhe = New System.Windows.Forms.DataGridView()
        Me.btnVisualizar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GrDetalhe.SuspendLayout()
        CType(Me.DtGridDetalhe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDetalhar)
        Me.GroupBox1.Controls.Add(Me.btnConsultar)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 10)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(1280, 86)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtros"
        '
        'btnExportarPdf
        '
        Me.btnExportarPdf.Location = New System.Drawing.Point(896, 27)
        Me.btnExportarPdf.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnExportarPdf.Name = "btnExportarPdf"
        Me.btnExportarPdf.Size = New System.Drawing.Size(87, 32)
        Me.btnExportarPdf.TabIndex = 7
        Me.btnExportarPdf.Text = "Exportar PDF"
        Me.btnExportarPdf.UseVisualStyleBackColor = True
        Me.btnExportarPdf.Visible = False
        '
        'btnDetalhar
        '
        Me.btnDetalhar.Location = New System.Drawing.Point(1115, 33)
        Me.btnDetalhar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDetalhar.Name = "btnDetalhar"
        Me.btnDetalhar.Size = New System.Drawing.Size(147, 32)
        Me.btnDetalhar.TabIndex = 5
        Me.btnDetalhar.Text = "Detalhar Débitos"
        Me.btnDetalhar.UseVisualStyleBackColor = True
        '
        'btnConsultar
        '
        Me.btnConsultar.Image = My.Resources.Resources.pesquisa1
        Me.btnConsultar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultar.Location = New System.Drawing.Point(973, 33)
        Me.btnConsultar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(133, 32)
        Me.btnConsultar.TabIndex = 4
        Me.btnConsultar.Text = "Consultar"
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.TxtDataFin.Location = New System.Drawing.Point(347, 36)
        Me.TxtDataFin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(119, 29)
        Me.TxtDataFin.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label2.Location = New System.Drawing.Point(248, 39)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Data Final:"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.TxtDataIni.Location = New System.Drawing.Point(117, 36)
        Me.TxtDataIni.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(119, 29)
        Me.TxtDataIni.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(14, 39)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data Inicial:"
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(16, 103)
        Me.DtGrid.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DtGrid.MultiSelect = False
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.RowHeadersWidth = 51
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(1280, 443)
        Me.DtGrid.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnExportarPdf)
        Me.GroupBox2.Controls.Add(Me.btnVisualizar)
        Me.GroupBox2.Controls.Add(Me.TxtValorPago)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TxtValorNotificado)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxtQtd)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 554)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(1280, 68)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Totais"
        '
        'TxtValorPago
        '
        Me.TxtValorPago.Location = New System.Drawing.Point(707, 27)
        Me.TxtValorPago.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtValorPago.Name = "TxtValorPago"
        Me.TxtValorPago.ReadOnly = True
        Me.TxtValorPago.Size = New System.Drawing.Size(145, 22)
        Me.TxtValorPago.TabIndex = 5
        Me.TxtValorPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(613, 31)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Valor Pago:"
        '
        'TxtValorNotificado
        '
        Me.TxtValorNotificado.Location = New System.Drawing.Point(421, 27)
        Me.TxtValorNotificado.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtValorNotificado.Name = "TxtValorNotificado"
        Me.TxtValorNotificado.ReadOnly = True
        Me.TxtValorNotificado.Size = New System.Drawing.Size(145, 22)
        Me.TxtValorNotificado.TabIndex = 3
        Me.TxtValorNotificado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(293, 31)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Valor Notificado:"
        '
        'TxtQtd
        '
        Me.TxtQtd.Location = New System.Drawing.Point(156, 27)
        Me.TxtQtd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtQtd.Name = "TxtQtd"
        Me.TxtQtd.ReadOnly = True
        Me.TxtQtd.Size = New System.Drawing.Size(92, 22)
        Me.TxtQtd.TabIndex = 1
        Me.TxtQtd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 31)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Qtd Notificações:"
        '
        'GrDetalhe
        '
        Me.GrDetalhe.Controls.Add(Me.btnVoltar)
        Me.GrDetalhe.Controls.Add(Me.lblDetalhe)
        Me.GrDetalhe.Controls.Add(Me.DtGridDetalhe)
        Me.GrDetalhe.Location = New System.Drawing.Point(16, 104)
        Me.GrDetalhe.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GrDetalhe.Name = "GrDetalhe"
        Me.GrDetalhe.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GrDetalhe.Size = New System.Drawing.Size(1280, 518)
        Me.GrDetalhe.TabIndex = 3
        Me.GrDetalhe.TabStop = False
        Me.GrDetalhe.Text = "Débitos da Notificação"
        Me.GrDetalhe.Visible = False
        '
        'btnVoltar
        '
        Me.btnVoltar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVoltar.Location = New System.Drawing.Point(1131, 474)
        Me.btnVoltar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(133, 32)
        Me.btnVoltar.TabIndex = 2
        Me.btnVoltar.Text = "Voltar"
        Me.btnVoltar.UseVisualStyleBackColor = True
        '
        'lblDetalhe
        '
        Me.lblDetalhe.AutoSize = True
        Me.lblDetalhe.Location = New System.Drawing.Point(16, 27)
        Me.lblDetalhe.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDetalhe.Name = "lblDetalhe"
        Me.lblDetalhe.Size = New System.Drawing.Size(0, 17)
        Me.lblDetalhe.TabIndex = 0
        '
        'DtGridDetalhe
        '
        Me.DtGridDetalhe.AllowUserToAddRows = False
        Me.DtGridDetalhe.AllowUserToDeleteRows = False
        Me.DtGridDetalhe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtGridDetalhe.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGridDetalhe.Location = New System.Drawing.Point(16, 55)
        Me.DtGridDetalhe.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DtGridDetalhe.MultiSelect = False
        Me.DtGridDetalhe.Name = "DtGridDetalhe"
        Me.DtGridDetalhe.ReadOnly = True
        Me.DtGridDetalhe.RowHeadersWidth = 51
        Me.DtGridDetalhe.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGridDetalhe.Size = New System.Drawing.Size(1248, 406)
        Me.DtGridDetalhe.TabIndex = 1
        '
        'btnVisualizar
        '
        Me.btnVisualizar.Image = My.Resources.Resources.ico_imprimir1
        Me.btnVisualizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVisualizar.Location = New System.Drawing.Point(1165, 27)
        Me.btnVisualizar.Margin = New System.Windows.Forms.Padding(4)
        Me.btnVisualizar.Name = "btnVisualizar"
        Me.btnVisualizar.Size = New System.Drawing.Size(107, 32)
        Me.btnVisualizar.TabIndex = 6
        Me.btnVisualizar.Text = "Imprimir"
        Me.btnVisualizar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnVisualizar.UseVisualStyleBackColor = True
        '
        'FrmConsultaNotificacaoEmitida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1312, 629)
        Me.Controls.Add(Me.GrDetalhe)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DtGrid)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "FrmConsultaNotificacaoEmitida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta Notificações Emitidas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GrDetalhe.ResumeLayout(False)
        Me.GrDetalhe.PerformLayout()
        CType(Me.DtGridDetalhe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExportarPdf As System.Windows.Forms.Button
    Friend WithEvents btnVisualizar As System.Windows.Forms.Button
    Friend WithEvents btnDetalhar As System.Windows.Forms.Button
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents TxtDataFin As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtQtd As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtValorNotificado As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtValorPago As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GrDetalhe As System.Windows.Forms.GroupBox
    Friend WithEvents btnVoltar As System.Windows.Forms.Button
    Friend WithEvents lblDetalhe As System.Windows.Forms.Label
    Friend WithEvents DtGridDetalhe As System.Windows.Forms.DataGridView
End Class
