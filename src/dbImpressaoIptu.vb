Imports System.Data.SqlClient

''' <summary>
''' Data of the IPTU carnê printing screen (FrmImpressaoIptu): the pickers of the range (the year's
''' properties by taxpayer, or the streets that have properties when ordering by street), the
''' exemption types of IPTU, and the year's single-payment discount and financial fee
''' (tb_vencimento). It fills the screen's default instance.
''' </summary>
Public Class dbImpressaoIptu

    Private Function Tabela(ByVal sql As String, ByVal exercicio As Object) As DataView
        Dim da As New SqlDataAdapter(sql, conn)
        If exercicio IsNot Nothing Then da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Dim dt As New DataTable
        da.Fill(dt)
        Return dt.DefaultView
    End Function

    Private Sub Preenche(ByVal cmb As ComboBox, ByVal lista As DataView, ByVal texto As String, ByVal valor As String)
        cmb.DataSource = lista
        cmb.DisplayMember = texto
        cmb.ValueMember = valor
    End Sub

    Private Function Cadastros(ByVal exercicio As String) As DataView
        Return Tabela("select tb_cadastro_iptu.cadastro as cad, contri.nome as nom from tb_cadastro_iptu inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo where tb_cadastro_iptu.exercicio = @exercicio order by contri.nome", Val(exercicio))
    End Function

    ''' <summary>The streets of the year's properties; name is both text and value (the printer takes a range of names).</summary>
    Private Function Logradouros(ByVal exercicio As String) As DataView
        Return Tabela("select distinct logr.nome from tb_cadastro_iptu inner join tb_logradouro as logr on tb_cadastro_iptu.codigo_logradouro = logr.codigo where tb_cadastro_iptu.exercicio = @exercicio order by logr.nome", Val(exercicio))
    End Function

    Public Sub AlimentaCadastroIptu(ByVal exercicio As String)
        Preenche(FrmImpressaoIptu.CmbContribuinte, Cadastros(exercicio), "nom", "cad")
    End Sub

    Public Sub AlimentaCadastroIptuFinal(ByVal exercicio As String)
        Preenche(FrmImpressaoIptu.CmbContribuinteFinal, Cadastros(exercicio), "nom", "cad")
    End Sub

    Public Sub AlimentaCadastroIptuLogradouro(ByVal exercicio As String)
        Preenche(FrmImpressaoIptu.CmbContribuinte, Logradouros(exercicio), "nome", "nome")
    End Sub

    Public Sub AlimentaCadastroIptuFinalLogradouro(ByVal exercicio As String)
        Preenche(FrmImpressaoIptu.CmbContribuinteFinal, Logradouros(exercicio), "nome", "nome")
    End Sub

    ''' <summary>The exemption types of IPTU (sistema 2), "code - description".</summary>
    Public Sub AlimentaIsencao()
        Preenche(FrmImpressaoIptu.CmbCodigo_Isencao, Tabela("select codigo, (cast(codigo as varchar) + ' - ' + cast(descricao as varchar)) as coluna12 from tb_tipoisencao where codigo_sistema = 2 order by codigo", Nothing), "coluna12", "codigo")
        FrmImpressaoIptu.CmbCodigo_Isencao.SelectedIndex = -1
    End Sub

    ''' <summary>Clears the range; the year stays as typed (the year of work when empty).</summary>
    Public Sub Limpar()
        With FrmImpressaoIptu
            If .TxtExercicio.Text = "" Then .TxtExercicio.Text = WkExercicio
            LimparDados()
            If .CmbModo.SelectedIndex < 0 Then .CmbModo.SelectedIndex = 0
        End With
    End Sub

    Public Sub LimparDados()
        With FrmImpressaoIptu
            .TxtCadastro.Text = ""
            .CmbContribuinte.SelectedIndex = -1
            .TxtCadastroFinal.Text = ""
            .CmbContribuinteFinal.SelectedIndex = -1
        End With
    End Sub

    Private Function Vencimento(ByVal coluna As String, ByVal exercicio As String, ByVal sistema As Integer) As Decimal
        Dim da As New SqlDataAdapter("select " & coluna & " from tb_vencimento where exercicio = @exercicio and cod_sistema = @sistema", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = Val(exercicio)
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        Dim dt As New DataTable
        da.Fill(dt)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
        Return CDec(dt.Rows(0)(0))
    End Function

    ''' <summary>The single-payment discount (%) of the year's due dates for the system, 0 when none.</summary>
    Public Function VerificaDesconto(ByVal exercicio As String, ByVal sistema As Integer) As Decimal
        Return Vencimento("desconto_unica", exercicio, sistema)
    End Function

    ''' <summary>The financial fee of the year's due dates for the system, 0 when none.</summary>
    Public Function VerificaExpFinanceiro(ByVal exercicio As String, ByVal sistema As Integer) As Decimal
        Return Vencimento("vlr_expediente_finan", exercicio, sistema)
    End Function

End Class
