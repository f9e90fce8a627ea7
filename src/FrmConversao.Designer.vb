<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConversao
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblstatus = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.ChCorrigir = New System.Windows.Forms.CheckBox
        Me.TxtParcelamento = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button20 = New System.Windows.Forms.Button
        Me.Button21 = New System.Windows.Forms.Button
        Me.Button22 = New System.Windows.Forms.Button
        Me.Button23 = New System.Windows.Forms.Button
        Me.Button24 = New System.Windows.Forms.Button
        Me.TxtPagamento = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button25 = New System.Windows.Forms.Button
        Me.Button26 = New System.Windows.Forms.Button
        Me.Button27 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtDataFin = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtDataIni = New System.Windows.Forms.DateTimePicker
        Me.Button28 = New System.Windows.Forms.Button
        Me.Button29 = New System.Windows.Forms.Button
        Me.Button30 = New System.Windows.Forms.Button
        Me.Button31 = New System.Windows.Forms.Button
        Me.Button32 = New System.Windows.Forms.Button
        Me.Button33 = New System.Windows.Forms.Button
        Me.Button34 = New System.Windows.Forms.Button
        Me.Button35 = New System.Windows.Forms.Button
        Me.Button36 = New System.Windows.Forms.Button
        Me.Button37 = New System.Windows.Forms.Button
        Me.Button38 = New System.Windows.Forms.Button
        Me.Button39 = New System.Windows.Forms.Button
        Me.Button40 = New System.Windows.Forms.Button
        Me.Button41 = New System.Windows.Forms.Button
        Me.Button42 = New System.Windows.Forms.Button
        Me.Button43 = New System.Windows.Forms.Button
        Me.Button44 = New System.Windows.Forms.Button
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Button45 = New System.Windows.Forms.Button
        Me.Button46 = New System.Windows.Forms.Button
        Me.LblQtd = New System.Windows.Forms.Label
        Me.LblErro = New System.Windows.Forms.Label
        Me.Button47 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(11, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(380, 35)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Verificar Corrigir cddivida,cdsubdivida analisando chave sistema antigo"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 387)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Status:"
        '
        'lblstatus
        '
        Me.lblstatus.AutoSize = True
        Me.lblstatus.Location = New System.Drawing.Point(54, 387)
        Me.lblstatus.Name = "lblstatus"
        Me.lblstatus.Size = New System.Drawing.Size(40, 13)
        Me.lblstatus.TabIndex = 2
        Me.lblstatus.Text = "parado"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(11, 60)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(380, 35)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Verificar Corrigir Juros e Multa Parcto Parcelamentos exercicio 2014 para frente"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(11, 104)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(514, 35)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Verificar data Parcelamento com a data do pagamento do parcelamento"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(11, 145)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(189, 35)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "parcelamento novos - nova CORRECAO JUROS E MULTA PARCTO"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(11, 186)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(252, 35)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "parcelamento novos - corrigir data inscricao divida"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(11, 227)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(252, 35)
        Me.Button6.TabIndex = 7
        Me.Button6.Text = "Parcelamentos de 2014 - Corrigir Juros e Multa Parcto"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(100, 387)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(83, 32)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(310, 387)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(145, 32)
        Me.Button8.TabIndex = 9
        Me.Button8.Text = "BOLETOS 2015 VALE VERDE"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(11, 265)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(414, 27)
        Me.Button9.TabIndex = 10
        Me.Button9.Text = "Verificar Pagamento Parcela Unica com Parcelas em Aberto"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(11, 317)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(514, 26)
        Me.Button10.TabIndex = 11
        Me.Button10.Text = "NossoNumeroCarne2016"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(11, 349)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(252, 32)
        Me.Button11.TabIndex = 12
        Me.Button11.Text = "Deletar Pontos Imoveis Duplicado"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(11, 425)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(304, 32)
        Me.Button12.TabIndex = 13
        Me.Button12.Text = "Checar Lancamentos BaseIPTU com Financeiro"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(12, 463)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(379, 32)
        Me.Button13.TabIndex = 14
        Me.Button13.Text = "Checar Base Iptu com financeiro"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(11, 501)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(510, 32)
        Me.Button14.TabIndex = 15
        Me.Button14.Text = "Conversao dos Cadastros Nota Eletronica Antiga"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(189, 387)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(115, 32)
        Me.Button15.TabIndex = 16
        Me.Button15.Text = "Erro Calculo MAC"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'ChCorrigir
        '
        Me.ChCorrigir.AutoSize = True
        Me.ChCorrigir.Location = New System.Drawing.Point(431, 278)
        Me.ChCorrigir.Name = "ChCorrigir"
        Me.ChCorrigir.Size = New System.Drawing.Size(102, 17)
        Me.ChCorrigir.TabIndex = 17
        Me.ChCorrigir.Text = "Corrigir Parcelas"
        Me.ChCorrigir.UseVisualStyleBackColor = True
        '
        'TxtParcelamento
        '
        Me.TxtParcelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcelamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtParcelamento.Location = New System.Drawing.Point(426, 151)
        Me.TxtParcelamento.Name = "TxtParcelamento"
        Me.TxtParcelamento.Size = New System.Drawing.Size(95, 24)
        Me.TxtParcelamento.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(339, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Data Inicio Parc"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(273, 186)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(252, 35)
        Me.Button16.TabIndex = 20
        Me.Button16.Text = "parcelamento novos - inscrever quando houve parcelamento divida inscrita com divi" & _
            "da corrente"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(273, 227)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(252, 35)
        Me.Button17.TabIndex = 21
        Me.Button17.Text = "Parcelamentos - Corrigindo Desconto Multa/Juros vila aurora"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(206, 145)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(167, 35)
        Me.Button18.TabIndex = 22
        Me.Button18.Text = "1 parcelamento novos - nova CORRECAO JUROS E MULTA PARCTO"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(11, 539)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(169, 27)
        Me.Button19.TabIndex = 23
        Me.Button19.Text = "RECAD. MONTE CLARO IPTU 2018"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(186, 539)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(169, 27)
        Me.Button20.TabIndex = 24
        Me.Button20.Text = "RECAD. PEDRA ALTA IPTU 2018"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(10, 291)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(414, 24)
        Me.Button21.TabIndex = 25
        Me.Button21.Text = "Verificar Pagamento Parcela Unica com Parcelas em Aberto contrib. melhoria"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(359, 539)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(163, 27)
        Me.Button22.TabIndex = 26
        Me.Button22.Text = "Diferenca SANTA ALVA Receita"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(10, 572)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(511, 32)
        Me.Button23.TabIndex = 27
        Me.Button23.Text = "Conversao Desconto Parcelamento Fechamento 2018 - NÃO CLICAR AQUI"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(10, 610)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(233, 32)
        Me.Button24.TabIndex = 28
        Me.Button24.Text = "Conversao Diferenca Agua Servicos OS"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'TxtPagamento
        '
        Me.TxtPagamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtPagamento.Location = New System.Drawing.Point(311, 615)
        Me.TxtPagamento.Name = "TxtPagamento"
        Me.TxtPagamento.Size = New System.Drawing.Size(110, 24)
        Me.TxtPagamento.TabIndex = 81
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(249, 622)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "A partir de:"
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(273, 349)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(252, 32)
        Me.Button25.TabIndex = 83
        Me.Button25.Text = "Cadastro Pontos BOA PRAIA 2019"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(321, 425)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(204, 32)
        Me.Button26.TabIndex = 84
        Me.Button26.Text = "RECAD ALTO BRILHO 2019 IPTU"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(19, 19)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(145, 54)
        Me.Button27.TabIndex = 85
        Me.Button27.Text = "desconto multa e juros DAM"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.Button27)
        Me.GroupBox1.Location = New System.Drawing.Point(533, 125)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(170, 170)
        Me.GroupBox1.TabIndex = 86
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Desc. Multa e Juros Dam"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(52, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 89
        Me.Label5.Text = "Periodo Final"
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFin.Location = New System.Drawing.Point(30, 140)
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(110, 24)
        Me.TxtDataFin.TabIndex = 88
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(52, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 87
        Me.Label4.Text = "Periodo Ini"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataIni.Location = New System.Drawing.Point(30, 91)
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(110, 24)
        Me.TxtDataIni.TabIndex = 86
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(536, 19)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(167, 35)
        Me.Button28.TabIndex = 87
        Me.Button28.Text = "correcao honorario_parcelamento alto brilho"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(539, 340)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(161, 32)
        Me.Button29.TabIndex = 88
        Me.Button29.Text = "Contribuinte Agua Santa Alva"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(539, 297)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(161, 39)
        Me.Button30.TabIndex = 89
        Me.Button30.Text = "Historico Alteracaoes Imoveis Lagoa Funda"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(536, 60)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(167, 59)
        Me.Button31.TabIndex = 90
        Me.Button31.Text = "AGRUPAMENTO DE LIVROS DE INSCRICAO DIVIDA ATIVA EXERCICIO 2021"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(530, 383)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(173, 49)
        Me.Button32.TabIndex = 91
        Me.Button32.Text = "CONVERSAO SISTEMA NOTA CAMPO BELO - CADASTROS"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(530, 434)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(176, 40)
        Me.Button33.TabIndex = 92
        Me.Button33.Text = "CONVERSAO DE CNAE CAMPO BELO"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(530, 478)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(176, 23)
        Me.Button34.TabIndex = 93
        Me.Button34.Text = "Conversao Atividade Economica Campo Belo"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(530, 501)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(176, 23)
        Me.Button35.TabIndex = 94
        Me.Button35.Text = "Conversao Atividade Economica Campo Belo"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(530, 524)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(176, 23)
        Me.Button36.TabIndex = 95
        Me.Button36.Text = "atualiza atividade principal"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(530, 548)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(176, 23)
        Me.Button37.TabIndex = 96
        Me.Button37.Text = "atualiza tel comerc campo belo notas"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(530, 572)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(176, 23)
        Me.Button38.TabIndex = 97
        Me.Button38.Text = "atualiza tel resid campo belo notas"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(530, 597)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(176, 23)
        Me.Button39.TabIndex = 98
        Me.Button39.Text = "atualiza tel celular campo belo notas"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(530, 622)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(176, 23)
        Me.Button40.TabIndex = 99
        Me.Button40.Text = "atualiza situacao"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(423, 615)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(102, 23)
        Me.Button41.TabIndex = 100
        Me.Button41.Text = "atualiza nr nota"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(397, 60)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(113, 36)
        Me.Button42.TabIndex = 101
        Me.Button42.Text = "corrigir ajuizamento"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(397, 18)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(113, 36)
        Me.Button43.TabIndex = 102
        Me.Button43.Text = "corrigir cda parcelamento"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(397, 463)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(127, 32)
        Me.Button44.TabIndex = 103
        Me.Button44.Text = "crc16"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(27, 650)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(253, 20)
        Me.Text1.TabIndex = 104
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(286, 651)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(253, 20)
        Me.Text2.TabIndex = 105
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(563, 650)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(120, 27)
        Me.Button45.TabIndex = 106
        Me.Button45.Text = "digitavel p codbar"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(726, 586)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(66, 80)
        Me.Button46.TabIndex = 107
        Me.Button46.Text = "Gerar Pix"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'LblQtd
        '
        Me.LblQtd.Location = New System.Drawing.Point(723, 520)
        Me.LblQtd.Name = "LblQtd"
        Me.LblQtd.Size = New System.Drawing.Size(73, 27)
        Me.LblQtd.TabIndex = 108
        Me.LblQtd.Text = "0 de 0"
        Me.LblQtd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblErro
        '
        Me.LblErro.Location = New System.Drawing.Point(723, 557)
        Me.LblErro.Name = "LblErro"
        Me.LblErro.Size = New System.Drawing.Size(73, 27)
        Me.LblErro.TabIndex = 109
        Me.LblErro.Text = "Erro:"
        Me.LblErro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(709, 19)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(113, 36)
        Me.Button47.TabIndex = 110
        Me.Button47.Text = "corrigir ajuizamento PARCELAS PROCESSO"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'FrmConversao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(849, 682)
        Me.Controls.Add(Me.Button47)
        Me.Controls.Add(Me.LblErro)
        Me.Controls.Add(Me.LblQtd)
        Me.Controls.Add(Me.Button46)
        Me.Controls.Add(Me.Button45)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Button44)
        Me.Controls.Add(Me.Button43)
        Me.Controls.Add(Me.Button42)
        Me.Controls.Add(Me.Button41)
        Me.Controls.Add(Me.Button40)
        Me.Controls.Add(Me.Button39)
        Me.Controls.Add(Me.Button38)
        Me.Controls.Add(Me.Button37)
        Me.Controls.Add(Me.Button36)
        Me.Controls.Add(Me.Button35)
        Me.Controls.Add(Me.Button34)
        Me.Controls.Add(Me.Button33)
        Me.Controls.Add(Me.Button32)
        Me.Controls.Add(Me.Button31)
        Me.Controls.Add(Me.Button30)
        Me.Controls.Add(Me.Button29)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtPagamento)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtParcelamento)
        Me.Controls.Add(Me.ChCorrigir)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lblstatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmConversao"
        Me.Text = "Conversão - Ajustes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblstatus As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
