<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFechamento_Movimento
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtData_Fechamento = New System.Windows.Forms.DateTimePicker()
        Me.TxtUsuario_Abertura = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtMovimento = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtData_Abertura = New System.Windows.Forms.DateTimePicker()
        Me.Frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Image = Global.Arrecadacao.My.Resources.Resources.incluir_off1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(135, 131)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(161, 37)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Fechar Movimento"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtData_Fechamento)
        Me.Frame.Controls.Add(Me.TxtUsuario_Abertura)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.TxtMovimento)
        Me.Frame.Controls.Add(Me.Label39)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtData_Abertura)
        Me.Frame.Location = New System.Drawing.Point(12, 10)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(407, 112)
        Me.Frame.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(287, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 16)
        Me.Label3.TabIndex = 90
        Me.Label3.Text = "Data Fechamento"
        '
        'TxtData_Fechamento
        '
        Me.TxtData_Fechamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Fechamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtData_Fechamento.Location = New System.Drawing.Point(278, 79)
        Me.TxtData_Fechamento.Name = "TxtData_Fechamento"
        Me.TxtData_Fechamento.Size = New System.Drawing.Size(119, 24)
        Me.TxtData_Fechamento.TabIndex = 89
        '
        'TxtUsuario_Abertura
        '
        Me.TxtUsuario_Abertura.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtUsuario_Abertura.Enabled = False
        Me.TxtUsuario_Abertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUsuario_Abertura.Location = New System.Drawing.Point(10, 79)
        Me.TxtUsuario_Abertura.MaxLength = 25
        Me.TxtUsuario_Abertura.Name = "TxtUsuario_Abertura"
        Me.TxtUsuario_Abertura.Size = New System.Drawing.Size(240, 24)
        Me.TxtUsuario_Abertura.TabIndex = 87
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(7, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 16)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "Usuário Fechamento"
        '
        'TxtMovimento
        '
        Me.TxtMovimento.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtMovimento.Enabled = False
        Me.TxtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMovimento.Location = New System.Drawing.Point(10, 29)
        Me.TxtMovimento.MaxLength = 10
        Me.TxtMovimento.Name = "TxtMovimento"
        Me.TxtMovimento.Size = New System.Drawing.Size(93, 24)
        Me.TxtMovimento.TabIndex = 85
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(7, 9)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(140, 16)
        Me.Label39.TabIndex = 86
        Me.Label39.Text = "Código do Movimento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(310, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 16)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Data Abertura"
        '
        'TxtData_Abertura
        '
        Me.TxtData_Abertura.CalendarMonthBackground = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtData_Abertura.Enabled = False
        Me.TxtData_Abertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Abertura.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtData_Abertura.Location = New System.Drawing.Point(278, 29)
        Me.TxtData_Abertura.Name = "TxtData_Abertura"
        Me.TxtData_Abertura.Size = New System.Drawing.Size(119, 24)
        Me.TxtData_Abertura.TabIndex = 30
        '
        'FrmFechamento_Movimento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 179)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmFechamento_Movimento"
        Me.Text = "MOVIMENTO - Fechamento"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtData_Fechamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtUsuario_Abertura As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtMovimento As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtData_Abertura As System.Windows.Forms.DateTimePicker
End Class
