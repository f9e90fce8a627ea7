<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelInclusaoDebitoCredito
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
        Me.gbGrupo = New System.Windows.Forms.GroupBox()
        Me.rbSistema = New System.Windows.Forms.RadioButton()
        Me.rbContribuinte = New System.Windows.Forms.RadioButton()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.dtpDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.txtDataFinal = New System.Windows.Forms.TextBox()
        Me.lblDataFinal = New System.Windows.Forms.Label()
        Me.txtDataInicial = New System.Windows.Forms.TextBox()
        Me.lblDataInicial = New System.Windows.Forms.Label()
        Me.gbData = New System.Windows.Forms.GroupBox()
        Me.dtpDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.gbOrdem = New System.Windows.Forms.GroupBox()
        Me.rbNome = New System.Windows.Forms.RadioButton()
        Me.rbCodigo = New System.Windows.Forms.RadioButton()
        Me.gbGrupo.SuspendLayout()
        Me.gbData.SuspendLayout()
        Me.gbOrdem.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbGrupo
        '
        Me.gbGrupo.Controls.Add(Me.rbSistema)
        Me.gbGrupo.Controls.Add(Me.rbContribuinte)
        Me.gbGrupo.Location = New System.Drawing.Point(12, 96)
        Me.gbGrupo.Name = "gbGrupo"
        Me.gbGrupo.Size = New System.Drawing.Size(294, 47)
        Me.gbGrupo.TabIndex = 0
        Me.gbGrupo.TabStop = False
        Me.gbGrupo.Text = "Agrupado por"
        '
        'rbSistema
        '
        Me.rbSistema.AutoSize = True
        Me.rbSistema.Location = New System.Drawing.Point(202, 19)
        Me.rbSistema.Name = "rbSistema"
        Me.rbSistema.Size = New System.Drawing.Size(62, 17)
        Me.rbSistema.TabIndex = 1
        Me.rbSistema.Text = "Sistema"
        Me.rbSistema.UseVisualStyleBackColor = True
        '
        'rbContribuinte
        '
        Me.rbContribuinte.AutoSize = True
        Me.rbContribuinte.Checked = True
        Me.rbContribuinte.Location = New System.Drawing.Point(47, 19)
        Me.rbContribuinte.Name = "rbContribuinte"
        Me.rbContribuinte.Size = New System.Drawing.Size(81, 17)
        Me.rbContribuinte.TabIndex = 0
        Me.rbContribuinte.TabStop = True
        Me.rbContribuinte.Text = "Contribuinte"
        Me.rbContribuinte.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = Global.Arrecadacao.My.Resources.Resources.ico_imprimir
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(96, 205)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(127, 31)
        Me.btnImprimir.TabIndex = 2
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'dtpDataInicial
        '
        Me.dtpDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataInicial.Location = New System.Drawing.Point(118, 38)
        Me.dtpDataInicial.Name = "dtpDataInicial"
        Me.dtpDataInicial.Size = New System.Drawing.Size(17, 24)
        Me.dtpDataInicial.TabIndex = 98
        '
        'txtDataFinal
        '
        Me.txtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFinal.Location = New System.Drawing.Point(159, 38)
        Me.txtDataFinal.MaxLength = 10
        Me.txtDataFinal.Name = "txtDataFinal"
        Me.txtDataFinal.Size = New System.Drawing.Size(81, 24)
        Me.txtDataFinal.TabIndex = 1
        '
        'lblDataFinal
        '
        Me.lblDataFinal.AutoSize = True
        Me.lblDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataFinal.Location = New System.Drawing.Point(158, 19)
        Me.lblDataFinal.Name = "lblDataFinal"
        Me.lblDataFinal.Size = New System.Drawing.Size(69, 16)
        Me.lblDataFinal.TabIndex = 96
        Me.lblDataFinal.Text = "Data Final"
        '
        'txtDataInicial
        '
        Me.txtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicial.Location = New System.Drawing.Point(36, 38)
        Me.txtDataInicial.MaxLength = 10
        Me.txtDataInicial.Name = "txtDataInicial"
        Me.txtDataInicial.Size = New System.Drawing.Size(81, 24)
        Me.txtDataInicial.TabIndex = 0
        '
        'lblDataInicial
        '
        Me.lblDataInicial.AutoSize = True
        Me.lblDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataInicial.Location = New System.Drawing.Point(35, 19)
        Me.lblDataInicial.Name = "lblDataInicial"
        Me.lblDataInicial.Size = New System.Drawing.Size(74, 16)
        Me.lblDataInicial.TabIndex = 95
        Me.lblDataInicial.Text = "Data Inicial"
        '
        'gbData
        '
        Me.gbData.Controls.Add(Me.dtpDataFinal)
        Me.gbData.Controls.Add(Me.txtDataInicial)
        Me.gbData.Controls.Add(Me.dtpDataInicial)
        Me.gbData.Controls.Add(Me.lblDataInicial)
        Me.gbData.Controls.Add(Me.lblDataFinal)
        Me.gbData.Controls.Add(Me.txtDataFinal)
        Me.gbData.Location = New System.Drawing.Point(12, 12)
        Me.gbData.Name = "gbData"
        Me.gbData.Size = New System.Drawing.Size(294, 78)
        Me.gbData.TabIndex = 21
        Me.gbData.TabStop = False
        Me.gbData.Text = "Data Operação"
        '
        'dtpDataFinal
        '
        Me.dtpDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataFinal.Location = New System.Drawing.Point(241, 38)
        Me.dtpDataFinal.Name = "dtpDataFinal"
        Me.dtpDataFinal.Size = New System.Drawing.Size(17, 24)
        Me.dtpDataFinal.TabIndex = 99
        '
        'gbOrdem
        '
        Me.gbOrdem.Controls.Add(Me.rbNome)
        Me.gbOrdem.Controls.Add(Me.rbCodigo)
        Me.gbOrdem.Location = New System.Drawing.Point(12, 149)
        Me.gbOrdem.Name = "gbOrdem"
        Me.gbOrdem.Size = New System.Drawing.Size(294, 47)
        Me.gbOrdem.TabIndex = 1
        Me.gbOrdem.TabStop = False
        Me.gbOrdem.Text = "Ordenado por"
        '
        'rbNome
        '
        Me.rbNome.AutoSize = True
        Me.rbNome.Location = New System.Drawing.Point(202, 19)
        Me.rbNome.Name = "rbNome"
        Me.rbNome.Size = New System.Drawing.Size(53, 17)
        Me.rbNome.TabIndex = 1
        Me.rbNome.Text = "Nome"
        Me.rbNome.UseVisualStyleBackColor = True
        '
        'rbCodigo
        '
        Me.rbCodigo.AutoSize = True
        Me.rbCodigo.Checked = True
        Me.rbCodigo.Location = New System.Drawing.Point(47, 19)
        Me.rbCodigo.Name = "rbCodigo"
        Me.rbCodigo.Size = New System.Drawing.Size(58, 17)
        Me.rbCodigo.TabIndex = 0
        Me.rbCodigo.TabStop = True
        Me.rbCodigo.Text = "Código"
        Me.rbCodigo.UseVisualStyleBackColor = True
        '
        'FrmRelInclusaoDebitoCredito
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(318, 245)
        Me.Controls.Add(Me.gbOrdem)
        Me.Controls.Add(Me.gbData)
        Me.Controls.Add(Me.gbGrupo)
        Me.Controls.Add(Me.btnImprimir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRelInclusaoDebitoCredito"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RELATÓRIO - Inclusão Débito e Crédito"
        Me.gbGrupo.ResumeLayout(False)
        Me.gbGrupo.PerformLayout()
        Me.gbData.ResumeLayout(False)
        Me.gbData.PerformLayout()
        Me.gbOrdem.ResumeLayout(False)
        Me.gbOrdem.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
