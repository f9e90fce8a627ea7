' Prints the street list end to end and checks the text the report produced. Each test starts from
' four seeded streets, coded 90001 to 90004, with the last one marked as excluded, and three
' neighbourhood rows. The test fills the form's code range and ordering and clicks print. It then
' reads StiReport.LastRenderedText, which holds the output of the last render. The constructor
' must point the shared CadSis report connection and template folder at this catalog before
' anything prints, and one open connection serves every seeding command until Dispose releases it.
Imports System.Data.SqlClient
Imports System.IO
Imports Arrecadacao
Imports Stimulsoft.Report

' The street list job (Relatórios > Logradouros): FrmRelLogradouros' print button, its template
' src/Relatorios/rel_logradouro.mrt and the database, as the program joins them.
Public Class ReportTests
    Implements IDisposable

    ' The tests' catalog on the SQL Server stand-in that stubs/start-databases.sh starts.
    Private Shared ReadOnly Conexao As String = "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSERVER_PORT"), "1433") &
        ";Initial Catalog=" & If(Environment.GetEnvironmentVariable("ARRECADACAO_TESTES"), "arrecadacao_testes") & ";User ID=sa;Password=sa"
    ''' <summary>
    ''' Opened in the constructor and shared by every Exec; Dispose closes it only after its cleanup
    ''' deletes have run on it.
    ''' </summary>
    Private ReadOnly cn As New SqlConnection(Conexao)

    Public Sub New()
        ' The report fetches its rows through this setting, so it must name the same catalog the
        ' seeding writes to, or the page comes out empty.
        CadSis.rel_caminho = Conexao
        ' Climbs four folders from the test assembly's folder to reach src/Relatorios, where the
        ' .mrt templates are loaded from.
        CadSis.wk_caminho_rel = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "Relatorios"))
        ' The report header prints code and user name joined by a hyphen, which the first test
        ' checks.
        CadSis.WkCodUsuario = 7
        CadSis.WkUsuario = "ANA"
        cn.Open()
        ' Deletes leftovers from an aborted run before inserting, so the fixed codes cannot
        ' collide; neighbourhoods go first because they refer to the street.
        Exec("DELETE FROM tb_logradouro_bairro WHERE codigo_logradouro BETWEEN 90001 AND 90004")
        Exec("DELETE FROM tb_logradouro WHERE codigo BETWEEN 90001 AND 90004")
        Exec("INSERT INTO tb_logradouro (codigo, tipo, nome, usuario) VALUES (90001, 'RUA', 'XAVIER DAS FLORES', 7), (90002, 'AVENIDA', 'XANADU', 7), (90003, 'RUA', 'XISTO', 7), (90004, 'RUA', 'XERXES', 7)")
        ' Street 90004 gets an exclusion date so the unfiltered test can show that excluded
        ' streets never print.
        Exec("UPDATE tb_logradouro SET dt_exclusao = GETDATE() WHERE codigo = 90004")
        ' Street 90001 gets two neighbourhoods, 90002 gets one and 90003 gets none, which gives
        ' the grouping checks something to count.
        Exec("INSERT INTO tb_logradouro_bairro (codigo_logradouro, bairro, cep) VALUES (90001, 'CENTRO', '13000-001'), (90001, 'JARDIM EUROPA', '13000-002'), (90002, 'VILA NOVA', '13000-003')")
    End Sub

    Private Sub Exec(sql As String)
        Using cmd As New SqlCommand(sql, cn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Print(ini As String, fin As String, byName As Boolean) As String
        ' Clearing the text first keeps output from an earlier render from satisfying the
        ' assertions.
        StiReport.LastRenderedText = ""
        Using f As New FrmRelLogradouros
            f.Show()
            f.TxtCodigoIni.Text = ini
            f.TxtCodigoFin.Text = fin
            f.RaNome.Checked = byName
            ' Both radio buttons are set explicitly, so the order chosen never depends on the
            ' form's default.
            f.RaCodigo.Checked = Not byName
            f.Button1.PerformClick()
        End Using
        ' Closes every remaining window, including the report viewer. ToList copies the list
        ' first, so closing forms does not change the collection while it is being read.
        For Each viewer In Application.OpenForms.Cast(Of Form).ToList()
            viewer.Close()
        Next
        Return StiReport.LastRenderedText
    End Function

    <Fact>
    Public Sub PrintsTheStreetsOfTheRangeByNameEachWithItsNeighbourhoods()
        ' The range 90001 to 90002 leaves 90003 out, which the XISTO check relies on.
        Dim text = Print("90001", "90002", True)

        Assert.Contains("Usuário: 7-ANA", text)
        Assert.DoesNotContain("XISTO", text)
        ' By name: XANADU (90002) before XAVIER DAS FLORES (90001).
        Assert.True(text.IndexOf("XANADU") < text.IndexOf("XAVIER DAS FLORES"))
        ' One street line a street, its neighbourhoods under it, up to the next street.
        Dim lines = text.Split({vbCrLf}, StringSplitOptions.None).ToList()
        Dim street = lines.FindIndex(Function(l) l.Contains("XAVIER DAS FLORES"))
        Assert.Matches("^\s+90001\s+RUA\s+XAVIER DAS FLORES$", lines(street))
        Assert.Matches("^\s+CENTRO\s+13000-001$", lines(street + 1))
        Assert.Matches("^\s+JARDIM EUROPA\s+13000-002$", lines(street + 2))
        ' Exactly one line holds the street, so its second neighbourhood does not repeat the
        ' street line.
        Assert.Equal(1, lines.FindAll(Function(l) l.Contains("XAVIER DAS FLORES")).Count)
        Dim other = lines.FindIndex(Function(l) l.Contains("XANADU"))
        Assert.Matches("^\s+VILA NOVA\s+13000-003$", lines(other + 1))
    End Sub

    <Fact>
    Public Sub WithNoRangeTheFilterIsOffAndEveryActiveStreetPrintsByCode()
        ' With both bounds empty the range filter is off, so 90003 prints, while 90004 stays out
        ' because of its exclusion date.
        Dim text = Print("", "", False)

        Assert.Contains("XISTO", text)
        Assert.DoesNotContain("XERXES", text)
        Assert.True(text.IndexOf("XAVIER DAS FLORES") < text.IndexOf("XANADU"))
        Assert.True(text.IndexOf("XANADU") < text.IndexOf("XISTO"))
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so every test removes
    ''' its own seeded rows.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Exec("DELETE FROM tb_logradouro_bairro WHERE codigo_logradouro BETWEEN 90001 AND 90004")
        Exec("DELETE FROM tb_logradouro WHERE codigo BETWEEN 90001 AND 90004")
        cn.Dispose()
    End Sub
End Class
