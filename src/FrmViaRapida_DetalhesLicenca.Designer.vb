<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViaRapida_DetalhesLicenca
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbProtocolo = New System.Windows.Forms.Label()
        Me.txtProtocolo = New System.Windows.Forms.TextBox()
        Me.lbCNPJ = New System.Windows.Forms.Label()
        Me.txtCNPJ = New System.Windows.Forms.TextBox()
        Me.lbStatus = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lbEmpresa = New System.Windows.Forms.Label()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.lbSolicitante = New System.Windows.Forms.Label()
        Me.txtSolicitante = New System.Windows.Forms.TextBox()
        Me.GridLicencas = New System.Windows.Forms.DataGridView()
        Me.btnFechar = New System.Windows.Forms.Button()
        CType(Me.GridLicencas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbProtocolo
        '
        Me.lbProtocolo.AutoSize = True
        Me.lbProtocolo.Location = New System.Drawing.Point(12, 12)
        Me.lbProtocolo.Name = "lbProtocolo"
        Me.lbProtocolo.Text = "Protocolo"
        '
        'txtProtocolo
        '
        Me.txtProtocolo.Location = New System.Drawing.Point(12, 28)
        Me.txtProtocolo.Name = "txtProtocolo"
        Me.txtProtocolo.ReadOnly = True
        Me.txtProtocolo.Size = New System.Drawing.Size(150, 20)
        '
        'lbCNPJ
        '
        Me.lbCNPJ.AutoSize = True
        Me.lbCNPJ.Location = New System.Drawing.Point(170, 12)
        Me.lbCNPJ.Name = "lbCNPJ"
        Me.lbCNPJ.Text = "CNPJ"
        '
        'txtCNPJ
        '
        Me.txtCNPJ.Location = New System.Drawing.Point(170, 28)
        Me.txtCNPJ.Name = "txtCNPJ"
        Me.txtCNPJ.ReadOnly = True
        Me.txtCNPJ.Size = New System.Drawing.Size(130, 20)
        '
        'lbStatus
        '
        Me.lbStatus.AutoSize = True
        Me.lbStatus.Location = New System.Drawing.Point(310, 12)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(310, 28)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(200, 20)
        '
        'lbEmpresa
        '
        Me.lbEmpresa.AutoSize = True
        Me.lbEmpresa.Location = New System.Drawing.Point(12, 56)
        Me.lbEmpresa.Name = "lbEmpresa"
        Me.lbEmpresa.Text = "Empresa"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Location = New System.Drawing.Point(12, 72)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.ReadOnly = True
        Me.txtEmpresa.Size = New System.Drawing.Size(300, 20)
        '
        'lbSolicitante
        '
        Me.lbSolicitante.AutoSize = True
        Me.lbSolicitante.Location = New System.Drawing.Point(320, 56)
        Me.lbSolicitante.Name = "lbSolicitante"
        Me.lbSolicitante.Text = "Solicitante"
        '
        'txtSolicitante
        '
        Me.txtSolicitante.Location = New System.Drawing.Point(320, 72)
        Me.txtSolicitante.Name = "txtSolicitante"
        Me.txtSolicitante.ReadOnly = True
        Me.txtSolicitante.Size = New System.Drawing.Size(190, 20)
        '
        'GridLicencas
        '
        Me.GridLicencas.AllowUserToAddRows = False
        Me.GridLicencas.AllowUserToDeleteRows = False
        Me.GridLicencas.ReadOnly = True
        Me.GridLicencas.RowHeadersVisible = False
        Me.GridLicencas.Location = New System.Drawing.Point(12, 100)
        Me.GridLicencas.Name = "GridLicencas"
        Me.GridLicencas.Size = New System.Drawing.Size(560, 220)
        Me.GridLicencas.Columns.Add("colOrgao", "Órgão")
        Me.GridLicencas.Columns("colOrgao").Width = 150
        Me.GridLicencas.Columns.Add("colNumero", "Número")
        Me.GridLicencas.Columns("colNumero").Width = 80
        Me.GridLicencas.Columns.Add("colSituacao", "Situação")
        Me.GridLicencas.Columns("colSituacao").Width = 110
        Me.GridLicencas.Columns.Add("colEmissao", "Emissão")
        Me.GridLicencas.Columns("colEmissao").Width = 75
        Me.GridLicencas.Columns.Add("colValidade", "Validade")
        Me.GridLicencas.Columns("colValidade").Width = 75
        Me.GridLicencas.Columns.Add("colRisco", "Risco")
        Me.GridLicencas.Columns("colRisco").Width = 50
        '
        'btnFechar
        '
        Me.btnFechar.Location = New System.Drawing.Point(497, 330)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(75, 25)
        Me.btnFechar.Text = "Fechar"
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'FrmViaRapida_DetalhesLicenca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 365)
        Me.Controls.Add(Me.lbProtocolo)
        Me.Controls.Add(Me.txtProtocolo)
        Me.Controls.Add(Me.lbCNPJ)
        Me.Controls.Add(Me.txtCNPJ)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lbEmpresa)
        Me.Controls.Add(Me.txtEmpresa)
        Me.Controls.Add(Me.lbSolicitante)
        Me.Controls.Add(Me.txtSolicitante)
        Me.Controls.Add(Me.GridLicencas)
        Me.Controls.Add(Me.btnFechar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmViaRapida_DetalhesLicenca"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Via Rápida - Detalhes das Licenças"
        CType(Me.GridLicencas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbProtocolo As System.Windows.Forms.Label
    Friend WithEvents txtProtocolo As System.Windows.Forms.TextBox
    Friend WithEvents lbCNPJ As System.Windows.Forms.Label
    Friend WithEvents txtCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lbEmpresa As System.Windows.Forms.Label
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents lbSolicitante As System.Windows.Forms.Label
    Friend WithEvents txtSolicitante As System.Windows.Forms.TextBox
    Friend WithEvents GridLicencas As System.Windows.Forms.DataGridView
    Friend WithEvents btnFechar As System.Windows.Forms.Button
End Class
