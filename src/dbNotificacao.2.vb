' Fills the combo boxes of FrmNotificacao from lookup tables, lists the records of a chosen system
' in a DevExpress grid whose first column is a tick box, and saves the ticked rows as a notice.
' AlimentaSistema, AlimentaCorpoTexto and AlimentaIsencao fill the combos, and Consulta fills the
' grid. marcar and VerSelecao read and set the "Seleção" column. Gravar writes one header row,
' reads its identity through fIdentity, then hands that id to GravarDetalhamento, which numbers
' the ticked rows starting at BuscaSequencial's value. State is shared through the connection
' conn, which each step opens only when it is closed and mostly closes again, through the globals
' WkExercicio and WkCodUsuario, and through the form's controls.
Imports System.Data.SqlClient

''' <summary>
''' Has no fields of its own; every method works through the shared connections and the controls it
''' is given or reads from FrmNotificacao.
''' </summary>
Public Class dbNotificacao
    ''' <summary>
    ''' Lists the exemption types of one system as "codigo - descricao" text with codigo as the
    ''' value, and Consulta later filters on that value. Any error is swallowed, so the combo simply
    ''' keeps its previous list.
    ''' </summary>
    Public Sub AlimentaIsencao(ByVal sistema As Integer)
        Try
            Dim ds = New DataSet
            Dim da = New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = " & sistema & " order by codigo", conn)
            ' Fill opens the connection itself when it is closed and returns it to its earlier
            ' state afterwards, so no explicit Open or Close is needed here.
            da.Fill(ds)

            FrmNotificacao.CmbCodigo_Isencao.DataSource = ds.Tables(0).DefaultView
            FrmNotificacao.CmbCodigo_Isencao.DisplayMember = "coluna12"
            FrmNotificacao.CmbCodigo_Isencao.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Resets the search inputs, empties the grid and the text box; the combos stay bound to their
    ''' lists and only their selection changes, and the exemption combo is left as it is.
    ''' </summary>
    Public Sub Limpar()
        FrmNotificacao.CmbSistema.SelectedValue = -1
        FrmNotificacao.cmbCorpoTexto.SelectedValue = -1
        FrmNotificacao.TxtCadastroIni.Text = ""
        FrmNotificacao.TxtCadastroFin.Text = ""
        ' Dropping the data source and then refreshing removes the old rows from screen right
        ' away.
        FrmNotificacao.GridConsulta.DataSource = Nothing
        FrmNotificacao.GridConsulta.Refresh()
        FrmNotificacao.corpoRtxt.Clear()
    End Sub

    Public Sub AlimentaSistema()
        Try
            Dim ds = New DataSet
            ' Only systems with codigo up to 6 are offered; Consulta has its own queries for 1 to
            ' 4, so 5 and 6 fall into its Case Else taxpayer query.
            Dim da = New SqlDataAdapter("SELECT codigo,(CAST (codigo AS VARCHAR)+' - '+CAST (descricao AS VARCHAR(MAX))) AS coluna12 FROM tb_sistemas WHERE codigo<=6 ORDER BY codigo", conn)
            da.Fill(ds)
            FrmNotificacao.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmNotificacao.CmbSistema.DisplayMember = "coluna12"
            FrmNotificacao.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills the text-body combo ordered by tipo; its value is the id that BuscaCorpoTexto takes.
    ''' </summary>
    Public Sub AlimentaCorpoTexto()
        Try
            Dim ds = New DataSet
            Dim da = New SqlDataAdapter("SELECT id, tipo FROM tb_corpotexto ORDER BY tipo", conn)
            da.Fill(ds)
            FrmNotificacao.cmbCorpoTexto.DataSource = ds.Tables(0).DefaultView
            FrmNotificacao.cmbCorpoTexto.DisplayMember = "tipo"
            FrmNotificacao.cmbCorpoTexto.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns a DataTable with the single column texto for the given id, or Nothing after a
    ''' message box on error, so callers must check for Nothing before reading rows. It runs on
    ''' CadSis.conn rather than the conn used by the other methods, and with no As clause the result
    ''' is typed Object.
    ''' </summary>
    Public Function BuscaCorpoTexto(id As Integer)
        Try
            Dim strsql As String
            strsql = "SELECT texto FROM tb_corpotexto WHERE id = @id"
            Dim da As New SqlDataAdapter(strsql, CadSis.conn)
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
    ''' Builds a query for the chosen system and binds the result to the grid, returning "" on
    ''' success or "Erro". Every branch selects the same ten leading columns in the same order
    ''' (Seleção, Cadastro, Contribuinte, Nome, Logr, NO, Complemento, Bairro, Cidade, UF), which
    ''' the column settings at the end address by index.
    ''' </summary>
    Public Function Consulta(ByVal grid As DevExpress.XtraGrid.GridControl,
                             ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView,
                             ByVal sistema As Integer, ByVal CadastroIni As String,
                             ByVal CadastroFin As String, ByVal isencao As String)
        Try
            ':::::::::::::::::::::::::::Início
            ': Montar SQL
            Dim strsql = ""
            Dim ds = New DataSet

            Select Case sistema
                Case 1
                    ' CONVERT(bit,'1') makes every row start ticked; the column is the Seleção
                    ' check box. Systems 1 and 2 also select compromissario as an eleventh column,
                    ' which GravarDetalhamento reads.
                    strsql = "SELECT CONVERT (bit,'1') AS Seleção," &
                              "cf.cadastro AS Cadastro," &
                              "cf.contribuinte AS Contribuinte," &
                              "c.nome AS Nome," &
                              "l.nome AS Logr," &
                              "cf.numero AS NO," &
                              "cf.complemento AS Complemento," &
                              "cf.bairro AS Bairro," &
                              "cd.CidNome AS Cidade," &
                              "uf.EstadoSigla AS UF," &
                              "cf.compromissario " &
                              "FROM tb_cadlig_agua cf " &
                              "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                              "LEFT JOIN tb_logradouro l ON cf.cod_logradouro=l.codigo " &
                              "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                              "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                              "WHERE cf.cadastro IS NOT NULL"
                    ' An empty range box means no bound on that side. The parameters added after
                    ' the Select Case follow the same conditions, so the SQL text and the
                    ' parameter list must be changed together.
                    If CadastroIni <> "" Then
                        strsql += " and cf.cadastro >= @cadastroini"
                    End If

                    If CadastroFin <> "" Then
                        strsql += " and cf.cadastro <= @CadastroFin"
                    End If

                    strsql += " order by cf.cadastro"

                Case 2
                    ' Property records are limited to the current exercise WkExercicio, whose
                    ' value is written straight into the SQL text.
                    strsql = "SELECT CONVERT (BIT,'1') AS Seleção," &
                            "tb_cadastro_iptu.cadastro AS Cadastro," &
                            "tb_cadastro_iptu.contribuinte AS Contribuinte," &
                            "tb_contribuinte.nome AS Nome," &
                            "tb_logradouro.nome AS Logr," &
                            "tb_cadastro_iptu.numero AS NO," &
                            "tb_cadastro_iptu.complemento AS Complemento, " &
                            "tb_cadastro_iptu.bairro AS Bairro, " &
                            "tb_cidades.CidNome AS Cidade," &
                            "tb_estados.EstadoSigla AS UF," &
                            "tb_cadastro_iptu.compromissario " &
                            "FROM tb_cadastro_iptu " &
                            "LEFT JOIN tb_contribuinte ON tb_cadastro_iptu.contribuinte=tb_contribuinte.codigo " &
                            "LEFT JOIN tb_logradouro ON tb_cadastro_iptu.codigo_logradouro=tb_logradouro.codigo " &
                            "LEFT JOIN tb_estados ON tb_cadastro_iptu.uf=tb_estados.EstadoID " &
                            "LEFT JOIN tb_cidades ON tb_cadastro_iptu.cidade=tb_cidades.CidadeID " &
                            "WHERE tb_cadastro_iptu.exercicio=" & WkExercicio & ""
                    If CadastroIni <> "" Then
                        strsql += " and tb_cadastro_iptu.cadastro >= @cadastroini"
                    End If

                    If CadastroFin <> "" Then
                        strsql += " and tb_cadastro_iptu.cadastro <= @CadastroFin"
                    End If

                    ' In VB a string compared with Nothing is compared as "", so both Nothing and
                    ' an empty string skip the exemption filter.
                    If isencao <> Nothing Then
                        strsql += " and tb_cadastro_iptu.codigo_isencao = @isencao"
                    End If

                    strsql += " order by tb_cadastro_iptu.cadastro"

                Case 3
                    ' Cases 3 and 4 build the same query on tb_cadastro_fiscal; Nome comes from
                    ' razaosocial and no compromissario column is selected.
                    strsql = "SELECT CONVERT (bit,'1') AS Seleção," &
                            "cf.cadastro AS Cadastro," &
                            "cf.contribuinte AS Contribuinte," &
                            "cf.razaosocial AS Nome," &
                            "l.nome AS Logr," &
                            "cf.numero AS NO," &
                            "cf.complemento AS Complemento," &
                            "cf.bairro AS Bairro," &
                            "cd.CidNome AS Cidade, " &
                            "uf.EstadoSigla AS UF " &
                            "FROM tb_cadastro_fiscal cf " &
                            "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                            "LEFT JOIN tb_logradouro l ON cf.logradouro=l.codigo " &
                            "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                            "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                            "WHERE cf.cadastro IS NOT NULL"

                    If CadastroIni <> "" Then
                        strsql += " and cf.cadastro >= @cadastroini"
                    End If

                    If CadastroFin <> "" Then
                        strsql += " and cf.cadastro <= @CadastroFin"
                    End If

                    If isencao <> Nothing Then
                        strsql += " and cf.codigo_isencao = @isencao"
                    End If

                    strsql += " order by cf.cadastro"

                Case 4
                    strsql = "SELECT CONVERT (bit,'1') AS Seleção," &
                            "cf.cadastro AS Cadastro," &
                            "cf.contribuinte AS Contribuinte," &
                            "cf.razaosocial AS Nome, " &
                            "l.nome AS Logr," &
                            "cf.numero AS NO," &
                            "cf.complemento AS Complemento," &
                            "cf.bairro AS Bairro," &
                            "cd.CidNome AS Cidade," &
                            "uf.EstadoSigla AS UF " &
                            "FROM tb_cadastro_fiscal cf " &
                            "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                            "LEFT JOIN tb_logradouro l ON cf.logradouro=l.codigo " &
                            "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                            "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                            "WHERE cf.cadastro IS NOT NULL"

                    If CadastroIni <> "" Then
                        strsql += " and cf.cadastro >= @cadastroini"
                    End If

                    If CadastroFin <> "" Then
                        strsql += " and cf.cadastro <= @CadastroFin"
                    End If

                    If isencao <> Nothing Then
                        strsql += " and cf.codigo_isencao = @isencao"
                    End If

                    strsql += " order by cf.cadastro"

                Case Else
                    ' Used for system 5, 6 or any other code: taxpayers are listed instead of
                    ' records, Cadastro is a constant empty string, and the range filters apply to
                    ' the taxpayer code.
                    strsql = "SELECT CONVERT (BIT,'1') AS Seleção," &
                            "'' AS Cadastro, " &
                            "c.codigo AS Contribuinte," &
                            "c.nome AS Nome," &
                            "c.logradouro AS Logr," &
                            "c.numero AS NO," &
                            "c.complemento AS Complemento," &
                            "c.bairro AS Bairro," &
                            "cd.CidNome AS Cidade," &
                            "uf.EstadoSigla AS UF " &
                            "FROM tb_contribuinte c " &
                            "LEFT JOIN tb_estados uf ON c.uf=uf.EstadoID " &
                            "LEFT JOIN tb_cidades cd ON c.cidade=cd.CidadeID " &
                            "WHERE c.codigo IS NOT NULL"

                    If CadastroIni <> "" Then
                        strsql += " and c.codigo >= @cadastroini"
                    End If

                    If CadastroFin <> "" Then
                        strsql += " and c.codigo <= @CadastroFin"
                    End If

                    strsql += " order by c.codigo"
            End Select

            Dim cmd As New SqlCommand(strsql, conn)

            If CadastroIni <> "" Then
                ' The text is passed into a BigInt parameter and converted when the command runs.
                ' Non-numeric input such as "12a" fails inside the inner Try, so its message
                ' shows, ds stays without tables, and ds.Tables(0) then throws into the outer
                ' Catch, which shows a second message and returns "Erro".
                cmd.Parameters.Add("@cadastroini", SqlDbType.BigInt).Value = CadastroIni
            End If

            If CadastroFin <> "" Then
                cmd.Parameters.Add("@CadastroFin", SqlDbType.BigInt).Value = CadastroFin
            End If

            If isencao <> Nothing Then
                cmd.Parameters.Add("@isencao", SqlDbType.Int).Value = isencao
            End If

            Try
                ' The Finally block closes conn in every case, so it is closed after this call
                ' even if it was open before.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            ' A DataTable's ToString gives its TableName, which Fill sets to "Table" for the first
            ' result.
            grid.DataMember = ds.Tables(0).ToString

            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString


            '::::::::::::::::::::::::Alimenta Grid
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True
            ' With auto width off, the fixed widths below take effect and the grid scrolls
            ' sideways when needed.
            grid1.OptionsView.ColumnAutoWidth = False

            ' Columns are addressed by position, so this relies on the SELECT order above; the
            ' extra compromissario column of systems 1 and 2 keeps the grid's default settings.
            grid1.Columns(0).Caption = "Seleciona"
            grid1.Columns(0).Width = 80
            grid1.Columns(0).Visible = True
            ' Only the tick box can be edited; columns 1 to 9 are made read-only below.
            grid1.Columns(0).OptionsColumn.AllowEdit = True
            grid1.Columns(0).OptionsFilter.AllowAutoFilter = False

            grid1.Columns(1).Width = 60

            grid1.Columns(2).Width = 70

            grid1.Columns(3).Width = 150

            grid1.Columns(4).Width = 150

            grid1.Columns(5).Width = 40

            grid1.Columns(6).Width = 100

            grid1.Columns(7).Width = 100

            grid1.Columns(8).Width = 100

            grid1.Columns(9).Width = 50


            grid1.Columns(1).OptionsColumn.AllowEdit = False
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(3).OptionsColumn.AllowEdit = False
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            grid1.Columns(6).OptionsColumn.AllowEdit = False
            grid1.Columns(7).OptionsColumn.AllowEdit = False
            grid1.Columns(8).OptionsColumn.AllowEdit = False
            grid1.Columns(9).OptionsColumn.AllowEdit = False


            '::::::::::::::::::::::::::FIM
            Return ""

        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Sets the first column (Seleção) of each data row to marcar by writing to the DataRow behind
    ''' it. Row handles 0 to DataRowCount-1 are the data rows the view currently holds, so rows
    ''' removed by a filter keep their value.
    ''' </summary>
    Public Sub marcar(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal marcar As Boolean)
        Dim row As DataRow
        For x = 0 To grid1.DataRowCount - 1
            If marcar = True Then
                row = grid1.GetDataRow(x)
                row(0) = True
            Else
                row = grid1.GetDataRow(x)
                row(0) = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns "S" when at least one row is ticked and "" otherwise; the loop goes on after the
    ''' first hit without changing the result.
    ''' </summary>
    Public Function VerSelecao(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim x As String = ""
        For i = 0 To grid1.DataRowCount - 1
            If grid1.GetRowCellValue(i, "Seleção") = True Then
                x = "S"
            End If
        Next
        Return x
    End Function
    ''' <summary>
    ''' Saves the header of a notice with the current time, the user WkCodUsuario, the system, the
    ''' range as text and the chosen text body, then saves the details from FrmNotificacao's grid
    ''' under the new id. Returns "" or "Erro"; an error before the details step returns "Erro"
    ''' without a message.
    ''' </summary>
    Public Function Gravar(ByVal sistema As Integer, ByVal cadastroini As String, ByVal cadastrofin As String, ByVal codigo_texto As Integer)

        Try
            '::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
            ' Grava no tb_notificacao_aviso
            '::::::::::::::::::::::::::::::::::::::::::::::::::::::::::

            Dim result As String = ""
            ' Holds first the number of rows the INSERT affected and then the new header id.
            Dim ultcodigo As Double = 0
            'Variavel para armazenar o ultimo codigo
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_notificacao_aviso(data_geracao,usuario,sistema,cadastroini,cadastrofin,codigo_texto) values (@data_geracao,@usuario,@sistema,@cadastroini,@cadastrofin,@codigo_texto)"
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastroini", SqlDbType.VarChar, 50).Value = cadastroini
            cmd.Parameters.Add("@cadastrofin", SqlDbType.VarChar, 50).Value = cadastrofin
            cmd.Parameters.Add("@codigo_texto", SqlDbType.Int).Value = codigo_texto

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ultcodigo = cmd.ExecuteNonQuery

            ' When the INSERT affected no row, ultcodigo stays 0 and the details are written with
            ' header id 0.
            If ultcodigo > 0 Then
                ' @@IDENTITY is read on the still-open connection, the same session as the INSERT,
                ' so the header id can be picked up before conn is closed on the next line.
                ultcodigo = fIdentity()
            End If

            conn.Close()
            cmd = Nothing

            ' If fIdentity failed, its -99 is passed on here as the header id.
            result = GravarDetalhamento(FrmNotificacao.GridConsulta, FrmNotificacao.GridView1, CInt(ultcodigo), sistema)
            Return result

            '::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    Public Function fIdentity() As Double
        Try
            Dim i As New DataSet

            Dim da = New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(i)

            Dim codigo As Double = Double.Parse(i.Tables(0).Rows(0).Item(0).ToString())
            Return codigo
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Returns the next detail number for an exercise: the highest numero among rows of that
    ''' exercise without data_exclusao, plus one. Example: a highest number of 57 gives 58, and no
    ''' rows give 1. On error it closes conn and rethrows, so the caller's Catch handles it.
    ''' </summary>
    Public Function BuscaSequencial(ByVal wexercicio As Integer)
        Try
            Dim cmdCodigo As New SqlCommand("", conn)
            cmdCodigo.CommandText = "Select max(numero) from tb_notificacao_aviso_det where data_exclusao  is null and exercicio=@exercicio"
            cmdCodigo.Parameters.Add("@exercicio", SqlDbType.Int).Value = wexercicio
            cmdCodigo.CommandTimeout = 120
            cmdCodigo.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim r As Object = cmdCodigo.ExecuteScalar
            Dim codigo As Integer = 0
            ' MAX over no matching rows returns NULL, which leaves codigo at 0 before the
            ' increment.
            If Not IsDBNull(r) Then codigo = r
            codigo = codigo + 1
            conn.Close()
            Return codigo
        Catch ex As Exception
            conn.Close()
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Inserts one detail row for each ticked grid row under header id, with consecutive numbers.
    ''' The first number is read once before the loop and then increased in memory. If any step
    ''' fails, the Catch deletes every detail row and the header row with this id and returns
    ''' "Erro".
    ''' </summary>
    Public Function GravarDetalhamento(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView,
                                       ByVal id As Integer, ByVal sistema As Integer)

        Try
            ':::::::::::::::::::::::::::::::::::::::::::::::::::::::::
            'Grava Detalhamento
            ':::::::::::::::::::::::::::::::::::::::::::::::::::::::::

            Dim wcadastro As Double = 0
            Dim wcontribuinte As Double = 0
            Dim wcompromissario As String = 0
            Dim wnumero As Integer = 0
            ' The whole batch uses the current exercise WkExercicio, both for the numbering and
            ' for the exercicio column.
            wnumero = BuscaSequencial(WkExercicio)

            For x = 0 To grid1.DataRowCount - 1

                If grid1.GetRowCellValue(x, "Seleção") = True Then

                    ' Only systems up to 4 have a real record number. For the taxpayer list, the
                    ' '' in Cadastro compares equal to Nothing and gives 0, as do systems above 4.
                    If sistema <= 4 And grid1.GetRowCellValue(x, "Cadastro") <> Nothing Then
                        wcadastro = grid1.GetRowCellValue(x, "Cadastro")
                    Else
                        wcadastro = 0
                    End If

                    ' A NULL taxpayer code cannot be converted to Double, so it throws and leads
                    ' to the deletions in the Catch.
                    wcontribuinte = grid1.GetRowCellValue(x, "Contribuinte")


                    ' Only the queries for systems 1 and 2 select compromissario, so every other
                    ' system stores an empty string.
                    If sistema < 3 Then
                        If Not IsDBNull(grid1.GetRowCellValue(x, "compromissario")) Then
                            wcompromissario = grid1.GetRowCellValue(x, "compromissario")
                        Else
                            wcompromissario = ""
                        End If
                    Else
                        wcompromissario = ""
                    End If

                    Dim cmdDetalha As New SqlCommand("", conn)
                    cmdDetalha.CommandText = "INSERT INTO tb_notificacao_aviso_det(id_notificacao_aviso,sistema,cadastro,contribuinte,exercicio,numero,compromissario) values (@id_notificacao_aviso,@sistema,@cadastro,@contribuinte,@exercicio,@numero,@compromissario)"

                    cmdDetalha.Parameters.Add("@id_notificacao_aviso", SqlDbType.BigInt).Value = id
                    cmdDetalha.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    cmdDetalha.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                    cmdDetalha.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = wcontribuinte

                    cmdDetalha.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = WkExercicio
                    cmdDetalha.Parameters.Add("@numero", SqlDbType.BigInt).Value = wnumero
                    cmdDetalha.Parameters.Add("@compromissario", SqlDbType.VarChar, 100).Value = wcompromissario

                    ' Each insert opens and closes the connection and runs as its own statement,
                    ' so rows already written stay saved until the Catch removes them.
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    cmdDetalha.ExecuteNonQuery()
                    cmdDetalha = Nothing
                    conn.Close()
                    ' Example: a start of 58 and three ticked rows give the numbers 58, 59 and 60.
                    wnumero = wnumero + 1

                End If

            Next
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Dim cmdDeleta As New SqlCommand("", conn)
            ' Both deletes run as one batch, details first and then the header. If this batch
            ' itself throws, the exception leaves the Catch and Gravar returns "Erro".
            cmdDeleta.CommandText = "DELETE FROM tb_notificacao_aviso_det WHERE id_notificacao_aviso = @id; DELETE FROM tb_notificacao_aviso WHERE id = @id"
            cmdDeleta.Parameters.Add("@id", SqlDbType.BigInt).Value = id

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmdDeleta.ExecuteNonQuery()
            cmdDeleta = Nothing
            conn.Close()

            Return "Erro"
        End Try

    End Function

End Class
