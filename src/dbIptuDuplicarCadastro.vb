Imports System.Data.SqlClient

''' <summary>
''' Works directly on the controls of FrmIptuDuplicarCadastro and on the shared CONN connection.
''' Every query is parameterised and filtered by tax year. The scalar queries open CONN only if it
''' is closed, and always close it afterwards.
''' </summary>
Public Class dbIptuDuplicarCadastro

    ''' <summary>
    ''' Returns how many registrations match both the given year and number, so 0 means the key is
    ''' free and 1 or more means it is already taken.
    ''' </summary>
    Function VerificaChave(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim cmd As New SqlCommand("", CONN)
        cmd.CommandText = "Select count(*) from tb_cadastro_iptu WHERE exercicio = @exercicio and cadastro = @cadastro"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Connection = CONN
        If CONN.State = ConnectionState.Closed Then
            CONN.Open()
        End If
        ' count(*) without grouping always yields exactly one row, so ExecuteScalar returns a
        ' number here. CONN is closed right after, even if it was already open on entry.
        Dim RESULT As Integer = CInt(cmd.ExecuteScalar)
        CONN.Close()
        Return RESULT
    End Function

    ''' <summary>
    ''' Resets the whole form for a new copy: the year goes back to WkExercicio, and the value
    ''' fields get comma-decimal zeros.
    ''' </summary>
    Public Sub Limpar()
        FrmIptuDuplicarCadastro.TxtExercicio.Text = WkExercicio
        FrmIptuDuplicarCadastro.TxtCadastro.Text = ""
        FrmIptuDuplicarCadastro.CmbContribuinte.SelectedValue = -1
        FrmIptuDuplicarCadastro.TxtEndereco.Text = ""
        FrmIptuDuplicarCadastro.TxtEdificacao.Text = "0,00"
        FrmIptuDuplicarCadastro.TxtTerreno.Text = "0,00"

        FrmIptuDuplicarCadastro.TxtTestada_Imovel.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Clears only the fields that BuscaDadosIptu fills, keeping the year, registration and
    ''' taxpayer so another lookup can run.
    ''' </summary>
    Public Sub LimparDados()
        FrmIptuDuplicarCadastro.TxtEndereco.Text = ""
        FrmIptuDuplicarCadastro.TxtEdificacao.Text = "0,00"
        FrmIptuDuplicarCadastro.TxtTerreno.Text = "0,00"

        FrmIptuDuplicarCadastro.TxtTestada_Imovel.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Binds the taxpayer combo to the registrations of WkExercicio, sorted by name. SelectedValue
    ''' then holds the registration number, not the taxpayer code.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        ' Any failure is reported in a message box, and the combo keeps whatever data source it had
        ' before.
        Try
            Dim DadaAdapter As SqlDataAdapter = New SqlDataAdapter("SELECT tb_cadastro_iptu.exercicio, tb_cadastro_iptu.cadastro, tb_contribuinte.nome FROM tb_cadastro_iptu INNER JOIN tb_contribuinte ON tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo where tb_cadastro_iptu.exercicio = @exercicio order by nome", CONN)
            DadaAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Dim dataset As DataSet = New DataSet
            DadaAdapter.Fill(dataset)

            FrmIptuDuplicarCadastro.CmbContribuinte.DataSource = dataset.Tables(0).DefaultView
            FrmIptuDuplicarCadastro.CmbContribuinte.DisplayMember = "nome"
            FrmIptuDuplicarCadastro.CmbContribuinte.ValueMember = "cadastro"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same count as VerificaChave but for the year in WkExercicio, and turns it into a
    ''' status string: "Erro" when no registration exists, "" when at least one does.
    ''' </summary>
    Function BuscaCadastro(ByVal codigo As Double)
        Dim cmd As New SqlCommand("", CONN)
        cmd.CommandText = "Select count(*) from tb_cadastro_iptu where cadastro = @cadastro and exercicio = @exercicio"
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = codigo
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        cmd.Connection = CONN
        If CONN.State = ConnectionState.Closed Then
            CONN.Open()
        End If
        Dim RESULT As Integer = CInt(cmd.ExecuteScalar)
        CONN.Close()
        If RESULT = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Fills the land, building and frontage boxes as a side effect and returns the assembled
    ''' address text.
    ''' </summary>
    Public Function BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Try
            Dim endereco As String = ""
            Dim MyAdapter As SqlDataAdapter
            Dim DataToAdd As New DataSet
            MyAdapter = New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", CONN)
            MyAdapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            MyAdapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            MyAdapter.Fill(DataToAdd)
            ' With no matching row, Rows(0) throws. The catch then shows the exception in a
            ' message box and returns "", leaving the boxes unchanged.
            Dim DatRow As DataRow = DataToAdd.Tables(0).Rows(0)
            ' Each present part is appended after a comma. For example, street "Rua A", numero 10,
            ' a null bairro and quadra 3 give "Rua A, N.º 10, Quadra: 3". Without a street, the
            ' text starts with ", N.º".
            If Not IsDBNull(DatRow.Item("codigo_logradouro")) Then
                endereco = BuscaLogradouro(CInt(DatRow.Item("codigo_logradouro").ToString))
            End If
            If Not IsDBNull(DatRow.Item("numero")) Then
                endereco = endereco & ", N.º " & DatRow.Item("numero").ToString
            End If
            If Not IsDBNull(DatRow.Item("bairro")) Then
                endereco = endereco & ", Bairro: " & DatRow.Item("bairro").ToString
            End If
            If Not IsDBNull(DatRow.Item("quadra")) Then
                endereco = endereco & ", Quadra: " & DatRow.Item("quadra").ToString
            End If
            ' Null values become "0" rather than the "0,00" that Limpar writes.
            If Not IsDBNull(DatRow.Item("terreno")) Then
                FrmIptuDuplicarCadastro.TxtTerreno.Text = CStr(DatRow.Item("terreno"))
            Else
                FrmIptuDuplicarCadastro.TxtTerreno.Text = CStr(0)
            End If
            If Not IsDBNull(DatRow.Item("edificacao")) Then
                FrmIptuDuplicarCadastro.TxtEdificacao.Text = CStr(DatRow.Item("edificacao"))
            Else
                FrmIptuDuplicarCadastro.TxtEdificacao.Text = CStr(0)
            End If
            If Not IsDBNull(DatRow.Item("testada_imovel")) Then
                FrmIptuDuplicarCadastro.TxtTestada_Imovel.Text = CStr(DatRow.Item("testada_imovel"))
            Else
                FrmIptuDuplicarCadastro.TxtTestada_Imovel.Text = CStr(0)
            End If
            Return endereco
        Catch dr As Exception
            MsgBox(dr.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Looks up only streets whose dt_exclusao is null. When none matches, Rows(0) throws, and the
    ''' returned "Erro" becomes the start of the caller's address.
    ''' </summary>
    Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim endereco As String = ""
            Dim MyAdapter As SqlDataAdapter
            Dim DataToAdd As New DataSet
            MyAdapter = New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", CONN)
            MyAdapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            MyAdapter.Fill(DataToAdd)
            Dim DatRow As DataRow = DataToAdd.Tables(0).Rows(0)
            If Not IsDBNull(DatRow.Item("nome")) Then
                endereco = DatRow.Item("nome").ToString
            End If
            Return endereco
        Catch dr As Exception
            Return "Erro"
        End Try
    End Function

End Class
