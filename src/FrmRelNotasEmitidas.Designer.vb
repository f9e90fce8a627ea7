<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelNotasEmitidas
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
        Me.dtDataInicial = New System.Windows.Forms.DateTimePicker
        Me.dtDataFinal = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RaResumido = New System.Windows.Forms.RadioButton
        Me.RaDetalhado = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmbStatus = New System.Windows.Forms.ComboBox
        Me.CmbRegime = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Grou = New System.Windows.Forms.GroupBox
        Me.RaNCanceladas = New System.Windows.Forms.RadioButton
        Me.RaCanceladas = New System.Windows.Forms.RadioButton
        Me.RaTodas = New System.Windows.Forms.RadioButton
        Me.CmbCadFiscal = New System.Windows.Forms.ComboBox
        Me.TxtCpfCnpj = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.ChZeroISS = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Grou.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtDataInicial
        '
        Me.dtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataInicial.Location = New System.Drawing.Point(178, 49)
        Me.dtDataInicial.Name = "dtDataInicial"
        Me.dtDataInicial.Size = New System.Drawing.Size(99, 24)
        Me.dtDataInicial.TabIndex = 1
        '
        'dtDataFinal
        '
        Me.dtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataFinal.Location = New System.Drawing.Point(428, 49)
        Me.dtDataFinal.Name = "dtDataFinal"
        Me.dtDataFinal.Size = New System.Drawing.Size(99, 24)
        Me.dtDataFinal.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(91, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Data Inicial:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(350, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Data Final:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Grou)
        Me.GroupBox1.Controls.Add(Me.CmbCadFiscal)
        Me.GroupBox1.Controls.Add(Me.TxtCpfCnpj)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.dtDataInicial)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtDataFinal)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(590, 270)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RaResumido)
        Me.GroupBox3.Controls.Add(Me.RaDetalhado)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 120)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(571, 42)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'RaResumido
        '
        Me.RaResumido.AutoSize = True
        Me.RaResumido.Location = New System.Drawing.Point(375, 17)
        Me.RaResumido.Name = "RaResumido"
        Me.RaResumido.Size = New System.Drawing.Size(72, 17)
        Me.RaResumido.TabIndex = 1
        Me.RaResumido.Text = "Resumido"
        Me.RaResumido.UseVisualStyleBackColor = True
        '
        'RaDetalhado
        '
        Me.RaDetalhado.AutoSize = True
        Me.RaDetalhado.Checked = True
        Me.RaDetalhado.Location = New System.Drawing.Point(101, 17)
        Me.RaDetalhado.Name = "RaDetalhado"
        Me.RaDetalhado.Size = New System.Drawing.Size(74, 17)
        Me.RaDetalhado.TabIndex = 0
        Me.RaDetalhado.TabStop = True
        Me.RaDetalhado.Text = "Detalhado"
        Me.RaDetalhado.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChZeroISS)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.CmbStatus)
        Me.GroupBox2.Controls.Add(Me.CmbRegime)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 167)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(570, 50)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "P a r â m e t r o s"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(244, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 180
        Me.Label4.Text = "Status:"
        '
        'CmbStatus
        '
        Me.CmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbStatus.FormattingEnabled = True
        Me.CmbStatus.Items.AddRange(New Object() {"9 - Todas", "0 - Não Faturadas", "1 - Canceladas", "2 - Reemitidas", "3 - Faturadas"})
        Me.CmbStatus.Location = New System.Drawing.Point(295, 18)
        Me.CmbStatus.Name = "CmbStatus"
        Me.CmbStatus.Size = New System.Drawing.Size(139, 24)
        Me.CmbStatus.TabIndex = 179
        '
        'CmbRegime
        '
        Me.CmbRegime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRegime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbRegime.FormattingEnabled = True
        Me.CmbRegime.Items.AddRange(New Object() {"EPP", "ME", "MEI", "OUTROS", "SIMPLES NACIONAL", "FIXO ANUAL", "AUTONOMO", "SOCIEDADE SIMPLES"})
        Me.CmbRegime.Location = New System.Drawing.Point(66, 18)
        Me.CmbRegime.Name = "CmbRegime"
        Me.CmbRegime.Size = New System.Drawing.Size(174, 24)
        Me.CmbRegime.TabIndex = 1
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(4, 22)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(56, 16)
        Me.Label39.TabIndex = 178
        Me.Label39.Text = "Regime"
        '
        'Grou
        '
        Me.Grou.Controls.Add(Me.RaNCanceladas)
        Me.Grou.Controls.Add(Me.RaCanceladas)
        Me.Grou.Controls.Add(Me.RaTodas)
        Me.Grou.Location = New System.Drawing.Point(13, 79)
        Me.Grou.Name = "Grou"
        Me.Grou.Size = New System.Drawing.Size(570, 42)
        Me.Grou.TabIndex = 3
        Me.Grou.TabStop = False
        Me.Grou.Text = "N o t a s"
        '
        'RaNCanceladas
        '
        Me.RaNCanceladas.AutoSize = True
        Me.RaNCanceladas.Location = New System.Drawing.Point(375, 17)
        Me.RaNCanceladas.Name = "RaNCanceladas"
        Me.RaNCanceladas.Size = New System.Drawing.Size(104, 17)
        Me.RaNCanceladas.TabIndex = 2
        Me.RaNCanceladas.Text = "Não Canceladas"
        Me.RaNCanceladas.UseVisualStyleBackColor = True
        '
        'RaCanceladas
        '
        Me.RaCanceladas.AutoSize = True
        Me.RaCanceladas.Location = New System.Drawing.Point(204, 17)
        Me.RaCanceladas.Name = "RaCanceladas"
        Me.RaCanceladas.Size = New System.Drawing.Size(126, 17)
        Me.RaCanceladas.TabIndex = 1
        Me.RaCanceladas.Text = "Somente Canceladas"
        Me.RaCanceladas.UseVisualStyleBackColor = True
        '
        'RaTodas
        '
        Me.RaTodas.AutoSize = True
        Me.RaTodas.Checked = True
        Me.RaTodas.Location = New System.Drawing.Point(101, 17)
        Me.RaTodas.Name = "RaTodas"
        Me.RaTodas.Size = New System.Drawing.Size(55, 17)
        Me.RaTodas.TabIndex = 0
        Me.RaTodas.TabStop = True
        Me.RaTodas.Text = "Todas"
        Me.RaTodas.UseVisualStyleBackColor = True
        '
        'CmbCadFiscal
        '
        Me.CmbCadFiscal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbCadFiscal.DropDownHeight = 200
        Me.CmbCadFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCadFiscal.FormattingEnabled = True
        Me.CmbCadFiscal.IntegralHeight = False
        Me.CmbCadFiscal.Location = New System.Drawing.Point(168, 240)
        Me.CmbCadFiscal.Name = "CmbCadFiscal"
        Me.CmbCadFiscal.Size = New System.Drawing.Size(416, 24)
        Me.CmbCadFiscal.TabIndex = 7
        '
        'TxtCpfCnpj
        '
        Me.TxtCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpj.Location = New System.Drawing.Point(13, 240)
        Me.TxtCpfCnpj.MaxLength = 14
        Me.TxtCpfCnpj.Name = "TxtCpfCnpj"
        Me.TxtCpfCnpj.Size = New System.Drawing.Size(149, 24)
        Me.TxtCpfCnpj.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(206, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 17)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Período Emissão da Nota"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 220)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 16)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "CPF/CNPJ"
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(238, 292)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(127, 31)
        Me.btnImprimir.TabIndex = 8
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'ChZeroISS
        '
        Me.ChZeroISS.AutoSize = True
        Me.ChZeroISS.Location = New System.Drawing.Point(443, 22)
        Me.ChZeroISS.Name = "ChZeroISS"
        Me.ChZeroISS.Size = New System.Drawing.Size(123, 17)
        Me.ChZeroISS.TabIndex = 181
        Me.ChZeroISS.Text = "Valor (0) zero de ISS"
        Me.ChZeroISS.UseVisualStyleBackColor = True
        '
        'FrmRelNotasEmitidas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 331)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelNotasEmitidas"
        Me.Text = "RELATÓRIO - Notas Emitidas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Grou.ResumeLayout(False)
        Me.Grou.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents CmbCadFiscal As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCpfCnpj As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Grou As System.Windows.Forms.GroupBox
    Friend WithEvents RaNCanceladas As System.Windows.Forms.RadioButton
    Friend WithEvents RaCanceladas As System.Windows.Forms.RadioButton
    Friend WithEvents RaTodas As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbRegime As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RaResumido As System.Windows.Forms.RadioButton
    Friend WithEvents RaDetalhado As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents ChZeroISS As System.Windows.Forms.CheckBox
End Class
