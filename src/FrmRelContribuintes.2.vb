' Builds and shows a contributor listing report, optionally after checking each contributor's
' stored CPF or CNPJ and flagging invalid ones in the database. The button handler checks the code
' range. If asked, it runs TmpValidarCPFCNPJ, which clears the flag over the range through
' AtualizarCampo and sets it again per bad record through AtualizarContrib. It then loads a
' Stimulsoft template, replaces its connection and SQL, and shows it. The system combo, filled on
' load, decides whether contributors are joined to IPTU records for the current exercise, to water
' connections, or not joined at all.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components
Imports System.Data.SqlClient

Public Class FrmRelContribuintes

    ''' <summary>
    ''' Supplies ValidaCPF and ValidaCNPJ for the validation loop in TmpValidarCPFCNPJ.
    ''' </summary>
    Protected objUtils As New Utils
    'Inserido em 14/11/2014, para acrescentar um check para filtrar os contribuinte.

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Stays empty when no system is chosen; the empty value sends both the validation query
        ' and the report query down their unjoined branch.
        Dim wsistema As String = ""
        'Código Inicial e Final Obrigatório
        If (TxtCodigoIni.Text <> "") Or (TxtCodigoFin.Text <> "") Then
            If (TxtCodigoIni.Text = "") Or (TxtCodigoFin.Text = "") Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If
        End If

        ' SelectedValue is only read when the combo shows text; the Delete key handler clears it
        ' to return to the unfiltered case.
        If CmbSistema.Text <> "" Then
            wsistema = CmbSistema.SelectedValue
        End If

        'INSERIDO PARA VALIDAR CPF/CNPJ
        If ChCPF.Checked = True Then
            ' Answering No leaves the database flags exactly as they were.
            If MsgBox("Esta operação de validar CPF\CNPJ poderá levar alguns minutos! Deseja Continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                MsgBox("Operação Cancelada!")
                Exit Sub
            Else

                ' The panel is disabled and the loading picture is repainted at once because the
                ' validation runs synchronously on the UI thread.
                Painel.Enabled = False
                PictureCarregando.Visible = True
                PictureCarregando.Refresh()

                ' Validation must finish before the report query runs, since the report filter
                ' below reads the cpfcnpj_invalido flags it writes.
                TmpValidarCPFCNPJ(Me.TxtCodigoIni.Text, Me.TxtCodigoFin.Text, wsistema)

                Painel.Enabled = True
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
            End If


        End If

        'FINAL DA VALIDAÇÃO
        Dim report As StiReport = New StiReport
        ' The code reads DataBand1 and the usuario, codigoini and codigofin variables from
        ' whichever template loads, so both templates must define them.
        If Not RaResumido.Checked Then
            report.Load(wk_caminho_rel & "\rel_contribuinte.mrt")
        Else
            report.Load(wk_caminho_rel & "\rel_contribuinte_resumido.mrt")
        End If


        ' Drops any connection saved in the template and adds one named fonte_dados built from
        ' rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        ' The printed user is code and name joined by a dash, for example "7-ADMIN".
        report.Dictionary.Variables.Item("usuario").Value = wkCodUsuario & "-" & wkUsuario
        ' The sort array pairs a direction with a column name.
        Dim UpperBand As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
        If RaNome.Checked Then
            UpperBand.Sort = {"ASC", "nome"}
        Else
            UpperBand.Sort = {"ASC", "codigo"}
        End If

        ' This is the same band as UpperBand; its data source is cast so its SQL command can be
        ' replaced below.
        Dim master As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim ds1 As StiSqlSource = CType(master.DataSource, StiSqlSource)
        Dim query As String = ""

        ' DISTINCT is used on the joined queries because a contributor with several IPTU records
        ' or water connections would otherwise appear once per joined row. Only system "2" also
        ' filters by wkExercicio. Any other value, including empty, lists every contributor not
        ' marked as deleted.
        If wsistema = "1" Or wsistema = "2" Then

            If wsistema = "2" Then
                query = "SELECT distinct tb_contribuinte.codigo, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg, tb_contribuinte.cnpj, tb_contribuinte.logradouro, tb_contribuinte.numero, tb_contribuinte.bairro, tb_contribuinte.complemento, tb_contribuinte.cep, tb_contribuinte.tel_residencial, tb_contribuinte.tel_comercial, tb_contribuinte.celular, tb_contribuinte.estadocivil, tb_contribuinte.nacionalidade, tb_contribuinte.sexo, tb_contribuinte.pessoa, tb_contribuinte.email, tb_estados.EstadoSigla, tb_cidades.CidNome FROM tb_contribuinte LEFT JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID inner join tb_cadastro_iptu on tb_contribuinte.codigo=tb_cadastro_iptu.contribuinte where tb_cadastro_iptu.exercicio=" & wkExercicio & " and tb_contribuinte.dt_exclusao is null"
            End If

            If wsistema = "1" Then
                query = "SELECT distinct tb_contribuinte.codigo, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg, tb_contribuinte.cnpj, tb_contribuinte.logradouro, tb_contribuinte.numero, tb_contribuinte.bairro, tb_contribuinte.complemento, tb_contribuinte.cep, tb_contribuinte.tel_residencial, tb_contribuinte.tel_comercial, tb_contribuinte.celular, tb_contribuinte.estadocivil, tb_contribuinte.nacionalidade, tb_contribuinte.sexo, tb_contribuinte.pessoa, tb_contribuinte.email, tb_estados.EstadoSigla, tb_cidades.CidNome FROM tb_contribuinte LEFT JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID inner join tb_cadlig_agua on tb_contribuinte.codigo=tb_cadlig_agua.contribuinte where tb_contribuinte.dt_exclusao is null"
            End If

        Else
            query = "SELECT tb_contribuinte.codigo, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg, tb_contribuinte.cnpj, tb_contribuinte.logradouro, tb_contribuinte.numero, tb_contribuinte.bairro, tb_contribuinte.complemento, tb_contribuinte.cep, tb_contribuinte.tel_residencial, tb_contribuinte.tel_comercial, tb_contribuinte.celular, tb_contribuinte.estadocivil, tb_contribuinte.nacionalidade, tb_contribuinte.sexo, tb_contribuinte.pessoa, tb_contribuinte.email, tb_estados.EstadoSigla, tb_cidades.CidNome FROM tb_contribuinte LEFT JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID where tb_contribuinte.dt_exclusao is null"

        End If

        'INSERIDO PARA VALIDAR CPF/CNPJ
        If ChCPF.Checked = True Then
            ' Appended with " and" because each base query already ends in a where clause. Keeps
            ' contributors with neither document, or those flagged as invalid.
            query = query & " and ((tb_contribuinte.cpf is null and tb_contribuinte.cnpj is null) or tb_contribuinte.cpfcnpj_invalido = 'S')"
        End If
        'FINAL DA VALIDAÇÃO
        If Me.TxtCodigoIni.Text <> "" And Me.TxtCodigoFin.Text <> "" Then
            ' With a full range, the bounds go to the template as variables. Otherwise the band
            ' filter is switched off so every row the query returns is listed.
            report.Dictionary.Variables.Item("codigoini").Value = TxtCodigoIni.Text
            report.Dictionary.Variables.Item("codigofin").Value = TxtCodigoFin.Text
        Else
            UpperBand.FilterOn = False
        End If

        ' The SQL is set only after every condition has been appended, and before Compile builds
        ' the report.
        ds1.SqlCommand = query

        report.Compile()
        report.Show()
    End Sub

    Public Sub AlimentaSistema()
        Try
            ' The display column joins code and description, such as "1 - description", while the
            ' value stays the bare codigo. On failure the combo stays unbound and the error is
            ' shown.
            Dim dr As SqlDataAdapter = New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)

            Dim ds As New DataSet
            dr.Fill(ds)

            CmbSistema.DataSource = ds.Tables(0).DefaultView
            CmbSistema.DisplayMember = "coluna12"
            CmbSistema.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox("Erro ao carregar a lista de sistemas: " & ex.Message)
        End Try

    End Sub


    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        ' SoNumeros returns 0 for keys it rejects; marking the event handled drops that character.
        ' TxtCodigoFin uses the same rule.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = CShort(ValidaTextBox.SoNumeros(keyAscii))
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = CShort(ValidaTextBox.SoNumeros(keyAscii))
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string that the caller ignores. The flag is cleared over the same scope
    ''' first, so a record corrected since the last run loses its old mark.
    ''' </summary>
    Public Function TmpValidarCPFCNPJ(CadastroInicial As String, CadastroFinal As String, wsistema As String)
        AtualizarCampo(CadastroInicial, CadastroFinal)

        Dim mySQL As String = ""
        Dim wcpf As String = ""
        Dim wcnpj As String = ""
        Dim validade As String = ""
        Dim wcodcontrib As Double = 0

        If wsistema <> "" Then

            If wsistema = "2" Then


                ' Each system branch has two forms: without a range, or bounded by the two codes.
                If CadastroInicial = "" And CadastroFinal = "" Then
                    mySQL = "Select DISTINCT tb_contribuinte.* from tb_contribuinte " &
                            "inner join tb_cadastro_iptu on tb_contribuinte.codigo=tb_cadastro_iptu.contribuinte " &
                            "where tb_cadastro_iptu.exercicio=" & wkExercicio & " and dt_Exclusao is null order by codigo"
                Else
                    mySQL = "Select DISTINCT tb_contribuinte.* from tb_contribuinte " &
                            "inner join tb_cadastro_iptu on tb_contribuinte.codigo=tb_cadastro_iptu.contribuinte " &
                            "where tb_cadastro_iptu.exercicio=" & wkExercicio & " and dt_Exclusao is null " &
                            "and tb_contribuinte.codigo >= @CadastroInicial and tb_contribuinte.codigo <= @CadastroFinal order by codigo"
                End If

            End If


            If wsistema = "1" Then
                If CadastroInicial = "" And CadastroFinal = "" Then
                    mySQL = "Select DISTINCT tb_contribuinte.* from tb_contribuinte inner join tb_cadlig_agua on tb_contribuinte.codigo=tb_cadlig_agua.contribuinte " &
                            "where dt_Exclusao is null order by codigo"
                Else
                    mySQL = "Select DISTINCT tb_contribuinte.* from tb_contribuinte inner join tb_cadlig_agua on tb_contribuinte.codigo=tb_cadlig_agua.contribuinte " &
                            "where dt_Exclusao is null " &
                            "and tb_contribuinte.codigo >= @CadastroInicial and tb_contribuinte.codigo <= @CadastroFinal order by codigo"
                End If

            End If
        Else

            If CadastroInicial = "" And CadastroFinal = "" Then
                mySQL = "Select * from tb_contribuinte where dt_Exclusao is null order by codigo"
            Else
                mySQL = "Select * from tb_contribuinte where dt_Exclusao is null and codigo >= @CadastroInicial and codigo <= @CadastroFinal order by codigo"
            End If

        End If

        ' Both parameters are added even to queries without a range clause.
        Dim tabela As New DataSet
        Dim da As New SqlDataAdapter(mySQL, conn)
        da.SelectCommand.Parameters.AddWithValue("@CadastroInicial", CadastroInicial)
        da.SelectCommand.Parameters.AddWithValue("@CadastroFinal", CadastroFinal)

        da.Fill(tabela)

        For Each row As DataRow In tabela.Tables(0).Rows
            ' Lets the form repaint between rows during a long run.
            My.Application.DoEvents()
            validade = ""
            ' When chnaocadastrado is checked, each row starts as "N", so a contributor with
            ' neither document is flagged. Unchecked, such a row stays empty and is left alone.
            If chnaocadastrado.Checked = True Then
                validade = "N"
            End If

            wcpf = ""
            wcnpj = ""
            ' The code text is converted implicitly to Double for AtualizarContrib.
            wcodcontrib = row("codigo").ToString

            If Not IsDBNull(row("cpf").ToString) Then
                wcpf = row("cpf").ToString
            End If

            If Not IsDBNull(row("cnpj").ToString) Then
                wcnpj = row("cnpj").ToString
            End If

            ' Only a non-empty value is validated.
            If wcpf <> "" Then
                If objUtils.ValidaCPF(wcpf) = False Then
                    validade = "N"
                Else
                    validade = "S"
                End If
            End If

            ' The CNPJ result runs last and overrides the CPF result: an invalid CPF with a valid
            ' CNPJ ends as "S" and is not flagged.
            If wcnpj <> "" Then
                If objUtils.ValidaCNPJ(wcnpj) = False Then
                    validade = "N"
                Else
                    validade = "S"
                End If
            End If

            ' Only "N" writes to the database; "S" and empty leave the flag as AtualizarCampo
            ' cleared it.
            If validade = "N" Then
                AtualizarContrib(wcodcontrib)
            End If

        Next
        Return ""

    End Function

    Public Sub AtualizarCampo(ByVal CadastroInicial As String, ByVal cadastroFinal As String)

        Dim cmd As New SqlCommand("", conn)
        ' With no range, the flag is cleared across the whole table.
        If CadastroInicial = "" And cadastroFinal = "" Then
            cmd.CommandText = "update tb_contribuinte set cpfcnpj_invalido = null"
        Else
            cmd.CommandText = "update tb_contribuinte set cpfcnpj_invalido = null where codigo >= @CadastroInicial and codigo <= @CadastroFinal"
        End If
        cmd.Parameters.AddWithValue("@CadastroInicial", CadastroInicial)
        cmd.Parameters.AddWithValue("@CadastroFinal", cadastroFinal)
        cmd.Connection = conn

        ' Opens the shared connection only when closed and closes it afterwards, so each call
        ' leaves conn closed.
        If conn.State = ConnectionState.Closed Then conn.Open()

        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub AtualizarContrib(ByVal codigo As Double)

        Dim cmd As New SqlCommand("", conn)
        ' The Double code is concatenated into the update text.
        cmd.CommandText = "update tb_contribuinte set cpfcnpj_invalido ='S' where codigo = " & codigo
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()

        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Private Sub FrmRelContribuintes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaSistema()
        ' Clears the combo's selection after binding, so the report starts with no system filter
        ' unless one is chosen.
        CmbSistema.SelectedValue = -1
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged

    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        ' Delete clears the selection, which empties wsistema on the next report.
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub
End Class
