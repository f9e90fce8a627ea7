Imports Arrecadacao

''' <summary>
''' Consultar Alteração de Cadastro (FrmConsultaAlteracaoCadastro): the history the
''' business register keeps of its changes. Business 9520, user "alteradora".
''' </summary>
Partial Public Class ServicosWebTests

    ' The history job: each change of the register keeps it as it stood, with user and date; the
    ' screen the menu opens lists them for the register, and a period keeps to its changes.
    <Fact>
    Public Sub RegisterChangesAreListedForTheRegisterAndPeriod()
        Const Limpar As String = "DELETE FROM tb_cadastro_fiscal_alter WHERE cadastro = 9520; DELETE FROM tb_cadastro_fiscal WHERE cadastro = 9520; DELETE FROM tb_usuario WHERE usuario = 'alteradora'"
        DatabaseFixture.Scalar(Limpar & "; INSERT INTO tb_usuario (usuario, nome) VALUES ('alteradora', 'ALTERADORA WEB'); " &
                               "INSERT INTO tb_cadastro_fiscal (cadastro, razaosocial, cpfcnpj, numero) VALUES (9520, 'LOJA ANTIGA LTDA', '95200000000120', '1')")
        Dim m = Global.Arrecadacao.My.MyProject.Forms.MdiPrincipal
        Try
            CadSis.WkCodUsuario = CInt(DatabaseFixture.Scalar("SELECT id FROM tb_usuario WHERE usuario = 'alteradora'"))
            Dim cadastro As New dbCadastro_Fiscal
            cadastro.GravarTabelaAlteracao(9520)
            DatabaseFixture.Scalar("UPDATE tb_cadastro_fiscal_alter SET data_alteracao = '2020-01-10' WHERE cadastro = 9520; " &
                                   "UPDATE tb_cadastro_fiscal SET razaosocial = 'LOJA NOVA LTDA', numero = '2' WHERE cadastro = 9520")
            cadastro.GravarTabelaAlteracao(9520)

            ' The main window shows (yesterday's backup logged, so it offers none), as the menu needs it.
            DatabaseFixture.Scalar("delete from tb_backup_automatico; insert into tb_backup_automatico (data, ip, hostname) values ('" &
                                   Today.AddDays(-1).ToString("yyyy-MM-dd") & "', '" & CadSis.ObtemEnderecoIP() & "', '" & Environment.MachineName & "')")
            m.Show()
            m.ConsultarAlteracaoCadastro()
            Dim f = m.MdiChildren.OfType(Of FrmConsultaAlteracaoCadastro)().Last()
            f.TxtCadastro.Text = "9520"
            f.Button1.PerformClick()
            Assert.Equal(2, f.GridView1.RowCount)
            Assert.Equal({"LOJA ANTIGA LTDA", "1", "alteradora"}, {f.GridView1.GetRowCellValue(0, "razaosocial"), f.GridView1.GetRowCellValue(0, "numero"), f.GridView1.GetRowCellValue(0, "usuario")})
            Assert.Equal({"LOJA NOVA LTDA", "2"}, {f.GridView1.GetRowCellValue(1, "razaosocial"), f.GridView1.GetRowCellValue(1, "numero")})

            f.TxtDataIni.Checked = True
            f.TxtDataIni.Value = New Date(2021, 1, 1)
            f.Button1.PerformClick()
            Assert.Equal(1, f.GridView1.RowCount)
            Assert.Equal("LOJA NOVA LTDA", f.GridView1.GetRowCellValue(0, "razaosocial"))
        Finally
            m.Dispose()
            DatabaseFixture.Scalar(Limpar)
        End Try
    End Sub

End Class
