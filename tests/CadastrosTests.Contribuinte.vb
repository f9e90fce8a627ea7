''' <summary>
''' The taxpayer register (see CadastrosTests.vb for the helpers).
''' </summary>
Partial Public Class CadastrosTests

    Private Shared Sub Contribuintes()
        ' Dependent rows (water connections, properties, fiscal registers) are deleted before the
        ' taxpayers they point to. Taxpayer codes 7401-7409 and the CPF and CNPJ the test types
        ' are cleared, and all web permissions go too, so duplicate checks and permission reads
        ' start empty.
        DatabaseFixture.Scalar("delete from web_tb_DireitosAcesso; delete from tb_cadlig_agua where contribuinte between 7401 and 7409; delete from tb_cadastro_iptu where contribuinte between 7401 and 7409; " &
                               "delete from tb_cadastro_fiscal where contribuinte between 7401 and 7409; delete from tb_contribuinte where codigo between 7401 and 7409 or cpf = '52998224725' or cnpj = '11222333000181'")
        ' Deleting before inserting keeps a single 'conf' user, whose password 'c0nf' the
        ' confirmation box checks.
        DatabaseFixture.Scalar("delete from tb_usuario where usuario = 'conf'; insert into tb_usuario (usuario, senha, nome, adm) values ('conf', 'c0nf', 'Conferente', 'Sim')")
        ' With 'conf' as the logged user, the password box proposes it, so only 'c0nf' is
        ' accepted.
        CadSis.WkCodUsuario = N("select id from tb_usuario where usuario = 'conf'")
        CadSis.WkCodFirma = 1
    End Sub

    ''' <summary>Answers the password box (FrmSenhaLogin) with senha when it opens.</summary>
    Private Shared Function Senha(senhaDigitada As String) As System.Windows.Forms.Timer
        ' A Windows Forms timer ticks on the UI thread, so it still fires while the modal password
        ' box is pumping messages.
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler relogio.Tick, Sub()
                                     Dim f = Application.OpenForms.OfType(Of FrmSenhaLogin)().FirstOrDefault()
                                     ' Ticks before the box is shown, or after it closes, do
                                     ' nothing. The timer is not stopped here, so the caller must
                                     ' dispose it.
                                     If f Is Nothing OrElse Not f.Visible Then Return
                                     f.TxtSenha.Text = senhaDigitada
                                     f.BtConfirmar.PerformClick()
                                 End Sub
        relogio.Start()
        Return relogio
    End Function

    ' Taxpayers: the CPF is checked, a CPF already on file blocks a new taxpayer, the web
    ' permissions are written by document, and a CNPJ of another taxpayer passes only with the
    ' password; a taxpayer with a register is not deleted.
    <Fact>
    Public Sub CadastroDeContribuintes()
        ' Resets the data and the logged user before the default form instance opens.
        Contribuintes()
        Dim f = Forms.FrmContribuinte
        f.Show()
        f.BtNovo.PerformClick()
        ' The proposed code is kept so the saved row can be found again later.
        Dim codigo = CInt(f.TxtCodigo.Text)
        f.RaFisica.Checked = True
        f.TxtNome.Text = "JOSE DA SILVA"
        f.TxtCpf.Text = "12345678900"
        Assert.Equal({"CPF Inválido!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.TxtCpf.Text = "52998224725"
        f.ChkITBI.Checked = True
        ' The ITBI box makes the save also write a permission row, which is then read back by
        ' taxpayer code.
        Assert.Equal({"Contribuinte e permissões gravadas com sucesso"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        Assert.True((New dbWebConfigs).BuscarPermissoes(codigo).Rows(0)("ITBI"))

        f.BtNovo.PerformClick()
        f.RaFisica.Checked = True
        f.TxtNome.Text = "JOSE DA SILVA FILHO"
        ' This is the CPF already saved for the first taxpayer.
        f.TxtCpf.Text = "52998224725"
        Assert.Equal({"Cpf Duplicado!"}, Caixas(Sub() f.BtSalvar.PerformClick()))
        f.RaJuridica.Checked = True
        f.TxtCpf.Text = ""
        f.TxtCnpj.Text = "11222333000181"
        f.TxtNome.Text = "COMERCIO XYZ LTDA"
        ' Its messages are not checked; this only stores a second taxpayer holding the CNPJ.
        Caixas(Sub() f.BtSalvar.PerformClick())
        Dim segundo = CInt(f.TxtCodigo.Text)

        ' The first taxpayer takes the second's CNPJ: refused with a wrong password, saved with
        ' the right one.
        DatabaseFixture.Scalar("update tb_contribuinte set cnpj = '' where codigo = " & codigo)
        ' Each case gives the password typed, the last message expected, and the CNPJ expected in
        ' the row. A wrong password leaves the blanked CNPJ, and 'c0nf' stores the new one.
        For Each caso In {("errada", "Senha Inválida!", ""), ("c0nf", "Contribuinte e permissões gravadas com sucesso", "11222333000181")}
            Call (New dbContribuinte).Carregar(codigo)
            f.BtAlterar.PerformClick()
            f.RaJuridica.Checked = True
            f.TxtCpf.Text = ""
            f.TxtCnpj.Text = "11222333000181"
            ' Caixas closes only forms whose type name contains "MessageBox", so the password box
            ' is answered by this timer. Using stops the timer before the next round.
            Using relogio = Senha(caso.Item1)
                ' The single Yes answers the duplicate-CNPJ question that comes before the
                ' password box.
                Dim textos = Caixas(Sub() f.BtSalvar.PerformClick(), DialogResult.Yes)
                Assert.Equal({"CNPJ já Cadastrado para outro contribuinte!, Deseja Continuar?", caso.Item2}, textos)
            End Using
            Assert.Equal(caso.Item3, DatabaseFixture.Scalar("select cnpj from tb_contribuinte where codigo = " & codigo).ToString)
            ' Leaving edit mode lets the next round start again from Alterar.
            f.BtCancela.PerformClick()
        Next

        ' A water connection tied to the second taxpayer is what makes the deletion refused.
        DatabaseFixture.Scalar("insert into tb_cadlig_agua (cadastro, contribuinte) values (7501, " & segundo & ")")
        Call (New dbContribuinte).Carregar(segundo)
        Assert.Equal({"Confirma Exclusão do Registro Atual?", "Operação Cancelada, contribuinte vinculado no cadastro de ligação!"},
                     Caixas(Sub() f.BtExcluir.PerformClick(), DialogResult.Yes))
        ' The row must still be active, with no exclusion date.
        Assert.Equal(1, N("select count(*) from tb_contribuinte where codigo = " & segundo & " and dt_exclusao is null"))

        ' Próximo loads the next code, also after that taxpayer was edited.
        DatabaseFixture.Scalar("insert into tb_contribuinte (codigo, nome) values (7405, 'ANA'), (7406, 'BIA'), (7407, 'CAIO'); update tb_contribuinte set nome = 'BEATRIZ' where codigo = 7406")
        Call (New dbContribuinte).Carregar(7405)
        f.BtProximo.PerformClick()
        Assert.Equal("7406", f.TxtCodigo.Text)
        f.Close()
    End Sub

    ' A taxpayer's registers: the water connections, the properties of the working year and the
    ' fiscal registers, each with its system; the calling register is the one selected.
    <Fact>
    Public Sub CadastrosDoContribuinte()
        Contribuintes()
        ' 7601 is a 2026 property and 7602 a 2025 one. Since the working year is 2026, only 7601
        ' should be listed.
        DatabaseFixture.Scalar("delete from tb_sistemas where codigo in (1, 2, 3); insert into tb_sistemas (codigo, descricao) values (1, 'AGUA'), (2, 'IPTU'), (3, 'ISS'); " &
                               "insert into tb_contribuinte (codigo, nome) values (7401, 'ANA'); " &
                               "insert into tb_cadlig_agua (cadastro, contribuinte, numero) values (7501, 7401, '1'); " &
                               "insert into tb_cadastro_iptu (exercicio, cadastro, contribuinte, numero) values (2026, 7601, 7401, '2'), (2025, 7602, 7401, '3'); " &
                               "insert into tb_cadastro_fiscal (cadastro, contribuinte, numero) values (7701, 7401, '4')")
        Dim f = Forms.FrmCadastros
        ' The fields are set before Show so the form can read them when it loads.
        f.TxtContribuinte.Text = "7401"
        f.TxtSistema.Text = "2"
        f.TxtCadastro.Text = "7601"
        f.Show()
        Dim linhas = f.GridItens.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("sistema").Value.ToString & "/" & r.Cells("descricao").Value.ToString & "/" & r.Cells("cadastro").Value.ToString).ToList()
        ' One row is expected per register, in system order, with 7602 left out.
        Assert.Equal({"1/AGUA/7501", "2/IPTU/7601", "3/ISS/7701"}, linhas)
        Assert.Equal("7601", f.GridItens.CurrentRow.Cells("cadastro").Value.ToString)
        ' Button1 is refused with a message.
        Assert.Equal({"Opção Inválida no momento!"}, Caixas(Sub() f.Button1.PerformClick()))
        f.Close()
    End Sub

End Class
