<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFiscalDocumentosAlvara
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
        Me.Frame = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtExercício = New System.Windows.Forms.TextBox()
        Me.TxtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbTipoDocumento = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtValidade = New System.Windows.Forms.MaskedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtObservacao = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCaminhoPDF = New System.Windows.Forms.TextBox()
        Me.BtProcurarPDF = New System.Windows.Forms.Button()
        Me.BtGravar = New System.Windows.Forms.Button()
        Me.BtLimpar = New System.Windows.Forms.Button()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BtVisualizarPDF = New System.Windows.Forms.Button()
        Me.BtExcluir = New System.Windows.Forms.Button()
        Me.AbrirPDF = New System.Windows.Forms.OpenFileDialog()
        Me.Frame.SuspendLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtExercício)
        Me.Frame.Controls.Add(Me.TxtRazaoSocial)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.CmbTipoDocumento)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtValidade)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.TxtObservacao)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.TxtCaminhoPDF)
        Me.Frame.Controls.Add(Me.BtProcurarPDF)
        Me.Frame.Controls.Add(Me.BtGravar)
        Me.Frame.Controls.Add(Me.BtLimpar)
        Me.Frame.Location = New System.Drawing.Point(6, 6)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(700, 150)
        Me.Frame.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Cadastro:"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Location = New System.Drawing.Point(80, 8)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(80, 20)
        Me.TxtCadastro.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(560, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Exercício:"
        '
        'TxtExercício
        '
        Me.TxtExercício.Location = New System.Drawing.Point(630, 8)
        Me.TxtExercício.MaxLength = 4
        Me.TxtExercício.Name = "TxtExercício"
        Me.TxtExercício.Size = New System.Drawing.Size(60, 20)
        Me.TxtExercício.TabIndex = 0
        '
        'TxtRazaoSocial
        '
        Me.TxtRazaoSocial.Location = New System.Drawing.Point(170, 8)
        Me.TxtRazaoSocial.Name = "TxtRazaoSocial"
        Me.TxtRazaoSocial.ReadOnly = True
        Me.TxtRazaoSocial.Size = New System.Drawing.Size(380, 20)
        Me.TxtRazaoSocial.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Documento:"
        '
        'CmbTipoDocumento
        '
        Me.CmbTipoDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoDocumento.Location = New System.Drawing.Point(80, 36)
        Me.CmbTipoDocumento.Name = "CmbTipoDocumento"
        Me.CmbTipoDocumento.Size = New System.Drawing.Size(470, 21)
        Me.CmbTipoDocumento.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(560, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Validade:"
        '
        'TxtValidade
        '
        Me.TxtValidade.Location = New System.Drawing.Point(620, 36)
        Me.TxtValidade.Mask = "00/00/0000"
        Me.TxtValidade.Name = "TxtValidade"
        Me.TxtValidade.Size = New System.Drawing.Size(70, 20)
        Me.TxtValidade.TabIndex = 3
        Me.TxtValidade.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.TxtValidade.ValidatingType = GetType(Date)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Observação:"
        '
        'TxtObservacao
        '
        Me.TxtObservacao.Location = New System.Drawing.Point(80, 64)
        Me.TxtObservacao.MaxLength = 150
        Me.TxtObservacao.Name = "TxtObservacao"
        Me.TxtObservacao.Size = New System.Drawing.Size(610, 20)
        Me.TxtObservacao.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Arquivo PDF:"
        '
        'TxtCaminhoPDF
        '
        Me.TxtCaminhoPDF.Location = New System.Drawing.Point(80, 92)
        Me.TxtCaminhoPDF.Name = "TxtCaminhoPDF"
        Me.TxtCaminhoPDF.Size = New System.Drawing.Size(575, 20)
        Me.TxtCaminhoPDF.TabIndex = 5
        '
        'BtProcurarPDF
        '
        Me.BtProcurarPDF.Location = New System.Drawing.Point(660, 90)
        Me.BtProcurarPDF.Name = "BtProcurarPDF"
        Me.BtProcurarPDF.Size = New System.Drawing.Size(30, 23)
        Me.BtProcurarPDF.TabIndex = 6
        Me.BtProcurarPDF.Text = "..."
        '
        'BtGravar
        '
        Me.BtGravar.Location = New System.Drawing.Point(530, 118)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(75, 25)
        Me.BtGravar.TabIndex = 7
        Me.BtGravar.Text = "Gravar"
        '
        'BtLimpar
        '
        Me.BtLimpar.Location = New System.Drawing.Point(615, 118)
        Me.BtLimpar.Name = "BtLimpar"
        Me.BtLimpar.Size = New System.Drawing.Size(75, 25)
        Me.BtLimpar.TabIndex = 8
        Me.BtLimpar.Text = "Limpar"
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(6, 162)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(700, 220)
        Me.GridConsulta.TabIndex = 9
        Me.GridConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridConsulta
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'BtVisualizarPDF
        '
        Me.BtVisualizarPDF.Location = New System.Drawing.Point(536, 388)
        Me.BtVisualizarPDF.Name = "BtVisualizarPDF"
        Me.BtVisualizarPDF.Size = New System.Drawing.Size(90, 25)
        Me.BtVisualizarPDF.TabIndex = 10
        Me.BtVisualizarPDF.Text = "Visualizar PDF"
        '
        'BtExcluir
        '
        Me.BtExcluir.Location = New System.Drawing.Point(631, 388)
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Size = New System.Drawing.Size(75, 25)
        Me.BtExcluir.TabIndex = 11
        Me.BtExcluir.Text = "Excluir"
        '
        'AbrirPDF
        '
        Me.AbrirPDF.Filter = "PDF (*.pdf)|*.pdf"
        '
        'FrmFiscalDocumentosAlvara
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 420)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.GridConsulta)
        Me.Controls.Add(Me.BtVisualizarPDF)
        Me.Controls.Add(Me.BtExcluir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmFiscalDocumentosAlvara"
        Me.Text = "Fiscal - Controle de Documentos do Alvará"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtExercício As System.Windows.Forms.TextBox
    Friend WithEvents TxtRazaoSocial As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbTipoDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtValidade As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtObservacao As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtCaminhoPDF As System.Windows.Forms.TextBox
    Friend WithEvents BtProcurarPDF As System.Windows.Forms.Button
    Friend WithEvents BtGravar As System.Windows.Forms.Button
    Friend WithEvents BtLimpar As System.Windows.Forms.Button
    Friend WithEvents GridConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BtVisualizarPDF As System.Windows.Forms.Button
    Friend WithEvents BtExcluir As System.Windows.Forms.Button
    Friend WithEvents AbrirPDF As System.Windows.Forms.OpenFileDialog
End Class
