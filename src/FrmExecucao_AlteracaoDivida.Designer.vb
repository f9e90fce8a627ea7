<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExecucao_AlteracaoDivida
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCda = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblNomeContribuinte = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LblValorAtual = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtReferencia = New System.Windows.Forms.DateTimePicker()
        Me.ChCorrecao = New System.Windows.Forms.CheckBox()
        Me.ChMulta = New System.Windows.Forms.CheckBox()
        Me.ChJuros = New System.Windows.Forms.CheckBox()
        Me.BtCalcular = New System.Windows.Forms.Button()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtCda)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 60)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CDA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Exercício"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Location = New System.Drawing.Point(66, 23)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(50, 20)
        Me.TxtExercicio.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(124, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Número"
        '
        'TxtCda
        '
        Me.TxtCda.Location = New System.Drawing.Point(174, 23)
        Me.TxtCda.Name = "TxtCda"
        Me.TxtCda.Size = New System.Drawing.Size(70, 20)
        Me.TxtCda.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(250, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 26)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Consultar"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.LblNomeContribuinte)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.LblValorAtual)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TxtReferencia)
        Me.GroupBox2.Controls.Add(Me.ChCorrecao)
        Me.GroupBox2.Controls.Add(Me.ChMulta)
        Me.GroupBox2.Controls.Add(Me.ChJuros)
        Me.GroupBox2.Controls.Add(Me.BtCalcular)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(860, 80)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Atualização"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Contribuinte"
        '
        'LblNomeContribuinte
        '
        Me.LblNomeContribuinte.Location = New System.Drawing.Point(80, 19)
        Me.LblNomeContribuinte.Name = "LblNomeContribuinte"
        Me.LblNomeContribuinte.ReadOnly = True
        Me.LblNomeContribuinte.Size = New System.Drawing.Size(480, 20)
        Me.LblNomeContribuinte.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(580, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Valor da CDA"
        '
        'LblValorAtual
        '
        Me.LblValorAtual.Location = New System.Drawing.Point(660, 19)
        Me.LblValorAtual.Name = "LblValorAtual"
        Me.LblValorAtual.ReadOnly = True
        Me.LblValorAtual.Size = New System.Drawing.Size(100, 20)
        Me.LblValorAtual.TabIndex = 1
        Me.LblValorAtual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Atualizar até"
        '
        'TxtReferencia
        '
        Me.TxtReferencia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtReferencia.Location = New System.Drawing.Point(80, 48)
        Me.TxtReferencia.Name = "TxtReferencia"
        Me.TxtReferencia.Size = New System.Drawing.Size(100, 20)
        Me.TxtReferencia.TabIndex = 2
        '
        'ChCorrecao
        '
        Me.ChCorrecao.AutoSize = True
        Me.ChCorrecao.Checked = True
        Me.ChCorrecao.Location = New System.Drawing.Point(200, 50)
        Me.ChCorrecao.Name = "ChCorrecao"
        Me.ChCorrecao.TabIndex = 3
        Me.ChCorrecao.Text = "Correção"
        '
        'ChMulta
        '
        Me.ChMulta.AutoSize = True
        Me.ChMulta.Checked = True
        Me.ChMulta.Location = New System.Drawing.Point(290, 50)
        Me.ChMulta.Name = "ChMulta"
        Me.ChMulta.TabIndex = 4
        Me.ChMulta.Text = "Multa"
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.Location = New System.Drawing.Point(360, 50)
        Me.ChJuros.Name = "ChJuros"
        Me.ChJuros.TabIndex = 5
        Me.ChJuros.Text = "Juros"
        '
        'BtCalcular
        '
        Me.BtCalcular.Location = New System.Drawing.Point(440, 45)
        Me.BtCalcular.Name = "BtCalcular"
        Me.BtCalcular.Size = New System.Drawing.Size(90, 26)
        Me.BtCalcular.TabIndex = 6
        Me.BtCalcular.Text = "Calcular"
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(8, 158)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(860, 300)
        Me.GridConsulta.TabIndex = 2
        Me.GridConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridConsulta
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(668, 466)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 30)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Gravar"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(772, 466)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(96, 30)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Limpar"
        '
        'FrmExecucao_AlteracaoDivida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(876, 504)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GridConsulta)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Name = "FrmExecucao_AlteracaoDivida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Atualização de CDA"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtCda As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblNomeContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LblValorAtual As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtReferencia As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChCorrecao As System.Windows.Forms.CheckBox
    Friend WithEvents ChMulta As System.Windows.Forms.CheckBox
    Friend WithEvents ChJuros As System.Windows.Forms.CheckBox
    Friend WithEvents BtCalcular As System.Windows.Forms.Button
    Friend WithEvents GridConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
