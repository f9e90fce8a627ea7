<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViaRapidaSocioDetalhes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViaRapidaSocioDetalhes))
        Me.gbSocio = New System.Windows.Forms.GroupBox()
        Me.gbEndereco = New System.Windows.Forms.GroupBox()
        Me.gbCompEnd = New System.Windows.Forms.GroupBox()
        Me.GridControlCompEnd = New DevExpress.XtraGrid.GridControl()
        Me.GridViewCompEnd = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtMunicipio = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtBairro = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtCEP = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLogradouro = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTipoLogradouro = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCapitalSocial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtQualificacao = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCPFCNPJ = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.gbContato = New System.Windows.Forms.GroupBox()
        Me.txtTelefone = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.gbSocio.SuspendLayout
        Me.gbEndereco.SuspendLayout
        Me.gbCompEnd.SuspendLayout
        CType(Me.GridControlCompEnd,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GridViewCompEnd,System.ComponentModel.ISupportInitialize).BeginInit
        Me.gbContato.SuspendLayout
        Me.SuspendLayout
        '
        'gbSocio
        '
        Me.gbSocio.Controls.Add(Me.txtCapitalSocial)
        Me.gbSocio.Controls.Add(Me.Label3)
        Me.gbSocio.Controls.Add(Me.txtQualificacao)
        Me.gbSocio.Controls.Add(Me.Label1)
        Me.gbSocio.Controls.Add(Me.txtCPFCNPJ)
        Me.gbSocio.Controls.Add(Me.Label2)
        Me.gbSocio.Controls.Add(Me.Label8)
        Me.gbSocio.Controls.Add(Me.txtNome)
        Me.gbSocio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbSocio.Location = New System.Drawing.Point(9, 10)
        Me.gbSocio.Name = "gbSocio"
        Me.gbSocio.Size = New System.Drawing.Size(798, 118)
        Me.gbSocio.TabIndex = 23
        Me.gbSocio.TabStop = false
        Me.gbSocio.Text = "Sócio"
        '
        'gbEndereco
        '
        Me.gbEndereco.Controls.Add(Me.gbCompEnd)
        Me.gbEndereco.Controls.Add(Me.txtMunicipio)
        Me.gbEndereco.Controls.Add(Me.Label26)
        Me.gbEndereco.Controls.Add(Me.txtBairro)
        Me.gbEndereco.Controls.Add(Me.Label25)
        Me.gbEndereco.Controls.Add(Me.txtCEP)
        Me.gbEndereco.Controls.Add(Me.Label7)
        Me.gbEndereco.Controls.Add(Me.txtNumero)
        Me.gbEndereco.Controls.Add(Me.Label6)
        Me.gbEndereco.Controls.Add(Me.txtLogradouro)
        Me.gbEndereco.Controls.Add(Me.Label5)
        Me.gbEndereco.Controls.Add(Me.txtTipoLogradouro)
        Me.gbEndereco.Controls.Add(Me.Label4)
        Me.gbEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbEndereco.Location = New System.Drawing.Point(9, 199)
        Me.gbEndereco.Name = "gbEndereco"
        Me.gbEndereco.Size = New System.Drawing.Size(798, 219)
        Me.gbEndereco.TabIndex = 14
        Me.gbEndereco.TabStop = false
        Me.gbEndereco.Text = "Dados Endereço"
        '
        'gbCompEnd
        '
        Me.gbCompEnd.Controls.Add(Me.GridControlCompEnd)
        Me.gbCompEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbCompEnd.Location = New System.Drawing.Point(14, 97)
        Me.gbCompEnd.Name = "gbCompEnd"
        Me.gbCompEnd.Size = New System.Drawing.Size(778, 117)
        Me.gbCompEnd.TabIndex = 21
        Me.gbCompEnd.TabStop = false
        Me.gbCompEnd.Text = "Complementos"
        '
        'GridControlCompEnd
        '
        Me.GridControlCompEnd.Location = New System.Drawing.Point(6, 19)
        Me.GridControlCompEnd.MainView = Me.GridViewCompEnd
        Me.GridControlCompEnd.Name = "GridControlCompEnd"
        Me.GridControlCompEnd.Size = New System.Drawing.Size(761, 92)
        Me.GridControlCompEnd.TabIndex = 18
        Me.GridControlCompEnd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCompEnd})
        '
        'GridViewCompEnd
        '
        Me.GridViewCompEnd.GridControl = Me.GridControlCompEnd
        Me.GridViewCompEnd.Name = "GridViewCompEnd"
        Me.GridViewCompEnd.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewCompEnd.OptionsView.ShowAutoFilterRow = true
        Me.GridViewCompEnd.OptionsView.ShowGroupPanel = false
        Me.GridViewCompEnd.OptionsView.ShowIndicator = false
        '
        'txtMunicipio
        '
        Me.txtMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtMunicipio.Location = New System.Drawing.Point(453, 75)
        Me.txtMunicipio.MaxLength = 4
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.ReadOnly = true
        Me.txtMunicipio.Size = New System.Drawing.Size(339, 20)
        Me.txtMunicipio.TabIndex = 16
        '
        'Label26
        '
        Me.Label26.AutoSize = true
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label26.Location = New System.Drawing.Point(450, 56)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(54, 13)
        Me.Label26.TabIndex = 17
        Me.Label26.Text = "Município"
        '
        'txtBairro
        '
        Me.txtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtBairro.Location = New System.Drawing.Point(102, 75)
        Me.txtBairro.MaxLength = 4
        Me.txtBairro.Name = "txtBairro"
        Me.txtBairro.ReadOnly = true
        Me.txtBairro.Size = New System.Drawing.Size(345, 20)
        Me.txtBairro.TabIndex = 14
        '
        'Label25
        '
        Me.Label25.AutoSize = true
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label25.Location = New System.Drawing.Point(99, 56)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(34, 13)
        Me.Label25.TabIndex = 15
        Me.Label25.Text = "Bairro"
        '
        'txtCEP
        '
        Me.txtCEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCEP.Location = New System.Drawing.Point(14, 75)
        Me.txtCEP.MaxLength = 4
        Me.txtCEP.Name = "txtCEP"
        Me.txtCEP.ReadOnly = true
        Me.txtCEP.Size = New System.Drawing.Size(82, 20)
        Me.txtCEP.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(15, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "CEP"
        '
        'txtNumero
        '
        Me.txtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNumero.Location = New System.Drawing.Point(710, 33)
        Me.txtNumero.MaxLength = 4
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.ReadOnly = true
        Me.txtNumero.Size = New System.Drawing.Size(82, 20)
        Me.txtNumero.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(707, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Número"
        '
        'txtLogradouro
        '
        Me.txtLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLogradouro.Location = New System.Drawing.Point(102, 33)
        Me.txtLogradouro.MaxLength = 4
        Me.txtLogradouro.Name = "txtLogradouro"
        Me.txtLogradouro.ReadOnly = true
        Me.txtLogradouro.Size = New System.Drawing.Size(602, 20)
        Me.txtLogradouro.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(99, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Logradouro"
        '
        'txtTipoLogradouro
        '
        Me.txtTipoLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTipoLogradouro.Location = New System.Drawing.Point(14, 33)
        Me.txtTipoLogradouro.MaxLength = 4
        Me.txtTipoLogradouro.Name = "txtTipoLogradouro"
        Me.txtTipoLogradouro.ReadOnly = true
        Me.txtTipoLogradouro.Size = New System.Drawing.Size(82, 20)
        Me.txtTipoLogradouro.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(11, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Tipo Logradouro"
        '
        'txtCapitalSocial
        '
        Me.txtCapitalSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCapitalSocial.Location = New System.Drawing.Point(498, 82)
        Me.txtCapitalSocial.MaxLength = 4
        Me.txtCapitalSocial.Name = "txtCapitalSocial"
        Me.txtCapitalSocial.ReadOnly = true
        Me.txtCapitalSocial.Size = New System.Drawing.Size(294, 20)
        Me.txtCapitalSocial.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(495, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Capital Social"
        '
        'txtQualificacao
        '
        Me.txtQualificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtQualificacao.Location = New System.Drawing.Point(16, 82)
        Me.txtQualificacao.MaxLength = 4
        Me.txtQualificacao.Name = "txtQualificacao"
        Me.txtQualificacao.ReadOnly = true
        Me.txtQualificacao.Size = New System.Drawing.Size(476, 20)
        Me.txtQualificacao.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(13, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Qualificação"
        '
        'txtCPFCNPJ
        '
        Me.txtCPFCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCPFCNPJ.Location = New System.Drawing.Point(535, 37)
        Me.txtCPFCNPJ.MaxLength = 4
        Me.txtCPFCNPJ.Name = "txtCPFCNPJ"
        Me.txtCPFCNPJ.ReadOnly = true
        Me.txtCPFCNPJ.Size = New System.Drawing.Size(257, 20)
        Me.txtCPFCNPJ.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(532, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "CPF/CNPJ"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(13, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Nome"
        '
        'txtNome
        '
        Me.txtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNome.Location = New System.Drawing.Point(16, 37)
        Me.txtNome.MaxLength = 4
        Me.txtNome.Name = "txtNome"
        Me.txtNome.ReadOnly = true
        Me.txtNome.Size = New System.Drawing.Size(513, 20)
        Me.txtNome.TabIndex = 3
        '
        'gbContato
        '
        Me.gbContato.Controls.Add(Me.txtEmail)
        Me.gbContato.Controls.Add(Me.Label11)
        Me.gbContato.Controls.Add(Me.txtFax)
        Me.gbContato.Controls.Add(Me.Label10)
        Me.gbContato.Controls.Add(Me.txtTelefone)
        Me.gbContato.Controls.Add(Me.Label9)
        Me.gbContato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbContato.Location = New System.Drawing.Point(9, 130)
        Me.gbContato.Name = "gbContato"
        Me.gbContato.Size = New System.Drawing.Size(798, 66)
        Me.gbContato.TabIndex = 24
        Me.gbContato.TabStop = false
        Me.gbContato.Text = "Contato"
        '
        'txtTelefone
        '
        Me.txtTelefone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTelefone.Location = New System.Drawing.Point(12, 35)
        Me.txtTelefone.MaxLength = 4
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.ReadOnly = true
        Me.txtTelefone.Size = New System.Drawing.Size(257, 20)
        Me.txtTelefone.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(9, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Telefone"
        '
        'txtFax
        '
        Me.txtFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtFax.Location = New System.Drawing.Point(275, 35)
        Me.txtFax.MaxLength = 4
        Me.txtFax.Name = "txtFax"
        Me.txtFax.ReadOnly = true
        Me.txtFax.Size = New System.Drawing.Size(257, 20)
        Me.txtFax.TabIndex = 16
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(272, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Fax"
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEmail.Location = New System.Drawing.Point(538, 35)
        Me.txtEmail.MaxLength = 4
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = true
        Me.txtEmail.Size = New System.Drawing.Size(254, 20)
        Me.txtEmail.TabIndex = 18
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(535, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Email"
        '
        'FrmViaRapidaSocioDetalhes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 426)
        Me.Controls.Add(Me.gbContato)
        Me.Controls.Add(Me.gbEndereco)
        Me.Controls.Add(Me.gbSocio)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.Name = "FrmViaRapidaSocioDetalhes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Via Rápida API - Detalhes Sócio"
        Me.gbSocio.ResumeLayout(false)
        Me.gbSocio.PerformLayout
        Me.gbEndereco.ResumeLayout(false)
        Me.gbEndereco.PerformLayout
        Me.gbCompEnd.ResumeLayout(false)
        CType(Me.GridControlCompEnd,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.GridViewCompEnd,System.ComponentModel.ISupportInitialize).EndInit
        Me.gbContato.ResumeLayout(false)
        Me.gbContato.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents gbSocio As System.Windows.Forms.GroupBox
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCapitalSocial As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtQualificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCPFCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gbEndereco As System.Windows.Forms.GroupBox
    Friend WithEvents gbCompEnd As System.Windows.Forms.GroupBox
    Friend WithEvents GridControlCompEnd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewCompEnd As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtMunicipio As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtCEP As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtLogradouro As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTipoLogradouro As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gbContato As System.Windows.Forms.GroupBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTelefone As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
