<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelEstatisticaFinanceira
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
        Me.txtExercicio = New System.Windows.Forms.TextBox()
        Me.cmbSistema = New System.Windows.Forms.ComboBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.lblExercicio = New System.Windows.Forms.Label()
        Me.lblSistema = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtExercicio
        '
        Me.txtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExercicio.Location = New System.Drawing.Point(8, 36)
        Me.txtExercicio.MaxLength = 4
        Me.txtExercicio.Name = "txtExercicio"
        Me.txtExercicio.Size = New System.Drawing.Size(39, 23)
        Me.txtExercicio.TabIndex = 1
        '
        'cmbSistema
        '
        Me.cmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSistema.FormattingEnabled = True
        Me.cmbSistema.Location = New System.Drawing.Point(8, 88)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(354, 24)
        Me.cmbSistema.TabIndex = 2
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(132, 134)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(127, 31)
        Me.btnImprimir.TabIndex = 1
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'lblExercicio
        '
        Me.lblExercicio.AutoSize = True
        Me.lblExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExercicio.Location = New System.Drawing.Point(6, 16)
        Me.lblExercicio.Name = "lblExercicio"
        Me.lblExercicio.Size = New System.Drawing.Size(64, 17)
        Me.lblExercicio.TabIndex = 24
        Me.lblExercicio.Text = "Exercício"
        '
        'lblSistema
        '
        Me.lblSistema.AutoSize = True
        Me.lblSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSistema.Location = New System.Drawing.Point(5, 68)
        Me.lblSistema.Name = "lblSistema"
        Me.lblSistema.Size = New System.Drawing.Size(58, 17)
        Me.lblSistema.TabIndex = 25
        Me.lblSistema.Text = "Sistema"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtExercicio)
        Me.GroupBox1.Controls.Add(Me.lblSistema)
        Me.GroupBox1.Controls.Add(Me.cmbSistema)
        Me.GroupBox1.Controls.Add(Me.lblExercicio)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(368, 125)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'FrmRelEstatisticaFinanceira
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 177)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnImprimir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRelEstatisticaFinanceira"
        Me.Text = "RELATÓRIO - Estatística Financeira"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
