Imports System.Data.SqlClient
''' <summary>
''' Data access for the notice screen: every method reads or writes through the shared connection
''' conn and fills controls on FrmNotificacao directly, so the form must exist before any call.
''' </summary>
Public Class dbNotificacao
    ''' <summary>
    ''' Loads the exemption types of the chosen system into CmbCodigo_Isencao, showing "codigo -
    ''' descricao" and keeping codigo as the value that Consulta later receives as isencao. On any
    ''' error the combo keeps its previous contents and no message is shown.
    ''' </summary>
    Public Sub AlimentaIsencao(ByVal sistema As Integer)
        Try

            ' For codigo 3 with descricao "Idoso" the row shows "3 - Idoso". CAST to varchar
            ' without a length yields at most 30 characters in SQL Server, so longer descriptions
            ' are cut.
            Dim strsql As String = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = " & sistema & " order by codigo"
            ' Fill opens a closed connection itself and closes it again afterwards, so no explicit
            ' Open is needed here.
            Dim da As New SqlDataAdapter(strsql, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmNotificacao
                .CmbCodigo_Isencao.DataSource = ds.Tables(0).DefaultView
                .CmbCodigo_Isencao.DisplayMember = "coluna12"
                .CmbCodigo_Isencao.ValueMember = "codigo"

            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Resets the filter fields, unbinds the result grid and clears the text body. With no grid
    ''' rows, VerSelecao returns "" until Consulta runs again.
    ''' </summary>
    Public Sub Limpar()
        With FrmNotificacao
            .CmbSistema.SelectedValue = -1
            .cmbCorpoTexto.SelectedValue = -1
            .TxtCadastroIni.Text = ""
            .TxtCadastroFin.Text = ""
            .GridConsulta.DataSource = Nothing
            .GridConsulta.Refresh()
            .corpoRtxt.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Only systems with codigo up to 6 are offered. Consulta has branches only for 1 to 4, so
    ''' choosing 5 or 6 lists taxpayers through its Case Else.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try

            Dim strsql As String = "SELECT codigo,(CAST (codigo AS VARCHAR)+' - '+CAST (descricao AS VARCHAR(MAX))) AS coluna12 FROM tb_sistemas WHERE codigo<=6 ORDER BY codigo"
            Dim da As New SqlDataAdapter(strsql, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmNotificacao
                .CmbSistema.DataSource = ds.Tables(0).DefaultView
                .CmbSistema.DisplayMember = "coluna12"
                .CmbSistema.ValueMember = "codigo"

            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the template combo ordered by tipo, with id as the value that BuscaCorpoTexto expects.
    ''' </summary>
    Public Sub AlimentaCorpoTexto()
        Try
            Dim strsql As String = "SELECT id, tipo FROM tb_corpotexto ORDER BY tipo"
            Dim da As New SqlDataAdapter(strsql, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmNotificacao
                .cmbCorpoTexto.DataSource = ds.Tables(0).DefaultView
                .cmbCorpoTexto.DisplayMember = "tipo"
                .cmbCorpoTexto.ValueMember = "id"
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns a DataTable with the single column texto: zero rows when the id does not exist, one
    ''' row otherwise. On failure it shows a message and returns Nothing, so callers must check for
    ''' both cases before reading Rows(0).
    ''' </summary>
    Public Function BuscaCorpoTexto(id As Integer)
        Try
            Dim strsql As String = "SELECT texto FROM tb_corpotexto WHERE id = @id"
            Dim da As New SqlDataAdapter(strsql, conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            MessageBox.Show("Não foi possível exibir o corpo do texto no formulário.")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds one SELECT per system, fills a DataSet, binds it to the grid and sets up the columns.
    ''' Returns "" on success and "Erro" when the outer block fails. Every query starts with a bit
    ''' column Seleção set to 1, so all rows start selected.
    ''' </summary>
    Public Function Consulta(grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView, sistema As Integer, CadastroIni As String, CadastroFin As String, isencao As String)
        Try
            Dim strsql As String = ""
            Dim cmd As SqlCommand
            Dim ds As New DataSet
            ' 1 reads water registrations and 2 reads property registrations of the current
            ' exercise. 3 and 4 run the same query on tb_cadastro_fiscal, and any other value
            ' lists taxpayers. Only 2, 3 and 4 filter by exemption.
            Select Case sistema

                Case 1
                    ' The column order here must match the indexes used in the grid setup below.
                    ' compromissario is returned only by branches 1 and 2, which is why
                    ' GravarDetalhamento reads it only when sistema < 3.
                    strsql = "SELECT CONVERT (bit,'1') AS Seleção," &
                    "cf.cadastro AS Cadastro,cf.contribuinte AS Contribuinte,c.nome AS Nome,l.nome AS Logr,cf.numero AS NO,cf.complemento AS Complemento,cf.bairro AS Bairro,cd.CidNome AS Cidade,uf.EstadoSigla AS UF,cf.compromissario FROM tb_cadlig_agua cf " &
                    "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                    "LEFT JOIN tb_logradouro l ON cf.cod_logradouro=l.codigo " &
                    "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                    "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                    "WHERE cf.cadastro IS NOT NULL"
                    ' An empty bound leaves that side open. For example, ini "100" with fin ""
                    ' keeps only cadastro >= 100.
                    If CadastroIni <> "" Then
                        strsql = strsql & " and cf.cadastro >= @cadastroini"
                    End If
                    If CadastroFin <> "" Then
                        strsql = strsql & " and cf.cadastro <= @CadastroFin"
                    End If


                    strsql = strsql & " order by cf.cadastro"


                Case 2
                    strsql = "SELECT "
                    strsql = strsql & "CONVERT (BIT,'1') AS Seleção,tb_cadastro_iptu.cadastro AS Cadastro,"
                    strsql = strsql & "tb_cadastro_iptu.contribuinte AS Contribuinte,"
                    strsql = strsql & "tb_contribuinte.nome AS Nome,"
                    strsql = strsql & "tb_logradouro.nome AS Logr,"
                    strsql = strsql & "tb_cadastro_iptu.numero AS NO,"
                    strsql = strsql & "tb_cadastro_iptu.complemento AS Complemento, "
                    strsql = strsql & "tb_cadastro_iptu.bairro AS Bairro, "
                    strsql = strsql & "tb_cidades.CidNome AS Cidade,"
                    strsql = strsql & "tb_estados.EstadoSigla AS UF,tb_cadastro_iptu.compromissario "
                    strsql = strsql & "FROM tb_cadastro_iptu "
                    strsql = strsql & "LEFT JOIN tb_contribuinte ON tb_cadastro_iptu.contribuinte=tb_contribuinte.codigo "
                    strsql = strsql & "LEFT JOIN tb_logradouro ON tb_cadastro_iptu.codigo_logradouro=tb_logradouro.codigo "
                    strsql = strsql & "LEFT JOIN tb_estados ON tb_cadastro_iptu.uf=tb_estados.EstadoID "
                    strsql = strsql & "LEFT JOIN tb_cidades ON tb_cadastro_iptu.cidade=tb_cidades.CidadeID "
                    ' Property registrations are restricted to the exercise held in WkExercicio,
                    ' so the same cadastro from other years does not appear twice.
                    strsql = strsql & "WHERE tb_cadastro_iptu.exercicio=" & WkExercicio & ""
                    If CadastroIni <> "" Then
                        strsql = strsql & " and tb_cadastro_iptu.cadastro >= @cadastroini"
                    End If
                    If CadastroFin <> "" Then
                        strsql = strsql & " and tb_cadastro_iptu.cadastro <= @CadastroFin"
                    End If
                    ' In VB, comparing a String with Nothing treats Nothing as "", so this test is
                    ' the same as isencao <> "" and an empty combo text adds no filter.
                    If isencao <> Nothing Then
                        strsql = strsql & " and tb_cadastro_iptu.codigo_isencao = @isencao"
                    End If

                    strsql = strsql & " order by tb_cadastro_iptu.cadastro"

                Case 3
                    ' Nome comes from razaosocial instead of the taxpayer name, and this query has
                    ' no compromissario column.
                    strsql = "SELECT CONVERT (bit,'1') AS Seleção," &
                    "cf.cadastro AS Cadastro,cf.contribuinte AS Contribuinte,cf.razaosocial AS Nome,l.nome AS Logr,cf.numero AS NO,cf.complemento AS Complemento,cf.bairro AS Bairro,cd.CidNome AS Cidade,uf.EstadoSigla AS UF FROM tb_cadastro_fiscal cf " &
                    "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                    "LEFT JOIN tb_logradouro l ON cf.logradouro=l.codigo " &
                    "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                    "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                    "WHERE cf.cadastro IS NOT NULL"
                    If CadastroIni <> "" Then
                        strsql = strsql & " and cf.cadastro >= @cadastroini"
                    End If
                    If CadastroFin <> "" Then
                        strsql = strsql & " and cf.cadastro <= @CadastroFin"
                    End If
                    If isencao <> Nothing Then
                        strsql = strsql & " and cf.codigo_isencao = @isencao"
                    End If

                    strsql = strsql & " order by cf.cadastro"


                Case 4
                    strsql = "SELECT CONVERT (bit,'1') AS Seleção," &
                   "cf.cadastro AS Cadastro,cf.contribuinte AS Contribuinte,cf.razaosocial AS Nome, l.nome AS Logr,cf.numero AS NO,cf.complemento AS Complemento,cf.bairro AS Bairro,cd.CidNome AS Cidade,uf.EstadoSigla AS UF FROM tb_cadastro_fiscal cf " &
                   "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                   "LEFT JOIN tb_logradouro l ON cf.logradouro=l.codigo " &
                   "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                   "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                   "WHERE cf.cadastro IS NOT NULL"
                    If CadastroIni <> "" Then
                        strsql = strsql & " and cf.cadastro >= @cadastroini"
                    End If
                    If CadastroFin <> "" Then
                        strsql = strsql & " and cf.cadastro <= @CadastroFin"
                    End If
                    If isencao <> Nothing Then
                        strsql = strsql & " and cf.codigo_isencao = @isencao"
                    End If
                    strsql = strsql & " order by cf.cadastro"

                ' Cadastro is an empty literal here, so the range bounds apply to the taxpayer
                ' code c.codigo instead.
                Case Else
                    strsql = "SELECT "
                    strsql = strsql & "CONVERT (BIT,'1') AS Seleção,'' AS Cadastro, "
                    strsql = strsql & "c.codigo AS Contribuinte,"
                    strsql = strsql & "c.nome AS Nome,"
                    strsql = strsql & "c.logradouro AS Logr,"
                    strsql = strsql & "c.numero AS NO,"
                    strsql = strsql & "c.complemento AS Complemento,"
                    strsql = strsql & "c.bairro AS Bairro,"
                    strsql = strsql & "cd.CidNome AS Cidade,"
                    strsql = strsql & "uf.EstadoSigla AS UF FROM tb_contribuinte c "
                    strsql = strsql & "LEFT JOIN tb_estados uf ON c.uf=uf.EstadoID "
                    strsql = strsql & "LEFT JOIN tb_cidades cd ON c.cidade=cd.CidadeID "
                    strsql = strsql & "WHERE c.codigo IS NOT NULL"

                    If CadastroIni <> "" Then
                        strsql = strsql & " and c.codigo >= @cadastroini"
                    End If

                    If CadastroFin <> "" Then
                        strsql = strsql & " and c.codigo <= @CadastroFin"
                    End If
                    strsql = strsql & " order by c.codigo"


            End Select
            ' Parameters are added under the same empty-string tests that added their
            ' placeholders, so each placeholder in the SQL gets a value.
            cmd = New SqlCommand(strsql, conn)

            If CadastroIni <> "" Then
                ' The text is converted to bigint only when the command runs. Non-numeric input
                ' such as "12a" fails inside Fill, and the inner catch shows the message. ds then
                ' has no table, so ds.Tables(0) below throws and the outer catch returns "Erro".
                cmd.Parameters.Add("@cadastroini", SqlDbType.BigInt).Value = CadastroIni
            End If
            If CadastroFin <> "" Then
                cmd.Parameters.Add("@CadastroFin", SqlDbType.BigInt).Value = CadastroFin
            End If
            If isencao <> Nothing Then
                cmd.Parameters.Add("@isencao", SqlDbType.Int).Value = isencao
            End If

            Try
                ' The Finally always closes conn, so the connection ends up closed even if it was
                ' open before the call.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da1 As New SqlDataAdapter(cmd)
                ' Turning constraint checking off lets Fill load the joined rows without any key
                ' or null rules stopping it.
                ds.EnforceConstraints = False
                da1.Fill(ds)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try


            grid.DataSource = ds
            ' ds.Tables(0).ToString returns the table's name, "Table" by default for an adapter
            ' fill, which points DataMember at that table.
            grid.DataMember = ds.Tables(0).ToString
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString


            ' Columns are addressed by position: 0 Seleção, 1 Cadastro, 2 Contribuinte, 3 Nome, 4
            ' Logr, 5 NO, 6 Complemento, 7 Bairro, 8 Cidade, 9 UF. Only column 0 stays editable,
            ' so the user can change the selection and nothing else. The extra compromissario
            ' column of systems 1 and 2 keeps default settings.
            With grid1
                .ClearColumnsFilter()
                .OptionsFind.ClearFindOnClose = True
                .OptionsView.ColumnAutoWidth = False
                .Columns(0).Caption = "Seleciona"
                .Columns(0).Width = 80
                .Columns(0).Visible = True
                .Columns(0).OptionsColumn.AllowEdit = True
                .Columns(0).OptionsFilter.AllowAutoFilter = False

                .Columns(1).Width = 60
                .Columns(2).Width = 70
                .Columns(3).Width = 150
                .Columns(4).Width = 150
                .Columns(5).Width = 40
                .Columns(6).Width = 100
                .Columns(7).Width = 100
                .Columns(8).Width = 100
                .Columns(9).Width = 50

                .Columns(1).OptionsColumn.AllowEdit = False
                .Columns(2).OptionsColumn.AllowEdit = False
                .Columns(3).OptionsColumn.AllowEdit = False
                .Columns(4).OptionsColumn.AllowEdit = False
                .Columns(5).OptionsColumn.AllowEdit = False
                .Columns(6).OptionsColumn.AllowEdit = False
                .Columns(7).OptionsColumn.AllowEdit = False
                .Columns(8).OptionsColumn.AllowEdit = False
                .Columns(9).OptionsColumn.AllowEdit = False
            End With
            Return ""


        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Sets Seleção (column 0) on each data row of the view. Row handles 0 to DataRowCount - 1
    ''' cover the rows left after grid filtering, so rows hidden by a filter keep their value.
    ''' </summary>
    Public Sub marcar(grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView, marcar As Boolean)
        For i As Integer = 0 To grid1.DataRowCount - 1
            If marcar = True Then
                Dim row As DataRow = grid1.GetDataRow(i)
                row(0) = True
            Else
                Dim row As DataRow = grid1.GetDataRow(i)
                row(0) = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns "S" when at least one row has Seleção checked and "" otherwise. It checks every row
    ''' without stopping early.
    ''' </summary>
    Public Function VerSelecao(grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim wsel As String
        wsel = ""
        For x As Integer = 0 To grid1.DataRowCount - 1
            If grid1.GetRowCellValue(x, "Seleção") = True Then
                wsel = "S"
            End If
        Next
        Return wsel
    End Function

    ''' <summary>
    ''' Writes one header row for the batch, takes its identity, then lets GravarDetalhamento write
    ''' one line per selected grid row. Returns "" when everything succeeds and "Erro" otherwise.
    ''' The range bounds are stored as text of up to 50 characters, even when they are empty.
    ''' </summary>
    Public Function Gravar(sistema As Integer, cadastroini As String, cadastrofin As String, codigo_texto As Integer)
        Dim wRet As String = ""
        Dim id As Double = 0
        Try
            Dim comando As New SqlCommand("", conn)
            comando.CommandText = "INSERT INTO tb_notificacao_aviso(data_geracao,usuario,sistema,cadastroini,cadastrofin,codigo_texto) values (@data_geracao,@usuario,@sistema,@cadastroini,@cadastrofin,@codigo_texto)"
            comando.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@cadastroini", SqlDbType.VarChar, 50).Value = cadastroini
            comando.Parameters.Add("@cadastrofin", SqlDbType.VarChar, 50).Value = cadastrofin
            comando.Parameters.Add("@codigo_texto", SqlDbType.Int).Value = codigo_texto

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteNonQuery returns the number of rows affected, normally 1. Only then is id
            ' replaced by the new key. fIdentity must run before conn.Close, because @@IDENTITY
            ' belongs to the open session.
            id = comando.ExecuteNonQuery()
            If id > 0 Then
                id = fIdentity()
            End If
            conn.Close()
            comando = Nothing
            ' The key is narrowed to Integer. A -99 from fIdentity, or 0 when nothing was
            ' inserted, is passed on unchanged as the header id of the detail rows.
            wRet = GravarDetalhamento(FrmNotificacao.GridConsulta, FrmNotificacao.GridView1, CInt(id), sistema)

            Return wRet

        Catch ex As Exception
            Return "Erro"

        End Try

    End Function
    ''' <summary>
    ''' Reads the last identity value produced on the current session of conn. A NULL result turns
    ''' into an empty string, Double.Parse throws, and -99 is returned. Any other failure also gives
    ''' -99.
    ''' </summary>
    Public Function fIdentity() As Double
        Try
            Dim ds As New DataSet
            Dim cmdaux As New SqlDataAdapter("Select @@IDENTITY", conn)
            cmdaux.Fill(ds)
            Return Double.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Next notice number for an exercise, counting only rows whose data_exclusao is null. If the
    ''' highest is 57, it returns 58. With no rows, ExecuteScalar returns DBNull, which counts as 0,
    ''' so the first notice of a year is 1. A failed query closes conn and passes the error on.
    ''' </summary>
    Public Function BuscaSequencial(wexercicio As Integer)
        Dim seq As Integer
        Try
            Dim cm As New SqlCommand("", conn)
            cm.CommandText = "Select max(numero) from tb_notificacao_aviso_det where data_exclusao  is null and exercicio=@exercicio"
            cm.Parameters.Add("@exercicio", SqlDbType.Int).Value = wexercicio

            ' The max over the detail table may scan many rows, so the timeout is raised to 120
            ' seconds.
            cm.CommandTimeout = 120
            cm.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim r As Object = cm.ExecuteScalar
            If IsDBNull(r) Then
                seq = 0
            Else
                seq = r
            End If
            seq = seq + 1

            conn.Close()
            Return seq

        Catch ex As Exception
            conn.Close()
            Throw

        End Try

    End Function
    ''' <summary>
    ''' Inserts one detail row for each selected grid row, numbering them one after another from
    ''' BuscaSequencial. For example, if the next number is 58 and rows 0, 2 and 5 are selected,
    ''' they get 58, 59 and 60. Unselected rows use no number. Returns "" or "Erro".
    ''' </summary>
    Public Function GravarDetalhamento(grid As DevExpress.XtraGrid.GridControl,
                                       grid1 As DevExpress.XtraGrid.Views.Grid.GridView,
                                       id As Integer,
                                       sistema As Integer)

        Try
            Dim wcad As Double = 0.0
            Dim wcon As Double = 0.0
            ' The initial value "0" is never used, because each selected row overwrites it before
            ' the insert.
            Dim wCompromissa As String = 0
            Dim wnumero As Integer = 0
            wnumero = BuscaSequencial(WkExercicio)
            For x As Integer = 0 To grid1.DataRowCount - 1
                If grid1.GetRowCellValue(x, "Seleção") = True Then
                    ' Systems above 4 list taxpayers with an empty Cadastro, so their detail rows
                    ' store cadastro 0.
                    If sistema <= 4 And grid1.GetRowCellValue(x, "Cadastro") <> Nothing Then
                        wcad = grid1.GetRowCellValue(x, "Cadastro")
                    Else
                        wcad = 0.0
                    End If
                    wcon = grid1.GetRowCellValue(x, "Contribuinte")
                    ' Only the queries for systems 1 and 2 return compromissario, so reading that
                    ' column for other systems would find no such field. Those systems store "".
                    If sistema < 3 Then
                        If Not IsDBNull(grid1.GetRowCellValue(x, "compromissario")) Then
                            wCompromissa = grid1.GetRowCellValue(x, "compromissario")
                        Else
                            wCompromissa = ""
                        End If
                    Else
                        wCompromissa = ""
                    End If


                    Dim comando As New SqlCommand("", conn)
                    comando.CommandText = "INSERT INTO tb_notificacao_aviso_det(id_notificacao_aviso,sistema,cadastro,contribuinte,exercicio,numero,compromissario) values (@id_notificacao_aviso,@sistema,@cadastro,@contribuinte,@exercicio,@numero,@compromissario)"
                    comando.Parameters.Add("@id_notificacao_aviso", SqlDbType.BigInt).Value = id
                    comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcad
                    comando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wcon
                    comando.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = WkExercicio
                    comando.Parameters.Add("@numero", SqlDbType.BigInt).Value = wnumero
                    comando.Parameters.Add("@compromissario", SqlDbType.VarChar, 100).Value = wCompromissa


                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    ' Each row runs as its own command with its own open and close, so rows
                    ' inserted before a failure stay until the error handler below removes them.
                    comando.ExecuteNonQuery()
                    comando = Nothing
                    conn.Close()

                    ' The number grows only after a successful insert, so consecutive selected
                    ' rows never share a number.
                    wnumero = wnumero + 1

                End If
            Next
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            ' After showing the error, deletes the detail rows already written and the header
            ' created by Gravar, using the id passed in.
            Dim comando2 As New SqlCommand("", conn)
            comando2.CommandText = "DELETE FROM tb_notificacao_aviso_det WHERE id_notificacao_aviso = @id; DELETE FROM tb_notificacao_aviso WHERE id = @id"
            comando2.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comando2.ExecuteNonQuery()
            comando2 = Nothing
            conn.Close()


            Return "Erro"


        End Try


    End Function

End Class
