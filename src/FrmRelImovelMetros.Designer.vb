<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelImovelMetros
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
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtContrucaoInicial = New System.Windows.Forms.TextBox()
        Me.txtContrucaoFinal = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Btimprimir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.White
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(13, 37)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(43, 24)
        Me.TxtExercicio.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Exercício"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(83, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "M² construção inicial"
        '
        'txtContrucaoInicial
        '
        Me.txtContrucaoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContrucaoInicial.Location = New System.Drawing.Point(86, 37)
        Me.txtContrucaoInicial.MaxLength = 10
        Me.txtContrucaoInicial.Name = "txtContrucaoInicial"
        Me.txtContrucaoInicial.Size = New System.Drawing.Size(122, 24)
        Me.txtContrucaoInicial.TabIndex = 5
        Me.txtContrucaoInicial.Text = "0,00"
        Me.txtContrucaoInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtContrucaoFinal
        '
        Me.txtContrucaoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContrucaoFinal.Location = New System.Drawing.Point(223, 37)
        Me.txtContrucaoFinal.MaxLength = 10
        Me.txtContrucaoFinal.Name = "txtContrucaoFinal"
        Me.txtContrucaoFinal.Size = New System.Drawing.Size(122, 24)
        Me.txtContrucaoFinal.TabIndex = 7
        Me.txtContrucaoFinal.Text = "0,00"
        Me.txtContrucaoFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(230, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "M² construção final"
        '
        'Btimprimir
        '
        Me.Btimprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btimprimir.Image = My.Resources.Resources.ico_imprimir1
        Me.Btimprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btimprimir.Location = New System.Drawing.Point(129, 81)
        Me.Btimprimir.Name = "Btimprimir"
        Me.Btimprimir.Size = New System.Drawing.Size(100, 31)
        Me.Btimprimir.TabIndex = 28
        Me.Btimprimir.Text = "Imprimir"
        Me.Btimprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btimprimir.UseVisualStyleBackColor = True
        '
        'FrmRelImovelMetros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(355, 127)
        Me.Controls.Add(Me.Btimprimir)
        Me.Controls.Add(Me.txtContrucaoFinal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtContrucaoInicial)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelImovelMetros"
        Me.Text = "Relatório - Relação de Imóveis"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtContrucaoInicial As System.Windows.Forms.TextBox
    Friend WithEvents txtContrucaoFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Btimprimir As System.Windows.Forms.Button
End Class
