<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConversaoNota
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
        Me.Button27 = New System.Windows.Forms.Button()
        Me.lblconversao = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(12, 12)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(449, 38)
        Me.Button27.TabIndex = 86
        Me.Button27.Text = "1 - Liberação de Senha: 4 primeiros Digitos CNPJ/CPF"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'lblconversao
        '
        Me.lblconversao.AutoSize = True
        Me.lblconversao.Location = New System.Drawing.Point(12, 428)
        Me.lblconversao.Name = "lblconversao"
        Me.lblconversao.Size = New System.Drawing.Size(58, 13)
        Me.lblconversao.TabIndex = 87
        Me.lblconversao.Text = "Conversão"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 56)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(449, 38)
        Me.Button1.TabIndex = 88
        Me.Button1.Text = "2 - Conversao de Notas"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(12, 142)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(449, 38)
        Me.Button2.TabIndex = 89
        Me.Button2.Text = "3 - Conversao de Tomadores"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 186)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(449, 38)
        Me.Button3.TabIndex = 90
        Me.Button3.Text = "4 - Conversao Itens Prestador"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 230)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(446, 184)
        Me.GroupBox1.TabIndex = 91
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "PriroNex"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(6, 73)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(434, 38)
        Me.Button5.TabIndex = 90
        Me.Button5.Text = "2 - Conversao de Itens"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(6, 19)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(434, 38)
        Me.Button4.TabIndex = 89
        Me.Button4.Text = "2 - Conversao de Notas"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(12, 100)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(449, 38)
        Me.Button6.TabIndex = 92
        Me.Button6.Text = "2.1 - Conversao de Itens Notas"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'FrmConversaoNota
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 450)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblconversao)
        Me.Controls.Add(Me.Button27)
        Me.MaximizeBox = False
        Me.Name = "FrmConversaoNota"
        Me.Text = "Conversão Nota Eletrônica"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
