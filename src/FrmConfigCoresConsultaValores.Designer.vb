<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfigCoresConsultaValores
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConfigCoresConsultaValores))
        Me.pnDividaAtiva = New System.Windows.Forms.Panel()
        Me.cmbDividaAtiva = New System.Windows.Forms.ComboBox()
        Me.cmbExercicio = New System.Windows.Forms.ComboBox()
        Me.cmbParcelamento = New System.Windows.Forms.ComboBox()
        Me.pnExercicio = New System.Windows.Forms.Panel()
        Me.pnParcelamento = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnResetar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnCDA = New System.Windows.Forms.Panel()
        Me.cmbCDA = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnAjuizamento = New System.Windows.Forms.Panel()
        Me.cmbAjuizamento = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnDividaAtiva
        '
        Me.pnDividaAtiva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnDividaAtiva.Location = New System.Drawing.Point(293, 49)
        Me.pnDividaAtiva.Name = "pnDividaAtiva"
        Me.pnDividaAtiva.Size = New System.Drawing.Size(49, 24)
        Me.pnDividaAtiva.TabIndex = 5
        '
        'cmbDividaAtiva
        '
        Me.cmbDividaAtiva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDividaAtiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDividaAtiva.FormattingEnabled = True
        Me.cmbDividaAtiva.Location = New System.Drawing.Point(146, 49)
        Me.cmbDividaAtiva.Name = "cmbDividaAtiva"
        Me.cmbDividaAtiva.Size = New System.Drawing.Size(141, 24)
        Me.cmbDividaAtiva.TabIndex = 4
        '
        'cmbExercicio
        '
        Me.cmbExercicio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbExercicio.FormattingEnabled = True
        Me.cmbExercicio.Location = New System.Drawing.Point(146, 19)
        Me.cmbExercicio.Name = "cmbExercicio"
        Me.cmbExercicio.Size = New System.Drawing.Size(141, 24)
        Me.cmbExercicio.TabIndex = 1
        '
        'cmbParcelamento
        '
        Me.cmbParcelamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParcelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParcelamento.FormattingEnabled = True
        Me.cmbParcelamento.Location = New System.Drawing.Point(146, 79)
        Me.cmbParcelamento.Name = "cmbParcelamento"
        Me.cmbParcelamento.Size = New System.Drawing.Size(141, 24)
        Me.cmbParcelamento.TabIndex = 7
        '
        'pnExercicio
        '
        Me.pnExercicio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnExercicio.Location = New System.Drawing.Point(293, 19)
        Me.pnExercicio.Name = "pnExercicio"
        Me.pnExercicio.Size = New System.Drawing.Size(49, 24)
        Me.pnExercicio.TabIndex = 2
        '
        'pnParcelamento
        '
        Me.pnParcelamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnParcelamento.Location = New System.Drawing.Point(293, 79)
        Me.pnParcelamento.Name = "pnParcelamento"
        Me.pnParcelamento.Size = New System.Drawing.Size(49, 24)
        Me.pnParcelamento.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.pnAjuizamento)
        Me.GroupBox1.Controls.Add(Me.cmbAjuizamento)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.pnCDA)
        Me.GroupBox1.Controls.Add(Me.cmbCDA)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.pnExercicio)
        Me.GroupBox1.Controls.Add(Me.cmbExercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbDividaAtiva)
        Me.GroupBox1.Controls.Add(Me.pnParcelamento)
        Me.GroupBox1.Controls.Add(Me.cmbParcelamento)
        Me.GroupBox1.Controls.Add(Me.pnDividaAtiva)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(7, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 172)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parâmetros de Configuração  de Cores"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Parcelamentos:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Dívidas Inscritas: "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Dívidas do Exercício: "
        '
        'btnSalvar
        '
        Me.btnSalvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.Image = My.Resources.Resources.ico_salvar
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvar.Location = New System.Drawing.Point(284, 183)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(75, 31)
        Me.btnSalvar.TabIndex = 1
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'btnResetar
        '
        Me.btnResetar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetar.Image = My.Resources.Resources.limpar
        Me.btnResetar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetar.Location = New System.Drawing.Point(7, 183)
        Me.btnResetar.Name = "btnResetar"
        Me.btnResetar.Size = New System.Drawing.Size(84, 31)
        Me.btnResetar.TabIndex = 2
        Me.btnResetar.Text = "Resetar"
        Me.btnResetar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnResetar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Com CDA:"
        '
        'pnCDA
        '
        Me.pnCDA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnCDA.Location = New System.Drawing.Point(293, 109)
        Me.pnCDA.Name = "pnCDA"
        Me.pnCDA.Size = New System.Drawing.Size(49, 24)
        Me.pnCDA.TabIndex = 11
        '
        'cmbCDA
        '
        Me.cmbCDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCDA.FormattingEnabled = True
        Me.cmbCDA.Location = New System.Drawing.Point(146, 109)
        Me.cmbCDA.Name = "cmbCDA"
        Me.cmbCDA.Size = New System.Drawing.Size(141, 24)
        Me.cmbCDA.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Ajuizadas:"
        '
        'pnAjuizamento
        '
        Me.pnAjuizamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnAjuizamento.Location = New System.Drawing.Point(293, 139)
        Me.pnAjuizamento.Name = "pnAjuizamento"
        Me.pnAjuizamento.Size = New System.Drawing.Size(49, 24)
        Me.pnAjuizamento.TabIndex = 14
        '
        'cmbAjuizamento
        '
        Me.cmbAjuizamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAjuizamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAjuizamento.FormattingEnabled = True
        Me.cmbAjuizamento.Location = New System.Drawing.Point(146, 139)
        Me.cmbAjuizamento.Name = "cmbAjuizamento"
        Me.cmbAjuizamento.Size = New System.Drawing.Size(141, 24)
        Me.cmbAjuizamento.TabIndex = 13
        '
        'FrmConfigCoresConsultaValores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(366, 222)
        Me.Controls.Add(Me.btnResetar)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmConfigCoresConsultaValores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações - Cores da Consulta Geral de Valores"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnDividaAtiva As System.Windows.Forms.Panel
    Friend WithEvents cmbDividaAtiva As System.Windows.Forms.ComboBox
    Friend WithEvents cmbExercicio As System.Windows.Forms.ComboBox
    Friend WithEvents cmbParcelamento As System.Windows.Forms.ComboBox
    Friend WithEvents pnExercicio As System.Windows.Forms.Panel
    Friend WithEvents pnParcelamento As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents btnResetar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnAjuizamento As System.Windows.Forms.Panel
    Friend WithEvents cmbAjuizamento As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnCDA As System.Windows.Forms.Panel
    Friend WithEvents cmbCDA As System.Windows.Forms.ComboBox
End Class
