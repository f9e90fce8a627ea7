<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSubPontos_Iptu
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSubPontos_Iptu))
        Me.BtDeletar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbCodigo_TipodeConstrucao = New System.Windows.Forms.ComboBox()
        Me.TxtPeso = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbPonto = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtIncluir = New System.Windows.Forms.Button()
        Me.TxtDescricao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCodigo_SubPonto = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtDeletar
        '
        Me.BtDeletar.Image = CType(resources.GetObject("BtDeletar.Image"), System.Drawing.Image)
        Me.BtDeletar.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.BtDeletar.Location = New System.Drawing.Point(260, 160)
        Me.BtDeletar.Name = "BtDeletar"
        Me.BtDeletar.Size = New System.Drawing.Size(92, 28)
        Me.BtDeletar.TabIndex = 7
        Me.BtDeletar.Text = "Deletar"
        Me.BtDeletar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.CmbCodigo_TipodeConstrucao)
        Me.Panel1.Controls.Add(Me.TxtPeso)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.CmbPonto)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.BtDeletar)
        Me.Panel1.Controls.Add(Me.BtIncluir)
        Me.Panel1.Controls.Add(Me.TxtDescricao)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.TxtCodigo_SubPonto)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(13, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(514, 193)
        Me.Panel1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 16)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Tipo de Construcao"
        '
        'CmbCodigo_TipodeConstrucao
        '
        Me.CmbCodigo_TipodeConstrucao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_TipodeConstrucao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_TipodeConstrucao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_TipodeConstrucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_TipodeConstrucao.FormattingEnabled = True
        Me.CmbCodigo_TipodeConstrucao.Location = New System.Drawing.Point(6, 81)
        Me.CmbCodigo_TipodeConstrucao.Name = "CmbCodigo_TipodeConstrucao"
        Me.CmbCodigo_TipodeConstrucao.Size = New System.Drawing.Size(499, 24)
        Me.CmbCodigo_TipodeConstrucao.TabIndex = 2
        '
        'TxtPeso
        '
        Me.TxtPeso.BackColor = System.Drawing.Color.White
        Me.TxtPeso.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPeso.Location = New System.Drawing.Point(432, 132)
        Me.TxtPeso.MaxLength = 10
        Me.TxtPeso.Name = "TxtPeso"
        Me.TxtPeso.Size = New System.Drawing.Size(73, 24)
        Me.TxtPeso.TabIndex = 5
        Me.TxtPeso.Text = "0,00"
        Me.TxtPeso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(468, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Peso"
        '
        'CmbPonto
        '
        Me.CmbPonto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbPonto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbPonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbPonto.FormattingEnabled = True
        Me.CmbPonto.Location = New System.Drawing.Point(6, 26)
        Me.CmbPonto.Name = "CmbPonto"
        Me.CmbPonto.Size = New System.Drawing.Size(499, 24)
        Me.CmbPonto.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Pontos"
        '
        'BtIncluir
        '
        Me.BtIncluir.Image = CType(resources.GetObject("BtIncluir.Image"), System.Drawing.Image)
        Me.BtIncluir.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.BtIncluir.Location = New System.Drawing.Point(157, 160)
        Me.BtIncluir.Name = "BtIncluir"
        Me.BtIncluir.Size = New System.Drawing.Size(92, 28)
        Me.BtIncluir.TabIndex = 6
        Me.BtIncluir.Text = "Incluir"
        Me.BtIncluir.UseVisualStyleBackColor = True
        '
        'TxtDescricao
        '
        Me.TxtDescricao.BackColor = System.Drawing.Color.White
        Me.TxtDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricao.Location = New System.Drawing.Point(76, 132)
        Me.TxtDescricao.MaxLength = 150
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(350, 24)
        Me.TxtDescricao.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(73, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 16)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Descrição"
        '
        'TxtCodigo_SubPonto
        '
        Me.TxtCodigo_SubPonto.BackColor = System.Drawing.Color.White
        Me.TxtCodigo_SubPonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigo_SubPonto.Location = New System.Drawing.Point(6, 132)
        Me.TxtCodigo_SubPonto.MaxLength = 10
        Me.TxtCodigo_SubPonto.Name = "TxtCodigo_SubPonto"
        Me.TxtCodigo_SubPonto.Size = New System.Drawing.Size(61, 24)
        Me.TxtCodigo_SubPonto.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Código"
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(13, 226)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(514, 256)
        Me.DtGrid.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 208)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 15)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Registros"
        '
        'FrmSubPontos_Iptu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 494)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DtGrid)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmSubPontos_Iptu"
        Me.Text = "IPTU - Cadastro de SubPontos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtDeletar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtIncluir As System.Windows.Forms.Button
    Friend WithEvents TxtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCodigo_SubPonto As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtPeso As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbPonto As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_TipodeConstrucao As System.Windows.Forms.ComboBox
End Class
