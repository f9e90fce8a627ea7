' Reads and writes the one row per year of tb_parametros through the shared connection conn: each
' method that runs its own command opens it only when closed and closes it after. The navigation
' methods look up a year with one scalar query and hand it to Carregar, which first resets the
' form with limpar and then copies the row's columns into FrmParametros. Gravar pairs the Colunas
' array with its own values array by position and asks VerificaChave whether to update or insert.
' BuscaParametrosSistema is Shared and touches no form, so it can run before any parameters screen
' exists.
Imports System.Data.SqlClient

''' <summary>
''' The system parameters of each year (tb_parametros, one row a year) for FrmParametros, whose
''' default instance it fills and reads: browse, search, save, delete; and BuscaParametrosSistema,
''' which loads the year's row into the CadSis globals the other screens read.
''' </summary>
Public Class dbParametros

    ''' <summary>
    ''' The columns Gravar writes, in the order of its parameters (from the exercício on).
    ''' </summary>
    Private Shared ReadOnly Colunas As String() = {"exercicio", "tipo_correcao", "juros_moratorio", "juros_m_parcela",
        "base_legal_parcelamento", "condicoes_parcelamento", "texto_certidao_negativa", "texto_certidao_positiva",
        "texto_multa_juros", "texto_rodape_certidao", "texto_paragrafo_ini_peticao", "cabecalho_peticao", "rodape_peticao",
        "cabecalho_notificacao", "rodape_notificacao", "acumula_multa", "texto_certidao_alteracao", "desconto_parcela_unica",
        "texto_recebimento_alvara", "tributo_certidao", "valor_certidao", "tributo_alvara", "valor_alvara",
        "texto_certidao_negativa_contribuinte", "daf_origem", "param_parc_dam", "mensagem_dam", "calc_mobil_propor",
        "calculo_agua", "minimo_agua", "parcelamento_fatura_agua", "vinculo_agua", "fiscal_razao_bloq",
        "cadlig_herdar_debito", "cep_unico", "alvara_sistema", "alvara_tributo", "codbar_inativo", "agua_contrib_usuario",
        "processo_automatico", "classitemfiscal", "honorarios_parc", "honorarios_dam", "valor_honorarios_porc",
        "protesto_baixa_automatica", "protesto_id_banco_baixa"}

    ''' <summary>
    ''' The combo's ValueMember is tributo, so the SelectedValue that Carregar sets from
    ''' tributo_certidao can only pick an item once this list is bound.
    ''' </summary>
    Public Sub AlimentaTributo()
        FrmParametros.CmbTributoCertidao.DataSource = TributosDiversos()
        FrmParametros.CmbTributoCertidao.DisplayMember = "coluna12"
        FrmParametros.CmbTributoCertidao.ValueMember = "tributo"
    End Sub

    ''' <summary>
    ''' Each combo gets its own DataView from a fresh query, so choosing a tribute in one does not
    ''' move the selection of the other, as two combos bound to the same view would.
    ''' </summary>
    Public Sub AlimentaTributoAlvara()
        FrmParametros.CmbTributoAlvara.DataSource = TributosDiversos()
        FrmParametros.CmbTributoAlvara.DisplayMember = "coluna12"
        FrmParametros.CmbTributoAlvara.ValueMember = "tributo"
    End Sub

    ''' <summary>The year's tributes of the miscellaneous revenues (sistema 6), whose guides the certificates and permits issue.</summary>
    Private Function TributosDiversos() As DataView
        Dim ds As New DataSet
        Try
            ' The display text joins code and description, so a tribute 12 described as Certidão
            ' shows as "12 - Certidão". Only the tributes of WkExercicio, the year in use, are
            ' listed.
            Dim da As New SqlDataAdapter("SELECT tributo,(cast(tributo as varchar) + ' - ' + cast(descricao as varchar)) as coluna12 FROM tb_tributos where exercicio = @exercicio and sistema = 6 order by descricao", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.Fill(ds)
        Catch ex As Exception
            ' When the query fails, an empty table is added so that Tables(0) below still exists
            ' and the combo gets an empty list instead of an exception.
            ds.Tables.Add()
        End Try
        Return ds.Tables(0).DefaultView
    End Function

    ''' <summary>
    ''' Carregar calls this before filling anything, so columns that the loaded year leaves NULL do
    ''' not keep values from the year shown before.
    ''' </summary>
    Public Sub limpar()
        With FrmParametros
            For Each caixa As TextBox In {.TxtExercicio, .TxtBase_legal_parcelamento, .TxtCondicoes_parcelamento, .TxtParcelamento_juros_m_parcela,
                    .TxtTexto_Certidao_Negativa, .TxtTextoCertidaoPositiva, .TxtTextoMulta_Juros, .TxtTexto_Rodape_Certidao, .TxtTextoParagrafoIniPeti,
                    .TxtCabecalho_Peticao, .TxtRodapePeticao, .TxtCabecalho_Notific, .TxtRodape_Notific, .txtCertidaoAlteracao, .txtRecimentoAlvara,
                    .TxtTexto_Certidao_Negativa_Contribuinte, .TxtMensagemDam, .TxtAlvaraSistema, .TxtAlvaraTributo, .TxtProtestoIDBancoBaixa}
                caixa.Text = ""
            Next
            ' Money boxes start at "0,00", the same text Carregar shows for a NULL amount.
            .TxtParcelamento_juros_moratorio.Text = "0,00"
            .TxtValorCertidoes.Text = "0,00"
            .TxtValorAlvara.Text = "0,00"
            .TxtValorHonorarios.Text = "0,00"
            .TxtMinimoAgua.Text = "0"
            For Each combo As ComboBox In {.CmbTipo_correcao, .CmbAcumulaMulta, .CmbTributoCertidao, .CmbTributoAlvara, .CmbCalculoAgua, .CmbParcFaturaAgua,
                    .CmbVinculoAgua, .CmbFiscalRazaoBloq, .CmbCadligHerdar, .CmbCepUnico, .CmbCodBar, .CmbContribUsuario, .CmbProcessoAutomatico,
                    .CmbHonorariosParc, .CmbHonorariosDAM, .CmbProtestoBaixaAut}
                ' Text is cleared as well because Carregar writes several of these combos through
                ' Text, which can hold a value that is not one of the items.
                combo.SelectedIndex = -1
                combo.Text = ""
            Next
            ' These radio defaults are the same options that Carregar's Else branches choose, so a
            ' NULL or unknown column looks the same as a cleared form.
            .rbNao.Checked = True
            .RaDafFiscal.Checked = True
            .RaNaoDAM.Checked = True
            .RaMobilProporNao.Checked = True
            .RaClassItemFiscalA.Checked = True
        End With
    End Sub

    ''' <summary>
    ''' Returns the number of rows for the year, as an Object with no declared type, which Gravar
    ''' compares with 0. Val takes the leading number of the text, so "2024" gives 2024 and text
    ''' with no digits gives 0.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As String)
        Dim cmd As New SqlCommand("Select count(*) from tb_parametros where exercicio = @exercicio", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(Val(exercicio))
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registros As Integer = cmd.ExecuteScalar
        conn.Close()
        Return registros
    End Function

    ''' <summary>
    ''' Removes every row of the year; nothing checks first whether one existed.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As String)
        Dim cmd As New SqlCommand("delete from tb_parametros where exercicio = @exercicio", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(Val(exercicio))
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Saves the year's row: an update when the year has one, else an insert. Empty texts are
    ''' stored as NULL.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal tipo_correcao As Integer, ByVal juros_moratorio As Decimal, ByVal juros_m_parcela As Integer,
                      ByVal base_legal_parcelamento As String, ByVal condicoes_parcelamento As String, ByVal texto_certidao_negativa As String,
                      ByVal texto_certidao_positiva As String, ByVal texto_multa_juros As String, ByVal texto_rodape_certidao As String,
                      ByVal texto_paragrafo_ini_peticao As String, ByVal cabecalho_peticao As String, ByVal rodape_peticao As String,
                      ByVal cabecalho_notificacao As String, ByVal rodape_notificacao As String, ByVal acumula_multa As String,
                      ByVal texto_certidao_alteracao As String, ByVal desconto_parcela_unica As String, ByVal texto_recebimento_alvara As String,
                      ByVal tributo_certidao As Object, ByVal valor_certidao As Decimal, ByVal tributo_alvara As Object, ByVal valor_alvara As Decimal,
                      ByVal texto_certidao_negativa_contribuinte As String, ByVal daf_origem As String, ByVal param_parc_dam As String,
                      ByVal mensagem_dam As String, ByVal calc_mobil_propor As String, ByVal calculo_agua As String, ByVal minimo_agua As String,
                      ByVal parcelamento_fatura_agua As String, ByVal vinculo_agua As String, ByVal fiscal_razao_bloq As String,
                      ByVal cadlig_herdar_debito As String, ByVal cep_unico As String, ByVal alvara_sistema As String, ByVal alvara_tributo As String,
                      ByVal codbar_inativo As String, ByVal agua_contrib_usuario As String, ByVal processo_automatico As String,
                      ByVal classitemfiscal As String, ByVal honorarios_parc As String, ByVal honorarios_dam As String,
                      ByVal valor_honorarios_porc As Decimal, ByVal protesto_baixa_automatica As String, ByVal protesto_id_banco_baixa As String)
        ' Must keep exactly the order of Colunas: the loop below binds valores(i) to Colunas(i),
        ' so a value added here at another position would be written into the wrong column. The
        ' three text boxes that hold numbers pass through Numero.
        Dim valores As Object() = {exercicio, tipo_correcao, juros_moratorio, juros_m_parcela, base_legal_parcelamento, condicoes_parcelamento,
            texto_certidao_negativa, texto_certidao_positiva, texto_multa_juros, texto_rodape_certidao, texto_paragrafo_ini_peticao,
            cabecalho_peticao, rodape_peticao, cabecalho_notificacao, rodape_notificacao, acumula_multa, texto_certidao_alteracao,
            desconto_parcela_unica, texto_recebimento_alvara, tributo_certidao, valor_certidao, tributo_alvara, valor_alvara,
            texto_certidao_negativa_contribuinte, daf_origem, param_parc_dam, mensagem_dam, calc_mobil_propor, calculo_agua,
            Numero(minimo_agua), parcelamento_fatura_agua, vinculo_agua, fiscal_razao_bloq, cadlig_herdar_debito, cep_unico,
            Numero(alvara_sistema), Numero(alvara_tributo), codbar_inativo, agua_contrib_usuario, processo_automatico, classitemfiscal,
            honorarios_parc, honorarios_dam, valor_honorarios_porc, protesto_baixa_automatica, protesto_id_banco_baixa}
        Dim cmd As New SqlCommand("", conn)
        ' VerificaChave opens and closes conn on its own, which is why the connection is opened
        ' again before the command runs.
        If VerificaChave(exercicio) > 0 Then
            ' Skip(1) leaves exercicio out of the SET list, yet the loop still adds @exercicio,
            ' which the WHERE clause uses. With two columns this would read "UPDATE tb_parametros
            ' SET tipo_correcao=@tipo_correcao WHERE exercicio = @exercicio".
            cmd.CommandText = "UPDATE tb_parametros SET " & String.Join(",", Colunas.Skip(1).Select(Function(c) c & "=@" & c)) & " WHERE exercicio = @exercicio"
        Else
            cmd.CommandText = "INSERT INTO tb_parametros (" & String.Join(",", Colunas) & ") VALUES (" & String.Join(",", Colunas.Select(Function(c) "@" & c)) & ")"
        End If
        For i = 0 To Colunas.Length - 1
            Dim v As Object = valores(i)
            ' Only Nothing and the empty string become NULL. Numbers are stored as they are, 0
            ' included, and a tributo passed as Nothing because no item was chosen also becomes
            ' NULL.
            If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then v = DBNull.Value
            cmd.Parameters.AddWithValue("@" & Colunas(i), v)
        Next
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>A number typed in a text box, or NULL when it holds none.</summary>
    Private Shared Function Numero(ByVal texto As String) As Object
        ' "150" gives 150, and "" or "abc" give NULL. CInt rounds a fractional entry to a whole
        ' number.
        If IsNumeric(texto) Then Return CInt(texto)
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' limpar runs before the row count is checked, so asking for a year without a row leaves a
    ''' cleared form.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer)
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("Select * from tb_parametros where exercicio = @exercicio", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.Fill(dt)
        limpar()
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dr As DataRow = dt.Rows(0)
        ' texto turns NULL into "", because DBNull's ToString is empty. dinheiro shows NULL as
        ' "0,00" and formats other amounts with the current culture, so 1234.5 shows as "1.234,50"
        ' under a Brazilian culture.
        Dim texto = Function(coluna As String) dr(coluna).ToString
        Dim dinheiro = Function(coluna As String) If(IsDBNull(dr(coluna)), "0,00", Format(CDec(dr(coluna)), "#,##0.00"))
        With FrmParametros
            .TxtExercicio.Text = texto("exercicio")
            ' The stored number is used as the position in the combo's item list, so 0 selects the
            ' first item; a NULL keeps the -1 that limpar set.
            If Not IsDBNull(dr("tipo_correcao")) Then .CmbTipo_correcao.SelectedIndex = CInt(dr("tipo_correcao"))
            .TxtParcelamento_juros_moratorio.Text = dinheiro("juros_moratorio")
            .TxtParcelamento_juros_m_parcela.Text = texto("juros_m_parcela")
            .TxtBase_legal_parcelamento.Text = texto("base_legal_parcelamento")
            .TxtCondicoes_parcelamento.Text = texto("condicoes_parcelamento")
            .TxtTexto_Certidao_Negativa.Text = texto("texto_certidao_negativa")
            .TxtTextoCertidaoPositiva.Text = texto("texto_certidao_positiva")
            .TxtTextoMulta_Juros.Text = texto("texto_multa_juros")
            .TxtTexto_Rodape_Certidao.Text = texto("texto_rodape_certidao")
            .TxtTextoParagrafoIniPeti.Text = texto("texto_paragrafo_ini_peticao")
            .TxtCabecalho_Peticao.Text = texto("cabecalho_peticao")
            .TxtRodapePeticao.Text = texto("rodape_peticao")
            .TxtCabecalho_Notific.Text = texto("cabecalho_notificacao")
            .TxtRodape_Notific.Text = texto("rodape_notificacao")
            .CmbAcumulaMulta.Text = texto("acumula_multa")
            .txtCertidaoAlteracao.Text = texto("texto_certidao_alteracao")
            ' Only the exact text "Sim" checks rbSim; NULL or any other value checks rbNao.
            If texto("desconto_parcela_unica") = "Sim" Then .rbSim.Checked = True Else .rbNao.Checked = True
            .txtRecimentoAlvara.Text = texto("texto_recebimento_alvara")
            ' The stored code is matched against the tributo values that AlimentaTributo bound. A
            ' code that is not in this year's list leaves no item chosen.
            If Not IsDBNull(dr("tributo_certidao")) Then .CmbTributoCertidao.SelectedValue = dr("tributo_certidao")
            .TxtValorCertidoes.Text = dinheiro("valor_certidao")
            If Not IsDBNull(dr("tributo_alvara")) Then .CmbTributoAlvara.SelectedValue = dr("tributo_alvara")
            .TxtValorAlvara.Text = dinheiro("valor_alvara")
            .TxtTexto_Certidao_Negativa_Contribuinte.Text = texto("texto_certidao_negativa_contribuinte")
            ' As with the radios above, only the exact stored text picks the first option
            ' ("Contribuinte" here, "S" for the two below, "N" for classitemfiscal), and anything
            ' else falls to the other option.
            If texto("daf_origem") = "Contribuinte" Then .RaDAFContrib.Checked = True Else .RaDafFiscal.Checked = True
            If texto("param_parc_dam") = "S" Then .RaSimDAM.Checked = True Else .RaNaoDAM.Checked = True
            .TxtMensagemDam.Text = texto("mensagem_dam")
            If texto("calc_mobil_propor") = "S" Then .RaMobilProporSim.Checked = True Else .RaMobilProporNao.Checked = True
            .CmbCalculoAgua.Text = texto("calculo_agua")
            ' A NULL minimum shows "0", the same text limpar puts in the box, rather than an empty
            ' box.
            .TxtMinimoAgua.Text = If(IsDBNull(dr("minimo_agua")), "0", texto("minimo_agua"))
            .CmbParcFaturaAgua.Text = texto("parcelamento_fatura_agua")
            .CmbVinculoAgua.Text = texto("vinculo_agua")
            .CmbFiscalRazaoBloq.Text = texto("fiscal_razao_bloq")
            .CmbCadligHerdar.Text = texto("cadlig_herdar_debito")
            .CmbCepUnico.Text = texto("cep_unico")
            .TxtAlvaraSistema.Text = texto("alvara_sistema")
            .TxtAlvaraTributo.Text = texto("alvara_tributo")
            .CmbCodBar.Text = texto("codbar_inativo")
            .CmbContribUsuario.Text = texto("agua_contrib_usuario")
            .CmbProcessoAutomatico.Text = texto("processo_automatico")
            If texto("classitemfiscal") = "N" Then .RaClassItemFiscalN.Checked = True Else .RaClassItemFiscalA.Checked = True
            .CmbHonorariosParc.Text = texto("honorarios_parc")
            .CmbHonorariosDAM.Text = texto("honorarios_dam")
            .TxtValorHonorarios.Text = dinheiro("valor_honorarios_porc")
            .CmbProtestoBaixaAut.Text = texto("protesto_baixa_automatica")
            .TxtProtestoIDBancoBaixa.Text = texto("protesto_id_banco_baixa")
        End With
    End Sub

    Public Sub MovePrimeiro()
        Mover("Select top 1 exercicio from tb_parametros order by exercicio", Nothing)
    End Sub

    Public Sub MoveUltimo()
        Mover("Select top 1 exercicio from tb_parametros order by exercicio desc", Nothing)
    End Sub

    ''' <summary>
    ''' Steps to the nearest existing year above the one given and skips gaps: with rows for 2021
    ''' and 2023, moving on from 2021 loads 2023.
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As String)
        Mover("Select top 1 exercicio from tb_parametros where exercicio > @exercicio order by exercicio", exercicio)
    End Sub

    ''' <summary>
    ''' Steps to the nearest existing year below the one given; from the lowest year nothing is
    ''' found and the form keeps its values.
    ''' </summary>
    Public Sub moveanterior(ByVal exercicio As String)
        Mover("Select top 1 exercicio from tb_parametros where exercicio < @exercicio order by exercicio desc", exercicio)
    End Sub

    ''' <summary>Loads the year the query finds; with none the form stays as it is.</summary>
    Private Sub Mover(ByVal sql As String, ByVal exercicio As String)
        Dim cmd As New SqlCommand(sql, conn)
        ' Only the next and previous queries have an @exercicio placeholder, so the first and last
        ' queries pass Nothing and get no parameter.
        If exercicio IsNot Nothing Then cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(Val(exercicio))
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' ExecuteScalar returns Nothing when the query finds no row, and DBNull when it finds a
        ' NULL value. Both cases are checked, so the call simply does nothing.
        Dim achado As Object = cmd.ExecuteScalar
        conn.Close()
        If achado IsNot Nothing AndAlso Not IsDBNull(achado) Then Carregar(CInt(achado))
    End Sub

    ''' <summary>
    ''' Shows only a few summary columns of the year's row. Any error is reported in a message box
    ''' and leaves the grid as it was.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As String)
        Try
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter("Select exercicio, tipo_correcao, acumula_multa, calculo_agua, daf_origem from tb_parametros where exercicio = @exercicio order by exercicio", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(Val(exercicio))
            da.Fill(dt)
            grid.DataSource = dt
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the year's parameters into the CadSis globals that the screens and the money rules
    ''' read (correction type, fines piling up, CEP of the entity, links required, certificate and
    ''' permit guides). A year without parameters leaves them as they are.
    ''' </summary>
    Public Shared Sub BuscaParametrosSistema(ByVal exercicio As Integer)
        ' Reads the row on the given connection without touching any form, so it works whether or
        ' not FrmParametros is open.
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("Select * from tb_parametros where exercicio = @exercicio", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dr As DataRow = dt.Rows(0)
        ' numero treats NULL as 0, so a year with no tributo_certidao sets WkGeralTribCertidao to
        ' 0 and a NULL valor_certidao sets WkGeralValorCertidao to 0. CInt on the decimal rounds
        ' to a whole number.
        Dim numero = Function(coluna As String) If(IsDBNull(dr(coluna)), 0D, CDec(dr(coluna)))
        WkTipoCorrecao = CInt(numero("tipo_correcao"))
        ' These text globals receive "" for a NULL column, because DBNull's ToString is empty.
        WkAcumulaMulta = dr("acumula_multa").ToString
        WkCep_Unico = dr("cep_unico").ToString
        WkVinculo_Agua = dr("vinculo_agua").ToString
        WkFiscal_Razao_Bloq = dr("fiscal_razao_bloq").ToString
        WkGeralTribCertidao = CInt(numero("tributo_certidao"))
        WkGeralValorCertidao = numero("valor_certidao")
        WkGeralTribAlvara = CInt(numero("tributo_alvara"))
        WkGeralValorAlvara = numero("valor_alvara")
    End Sub

End Class
