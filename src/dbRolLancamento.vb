''' <summary>
''' Reads discount and taxpayer data from SQL tables through the shared CadSis.conn connection, and
''' fills the starting and ending taxpayer combo boxes on FrmRolLancamento. Every query uses typed
''' parameters, fills a fresh DataSet and reads only its first table. The two fill methods run the
''' same join and ordering, so both combo boxes offer the same records. Limpar resets the text boxes
''' and combo boxes that those methods fill.
''' </summary>
Public Class dbRolLancamento
    ''' <summary>
    ''' Only the first matching row is read, so duplicate year and system rows are ignored. No match
    ''' yields 0.
    ''' </summary>
    Function VerificaDesconto(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim _desconto As Decimal = 0
        Dim _ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", CadSis.conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        da.Fill(_ds)
        If (_ds.Tables(0).Rows.Count > 0) Then
            Dim _dr As DataRow = _ds.Tables(0).Rows(0)
            _desconto = _dr.Item("desconto_unica")
        Else
            _desconto = 0
        End If
        Return _desconto
    End Function
    ''' <summary>
    ''' Returns 0 in three cases: no matching registration, a null contribuinte, or any query error.
    ''' The Double arguments are sent as BigInt parameters.
    ''' </summary>
    Public Function BuscaContribuinteIptu(ByVal exercicio As Double, ByVal cadastro As Double)
        Dim contribuinte As Double = 0

        Try
            Dim dse As New DataSet
            Dim dae As New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio=@exercicio and cadastro = @cadastro", CadSis.conn)
            dae.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            dae.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dae.Fill(dse)
            ' When the query returns no rows, Rows(0) throws, and the Catch below turns that into
            ' 0.
            Dim drf As DataRow = dse.Tables(0).Rows(0)
            If Not IsDBNull(drf.Item("contribuinte")) Then
                contribuinte = drf.Item("contribuinte")
            End If
            Return contribuinte
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Any failure is shown to the user in a message box, and the combo box keeps its previous
    ''' contents.
    ''' </summary>
    Public Sub AlimentaCadastroIptu(ByVal exercicio As Integer)
        Try
            Dim dae As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad,contri.nome as nom from tb_cadastro_iptu inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo where tb_cadastro_iptu.exercicio = @exercicio order by contri.nome", CadSis.conn)
            dae.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim dse As New DataSet
            dae.Fill(dse)

            ' Each item's value is the registration ("cad") and its display text is the taxpayer
            ' name ("nom"), ordered by name.
            FrmRolLancamento.CmbContribuinte.DataSource = dse.Tables(0).DefaultView
            FrmRolLancamento.CmbContribuinte.DisplayMember = "nom"
            FrmRolLancamento.CmbContribuinte.ValueMember = "cad"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike AlimentaCadastroIptu, errors here are swallowed silently.
    ''' </summary>
    Public Sub AlimentaCadastroIptuFinal(ByVal exercicio As Integer)
        Try
            Dim dae As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad,contri.nome as nom from tb_cadastro_iptu inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo where tb_cadastro_iptu.exercicio = @exercicio order by contri.nome", CadSis.conn)
            dae.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim dse As New DataSet
            dae.Fill(dse)

            FrmRolLancamento.CmbContribuinteFinal.DataSource = dse.Tables(0).DefaultView
            FrmRolLancamento.CmbContribuinteFinal.DisplayMember = "nom"
            FrmRolLancamento.CmbContribuinteFinal.ValueMember = "cad"

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Clears both the start and end fields of the registration range.
    ''' </summary>
    Public Sub Limpar()
        FrmRolLancamento.TxtCadastro.Text = ""
        FrmRolLancamento.CmbContribuinte.SelectedValue = -1
        FrmRolLancamento.TxtCadastroFinal.Text = ""
        FrmRolLancamento.CmbContribuinteFinal.SelectedValue = -1
    End Sub
End Class
