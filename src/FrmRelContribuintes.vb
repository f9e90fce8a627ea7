Imports Stimulsoft.Report

''' <summary>
''' Prints the taxpayer report and can first check every CPF/CNPJ on record. The print button first
''' requires both code-range ends or neither. When the CPF check box is on, it resets the
''' cpfcnpj_invalido flag for the range, checks each taxpayer's documents, and sets the flag to 'S'
''' on rows that fail. It then loads the detailed or summary Stimulsoft template and points it at
''' the report connection. It also replaces the band's SQL with a query that can be limited to one
''' system and to flagged rows. All database work goes through the shared conn, which each update
''' opens only if it is closed and then closes again.
''' </summary>
Public Class FrmRelContribuintes
    Protected objUtils As New Utils
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Stays empty when no system is chosen; the document check and the query choice below
        ' both use this value.
        Dim wsistema As String = ""

        ' Both range ends or neither: for example, Ini "5" with Fin "" shows the message and
        ' stops, while two empty boxes mean all taxpayers.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If
        End If

        ' With the DropDownList style, Text is empty only when nothing is selected, for example
        ' after Delete clears the combo.
        If CmbSistema.Text <> "" Then
            wsistema = CmbSistema.SelectedValue
        End If

        If ChCPF.Checked Then
            If MsgBox("Esta operação de validar CPF\CNPJ poderá levar alguns minutos! Deseja Continuar?", vbYesNo) = vbNo Then
                MsgBox("Operação Cancelada!")
                Exit Sub
            End If
            ' The panel is disabled and the loading picture is repainted by hand, because the
            ' check runs on the UI thread and would otherwise block the click from being repeated
            ' without showing progress.
            Painel.Enabled = False
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            TmpValidarCPFCNPJ(TxtCodigoIni.Text, TxtCodigoFin.Text, wsistema)
            Painel.Enabled = True
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
        End If

        Dim LocalRel As New StiReport

        If Not RaResumido.Checked Then
            LocalRel.Load(CadSis.wk_caminho_rel & "\rel_contribuinte.mrt")
        Else
            LocalRel.Load(CadSis.wk_caminho_rel & "\rel_contribuinte_resumido.mrt")

        End If

        ' Drops the connection saved in the template, so the report reads from CadSis.rel_caminho
        ' instead.
        LocalRel.Dictionary.Databases.Clear()
        LocalRel.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        LocalRel.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        Dim dtband As Components.StiDataBand
        dtband = LocalRel.GetComponentByName("DataBand1")

        ' Each Sort array is a direction followed by a column, so the order follows the radio
        ' buttons rather than the SQL.
        If RaNome.Checked Then
            dtband.Sort = ({"ASC", "nome"})
        Else
            dtband.Sort = ({"ASC", "codigo"})
        End If


        Dim DataBand As Components.StiDataBand
        DataBand = LocalRel.GetComponentByName("DataBand1")
        ' The band's source is handled as a SQL source so that its command can be replaced; the
        ' new text must be set before Compile runs.
        Dim sqlSource As Dictionary.StiSqlSource = DataBand.DataSource

        Dim vsql As String = ""
        If wsistema = "1" Or wsistema = "2" Then
            ' System "2" keeps taxpayers that have a tb_cadastro_iptu row for the current
            ' exercise, and "1" keeps those that have a tb_cadlig_agua row; DISTINCT collapses
            ' taxpayers who have several such rows.
            If wsistema = "2" Then
                vsql = "SELECT distinct tb_contribuinte.codigo, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg, tb_contribuinte.cnpj, tb_contribuinte.logradouro, tb_contribuinte.numero, tb_contribuinte.bairro, tb_contribuinte.complemento, tb_contribuinte.cep, tb_contribuinte.tel_residencial, tb_contribuinte.tel_comercial, tb_contribuinte.celular, tb_contribuinte.estadocivil, tb_contribuinte.nacionalidade, tb_contribuinte.sexo, tb_contribuinte.pessoa, tb_contribuinte.email, tb_estados.EstadoSigla, tb_cidades.CidNome FROM tb_contribuinte LEFT JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID inner join tb_cadastro_iptu on tb_contribuinte.codigo=tb_cadastro_iptu.contribuinte where tb_cadastro_iptu.exercicio=" & CadSis.WkExercicio & " and tb_contribuinte.dt_exclusao is null"
            End If
            If wsistema = "1" Then
                vsql = "SELECT distinct tb_contribuinte.codigo, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg, tb_contribuinte.cnpj, tb_contribuinte.logradouro, tb_contribuinte.numero, tb_contribuinte.bairro, tb_contribuinte.complemento, tb_contribuinte.cep, tb_contribuinte.tel_residencial, tb_contribuinte.tel_comercial, tb_contribuinte.celular, tb_contribuinte.estadocivil, tb_contribuinte.nacionalidade, tb_contribuinte.sexo, tb_contribuinte.pessoa, tb_contribuinte.email, tb_estados.EstadoSigla, tb_cidades.CidNome FROM tb_contribuinte LEFT JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID inner join tb_cadlig_agua on tb_contribuinte.codigo=tb_cadlig_agua.contribuinte where tb_contribuinte.dt_exclusao is null"
            End If

        Else
            vsql = "SELECT tb_contribuinte.codigo, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg, tb_contribuinte.cnpj, tb_contribuinte.logradouro, tb_contribuinte.numero, tb_contribuinte.bairro, tb_contribuinte.complemento, tb_contribuinte.cep, tb_contribuinte.tel_residencial, tb_contribuinte.tel_comercial, tb_contribuinte.celular, tb_contribuinte.estadocivil, tb_contribuinte.nacionalidade, tb_contribuinte.sexo, tb_contribuinte.pessoa, tb_contribuinte.email, tb_estados.EstadoSigla, tb_cidades.CidNome FROM tb_contribuinte LEFT JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID where tb_contribuinte.dt_exclusao is null"
        End If
        ' Appended to the WHERE clause, so it narrows the list to the results of the check that
        ' just ran.
        If ChCPF.Checked Then
            vsql &= " and ((tb_contribuinte.cpf is null and tb_contribuinte.cnpj is null) or tb_contribuinte.cpfcnpj_invalido = 'S')"
        End If

        ' The range is passed to the report's variables; without a range the band's filter is
        ' turned off so that every row the query returns is printed.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            LocalRel.Dictionary.Variables("codigoini").value = TxtCodigoIni.Text
            LocalRel.Dictionary.Variables("codigofin").value = TxtCodigoFin.Text
        Else
            dtband.FilterOn = False

        End If
        sqlSource.SqlCommand = vsql
        LocalRel.Compile()
        LocalRel.Show()
    End Sub
    ''' <summary>
    ''' Fills the combo with "codigo - descricao" labels and uses codigo as the value that
    ''' Button1_Click compares with "1" and "2"; any failure is shown in a message and leaves the
    ''' combo empty.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try

            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            CmbSistema.DataSource = ds.Tables(0).DefaultView
            CmbSistema.DisplayMember = "coluna12"
            CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar a lista de sistemas: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keys are screened one character at a time: a zero from ValidaTextBox.SoNumeros marks the key
    ''' as handled so it never reaches the box.
    ''' </summary>
    Private Sub TxtCodigoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim ret As Short
        ret = Asc(e.KeyChar)
        ret = ValidaTextBox.SoNumeros(ret)
        If ret = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCodigoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim ret As Short
        ret = Asc(e.KeyChar)
        ret = ValidaTextBox.SoNumeros(ret)
        If ret = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Always returns an empty string; its real result is the cpfcnpj_invalido flags it writes into
    ''' tb_contribuinte.
    ''' </summary>
    Public Function TmpValidarCPFCNPJ(ByVal CadastroInicial As String, ByVal CadastroFinal As String, ByVal wsistema As String)

        Dim cont As String = ""
        Dim cpf As String = ""
        Dim cnpj As String = ""
        Dim wok As String = ""
        Dim codigo As Double = 0
        ' Clearing the flags first means that after this run only rows failing this run's check
        ' carry 'S'.
        AtualizarCampo(CadastroInicial, CadastroFinal)
        If wsistema <> "" Then

            If wsistema = "2" Then
                If CadastroInicial = "" And CadastroFinal = "" Then
                    cont = "Select DISTINCT tb_contribuinte.* from tb_contribuinte inner join tb_cadastro_iptu on tb_contribuinte.codigo=tb_cadastro_iptu.contribuinte where tb_cadastro_iptu.exercicio=" & CadSis.WkExercicio & " and dt_Exclusao is null order by codigo"
                Else
                    cont = "Select DISTINCT tb_contribuinte.* from tb_contribuinte inner join tb_cadastro_iptu on tb_contribuinte.codigo=tb_cadastro_iptu.contribuinte where tb_cadastro_iptu.exercicio=" & CadSis.WkExercicio & " and dt_Exclusao is null and tb_contribuinte.codigo >= @CadastroInicial and tb_contribuinte.codigo <= @CadastroFinal order by codigo"
                End If
            End If

            If wsistema = "1" Then
                If CadastroInicial = "" And CadastroFinal = "" Then
                    cont = "Select DISTINCT tb_contribuinte.* from tb_contribuinte inner join tb_cadlig_agua on tb_contribuinte.codigo=tb_cadlig_agua.contribuinte where dt_Exclusao is null order by codigo"

                Else
                    cont = "Select DISTINCT tb_contribuinte.* from tb_contribuinte inner join tb_cadlig_agua on tb_contribuinte.codigo=tb_cadlig_agua.contribuinte where dt_Exclusao is null and tb_contribuinte.codigo >= @CadastroInicial and tb_contribuinte.codigo <= @CadastroFinal order by codigo"
                End If

            End If
        Else

            If CadastroInicial = "" And CadastroFinal = "" Then
                cont = "Select * from tb_contribuinte where dt_Exclusao is null order by codigo"
            Else
                cont = "Select * from tb_contribuinte where dt_Exclusao is null and codigo >= @CadastroInicial and codigo <= @CadastroFinal order by codigo"
            End If
        End If
        Dim dt As DataRow
        Dim da As New SqlClient.SqlDataAdapter(cont, conn)
        ' Both parameters are added even when the chosen query has no placeholders; the range
        ' values stay strings and are compared with codigo on the server.
        da.SelectCommand.Parameters.AddWithValue("@CadastroInicial", CadastroInicial)
        da.SelectCommand.Parameters.AddWithValue("@CadastroFinal", CadastroFinal)
        Dim ds As New DataSet
        da.Fill(ds)

        For Each dt In ds.Tables(0).Rows
            ' Pumps window messages on each row so that the disabled form and the loading picture
            ' keep repainting during the loop.
            My.Application.DoEvents()
            PreencheCont("ARRECADAÇÃO - VALIDANDO CPF")
            wok = ""
            ' With "include not registered" checked, a row with neither CPF nor CNPJ keeps "N" and
            ' is flagged; a document that is present overwrites this default.
            If chnaocadastrado.Checked Then wok = "N"
            cpf = ""
            cnpj = ""
            codigo = dt("codigo").ToString()
            If Not IsDBNull(dt("cpf").ToString()) Then
                cpf = dt("cpf").ToString()
            End If
            If Not IsDBNull(dt("cnpj").ToString()) Then
                cnpj = dt("cnpj").ToString()
            End If
            If cpf <> "" Then
                If objUtils.ValidaCPF(cpf) = False Then
                    wok = "N"
                Else
                    wok = "S"
                End If
            End If
            ' The CNPJ is tested after the CPF, so when both are filled the CNPJ result sets the
            ' final value of wok.
            If cnpj <> "" Then
                If objUtils.ValidaCNPJ(cnpj) = False Then
                    wok = "N"
                Else

                    wok = "S"
                End If
            End If

            If wok = "N" Then
                AtualizarContrib(codigo)
            End If

        Next
        TirarCont()


        Return ""
    End Function
    ''' <summary>
    ''' The codes arrive as strings and are compared with codigo on the server; an empty range
    ''' clears the flag on every taxpayer.
    ''' </summary>
    Public Sub AtualizarCampo(ByVal CadastroInicial As String, ByVal cadastroFinal As String)
        Dim command As SqlClient.SqlCommand
        command = New SqlClient.SqlCommand("", conn)
        If CadastroInicial = "" And cadastroFinal = "" Then
            command.CommandText = "update tb_contribuinte set cpfcnpj_invalido = null"

        Else
            command.CommandText = "update tb_contribuinte set cpfcnpj_invalido = null where codigo >= @CadastroInicial and codigo <= @CadastroFinal"
            command.Parameters.AddWithValue("@CadastroInicial", CadastroInicial)
            command.Parameters.AddWithValue("@CadastroFinal", cadastroFinal)
        End If
        command.Connection = conn
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        command.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Runs once for each failing row, opening and closing the shared connection each time; the
    ''' numeric code is concatenated straight into the UPDATE.
    ''' </summary>
    Public Sub AtualizarContrib(codigo As Double)
        Dim command As SqlClient.SqlCommand
        command = New SqlClient.SqlCommand("", conn)
        command.CommandText = "update tb_contribuinte set cpfcnpj_invalido ='S' where codigo = " & codigo
        command.Connection = conn
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        command.ExecuteNonQuery()
        conn.Close()
    End Sub

    Private Sub FrmRelContribuintes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaSistema()
        CmbSistema.SelectedValue = -1
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete sets the index to -1, which empties Text, so the next print treats the system as
    ''' unset.
    ''' </summary>
    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub
End Class
