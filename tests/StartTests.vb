Imports Arrecadacao

''' <summary>
''' The program's start: the setup screen's settings, the login checks of dbLogin (users saved
''' through FrmUsuario's dbUsuario) and the entity of the year (dbEmpresa, copied to a new year),
''' against the SQL Server stand-in's test catalog.
''' </summary>
<Collection("Database")>
Public Class StartTests

    Private Shared ReadOnly Property Forms As Global.Arrecadacao.My.MyProject.MyForms
        Get
            Return Global.Arrecadacao.My.MyProject.Forms
        End Get
    End Property

    ' The setup screen shows the settings the start reads (one registry name for both).
    <Fact>
    Public Sub SetupScreenShowsTheSettingsTheStartReads()
        Dim frm = Forms.FrmConfiguracaoInicial
        frm.ler()
        Assert.Equal(1, frm.cmbtipo.SelectedIndex)
        Assert.Equal(GetSetting("BWarrecadacao", "Padrao", "ip"), frm.TxtIp.Text)
        Assert.Equal(GetSetting("BWarrecadacao", "Padrao", "base"), frm.TxtBase.Text)
        Assert.Equal("sa", frm.TxtUsuario.Text)
    End Sub

    ' Until an active administrator exists, the login asks for one (FrmUsuario).
    <Fact>
    Public Sub LoginAsksForAnAdministratorUntilOneExists()
        DatabaseFixture.Scalar("delete from tb_usuario")
        Dim login As New dbLogin
        Assert.True(login.VerificaUsuarios())
        Dim db As New dbUsuario
        db.Gravar("caixa", "1", "Caixa", "", "", "Não", "Não", "N", "0")
        db.Gravar("antigo", "1", "Antigo", "", "", "Sim", "Não", "S", "0")
        Assert.True(login.VerificaUsuarios())
        db.Gravar("chefe", "1", "Chefe", "", "", "Sim", "Não", "N", "0")
        Assert.False(login.VerificaUsuarios())
    End Sub

    <Fact>
    Public Sub LoginAcceptsAUserAndKnowsItsRights()
        Dim db As New dbUsuario
        db.Gravar("ana", "s3nha", "Ana Souza", "Fiscal", "123", "Não", "Sim", "N", "0")
        Dim login As New dbLogin
        Assert.True(login.VerificaLogin("ana", "s3nha"))
        Assert.Equal(DatabaseFixture.Scalar("select id from tb_usuario where usuario = 'ana'"), CadSis.WkCodUsuario)
        Assert.False(login.VerificaAdm("ana", "s3nha"))
        login.VerificaUsuarioAgua("ana", "s3nha")
        Assert.Equal("Sim", CadSis.wkUsuarioAgua)
        Assert.Equal("", login.VerificaControleFormulario(CadSis.WkCodUsuario))
    End Sub

    ' A wrong password, and a deactivated user, are refused.
    <Fact>
    Public Sub LoginRefusesAWrongPasswordAndAnInactiveUser()
        Dim db As New dbUsuario
        db.Gravar("bia", "certa", "Bia", "", "", "Sim", "Não", "N", "0")
        Dim login As New dbLogin
        Assert.False(login.VerificaLogin("bia", "errada"))
        db.Gravar("bia", "certa", "Bia", "", "", "Sim", "Não", "S", "1")
        Assert.False(login.VerificaLogin("bia", "certa"))
    End Sub

    ' A new year gets the entity record and the fine and interest indices of the year before;
    ' with no access key stored nothing is released.
    <Fact>
    Public Sub EntityAndIndicesAreCopiedToANewYear()
        DatabaseFixture.Scalar("delete from tb_empresa; delete from tb_indice")
        Dim emp As New dbEmpresa
        emp.Gravar(7, "Prefeitura de Teste", "Rua Um", "1", "", "Centro", 0, 0, "13000-000", "", "", "", 2030,
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        DatabaseFixture.Scalar("insert into tb_indice (exercicio, divida, qtd_dias, multa, juros) values (2030, 'IPT', 30, 2, 1)")
        Dim login As New dbLogin
        Assert.True(login.VerificaExercicioEmpresa(2031))
        login.DuplicarEmpresa(2031)
        login.GerarIndice(2031)
        Assert.False(login.VerificaExercicioEmpresa(2031))
        Assert.Equal(1, DatabaseFixture.Scalar("select count(*) from tb_indice where exercicio = 2031 and divida = 'IPT'"))
        login.BuscaDadosEmpresa(2031)
        Assert.Equal(7, CadSis.WkCodFirma)
        Assert.Equal("Prefeitura de Teste", CadSis.WkDescricaoFirma)
        Assert.True(Today > CadSis.WkLiberado)
    End Sub

    ' An entity saved without a coat of arms loads back on its screen.
    <Fact>
    Public Sub EntityWithoutCoatOfArmsLoadsBack()
        DatabaseFixture.Scalar("delete from tb_empresa where exercicio_corrente = 2032")
        Dim emp As New dbEmpresa
        emp.Gravar(8, "Prefeitura Sem Brasão", "Rua Dois", "2", "", "Centro", 0, 0, "13000-000", "", "", "", 2032,
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        emp.Carregar(2032)
        Assert.Equal("Prefeitura Sem Brasão", Forms.FrmEmpresa.TxtNome.Text)
        Assert.Null(Forms.FrmEmpresa.PBrasao.Image)
    End Sub

End Class
