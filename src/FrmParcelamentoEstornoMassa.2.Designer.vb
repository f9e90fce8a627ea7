<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmParcelamentoEstornoMassa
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ChTodos = New System.Windows.Forms.CheckBox()
        Me.GridContribuinte = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Grupo1 = New System.Windows.Forms.GroupBox()
        Me.TxtSistema = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtAtraso = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtParcelamentoFin = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.TxtDescricaoContribuinte = New System.Windows.Forms.TextBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtParcelamentoIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataFinal = New System.Windows.Forms.TextBox()
        Me.TxtDataInicial = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        CType(Me.GridContribuinte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grupo1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChTodos
        '
        Me.ChTodos.AutoSize = True
        Me.ChTodos.Checked = True
        Me.ChTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChTodos.Location = New System.Drawing.Point(8, 328)
        Me.ChTodos.Name = "ChTodos"
        Me.ChTodos.Size = New System.Drawing.Size(92, 17)
        Me.ChTodos.TabIndex = 20
        Me.ChTodos.Text = "Marcar Todos"
        Me.ChTodos.UseVisualStyleBackColor = True
        '
        'GridContribuinte
        '
        Me.GridContribuinte.Location = New System.Drawing.Point(8, 82)
        Me.GridContribuinte.MainView = Me.GridView1
        Me.GridContribuinte.Name = "GridContribuinte"
        Me.GridContribuinte.Size = New System.Drawing.Size(835, 240)
        Me.GridContribuinte.TabIndex = 19
        Me.GridContribuinte.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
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
        'Grupo1
        '
        Me.Grupo1.Controls.Add(Me.TxtSistema)
        Me.Grupo1.Controls.Add(Me.Label6)
        Me.Grupo1.Controls.Add(Me.TxtAtraso)
        Me.Grupo1.Controls.Add(Me.Label5)
        Me.Grupo1.Controls.Add(Me.TxtParcelamentoFin)
        Me.Grupo1.Controls.Add(Me.Label4)
        Me.Grupo1.Controls.Add(Me.Label1)
        Me.Grupo1.Controls.Add(Me.Button1)
        Me.Grupo1.Controls.Add(Me.btnImprimir)
        Me.Grupo1.Controls.Add(Me.TxtDescricaoContribuinte)
        Me.Grupo1.Controls.Add(Me.TxtContribuinte)
        Me.Grupo1.Controls.Add(Me.Label3)
        Me.Grupo1.Controls.Add(Me.TxtParcelamentoIni)
        Me.Grupo1.Controls.Add(Me.Label2)
        Me.Grupo1.Controls.Add(Me.TxtDataFinal)
        Me.Grupo1.Controls.Add(Me.TxtDataInicial)
        Me.Grupo1.Controls.Add(Me.Label9)
        Me.Grupo1.Location = New System.Drawing.Point(8, 3)
        Me.Grupo1.Name = "Grupo1"
        Me.Grupo1.Size = New System.Drawing.Size(835, 73)
        Me.Grupo1.TabIndex = 0
        Me.Grupo1.TabStop = False
        Me.Grupo1.Text = "Filtros"
        '
        'TxtSistema
        '
        Me.TxtSistema.BackColor = System.Drawing.Color.White
        Me.TxtSistema.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSistema.Location = New System.Drawing.Point(425, 38)
        Me.TxtSistema.MaxLength = 0
        Me.TxtSistema.Name = "TxtSistema"
        Me.TxtSistema.Size = New System.Drawing.Size(36, 24)
        Me.TxtSistema.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(422, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 15)
        Me.Label6.TabIndex = 87
        Me.Label6.Text = "Sistema"
        '
        'TxtAtraso
        '
        Me.TxtAtraso.BackColor = System.Drawing.Color.White
        Me.TxtAtraso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAtraso.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAtraso.Location = New System.Drawing.Point(357, 38)
        Me.TxtAtraso.MaxLength = 0
        Me.TxtAtraso.Name = "TxtAtraso"
        Me.TxtAtraso.Size = New System.Drawing.Size(42, 24)
        Me.TxtAtraso.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(354, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 15)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Qtd. Atraso"
        '
        'TxtParcelamentoFin
        '
        Me.TxtParcelamentoFin.BackColor = System.Drawing.Color.White
        Me.TxtParcelamentoFin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtParcelamentoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcelamentoFin.Location = New System.Drawing.Point(292, 38)
        Me.TxtParcelamentoFin.MaxLength = 0
        Me.TxtParcelamentoFin.Name = "TxtParcelamentoFin"
        Me.TxtParcelamentoFin.Size = New System.Drawing.Size(60, 24)
        Me.TxtParcelamentoFin.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(267, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 15)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "até"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(92, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 15)
        Me.Label1.TabIndex = 81
        Me.Label1.Text = "até"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(771, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 41)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Pesquisa"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(552, 37)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 26)
        Me.btnImprimir.TabIndex = 7
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'TxtDescricaoContribuinte
        '
        Me.TxtDescricaoContribuinte.BackColor = System.Drawing.Color.White
        Me.TxtDescricaoContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDescricaoContribuinte.Enabled = False
        Me.TxtDescricaoContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricaoContribuinte.Location = New System.Drawing.Point(580, 38)
        Me.TxtDescricaoContribuinte.MaxLength = 0
        Me.TxtDescricaoContribuinte.Name = "TxtDescricaoContribuinte"
        Me.TxtDescricaoContribuinte.Size = New System.Drawing.Size(185, 24)
        Me.TxtDescricaoContribuinte.TabIndex = 75
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.BackColor = System.Drawing.Color.White
        Me.TxtContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(481, 38)
        Me.TxtContribuinte.MaxLength = 0
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(70, 24)
        Me.TxtContribuinte.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(478, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 15)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Contribuinte"
        '
        'TxtParcelamentoIni
        '
        Me.TxtParcelamentoIni.BackColor = System.Drawing.Color.White
        Me.TxtParcelamentoIni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtParcelamentoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcelamentoIni.Location = New System.Drawing.Point(206, 38)
        Me.TxtParcelamentoIni.MaxLength = 0
        Me.TxtParcelamentoIni.Name = "TxtParcelamentoIni"
        Me.TxtParcelamentoIni.Size = New System.Drawing.Size(60, 24)
        Me.TxtParcelamentoIni.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(203, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 15)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = "N.º Parcelamento"
        '
        'TxtDataFinal
        '
        Me.TxtDataFinal.BackColor = System.Drawing.Color.White
        Me.TxtDataFinal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFinal.Location = New System.Drawing.Point(118, 38)
        Me.TxtDataFinal.MaxLength = 10
        Me.TxtDataFinal.Name = "TxtDataFinal"
        Me.TxtDataFinal.Size = New System.Drawing.Size(82, 24)
        Me.TxtDataFinal.TabIndex = 1
        Me.TxtDataFinal.Text = "99/99/9999"
        '
        'TxtDataInicial
        '
        Me.TxtDataInicial.BackColor = System.Drawing.Color.White
        Me.TxtDataInicial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataInicial.Location = New System.Drawing.Point(8, 38)
        Me.TxtDataInicial.MaxLength = 10
        Me.TxtDataInicial.Name = "TxtDataInicial"
        Me.TxtDataInicial.Size = New System.Drawing.Size(82, 24)
        Me.TxtDataInicial.TabIndex = 0
        Me.TxtDataInicial.Text = "99/99/9999"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(145, 15)
        Me.Label9.TabIndex = 68
        Me.Label9.Text = "Parcelado no período de:"
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.cancelar2
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(682, 329)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(161, 28)
        Me.Button5.TabIndex = 139
        Me.Button5.Text = "Estornar Parcelamento(s)"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.UseVisualStyleBackColor = True
        '
        'FrmParcelamentoEstornoMassa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 365)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.ChTodos)
        Me.Controls.Add(Me.GridContribuinte)
        Me.Controls.Add(Me.Grupo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmParcelamentoEstornoMassa"
        Me.Text = "Estorno de Parcelamentos"
        CType(Me.GridContribuinte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grupo1.ResumeLayout(False)
        Me.Grupo1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
