Partial Class FrmEmissaoBoleto
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbArrecadacao = New System.Windows.Forms.ComboBox()
        Me.BtCarne = New System.Windows.Forms.Button()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.TxtSistema = New System.Windows.Forms.TextBox()
        Me.TxtSeqSistema = New System.Windows.Forms.TextBox()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.TxtCdDivida = New System.Windows.Forms.TextBox()
        Me.TxtCdSubDivida = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtMensagem = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtDescricao_Debito = New System.Windows.Forms.TextBox()
        Me.TxtEndereco_Sacado = New System.Windows.Forms.TextBox()
        Me.TxtCidade_uf_cep_Sacado = New System.Windows.Forms.TextBox()
        Me.TxtTipo = New System.Windows.Forms.TextBox()
        Me.TxtDescontoUnica = New System.Windows.Forms.TextBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.TxtSeqSistemaFinal = New System.Windows.Forms.TextBox()
        Me.TxtDescricao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtExpFinanceiro = New System.Windows.Forms.TextBox()
        Me.TxtExpediente = New System.Windows.Forms.TextBox()
        Me.TxtTipoImpressao = New System.Windows.Forms.TextBox()
        Me.TxtIsento = New System.Windows.Forms.TextBox()
        Me.TxtCodIsento = New System.Windows.Forms.TextBox()
        Me.TxtOrdem = New System.Windows.Forms.TextBox()
        Me.TxtPDF = New System.Windows.Forms.TextBox()
        Me.TxtLogradouroInicial = New System.Windows.Forms.TextBox()
        Me.TxtLogradouroFinal = New System.Windows.Forms.TextBox()
        Me.TxtDataDocumento = New System.Windows.Forms.TextBox()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.TxtModoAlteracao = New System.Windows.Forms.TextBox()
        Me.TxtParcelaUnica = New System.Windows.Forms.TextBox()
        Me.TxtTipoArrecadacao = New System.Windows.Forms.TextBox()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(8, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(137, 16)
        Me.Label20.TabIndex = 58
        Me.Label20.Text = "Tipo de Arrecadação"
        'CmbArrecadacao
        Me.CmbArrecadacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbArrecadacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbArrecadacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbArrecadacao.FormattingEnabled = True
        Me.CmbArrecadacao.Location = New System.Drawing.Point(12, 28)
        Me.CmbArrecadacao.Name = "CmbArrecadacao"
        Me.CmbArrecadacao.Size = New System.Drawing.Size(402, 24)
        Me.CmbArrecadacao.TabIndex = 0
        'BtCarne
        Me.BtCarne.Image = My.Resources.Resources.ico_imprimir3
        Me.BtCarne.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCarne.Location = New System.Drawing.Point(118, 170)
        Me.BtCarne.Name = "BtCarne"
        Me.BtCarne.Size = New System.Drawing.Size(192, 40)
        Me.BtCarne.TabIndex = 3
        Me.BtCarne.Text = "Imprimir"
        Me.BtCarne.UseVisualStyleBackColor = True
        'TxtContribuinte
        Me.TxtContribuinte.Enabled = False
        Me.TxtContribuinte.Location = New System.Drawing.Point(113, 208)
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(33, 20)
        Me.TxtContribuinte.TabIndex = 60
        Me.TxtContribuinte.Visible = False
        'TxtSistema
        Me.TxtSistema.Enabled = False
        Me.TxtSistema.Location = New System.Drawing.Point(152, 208)
        Me.TxtSistema.Name = "TxtSistema"
        Me.TxtSistema.Size = New System.Drawing.Size(33, 20)
        Me.TxtSistema.TabIndex = 61
        Me.TxtSistema.Visible = False
        'TxtSeqSistema
        Me.TxtSeqSistema.Enabled = False
        Me.TxtSeqSistema.Location = New System.Drawing.Point(191, 208)
        Me.TxtSeqSistema.Name = "TxtSeqSistema"
        Me.TxtSeqSistema.Size = New System.Drawing.Size(33, 20)
        Me.TxtSeqSistema.TabIndex = 62
        Me.TxtSeqSistema.Visible = False
        'TxtAno
        Me.TxtAno.Enabled = False
        Me.TxtAno.Location = New System.Drawing.Point(230, 208)
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(33, 20)
        Me.TxtAno.TabIndex = 63
        Me.TxtAno.Visible = False
        'TxtMes
        Me.TxtMes.Enabled = False
        Me.TxtMes.Location = New System.Drawing.Point(269, 208)
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(33, 20)
        Me.TxtMes.TabIndex = 64
        Me.TxtMes.Visible = False
        'TxtParcela
        Me.TxtParcela.Enabled = False
        Me.TxtParcela.Location = New System.Drawing.Point(308, 208)
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(33, 20)
        Me.TxtParcela.TabIndex = 65
        Me.TxtParcela.Visible = False
        'TxtCdDivida
        Me.TxtCdDivida.Enabled = False
        Me.TxtCdDivida.Location = New System.Drawing.Point(347, 208)
        Me.TxtCdDivida.Name = "TxtCdDivida"
        Me.TxtCdDivida.Size = New System.Drawing.Size(33, 20)
        Me.TxtCdDivida.TabIndex = 66
        Me.TxtCdDivida.Visible = False
        'TxtCdSubDivida
        Me.TxtCdSubDivida.Enabled = False
        Me.TxtCdSubDivida.Location = New System.Drawing.Point(386, 208)
        Me.TxtCdSubDivida.Name = "TxtCdSubDivida"
        Me.TxtCdSubDivida.Size = New System.Drawing.Size(33, 20)
        Me.TxtCdSubDivida.TabIndex = 67
        Me.TxtCdSubDivida.Visible = False
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 212)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Chave de Impressão"
        'TxtMensagem
        Me.TxtMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMensagem.Location = New System.Drawing.Point(11, 74)
        Me.TxtMensagem.Multiline = True
        Me.TxtMensagem.Name = "TxtMensagem"
        Me.TxtMensagem.Size = New System.Drawing.Size(403, 35)
        Me.TxtMensagem.TabIndex = 1
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 70
        Me.Label4.Text = "Mensagem"
        'TxtDescricao_Debito
        Me.TxtDescricao_Debito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricao_Debito.Location = New System.Drawing.Point(16, 234)
        Me.TxtDescricao_Debito.Multiline = True
        Me.TxtDescricao_Debito.Name = "TxtDescricao_Debito"
        Me.TxtDescricao_Debito.Size = New System.Drawing.Size(403, 26)
        Me.TxtDescricao_Debito.TabIndex = 71
        'TxtEndereco_Sacado
        Me.TxtEndereco_Sacado.Enabled = False
        Me.TxtEndereco_Sacado.Location = New System.Drawing.Point(16, 266)
        Me.TxtEndereco_Sacado.Name = "TxtEndereco_Sacado"
        Me.TxtEndereco_Sacado.Size = New System.Drawing.Size(403, 20)
        Me.TxtEndereco_Sacado.TabIndex = 72
        'TxtCidade_uf_cep_Sacado
        Me.TxtCidade_uf_cep_Sacado.Enabled = False
        Me.TxtCidade_uf_cep_Sacado.Location = New System.Drawing.Point(16, 292)
        Me.TxtCidade_uf_cep_Sacado.Name = "TxtCidade_uf_cep_Sacado"
        Me.TxtCidade_uf_cep_Sacado.Size = New System.Drawing.Size(403, 20)
        Me.TxtCidade_uf_cep_Sacado.TabIndex = 73
        'TxtTipo
        Me.TxtTipo.Enabled = False
        Me.TxtTipo.Location = New System.Drawing.Point(16, 318)
        Me.TxtTipo.Name = "TxtTipo"
        Me.TxtTipo.Size = New System.Drawing.Size(403, 20)
        Me.TxtTipo.TabIndex = 74
        'TxtDescontoUnica
        Me.TxtDescontoUnica.Enabled = False
        Me.TxtDescontoUnica.Location = New System.Drawing.Point(16, 344)
        Me.TxtDescontoUnica.Name = "TxtDescontoUnica"
        Me.TxtDescontoUnica.Size = New System.Drawing.Size(33, 20)
        Me.TxtDescontoUnica.TabIndex = 75
        'PictureCarregando
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(174, 59)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 143
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        'TxtSeqSistemaFinal
        Me.TxtSeqSistemaFinal.Enabled = False
        Me.TxtSeqSistemaFinal.Location = New System.Drawing.Point(55, 344)
        Me.TxtSeqSistemaFinal.Name = "TxtSeqSistemaFinal"
        Me.TxtSeqSistemaFinal.Size = New System.Drawing.Size(33, 20)
        Me.TxtSeqSistemaFinal.TabIndex = 144
        'TxtDescricao
        Me.TxtDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricao.Location = New System.Drawing.Point(12, 129)
        Me.TxtDescricao.Multiline = True
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(403, 35)
        Me.TxtDescricao.TabIndex = 2
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 16)
        Me.Label2.TabIndex = 146
        Me.Label2.Text = "Descrição Complementar"
        'txtExpFinanceiro
        Me.txtExpFinanceiro.Enabled = False
        Me.txtExpFinanceiro.Location = New System.Drawing.Point(12, 181)
        Me.txtExpFinanceiro.Name = "txtExpFinanceiro"
        Me.txtExpFinanceiro.Size = New System.Drawing.Size(17, 20)
        Me.txtExpFinanceiro.TabIndex = 147
        Me.txtExpFinanceiro.Visible = False
        'TxtExpediente
        Me.TxtExpediente.Enabled = False
        Me.TxtExpediente.Location = New System.Drawing.Point(363, 182)
        Me.TxtExpediente.Name = "TxtExpediente"
        Me.TxtExpediente.Size = New System.Drawing.Size(51, 20)
        Me.TxtExpediente.TabIndex = 148
        Me.TxtExpediente.Visible = False
        'TxtTipoImpressao
        Me.TxtTipoImpressao.Enabled = False
        Me.TxtTipoImpressao.Location = New System.Drawing.Point(316, 170)
        Me.TxtTipoImpressao.Name = "TxtTipoImpressao"
        Me.TxtTipoImpressao.Size = New System.Drawing.Size(51, 20)
        Me.TxtTipoImpressao.TabIndex = 149
        Me.TxtTipoImpressao.Visible = False
        'TxtIsento
        Me.TxtIsento.Enabled = False
        Me.TxtIsento.Location = New System.Drawing.Point(35, 182)
        Me.TxtIsento.Name = "TxtIsento"
        Me.TxtIsento.Size = New System.Drawing.Size(12, 20)
        Me.TxtIsento.TabIndex = 150
        Me.TxtIsento.Visible = False
        'TxtCodIsento
        Me.TxtCodIsento.Enabled = False
        Me.TxtCodIsento.Location = New System.Drawing.Point(53, 182)
        Me.TxtCodIsento.Name = "TxtCodIsento"
        Me.TxtCodIsento.Size = New System.Drawing.Size(13, 20)
        Me.TxtCodIsento.TabIndex = 151
        Me.TxtCodIsento.Visible = False
        'TxtOrdem
        Me.TxtOrdem.Enabled = False
        Me.TxtOrdem.Location = New System.Drawing.Point(72, 182)
        Me.TxtOrdem.Name = "TxtOrdem"
        Me.TxtOrdem.Size = New System.Drawing.Size(19, 20)
        Me.TxtOrdem.TabIndex = 152
        Me.TxtOrdem.Visible = False
        'TxtPDF
        Me.TxtPDF.Enabled = False
        Me.TxtPDF.Location = New System.Drawing.Point(97, 182)
        Me.TxtPDF.Name = "TxtPDF"
        Me.TxtPDF.Size = New System.Drawing.Size(19, 20)
        Me.TxtPDF.TabIndex = 153
        Me.TxtPDF.Visible = False
        'TxtLogradouroInicial
        Me.TxtLogradouroInicial.Enabled = False
        Me.TxtLogradouroInicial.Location = New System.Drawing.Point(14, 370)
        Me.TxtLogradouroInicial.Name = "TxtLogradouroInicial"
        Me.TxtLogradouroInicial.Size = New System.Drawing.Size(132, 20)
        Me.TxtLogradouroInicial.TabIndex = 154
        'TxtLogradouroFinal
        Me.TxtLogradouroFinal.Enabled = False
        Me.TxtLogradouroFinal.Location = New System.Drawing.Point(152, 370)
        Me.TxtLogradouroFinal.Name = "TxtLogradouroFinal"
        Me.TxtLogradouroFinal.Size = New System.Drawing.Size(132, 20)
        Me.TxtLogradouroFinal.TabIndex = 155
        'TxtDataDocumento
        Me.TxtDataDocumento.Enabled = False
        Me.TxtDataDocumento.Location = New System.Drawing.Point(350, 54)
        Me.TxtDataDocumento.Name = "TxtDataDocumento"
        Me.TxtDataDocumento.Size = New System.Drawing.Size(17, 20)
        Me.TxtDataDocumento.TabIndex = 156
        Me.TxtDataDocumento.Visible = False
        'LblStatus
        Me.LblStatus.AutoSize = True
        Me.LblStatus.Location = New System.Drawing.Point(8, 197)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(10, 13)
        Me.LblStatus.TabIndex = 157
        Me.LblStatus.Text = "."
        'TxtModoAlteracao
        Me.TxtModoAlteracao.Enabled = False
        Me.TxtModoAlteracao.Location = New System.Drawing.Point(246, 2)
        Me.TxtModoAlteracao.Name = "TxtModoAlteracao"
        Me.TxtModoAlteracao.Size = New System.Drawing.Size(17, 20)
        Me.TxtModoAlteracao.TabIndex = 158
        Me.TxtModoAlteracao.Visible = False
        'TxtParcelaUnica
        Me.TxtParcelaUnica.Enabled = False
        Me.TxtParcelaUnica.Location = New System.Drawing.Point(285, 2)
        Me.TxtParcelaUnica.Name = "TxtParcelaUnica"
        Me.TxtParcelaUnica.Size = New System.Drawing.Size(17, 20)
        Me.TxtParcelaUnica.TabIndex = 159
        Me.TxtParcelaUnica.Visible = False
        'TxtTipoArrecadacao
        Me.TxtTipoArrecadacao.Enabled = False
        Me.TxtTipoArrecadacao.Location = New System.Drawing.Point(316, 2)
        Me.TxtTipoArrecadacao.Name = "TxtTipoArrecadacao"
        Me.TxtTipoArrecadacao.Size = New System.Drawing.Size(17, 20)
        Me.TxtTipoArrecadacao.TabIndex = 160
        Me.TxtTipoArrecadacao.Visible = False
        'FrmEmissaoBoleto
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(429, 213)
        Me.Controls.Add(Me.TxtTipoArrecadacao)
        Me.Controls.Add(Me.TxtParcelaUnica)
        Me.Controls.Add(Me.TxtModoAlteracao)
        Me.Controls.Add(Me.LblStatus)
        Me.Controls.Add(Me.TxtDataDocumento)
        Me.Controls.Add(Me.TxtLogradouroFinal)
        Me.Controls.Add(Me.TxtLogradouroInicial)
        Me.Controls.Add(Me.TxtPDF)
        Me.Controls.Add(Me.TxtOrdem)
        Me.Controls.Add(Me.TxtCodIsento)
        Me.Controls.Add(Me.TxtIsento)
        Me.Controls.Add(Me.TxtTipoImpressao)
        Me.Controls.Add(Me.TxtExpediente)
        Me.Controls.Add(Me.txtExpFinanceiro)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtSeqSistemaFinal)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.TxtDescontoUnica)
        Me.Controls.Add(Me.TxtTipo)
        Me.Controls.Add(Me.TxtCidade_uf_cep_Sacado)
        Me.Controls.Add(Me.TxtEndereco_Sacado)
        Me.Controls.Add(Me.TxtDescricao_Debito)
        Me.Controls.Add(Me.TxtMensagem)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCdSubDivida)
        Me.Controls.Add(Me.TxtCdDivida)
        Me.Controls.Add(Me.TxtParcela)
        Me.Controls.Add(Me.TxtMes)
        Me.Controls.Add(Me.TxtAno)
        Me.Controls.Add(Me.TxtSeqSistema)
        Me.Controls.Add(Me.TxtSistema)
        Me.Controls.Add(Me.TxtContribuinte)
        Me.Controls.Add(Me.BtCarne)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.CmbArrecadacao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmEmissaoBoleto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Emissão de Guia(s)"
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
