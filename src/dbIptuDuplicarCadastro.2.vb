' Data-access helpers for the form that duplicates IPTU property records: they count records for a
' year and register number, fill the taxpayer combo for the working year, and load one record's
' address and area values into the form's text boxes. All queries share the conn connection; the
' count methods open it when closed and close it afterwards, while the data adapters open and
' close it themselves. The year comes from a parameter or from the shared WkExercicio value.
Imports System.Data.SqlClient
Public Class dbIptuDuplicarCadastro

    'Verifica se o codigo ja existe no banco
    Function VerificaChave(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim retorno As Integer
        Dim vCmdBusca As New SqlCommand("", conn)

        vCmdBusca.CommandText = "Select count(*) from tb_cadastro_iptu WHERE exercicio = @exercicio and cadastro = @cadastro"
        vCmdBusca.Parameters.AddWithValue("@exercicio", exercicio)
        vCmdBusca.Parameters.AddWithValue("@cadastro", cadastro)
        vCmdBusca.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        retorno = vCmdBusca.ExecuteScalar
        ' Closes the shared connection even if it was already open before this call.
        conn.Close()
        Return retorno
    End Function

    ' Limpar tela para novo registro
    Sub Limpar()
        ' Resets the year to the working year rather than blanking it, so a new entry always
        ' starts in the current exercise.
        With FrmIptuDuplicarCadastro
            .TxtExercicio.Text = WkExercicio
            .TxtCadastro.Text = ""
            ' A value of -1 matches no register, leaving the combo with no taxpayer selected.
            .CmbContribuinte.SelectedValue = -1
            .TxtEndereco.Text = ""
            .TxtEdificacao.Text = "0,00"
            .TxtTerreno.Text = "0,00"
            .TxtTestada_Imovel.Text = "0,00"
        End With
    End Sub

    ' limpar dados para não sujar quando buscar em novo cadastro
    Sub LimparDados()
        ' Unlike Limpar, keeps the year, register and taxpayer so only the fields loaded from the
        ' previous record are cleared.
        With FrmIptuDuplicarCadastro
            .TxtEndereco.Text = ""
            .TxtEdificacao.Text = "0,00"
            .TxtTerreno.Text = "0,00"
            .TxtTestada_Imovel.Text = "0,00"
        End With
    End Sub

    'Alimentar combo das contribuintes conforme exercicio
    Sub AlimentaContribuinte()
        ' On any failure the combo keeps whatever data source it had before, and the error
        ' message is shown.
        Try
            Dim Adp As New SqlDataAdapter("SELECT tb_cadastro_iptu.exercicio, tb_cadastro_iptu.cadastro, tb_contribuinte.nome FROM tb_cadastro_iptu INNER JOIN tb_contribuinte ON tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo where tb_cadastro_iptu.exercicio = @exercicio order by nome", conn)
            Adp.SelectCommand.Parameters.AddWithValue("@exercicio", WkExercicio)
            Dim exerc As New DataSet
            Adp.Fill(exerc)
            ' Each combo item shows the taxpayer name but carries the register number as its
            ' value, so SelectedValue is a cadastro, not a taxpayer code.
            FrmIptuDuplicarCadastro.CmbContribuinte.DataSource = exerc.Tables(0).DefaultView
            FrmIptuDuplicarCadastro.CmbContribuinte.DisplayMember = "nome"
            FrmIptuDuplicarCadastro.CmbContribuinte.ValueMember = "cadastro"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'Busca no banco o codigo solicitado
    Function BuscaCadastro(ByVal codigo As Double)
        Dim vretorno As Integer
        Dim vCmdBusca As New SqlCommand("", conn)

        vCmdBusca.CommandText = "Select count(*) from tb_cadastro_iptu where cadastro = @cadastro and exercicio = @exercicio"
        vCmdBusca.Parameters.AddWithValue("@cadastro", codigo)
        vCmdBusca.Parameters.AddWithValue("@exercicio", WkExercicio)
        vCmdBusca.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        vretorno = vCmdBusca.ExecuteScalar
        conn.Close()
        If vretorno = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    'Busca Dados referentes ao IPTU
    Function BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Try
            Dim vEndereco As String = ""
            Dim dsIptu As New DataSet
            Dim daLogra As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            daLogra.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daLogra.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daLogra.Fill(dsIptu)
            ' Throws when no record matches, which lands in the Catch, shows the message and
            ' returns an empty address.
            Dim drIptu As DataRow = dsIptu.Tables(0).Rows(0)

            ' The address is assembled piece by piece; for example street "X", number 12 and
            ' district "Centro" give "X, N.º 12, Bairro: Centro", and a null street leaves the
            ' text starting with ", N.º".
            If Not IsDBNull(drIptu("codigo_logradouro")) Then

                ' The code is passed as text and converted back to Integer for the lookup; if
                ' BuscaLogradouro fails, its "Erro" result becomes the start of the address.
                vEndereco = BuscaLogradouro(drIptu("codigo_logradouro").ToString)

            End If
            If Not IsDBNull(drIptu("numero")) Then

                vEndereco = vEndereco & ", N.º " & drIptu("numero").ToString

            End If
            If Not IsDBNull(drIptu("bairro")) Then

                vEndereco = vEndereco & ", Bairro: " & drIptu("bairro").ToString

            End If
            If Not IsDBNull(drIptu("quadra")) Then

                vEndereco = vEndereco & ", Quadra: " & drIptu("quadra").ToString

            End If
            If Not IsDBNull(drIptu("terreno")) Then

                FrmIptuDuplicarCadastro.TxtTerreno.Text = drIptu("terreno")

            Else

                ' Null areas are shown as "0", not the "0,00" format used by the clearing methods.
                FrmIptuDuplicarCadastro.TxtTerreno.Text = 0

            End If
            If Not IsDBNull(drIptu("edificacao")) Then

                FrmIptuDuplicarCadastro.TxtEdificacao.Text = drIptu("edificacao")

            Else

                FrmIptuDuplicarCadastro.TxtEdificacao.Text = 0

            End If
            If Not IsDBNull(drIptu("testada_imovel")) Then

                FrmIptuDuplicarCadastro.TxtTestada_Imovel.Text = drIptu("testada_imovel")

            Else

                FrmIptuDuplicarCadastro.TxtTestada_Imovel.Text = 0

            End If
            Return vEndereco
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    'busca o endereco no cadastro conforme o codigo do logradouro
    Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim vEndereco As String = ""
            Dim dsIptu As New DataSet
            ' Only streets not marked as excluded are found; an excluded or unknown code leaves no
            ' row, and the Rows(0) access then fails.
            Dim daLogra As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            daLogra.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            daLogra.Fill(dsIptu)
            Dim drIptu As DataRow = dsIptu.Tables(0).Rows(0)
            If Not IsDBNull(drIptu("nome")) Then

                vEndereco = drIptu("nome").ToString

            End If
            Return vEndereco
        Catch ex As Exception
            ' Any failure, including a missing street, returns "Erro" without showing a message.
            Return "Erro"
        End Try

    End Function

End Class
