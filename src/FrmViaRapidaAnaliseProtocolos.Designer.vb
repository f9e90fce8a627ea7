<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViaRapidaAnaliseProtocolos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViaRapidaAnaliseProtocolos))
        Me.gbResultadoAnalise = New System.Windows.Forms.GroupBox()
        Me.tbTeste = New System.Windows.Forms.RadioButton()
        Me.rbBaixada = New System.Windows.Forms.RadioButton()
        Me.rbNaoSeAplica = New System.Windows.Forms.RadioButton()
        Me.rbIndeferida = New System.Windows.Forms.RadioButton()
        Me.rbAprovada = New System.Windows.Forms.RadioButton()
        Me.gbSolicitacao = New System.Windows.Forms.GroupBox()
        Me.txtSolicitacaoFgBaixa = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSolicitacaoNumInscricao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSolicitacaoCNPJ = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSolicitacaoProtocolo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.gbInfoComp = New System.Windows.Forms.GroupBox()
        Me.txtDescricaoComplemento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCodigoComplemento = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCodigoMotivo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnEnviarAnalise = New System.Windows.Forms.Button()
        Me.gbResultadoAnalise.SuspendLayout()
        Me.gbSolicitacao.SuspendLayout()
        Me.gbInfoComp.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbResultadoAnalise
        '
        Me.gbResultadoAnalise.Controls.Add(Me.tbTeste)
        Me.gbResultadoAnalise.Controls.Add(Me.rbBaixada)
        Me.gbResultadoAnalise.Controls.Add(Me.rbNaoSeAplica)
        Me.gbResultadoAnalise.Controls.Add(Me.rbIndeferida)
        Me.gbResultadoAnalise.Controls.Add(Me.rbAprovada)
        Me.gbResultadoAnalise.Location = New System.Drawing.Point(12, 88)
        Me.gbResultadoAnalise.Name = "gbResultadoAnalise"
        Me.gbResultadoAnalise.Size = New System.Drawing.Size(794, 85)
        Me.gbResultadoAnalise.TabIndex = 2
        Me.gbResultadoAnalise.TabStop = False
        Me.gbResultadoAnalise.Text = "Resultado Análise"
        '
        'tbTeste
        '
        Me.tbTeste.AutoSize = True
        Me.tbTeste.Checked = True
        Me.tbTeste.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTeste.Location = New System.Drawing.Point(726, 58)
        Me.tbTeste.Name = "tbTeste"
        Me.tbTeste.Size = New System.Drawing.Size(62, 21)
        Me.tbTeste.TabIndex = 4
        Me.tbTeste.TabStop = True
        Me.tbTeste.Text = "Teste"
        Me.tbTeste.UseVisualStyleBackColor = True
        Me.tbTeste.Visible = False
        '
        'rbBaixada
        '
        Me.rbBaixada.AutoSize = True
        Me.rbBaixada.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBaixada.Location = New System.Drawing.Point(612, 37)
        Me.rbBaixada.Name = "rbBaixada"
        Me.rbBaixada.Size = New System.Drawing.Size(98, 21)
        Me.rbBaixada.TabIndex = 3
        Me.rbBaixada.Text = "Baixada (8)"
        Me.rbBaixada.UseVisualStyleBackColor = True
        '
        'rbNaoSeAplica
        '
        Me.rbNaoSeAplica.AutoSize = True
        Me.rbNaoSeAplica.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbNaoSeAplica.Location = New System.Drawing.Point(420, 37)
        Me.rbNaoSeAplica.Name = "rbNaoSeAplica"
        Me.rbNaoSeAplica.Size = New System.Drawing.Size(135, 21)
        Me.rbNaoSeAplica.TabIndex = 2
        Me.rbNaoSeAplica.Text = "Não se Aplica (7)"
        Me.rbNaoSeAplica.UseVisualStyleBackColor = True
        '
        'rbIndeferida
        '
        Me.rbIndeferida.AutoSize = True
        Me.rbIndeferida.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbIndeferida.Location = New System.Drawing.Point(237, 37)
        Me.rbIndeferida.Name = "rbIndeferida"
        Me.rbIndeferida.Size = New System.Drawing.Size(111, 21)
        Me.rbIndeferida.TabIndex = 1
        Me.rbIndeferida.Text = "Indeferida (6)"
        Me.rbIndeferida.UseVisualStyleBackColor = True
        '
        'rbAprovada
        '
        Me.rbAprovada.AutoSize = True
        Me.rbAprovada.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAprovada.Location = New System.Drawing.Point(70, 37)
        Me.rbAprovada.Name = "rbAprovada"
        Me.rbAprovada.Size = New System.Drawing.Size(109, 21)
        Me.rbAprovada.TabIndex = 0
        Me.rbAprovada.Text = "Aprovada (5)"
        Me.rbAprovada.UseVisualStyleBackColor = True
        '
        'gbSolicitacao
        '
        Me.gbSolicitacao.Controls.Add(Me.txtSolicitacaoFgBaixa)
        Me.gbSolicitacao.Controls.Add(Me.Label3)
        Me.gbSolicitacao.Controls.Add(Me.txtSolicitacaoNumInscricao)
        Me.gbSolicitacao.Controls.Add(Me.Label2)
        Me.gbSolicitacao.Controls.Add(Me.txtSolicitacaoCNPJ)
        Me.gbSolicitacao.Controls.Add(Me.Label1)
        Me.gbSolicitacao.Controls.Add(Me.txtSolicitacaoProtocolo)
        Me.gbSolicitacao.Controls.Add(Me.Label8)
        Me.gbSolicitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbSolicitacao.Location = New System.Drawing.Point(12, 12)
        Me.gbSolicitacao.Name = "gbSolicitacao"
        Me.gbSolicitacao.Size = New System.Drawing.Size(794, 70)
        Me.gbSolicitacao.TabIndex = 5
        Me.gbSolicitacao.TabStop = False
        Me.gbSolicitacao.Text = "Solicitação"
        '
        'txtSolicitacaoFgBaixa
        '
        Me.txtSolicitacaoFgBaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSolicitacaoFgBaixa.Location = New System.Drawing.Point(571, 41)
        Me.txtSolicitacaoFgBaixa.MaxLength = 4
        Me.txtSolicitacaoFgBaixa.Name = "txtSolicitacaoFgBaixa"
        Me.txtSolicitacaoFgBaixa.ReadOnly = True
        Me.txtSolicitacaoFgBaixa.Size = New System.Drawing.Size(217, 20)
        Me.txtSolicitacaoFgBaixa.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(568, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Baixa"
        '
        'txtSolicitacaoNumInscricao
        '
        Me.txtSolicitacaoNumInscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSolicitacaoNumInscricao.Location = New System.Drawing.Point(329, 41)
        Me.txtSolicitacaoNumInscricao.MaxLength = 4
        Me.txtSolicitacaoNumInscricao.Name = "txtSolicitacaoNumInscricao"
        Me.txtSolicitacaoNumInscricao.ReadOnly = True
        Me.txtSolicitacaoNumInscricao.Size = New System.Drawing.Size(236, 20)
        Me.txtSolicitacaoNumInscricao.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(326, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Num Inscrição"
        '
        'txtSolicitacaoCNPJ
        '
        Me.txtSolicitacaoCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSolicitacaoCNPJ.Location = New System.Drawing.Point(150, 41)
        Me.txtSolicitacaoCNPJ.MaxLength = 4
        Me.txtSolicitacaoCNPJ.Name = "txtSolicitacaoCNPJ"
        Me.txtSolicitacaoCNPJ.ReadOnly = True
        Me.txtSolicitacaoCNPJ.Size = New System.Drawing.Size(173, 20)
        Me.txtSolicitacaoCNPJ.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(147, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "CNPJ"
        '
        'txtSolicitacaoProtocolo
        '
        Me.txtSolicitacaoProtocolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtSolicitacaoProtocolo.Location = New System.Drawing.Point(10, 41)
        Me.txtSolicitacaoProtocolo.MaxLength = 4
        Me.txtSolicitacaoProtocolo.Name = "txtSolicitacaoProtocolo"
        Me.txtSolicitacaoProtocolo.ReadOnly = True
        Me.txtSolicitacaoProtocolo.Size = New System.Drawing.Size(134, 20)
        Me.txtSolicitacaoProtocolo.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(7, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Protocolo"
        '
        'gbInfoComp
        '
        Me.gbInfoComp.Controls.Add(Me.txtDescricaoComplemento)
        Me.gbInfoComp.Controls.Add(Me.Label6)
        Me.gbInfoComp.Controls.Add(Me.txtCodigoComplemento)
        Me.gbInfoComp.Controls.Add(Me.Label5)
        Me.gbInfoComp.Controls.Add(Me.txtCodigoMotivo)
        Me.gbInfoComp.Controls.Add(Me.Label4)
        Me.gbInfoComp.Location = New System.Drawing.Point(12, 179)
        Me.gbInfoComp.Name = "gbInfoComp"
        Me.gbInfoComp.Size = New System.Drawing.Size(794, 106)
        Me.gbInfoComp.TabIndex = 4
        Me.gbInfoComp.TabStop = False
        Me.gbInfoComp.Text = "Informações Complementares"
        '
        'txtDescricaoComplemento
        '
        Me.txtDescricaoComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDescricaoComplemento.Location = New System.Drawing.Point(290, 57)
        Me.txtDescricaoComplemento.MaxLength = 4000
        Me.txtDescricaoComplemento.Name = "txtDescricaoComplemento"
        Me.txtDescricaoComplemento.Size = New System.Drawing.Size(498, 20)
        Me.txtDescricaoComplemento.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(287, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(122, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Descrição Complemento"
        '
        'txtCodigoComplemento
        '
        Me.txtCodigoComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCodigoComplemento.Location = New System.Drawing.Point(150, 57)
        Me.txtCodigoComplemento.MaxLength = 20
        Me.txtCodigoComplemento.Name = "txtCodigoComplemento"
        Me.txtCodigoComplemento.Size = New System.Drawing.Size(134, 20)
        Me.txtCodigoComplemento.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(147, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Código Complemento"
        '
        'txtCodigoMotivo
        '
        Me.txtCodigoMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCodigoMotivo.Location = New System.Drawing.Point(10, 57)
        Me.txtCodigoMotivo.MaxLength = 4
        Me.txtCodigoMotivo.Name = "txtCodigoMotivo"
        Me.txtCodigoMotivo.ReadOnly = True
        Me.txtCodigoMotivo.Size = New System.Drawing.Size(134, 20)
        Me.txtCodigoMotivo.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(7, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Código Motivo"
        '
        'btnEnviarAnalise
        '
        Me.btnEnviarAnalise.Image = My.Resources.Resources.icon_cadastro
        Me.btnEnviarAnalise.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviarAnalise.Location = New System.Drawing.Point(325, 300)
        Me.btnEnviarAnalise.Name = "btnEnviarAnalise"
        Me.btnEnviarAnalise.Size = New System.Drawing.Size(167, 51)
        Me.btnEnviarAnalise.TabIndex = 40
        Me.btnEnviarAnalise.Text = "Enviar Análise"
        Me.btnEnviarAnalise.UseVisualStyleBackColor = True
        '
        'FrmViaRapidaAnaliseProtocolos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 365)
        Me.Controls.Add(Me.btnEnviarAnalise)
        Me.Controls.Add(Me.gbSolicitacao)
        Me.Controls.Add(Me.gbInfoComp)
        Me.Controls.Add(Me.gbResultadoAnalise)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmViaRapidaAnaliseProtocolos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Via Rápida API - Análise"
        Me.gbResultadoAnalise.ResumeLayout(False)
        Me.gbResultadoAnalise.PerformLayout()
        Me.gbSolicitacao.ResumeLayout(False)
        Me.gbSolicitacao.PerformLayout()
        Me.gbInfoComp.ResumeLayout(False)
        Me.gbInfoComp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbResultadoAnalise As System.Windows.Forms.GroupBox
    Friend WithEvents rbBaixada As System.Windows.Forms.RadioButton
    Friend WithEvents rbNaoSeAplica As System.Windows.Forms.RadioButton
    Friend WithEvents rbIndeferida As System.Windows.Forms.RadioButton
    Friend WithEvents rbAprovada As System.Windows.Forms.RadioButton
    Friend WithEvents gbSolicitacao As System.Windows.Forms.GroupBox
    Friend WithEvents txtSolicitacaoFgBaixa As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSolicitacaoNumInscricao As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSolicitacaoCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSolicitacaoProtocolo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents gbInfoComp As System.Windows.Forms.GroupBox
    Friend WithEvents txtDescricaoComplemento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoComplemento As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoMotivo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnEnviarAnalise As System.Windows.Forms.Button
    Friend WithEvents tbTeste As System.Windows.Forms.RadioButton
End Class
