Imports System.Data.SqlClient

''' <summary>
''' Data for the ISS/fee carnê printing screen (FrmImpressaoIssTx): the two pickers of the
''' business range and the single-payment discount of the year and system.
''' </summary>
Public Class dbImpressaoIssTx

    Private Function Cadastros() As DataView
        Dim da As New SqlDataAdapter("select cast(tb_cadastro_fiscal.cadastro as varchar(20)) as cad,contri.nome as nom from tb_cadastro_fiscal inner join tb_contribuinte as contri on tb_cadastro_fiscal.contribuinte = contri.codigo order by contri.nome", conn)
        Dim ds As New DataSet
        da.Fill(ds)
        Return ds.Tables(0).DefaultView
    End Function

    ''' <summary>
    ''' Every business with its taxpayer's name, by name; the value is the business number, as text
    ''' like the number box the screen matches it with.
    ''' </summary>
    Public Sub AlimentaCadastroIss()
        Try
            FrmImpressaoIssTx.CmbContribuinte.DataSource = Cadastros()
            FrmImpressaoIssTx.CmbContribuinte.DisplayMember = "nom"
            FrmImpressaoIssTx.CmbContribuinte.ValueMember = "cad"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The same list for the end of the range, in a list of its own so the two pick apart.
    ''' </summary>
    Public Sub AlimentaCadastroIssFinal()
        Try
            FrmImpressaoIssTx.CmbContribuinteFinal.DataSource = Cadastros()
            FrmImpressaoIssTx.CmbContribuinteFinal.DisplayMember = "nom"
            FrmImpressaoIssTx.CmbContribuinteFinal.ValueMember = "cad"
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Limpar()
        With FrmImpressaoIssTx
            .TxtExercicio.Text = WkExercicio
            .CmbModulo.SelectedIndex = 0
            .CmbModo.SelectedIndex = 0
            .TxtCadastro.Text = ""
            .TxtCadastroFinal.Text = ""
            .CmbContribuinte.SelectedValue = -1
            .CmbContribuinteFinal.SelectedValue = -1
        End With
    End Sub

    ''' <summary>
    ''' The single-payment discount (%) of the year's due dates for the system, 0 when the year has
    ''' none.
    ''' </summary>
    Public Function VerificaDesconto(ByVal exercicio As Integer, ByVal cod_sistema As Integer) As Decimal
        Dim da As New SqlDataAdapter("Select desconto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema = @cod_sistema", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        Dim ds As New DataSet
        da.Fill(ds)
        If ds.Tables(0).Rows.Count = 0 OrElse IsDBNull(ds.Tables(0).Rows(0)("desconto_unica")) Then Return 0
        Return CDec(ds.Tables(0).Rows(0)("desconto_unica"))
    End Function

End Class
