<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelCertidoesDivAt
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtCertidaoFin = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCertidaoIni = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChCancelada = New System.Windows.Forms.CheckBox()
        Me.btImprimir = New System.Windows.Forms.Button()
        Me.TxtExercicioFin = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicioIni = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtCertidaoFin)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtCertidaoIni)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ChCancelada)
        Me.GroupBox1.Controls.Add(Me.btImprimir)
        Me.GroupBox1.Controls.Add(Me.TxtExercicioFin)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtExercicioIni)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(425, 177)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TxtCertidaoFin
        '
        Me.TxtCertidaoFin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCertidaoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCertidaoFin.Location = New System.Drawing.Point(313, 49)
        Me.TxtCertidaoFin.MaxLength = 10
        Me.TxtCertidaoFin.Name = "TxtCertidaoFin"
        Me.TxtCertidaoFin.Size = New System.Drawing.Size(85, 24)
        Me.TxtCertidaoFin.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(280, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 16)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "até"
        '
        'TxtCertidaoIni
        '
        Me.TxtCertidaoIni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCertidaoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCertidaoIni.Location = New System.Drawing.Point(189, 49)
        Me.TxtCertidaoIni.MaxLength = 10
        Me.TxtCertidaoIni.Name = "TxtCertidaoIni"
        Me.TxtCertidaoIni.Size = New System.Drawing.Size(85, 24)
        Me.TxtCertidaoIni.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(177, 16)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Certidão Inicial..........................:"
        '
        'ChCancelada
        '
        Me.ChCancelada.AutoSize = True
        Me.ChCancelada.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChCancelada.Location = New System.Drawing.Point(9, 115)
        Me.ChCancelada.Name = "ChCancelada"
        Me.ChCancelada.Size = New System.Drawing.Size(198, 20)
        Me.ChCancelada.TabIndex = 6
        Me.ChCancelada.Text = "Incluir Certidões Canceladas"
        Me.ChCancelada.UseVisualStyleBackColor = True
        '
        'btImprimir
        '
        Me.btImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.btImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btImprimir.Location = New System.Drawing.Point(147, 140)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(127, 31)
        Me.btImprimir.TabIndex = 7
        Me.btImprimir.Text = "Imprimir"
        Me.btImprimir.UseVisualStyleBackColor = True
        '
        'TxtExercicioFin
        '
        Me.TxtExercicioFin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtExercicioFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicioFin.Location = New System.Drawing.Point(274, 80)
        Me.TxtExercicioFin.MaxLength = 10
        Me.TxtExercicioFin.Name = "TxtExercicioFin"
        Me.TxtExercicioFin.Size = New System.Drawing.Size(46, 24)
        Me.TxtExercicioFin.TabIndex = 5
        Me.TxtExercicioFin.Text = "9999"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(241, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 16)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "até"
        '
        'TxtExercicioIni
        '
        Me.TxtExercicioIni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtExercicioIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicioIni.Location = New System.Drawing.Point(189, 80)
        Me.TxtExercicioIni.MaxLength = 10
        Me.TxtExercicioIni.Name = "TxtExercicioIni"
        Me.TxtExercicioIni.Size = New System.Drawing.Size(46, 24)
        Me.TxtExercicioIni.TabIndex = 4
        Me.TxtExercicioIni.Text = "9999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(178, 16)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Exercícios Executados de ...:"
        '
        'TxtDataFin
        '
        Me.TxtDataFin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(313, 16)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataFin.TabIndex = 1
        Me.TxtDataFin.Text = "99/99/9999"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(280, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 16)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "até"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(189, 16)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataIni.TabIndex = 0
        Me.TxtDataIni.Text = "99/99/9999"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(177, 16)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Emitidas no período de.........:"
        '
        'FrmRelCertidoesDivAt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 185)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "FrmRelCertidoesDivAt"
        Me.Text = "Relação de Certidões de Dívida Ativa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
