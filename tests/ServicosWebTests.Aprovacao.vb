' Approves a firm that registered on the web portal. The test seeds web taxpayer 9510, opens the
' approval screen and calls the grid's click handler on that row. While the handler runs,
' Responder answers its dialogs and sends the e-mail screen. The checks then follow the approval
' into the taxpayer, register, street, CNAE, service item and log tables, the mail file the SMTP
' server saved, and the grid. LimparAprovacao removes everything tied to the CNPJ, to code 9510
' and to year 2095; it runs before the test and again from the class's Dispose.
Imports System.IO
Imports Arrecadacao

''' <summary>
''' The approval of taxpayers registered on the portal (FrmAprovaContribuinte). Web taxpayer 9510, CNPJ 95001000000195.
''' </summary>
Partial Public Class ServicosWebTests

    ''' <summary>
    ''' The seeded web row carries this CNPJ, and every lookup of the rows the approval creates is
    ''' keyed on it.
    ''' </summary>
    Private Const Cnpj As String = "95001000000195"

    Private Shared Sub LimparAprovacao()
        ' Child rows go first, and their subqueries select from tb_cadastro_fiscal and
        ' tb_contribuinte, so those parent rows must still exist when these deletes run.
        DatabaseFixture.Scalar("DELETE FROM tb_cadastro_fiscal_cnae WHERE cadastro IN (SELECT cadastro FROM tb_cadastro_fiscal WHERE cpfcnpj = '" & Cnpj & "'); " &
                               "DELETE FROM tb_contribuinte_log WHERE contribuinte IN (SELECT codigo FROM tb_contribuinte WHERE cnpj = '" & Cnpj & "'); " &
                               "DELETE FROM tb_cadastro_fiscal WHERE cpfcnpj = '" & Cnpj & "'; DELETE FROM tb_contribuinte WHERE cnpj = '" & Cnpj & "'; " &
                               "DELETE FROM tb_logradouro WHERE nome = 'RUA DO PORTAL WEB'; DELETE FROM tb_cnae_fiscal WHERE codigo = '0950001'; " &
                               "DELETE FROM tb_itens_prestador WHERE cpfcnpj = '" & Cnpj & "'; DELETE FROM web_tb_contribuinte_servico WHERE contribuinte_web = 9510; " &
                               "DELETE FROM web_tb_contribuinte_cnae WHERE contribuinte_web = 9510; DELETE FROM web_tb_contribuinte WHERE codigo = 9510; DELETE FROM tb_empresa WHERE exercicio_corrente = 2095")
    End Sub

    ''' <summary>Runs a job, answering each message box with Yes and sending the e-mail screen as it opens; returns the messages.</summary>
    Private Shared Function Responder(job As Action) As List(Of String)
        Dim textos As New List(Of String)
        ' A WinForms timer ticks on the UI thread. The job runs on that same thread, so ticks fire
        ' only while a modal dialog or the e-mail screen keeps messages flowing.
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name.Contains("MessageBox") Then
                        ' Reads the message text from a non-public field by reflection; when a
                        ' dialog type lacks that field, the window caption is recorded instead.
                        Dim campo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                        ' Setting Yes before closing makes the job's confirmation question go the
                        ' approving way.
                        f.DialogResult = DialogResult.Yes
                        f.Close()
                    ElseIf TypeOf f Is FrmContribuinteEmail AndAlso f.Visible Then
                        textos.Add(CType(f, FrmContribuinteEmail).txtMensagem.Text)
                        CType(f, FrmContribuinteEmail).btnEnviar.PerformClick()
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            job()
        Finally
            ' Stopped in Finally so a failed job does not leave a timer closing windows in later
            ' tests.
            relogio.Stop()
        End Try
        Return textos
    End Function

    ' The approval job: a firm that registered on the portal as a service taker is approved from
    ' the waiting list; it becomes a taxpayer with its business register, its street, CNAE and
    ' service item, the log tells who approved it, and the e-mail reaches it.
    <Fact>
    Public Sub WebTaxpayerIsApprovedAndRegistered()
        LimparAprovacao()
        ' Emptying the mailbox lets the final check expect exactly one saved mail.
        If Directory.Exists(Caixa) Then Directory.Delete(Caixa, True)
        NoAr("Smtp", PortaSmtp, Caixa)
        ' The firm of the year is in city 1, the web taxpayer's.
        CadSis.WkExercicio = 2095
        ' The year's firm has city 1, the same city as the web taxpayer.
        DatabaseFixture.Scalar("INSERT INTO tb_empresa (exercicio_corrente, cidade) VALUES (2095, 1)")
        DatabaseFixture.Scalar("INSERT INTO web_tb_contribuinte (codigo, nome, cnpj, pessoa, logradouro, numero, bairro, cidade, uf, cep, email, senha, tipo_contribuinte, regime) " &
                               "VALUES (9510, 'Servicos do Portal Ltda', '" & Cnpj & "', 'Juridica', 'Rua do Portal Web', 45, 'CENTRO', 1, 1, '13000-000', 'portal@empresa.test', 'abc', 'Tomador', 'OUTROS'); " &
                               "INSERT INTO web_tb_contribuinte_cnae (codigo, contribuinte_web, descricao) VALUES (950001, 9510, 'SERVICOS DO PORTAL'); " &
                               "INSERT INTO web_tb_contribuinte_servico (contribuinte_web, grupo, subitem) VALUES (9510, 7, '710')")
        Dim f As New FrmAprovaContribuinte
        f.Show()
        ' The grid row is found by the value in its first column, so the test does not depend on
        ' where the row sits in the list.
        Dim linha = f.DtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "9510")
        f.DtGrid.ClearSelection()
        linha.Selected = True
        Dim clique = GetType(FrmAprovaContribuinte).GetMethod("DtGrid_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The handler is called with column 8 and the row's index, as a click on that cell would
        ' pass them.
        Dim textos = Responder(Sub() clique.Invoke(f, {f.DtGrid, New DataGridViewCellEventArgs(8, linha.Index)}))
        ' The success message comes before the e-mail text, so the order shows that the
        ' confirmation precedes the mail.
        Assert.Equal({"Contribuinte aprovado/atualizado com sucesso!", "Seu Credenciamento foi efetuado com sucesso na PREFEITURA DE TESTE"}, textos)

        Assert.Equal("S", DatabaseFixture.Scalar("SELECT aceite FROM web_tb_contribuinte WHERE codigo = 9510"))
        Dim contribuinte = CInt(DatabaseFixture.Scalar("SELECT codigo FROM tb_contribuinte WHERE cnpj = '" & Cnpj & "'"))
        Dim cadastro = CInt(DatabaseFixture.Scalar("SELECT cadastro FROM tb_cadastro_fiscal WHERE cpfcnpj = '" & Cnpj & "' AND contribuinte = " & contribuinte))
        Assert.Equal("RUA DO PORTAL WEB", DatabaseFixture.Scalar("SELECT l.nome FROM tb_cadastro_fiscal f JOIN tb_logradouro l ON l.codigo = f.logradouro WHERE f.cadastro = " & cadastro))
        Assert.Equal("0950001", DatabaseFixture.Scalar("SELECT cnae FROM tb_cadastro_fiscal_cnae WHERE cadastro = " & cadastro))
        Assert.Equal("SERVICOS DO PORTAL", DatabaseFixture.Scalar("SELECT descricao FROM tb_cnae_fiscal WHERE codigo = '0950001'"))
        ' Group 7 and subitem "710" from the web row come out as item "07.10".
        Assert.Equal("07.10", DatabaseFixture.Scalar("SELECT item FROM tb_itens_prestador WHERE cpfcnpj = '" & Cnpj & "'"))
        ' User 7 is the CadSis.WkCodUsuario set in the class constructor.
        Assert.Equal(7, CInt(DatabaseFixture.Scalar("SELECT usuario FROM tb_contribuinte_log WHERE contribuinte = " & contribuinte)))
        Assert.Contains("X-Envelope-To: <portal@empresa.test>", File.ReadAllText(Directory.GetFiles(Caixa).Single()))
        ' The approved taxpayer is gone from the grid afterwards.
        Assert.Empty(f.DtGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(0).Value) = "9510"))
    End Sub

End Class
