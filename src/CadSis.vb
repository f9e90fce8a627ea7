' Holds the shared state and helpers of a desktop application that works mostly against one SQL
' Server database. This covers the connections, session and configuration values read from the
' registry and from parameter tables, and helpers for toolbar and panel state, grid styling, a
' CRC, a key-to-date routine and report header and footer tables. busca_parametros_inicial has to
' run first, because it builds the connection string that the query routines here use through the
' shared conn. Each routine that calls ExecuteScalar or ExecuteNonQuery opens conn only when it is
' closed and closes it again on its normal path. The adapter-based routines leave opening and
' closing to Fill. Results come back partly as return values and partly through the public Wk
' globals, which other code reads later.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient

Module CadSis
    '-----------------------------------------------------------------------------------------------------
    ' MÓDULO UTILIZADO PARA REALIZAR TODO O ACESSO AOS BANCOS DE DADOS !
    '-----------------------------------------------------------------------------------------------------
    Public conn As New SqlConnection
    ''' <summary>
    ''' MySQL connection whose connection string ConectaInternet rebuilds and checks by opening and
    ''' closing it.
    ''' </summary>
    Public conn_internet As New MySqlConnection
    ''' <summary>
    ''' Receives its connection string from parametros_inicial_PDF. That string uses the same
    ''' registry server settings as conn but a fixed catalog name.
    ''' </summary>
    Public connPDF As New SqlConnection
    ''' <summary>
    ''' Gets the same connection string as conn in busca_parametros_inicial, so it is a second,
    ''' separate SqlConnection object on the same database.
    ''' </summary>
    Public conn_temp As New SqlConnection
    ''' <summary>
    ''' Built by busca_parametros_inicial and also copied into rel_caminho there.
    ''' </summary>
    Public StringConexao As String
    ''' <summary>
    ''' Built by parametros_inicial_PDF and assigned to connPDF.
    ''' </summary>
    Public StringConexao_PDF As String
    Public StringInternet As String = ""
    Public desconto_parc_unica As String = ""
    '-----------------------------------------------------------------------------------------------------
    Public WIContribAnterior As Integer = 0 ' utilizada para alterar o contribuinte financeiro
    Public WIContribAtual As Integer = 0
    ''' <summary>
    ''' Display label set by busca_parametros_inicial: fixed text for integrated security, or "IP"
    ''' followed directly by the server value otherwise.
    ''' </summary>
    Public WIconexaoIP As String = ""
    Public rel_caminho As String
    ''' <summary>
    ''' Filled from the "caminhorel" registry value by busca_parametros_inicial, with "" when the
    ''' value is missing.
    ''' </summary>
    Public wk_caminho_rel As String = ""
    '-----------------------------------------------------------------------------------------------------
    Public WkUsuario As String
    Public WkCodUsuario As Integer
    Public WkAdm As String
    Public WkExercicio As Integer
    Public WkCodFirma As Integer
    ''' <summary>
    ''' Set first from the "versao" registry value in busca_parametros_inicial, and later
    ''' overwritten by VerificaVersao with the running assembly's version.
    ''' </summary>
    Public WkVersaoSistema As Double = 0
    Public WkVersaoSite As String
    Public WkVinculo_Agua As String
    Public WkCep_Unico As String
    Public WkCep_Empresa As String
    Public WkCidade_Empresa As String
    Public WkCidade_Empresa_Nome As String = ""
    Public WkUF_Empresa As String
    ''' <summary>
    ''' Module-wide list that starts empty and is shared by every caller of this module.
    ''' </summary>
    Public wGerarDebito As New ArrayList
    Public WkFiscal_Razao_Bloq As String
    Public WkDescricaoFirma As String = "" 'descrição da empresa'
    ''' <summary>
    ''' Latest closing date, set by VerificaMovimento through BuscaDataFechamento. It stays Nothing
    ''' when no closed, non-reversed movement exists.
    ''' </summary>
    Public WkEncerrado As Date?
    ''' <summary>
    ''' Opening date of the newest open movement, set by VerificaMovimento. Nothing means there is
    ''' no open movement.
    ''' </summary>
    Public WkMovimento As Date?
    Public WkLiberado As Date?
    ''' <summary>
    ''' Number of the open movement found by BuscaDataMovimento. It is reset to 0 whenever no open
    ''' movement exists.
    ''' </summary>
    Public WkCodigoMovimento As Integer = 0
    Public WkTipoCorrecao As Integer = 0
    Public WkAcumulaMulta As String = ""
    Public WkJuros_Parcelamento As Decimal = 0.0
    Public WkJuros_Parc_Parcela As Integer = 1
    '-----------------------------------------------------------------------------------------------------
    Public wautentic_terminal As String = ""
    Public wautentic_tipo As Integer = 0
    Public wautentic As Integer = 0
    Public wautentic_modelo As Integer = 0
    Public wautentic_porta As String = ""
    Public wsalto_imp As Integer = 0
    Public wIni_IdCaixa As String = ""
    Public wIni_AutenticaExt As Integer = 0
    '-----------------------------------------------------------------------------------------------------
    Public WKUfm As Decimal = 0.0
    '-----------------------------------------------------------------------------------------------------
    Public versaoUp As Boolean = False
    Public WkGeralTribCertidao As Integer = 0
    Public WkGeralValorCertidao As Decimal = 0.0
    Public WkGeralTribAlvara As Integer = 0
    Public WkGeralValorAlvara As Decimal = 0.0
    '---------------------------------------------------------------------
    'variavel de controle de utilização do formulario
    Public WkControlaFormulario As String = ""
    Public wkUsuarioAgua As String = ""
    'variaveis de utilizações API NOTAS ELETRONICAS
    Public GlVersaoNotaEletronica = "web"
    Public WkCadligHerdarDebito As String = ""
    ''' <summary>
    ''' wkAlvaraSistema through WkProcessoAutomatico are loaded from the parameter row of the
    ''' current WkExercicio by Verifica_AlvaraGuia. They keep these defaults until that routine
    ''' reads a row.
    ''' </summary>
    Public wkAlvaraSistema As Integer = 0
    Public wkAlvaraTributo As Integer = 0
    Public wkCodBarInativo As String = ""
    Public WkAguaContrib_Usuario As String = ""
    Public WkProcessoAutomatico As String = ""
    '-----------------
    Public WkClassItemFiscal As String = "A"
    '------------------------------------------------------------------------------------------------------
    Private WithEvents webclient1 As New Net.WebClient
    '------------------------------------------------------------------------------------------------------
    Public Function ObtemEnderecoIP() As String
        Dim ipAddr As Net.IPAddress
        ' Resolves the local host name and takes the first entry of AddressList. When the machine
        ' has several addresses, the resolver's ordering decides which one is returned. The
        ' address is rebuilt from the entry's numeric Address value and formatted with ToString.
        ipAddr = New System.Net.IPAddress(System.Net.Dns.GetHostByName(System.Net.Dns.GetHostName()).AddressList(0).Address)
        Return ipAddr.ToString
    End Function
    '------------------------------------------------------------------------------------------------------
    Public Function CalculateCRC16CCITT(ByVal data As String) As UShort
        ' Uses the CCITT parameters: polynomial 4129 (0x1021), start value 65535 (0xFFFF), bits
        ' processed most-significant first, and no final XOR. With these, the string "123456789"
        ' gives 0x29B1.
        Const Polynomial As UShort = 4129
        Dim result As UShort = 65535
        For Each bytedata As Char In data
            ' Each character's code is placed in the high byte before it is XORed in. Because the
            ' shift happens on a UShort, only the low 8 bits of each character code take part.
            result = result Xor (Convert.ToUInt16(bytedata) << 8)
            For i As Integer = 0 To 7
                ' Bit 15 is tested before the shift because the shift discards it. When it was
                ' set, the polynomial is XORed into the shifted value, which is the CRC's division
                ' step for that bit.
                If (result And &H8000) <> 0 Then
                    result = (result << 1) Xor Polynomial
                Else
                    result <<= 1
                End If
            Next
        Next
        ' An empty string skips the loop and returns the start value 65535.
        Return result
    End Function
    '------------------------------------------------------------------------------------------------------
    Public Sub ZebrarGrid(ByVal DataGrid As DataGridView)
        'MONTA COR DO GRID
        DataGrid.GridColor = Color.Blue
        'cor das letras
        DataGrid.DefaultCellStyle.ForeColor = Color.Black
        'cor das faixas do grid
        DataGrid.RowsDefaultCellStyle.BackColor = Color.PaleGreen
        ' Pale green default rows with white alternating rows give the striped look. Selection
        ' colours are set separately at the end.
        DataGrid.AlternatingRowsDefaultCellStyle.BackColor = Color.White
        'cor do grid depois das linhas e coluna
        DataGrid.GridColor = Color.White
        'cor do fundo do grid
        DataGrid.BackgroundColor = Color.White
        'selecao de multiplas linhas
        DataGrid.MultiSelect = False
        ' COR DE SELECÃO
        DataGrid.RowsDefaultCellStyle.SelectionBackColor = Color.PowderBlue
        DataGrid.RowsDefaultCellStyle.SelectionForeColor = Color.Black
    End Sub
    '------------------------------------------------------------------------------------------------------
    Public Function VerificaVersao()
        Try
            ' Downloads a version string from the URL stored in the registry, or from the built-in
            ' default URL when the setting is missing. The call blocks until the download
            ' completes.
            WkVersaoSite = webclient1.DownloadString(GetSetting("BWarrecadacao", "Padrao", "url_versao", "http://www.versao-sistema.example/versao_sis/versao.php"))
            ' Pumps pending window messages after the blocking download so the UI can repaint
            ' before the comparison.
            My.Application.DoEvents()
            ' A non-numeric reply (for example an error page) skips the comparison entirely, so
            ' versaoUp keeps its previous value.
            If IsNumeric(WkVersaoSite) Then
                Dim vs As Double = WkVersaoSite
                WkVersaoSistema = My.Application.Info.Version.ToString() 'versao DO SISTEMA 
                If vs > WkVersaoSistema Then
                    versaoUp = True
                Else
                    versaoUp = False
                End If
            End If
            ' Returns "" on every path, success or failure. Callers learn the outcome only through
            ' versaoUp and WkVersaoSite.
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------
    Public Function AtualizaContribuinteFinanceiro(ByVal sistema As Integer, ByVal cadastro As Double, ByVal contribanterior As Integer, ByVal contribatual As Integer)
        Try
            Dim sqlcomm As New SqlCommand("", conn)
            ' For any sistema other than 3, only rows of that exact sistema are updated. For
            ' sistema 3, the rows for that cadastro under sistemas 3, 4 and 8 are all moved to the
            ' new contribuinte together.
            If sistema <> 3 Then    'a 0 0 4 agua IMOVEL OU PROTOCOLO UNICO
                sqlcomm.CommandText = "update tb_cadastro_financeiro set contribuinte = " & contribatual & " " & _
                                      "WHERE sistema = " & sistema & " and seqsistema = " & cadastro
            Else
                sqlcomm.CommandText = "update tb_cadastro_financeiro set contribuinte = " & contribatual & " " & _
                                   "WHERE seqsistema = " & cadastro & " and (sistema = 3 or sistema = 4 OR SISTEMA = 8)"
            End If
            sqlcomm.Connection = conn
            ' Opens only when closed, so a caller that already holds conn open can share it; conn
            ' is closed afterwards either way.
            If conn.State = ConnectionState.Closed Then conn.Open()
            sqlcomm.ExecuteNonQuery()
            conn.Close()
            ' Returns "" on success and "Erro" on any exception, closing conn in both cases. The
            ' contribanterior argument is not used here.
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------
    Public Function Global_Verifica_Exclusao(ByVal sistema As Integer, ByVal cadastro As Double)
        Dim sqlcomm As New SqlCommand("", conn)
        Dim vprocessa As Integer = 0
        ' Counts the financial rows linked to this sistema and cadastro. A count above 0 tells the
        ' caller that linked rows exist.
        sqlcomm.CommandText = "Select count(*) from tb_cadastro_financeiro " & _
                              "WHERE sistema = " & sistema & " and seqsistema = " & cadastro
        sqlcomm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' There is no Try block here, so a database error reaches the caller instead of being
        ' turned into a count.
        vprocessa = sqlcomm.ExecuteScalar
        conn.Close()
        Return vprocessa
    End Function
    '------------------------------------------------------------------------------------------------------
    Public Function Verifica_NotaEletronica()
        Try
            Dim sqlcomm As New SqlCommand("", conn)
            Dim vprocessa As Integer = 0
            ' Looks for a marker row in the log table. Any matching row switches the result to
            ' "local"; zero rows give "web".
            sqlcomm.CommandText = "Select count(*) from web_tb_contribuinte_log where ip='conversão bw'"
            sqlcomm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vprocessa = sqlcomm.ExecuteScalar
            conn.Close()
            If vprocessa > 0 Then
                Return "local"
            Else
                Return "web"
            End If
        Catch ex As Exception
            ' Any failure, such as a missing table or an unreachable server, falls back to "web",
            ' the same value GlVersaoNotaEletronica starts with.
            Return "web"
        End Try
    End Function

    Public Function Verifica_AlvaraGuia()
        Try
            Dim dsA As New DataSet
            ' Reads the six per-year parameters for WkExercicio, so WkExercicio must already be
            ' set when this runs.
            Dim SQL = "select alvara_sistema,alvara_tributo,codbar_inativo,agua_contrib_usuario,processo_automatico,classitemfiscal from tb_parametros where exercicio = " & WkExercicio & ""

            Dim da = New SqlDataAdapter(SQL, conn)
            ' Fill opens and closes conn itself when it is closed. When no row exists for the
            ' year, the loop below does nothing and the globals keep their previous values.
            da.Fill(dsA)

            ' When several rows match, each one overwrites the globals in turn, so the last row
            ' returned wins.
            For Each row As DataRow In dsA.Tables(0).Rows
                If Not (IsDBNull(row("alvara_sistema"))) Then
                    ' The column text is converted implicitly into the Integer global. A value
                    ' that does not convert throws, and the Catch below returns "" with only the
                    ' earlier fields updated.
                    wkAlvaraSistema = row("alvara_sistema").ToString
                Else
                    wkAlvaraSistema = 0
                End If
                If Not (IsDBNull(row("alvara_tributo"))) Then
                    wkAlvaraTributo = row("alvara_tributo").ToString
                Else
                    wkAlvaraTributo = 0
                End If
                If Not (IsDBNull(row("codbar_inativo"))) Then
                    wkCodBarInativo = row("codbar_inativo").ToString
                Else
                    wkCodBarInativo = ""
                End If
                If Not (IsDBNull(row("agua_contrib_usuario"))) Then
                    WkAguaContrib_Usuario = row("agua_contrib_usuario").ToString
                Else
                    WkAguaContrib_Usuario = ""
                End If
                If Not (IsDBNull(row("processo_automatico"))) Then
                    WkProcessoAutomatico = row("processo_automatico").ToString
                Else
                    WkProcessoAutomatico = ""
                End If
                If Not (IsDBNull(row("classitemfiscal"))) Then
                    WkClassItemFiscal = row("classitemfiscal").ToString
                Else
                    WkClassItemFiscal = "A" '' avista caso nao informado
                End If

            Next row

            ' Returns "" whether the load succeeded or failed, so callers cannot tell the two
            ' apart from the return value.
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function Verifica_CadligHerdarDebito()
        Try
            Dim sqlcomm As New SqlCommand("", conn)
            Dim resultado As String = ""
            ' Fetches the single flag for the current WkExercicio; only the first row's first
            ' column is read.
            sqlcomm.CommandText = "Select cadlig_herdar_debito from tb_parametros where exercicio = " & WkExercicio
            sqlcomm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' With no row for the year, ExecuteScalar gives Nothing, which is not DBNull, so
            ' Nothing is returned rather than "". conn is closed before returning.
            Dim valor As Object = sqlcomm.ExecuteScalar()
            conn.Close()
            ' A database NULL in the column is mapped to "", and any other value is returned as it
            ' came from the database.
            If IsDBNull(valor) = False Then
                Return valor
            Else
                Return ""
            End If

        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------
    Public Function ValidaData(ByVal textbox As TextBox, ByVal data As String) As Boolean
        ' Starts as True so that an empty or all-blank entry passes without a message.
        ValidaData = True
        If data.Trim() <> "" Then
            ' Requires both a value IsDate accepts in the current culture and exactly 10 trimmed
            ' characters. A date in a d/m/yyyy form without leading zeros is therefore rejected
            ' even though IsDate accepts it.
            If Not IsDate(data) Or data.Trim().Length <> 10 Then
                ' On rejection the box is cleared, the user is told, and focus returns to the box,
                ' so the caller only has to look at the False result.
                textbox.Clear()
                MsgBox("Data inválida!", MsgBoxStyle.Information)
                textbox.Focus()
                ValidaData = False
            End If
        End If
    End Function
    '------------------------------------------------------------------------------------------------------
    ' ************* verificando os parametros padroes INICIAL arquivo PDF
    Public Function parametros_inicial_PDF()
        Dim p_tipo As String = ""
        Dim p_ip As String = ""
        Dim p_base As String = ""
        Dim p_user As String = ""
        Dim p_senha As String = ""
        Dim caminhoEXE As String = Application.ExecutablePath
        Dim wkEscolha As Integer = 0
        wkEscolha = 0
        ' Finds ".EXE" in the executable path, ignoring case, and keeps the four characters just
        ' before it. For example, in C:\app\agua.exe the extension starts at position 12, so
        ' Mid(path, 8, 4) gives "agua".
        wkEscolha = InStr(1, caminhoEXE, ".EXE", CompareMethod.Text)
        If wkEscolha > 0 Then
            caminhoEXE = Mid(caminhoEXE, wkEscolha - 4, 4)
        End If

        ' Only an executable whose name ends in "agua" reads the second registry application
        ' section; every other name reads the first one.
        If caminhoEXE <> "agua" Then
            ' GetSetting returns the default 99 for any key that is missing, and tipo = 99 later
            ' signals that no configuration exists.
            p_tipo = GetSetting("BWarrecadacao", "Padrao", "tipo", 99)
            p_ip = GetSetting("BWarrecadacao", "Padrao", "ip", 99)
            p_base = GetSetting("BWarrecadacao", "Padrao", "base", 99)
            p_user = GetSetting("BWarrecadacao", "Padrao", "usuario", 99)
            p_senha = GetSetting("BWarrecadacao", "Padrao", "senha", 99)

        Else
            p_tipo = GetSetting("BWarrecadacaoagua", "Padrao", "tipo", 99)
            p_ip = GetSetting("BWarrecadacaoagua", "Padrao", "ip", 99)
            p_base = GetSetting("BWarrecadacaoagua", "Padrao", "base", 99)
            p_user = GetSetting("BWarrecadacaoagua", "Padrao", "usuario", 99)
            p_senha = GetSetting("BWarrecadacaoagua", "Padrao", "senha", 99)

        End If

        ' A tipo of 0 selects Windows integrated security. Any other tipo uses SQL logins whose
        ' stored user and password are passed through Crypt before being placed in the string.
        If p_tipo = 0 Then
            StringConexao_PDF = "Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=BWarrecadacao_pdf;Data Source=" & p_ip
        Else
            StringConexao_PDF = "Data Source=" & p_ip & ";Initial Catalog=BWarrecadacao_pdf;Persist Security Info=True;User ID=" & Crypt(p_user) & ";Password=" & Crypt(p_senha)
        End If

        ' The connection string is assigned before the 99 check below, so connPDF receives a
        ' string built from default values even when "Erro" is returned.
        connPDF.ConnectionString = StringConexao_PDF

        ' Returns "Erro" only when the tipo key is missing; other missing keys still produce a
        ' connection string built with 99 in their place.
        If p_tipo = 99 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function


    '==================================================================================
    ' ************* verificando os parametros padroes INICIAL 
    '==================================================================================
    Public Function busca_parametros_inicial()
        Dim p_tipo As String = ""
        Dim p_ip As String = ""
        Dim p_base As String = ""
        Dim p_user As String = ""
        Dim p_senha As String = ""
        Dim caminhoEXE As String = Application.ExecutablePath
        Dim wkEscolha As Integer = 0
        wkEscolha = 0
        wkEscolha = InStr(1, caminhoEXE, ".EXE", CompareMethod.Text)
        If wkEscolha > 0 Then
            caminhoEXE = Mid(caminhoEXE, wkEscolha - 4, 4)
        End If
        ' The same executable-name rule as in parametros_inicial_PDF picks the registry section,
        ' so both routines always read the same configuration.
        If caminhoEXE <> "agua" Then
            p_tipo = GetSetting("BWarrecadacao", "Padrao", "tipo", 99)
            p_ip = GetSetting("BWarrecadacao", "Padrao", "ip", 99)
            p_base = GetSetting("BWarrecadacao", "Padrao", "base", 99)
            p_user = GetSetting("BWarrecadacao", "Padrao", "usuario", 99)
            p_senha = GetSetting("BWarrecadacao", "Padrao", "senha", 99)
            ' Besides the connection data, this loads the stored version, the report path and the
            ' terminal and printing settings into the module globals. These values are loaded even
            ' when the routine then returns "Erro".
            WkVersaoSistema = GetSetting("BWarrecadacao", "Padrao", "versao", 0)
            wk_caminho_rel = GetSetting("BWarrecadacao", "Padrao", "caminhorel", "")
            wautentic_terminal = GetSetting("BWarrecadacao", "Padrao", "autenticadora", 99)
            wautentic_tipo = GetSetting("BWarrecadacao", "Padrao", "tipoautenticacao", 0)
            wautentic = GetSetting("BWarrecadacao", "Padrao", "autentic", 0)
            wsalto_imp = GetSetting("BWarrecadacao", "Padrao", "salto", 0)
            wautentic_modelo = GetSetting("BWarrecadacao", "Padrao", "modelo", 0)
            wautentic_porta = GetSetting("BWarrecadacao", "Padrao", "porta", "")
            wIni_IdCaixa = GetSetting("BWarrecadacao", "Padrao", "idcaixa", "")
            wIni_AutenticaExt = GetSetting("BWarrecadacao", "Padrao", "extorno", 0)
        Else
            p_tipo = GetSetting("BWarrecadacaoagua", "Padrao", "tipo", 99)
            p_ip = GetSetting("BWarrecadacaoagua", "Padrao", "ip", 99)
            p_base = GetSetting("BWarrecadacaoagua", "Padrao", "base", 99)
            p_user = GetSetting("BWarrecadacaoagua", "Padrao", "usuario", 99)
            p_senha = GetSetting("BWarrecadacaoagua", "Padrao", "senha", 99)
            WkVersaoSistema = GetSetting("BWarrecadacaoagua", "Padrao", "versao", 0)
            wk_caminho_rel = GetSetting("BWarrecadacaoagua", "Padrao", "caminhorel", "")
            wautentic_terminal = GetSetting("BWarrecadacaoagua", "Padrao", "autenticadora", 99)
            wautentic_tipo = GetSetting("BWarrecadacaoagua", "Padrao", "tipoautenticacao", 0)
            wautentic = GetSetting("BWarrecadacaoagua", "Padrao", "autentic", 0)
            wsalto_imp = GetSetting("BWarrecadacaoagua", "Padrao", "salto", 0)
            wautentic_modelo = GetSetting("BWarrecadacaoagua", "Padrao", "modelo", 0)
            wautentic_porta = GetSetting("BWarrecadacaoagua", "Padrao", "porta", "")
            wIni_IdCaixa = GetSetting("BWarrecadacaoagua", "Padrao", "idcaixa", "")
            wIni_AutenticaExt = GetSetting("BWarrecadacaoagua", "Padrao", "extorno", 0)
        End If

        ' A missing tipo key returns "Erro" before any connection string is built, so conn and
        ' conn_temp keep whatever string they had before.
        If p_tipo = 99 Then
            Return "Erro"
        Else
            If p_tipo = 0 Then
                ' In integrated mode the catalog name is wrapped in single quotes, while the
                ' SQL-login branch below passes it unquoted.
                StringConexao = "Integrated Security=SSPI;Persist Security Info=False;Initial Catalog='" + p_base + "';Data Source=" + p_ip
            Else
                StringConexao = "Data Source=" & p_ip & ";Initial Catalog=" & p_base & ";Persist Security Info=True;User ID=" & Crypt(p_user) & ";Password=" & Crypt(p_senha)
            End If
            ' The label ignores p_ip in integrated mode and always reads localhost. In SQL-login
            ' mode "IP" is joined to the server value with no separator.
            If p_tipo = 0 Then
                WIconexaoIP = "IP: localhost"
            Else
                WIconexaoIP = "IP" + p_ip
            End If
            rel_caminho = StringConexao
            ' A SqlConnection refuses a new ConnectionString while it is open, so conn and
            ' conn_temp must be closed when this runs. The other routines here leave conn closed
            ' after their work.
            conn.ConnectionString = StringConexao
            conn_temp.ConnectionString = StringConexao
            Return ""
        End If
    End Function

    ' **************** aqui fazemos com que fique habilitado o botao no inicio do programa
    ' **************** aqui fazemos com que fique habilitado o botao no inicio do programa
    Public Sub BotaoInicio(ByVal TBarra As ToolStrip, ByVal Frame As Panel)
        ' The toolbar must have at least 11 items in the order shown in these comments. This
        ' "browse" state allows everything except Save and Undo, and the panel is locked for
        ' reading.
        TBarra.Items(0).Enabled = True      ' INICIO
        TBarra.Items(1).Enabled = True      ' NOVO
        TBarra.Items(2).Enabled = False     ' SALVAR
        TBarra.Items(3).Enabled = True      ' ALTERAR
        TBarra.Items(4).Enabled = False     ' DESFAZER
        TBarra.Items(5).Enabled = True      ' EXCLUIR
        TBarra.Items(6).Enabled = True      ' PRIMEIRO
        TBarra.Items(7).Enabled = True      ' ULTIMO
        TBarra.Items(8).Enabled = True      ' PROXIMO
        TBarra.Items(9).Enabled = True      ' ANTERIOR
        TBarra.Items(10).Enabled = True      ' CONSULTAR
        SetTravar(Frame)
    End Sub

    Public Sub BotaoInicioFiscal(ByVal TBarra As ToolStrip, ByVal Frame As Panel)
        ' Unlike BotaoInicio, this disables every button except index 5 (EXCLUIR), which keeps
        ' whatever state it already had, and then locks the panel.
        TBarra.Items(0).Enabled = False      ' INICIO
        TBarra.Items(1).Enabled = False      ' NOVO
        TBarra.Items(2).Enabled = False      ' SALVAR
        TBarra.Items(3).Enabled = False      ' ALTERAR
        TBarra.Items(4).Enabled = False      ' DESFAZER
        TBarra.Items(6).Enabled = False      ' PRIMEIRO
        TBarra.Items(7).Enabled = False      ' ULTIMO
        TBarra.Items(8).Enabled = False      ' PROXIMO
        TBarra.Items(9).Enabled = False      ' ANTERIOR
        TBarra.Items(10).Enabled = False      ' CONSULTAR
        SetTravar(Frame)
    End Sub

    ' *********** VIRA ReadOnly 
    ' **************** aqui fazemos com que fique habilitado o botao no inicio do programa
    Public Sub SetTravar(ByVal painel As Panel)
        ' Walks only two levels below the panel: the panel's own children, and the children of any
        ' Panel, GroupBox or TabControl among them, plus one more level inside each TabPage.
        ' Controls nested deeper, and container types other than these three, are not visited.
        Dim lista2 As Control
        ' aqui chamamos a unica matiz pegando informaçoes
        For Each lista2 In painel.Controls
            ' Text inputs are set to ReadOnly rather than disabled, so their text can still be
            ' selected and copied. Combo boxes, buttons, tab pages and date pickers are disabled
            ' instead.
            If TypeOf lista2 Is Panel Then
                For Each controleFilho As Control In lista2.Controls
                    If TypeOf controleFilho Is TextBox Then CType(controleFilho, TextBox).ReadOnly = True
                    If TypeOf controleFilho Is MaskedTextBox Then CType(controleFilho, MaskedTextBox).ReadOnly = True
                    If TypeOf controleFilho Is ComboBox Then CType(controleFilho, ComboBox).Enabled = False
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = False
                    If TypeOf controleFilho Is Button Then CType(controleFilho, Button).Enabled = False
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = False
                    If TypeOf controleFilho Is DateTimePicker Then CType(controleFilho, DateTimePicker).Enabled = False
                Next
            End If
            If TypeOf lista2 Is GroupBox Then
                For Each controleFilho As Control In lista2.Controls
                    If TypeOf controleFilho Is TextBox Then CType(controleFilho, TextBox).ReadOnly = True
                    If TypeOf controleFilho Is MaskedTextBox Then CType(controleFilho, MaskedTextBox).ReadOnly = True
                    If TypeOf controleFilho Is ComboBox Then CType(controleFilho, ComboBox).Enabled = False
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = False
                    If TypeOf controleFilho Is Button Then CType(controleFilho, Button).Enabled = False
                    If TypeOf controleFilho Is DateTimePicker Then CType(controleFilho, DateTimePicker).Enabled = False
                Next
            End If
            ' A TabControl's direct children are its TabPages. Each page is disabled, and its own
            ' children are also made read-only or disabled so they stay locked when the page is
            ' re-enabled on its own.
            If TypeOf lista2 Is TabControl Then
                For Each controleFilho As Control In lista2.Controls
                    If TypeOf controleFilho Is TextBox Then CType(controleFilho, TextBox).ReadOnly = True
                    If TypeOf controleFilho Is MaskedTextBox Then CType(controleFilho, MaskedTextBox).ReadOnly = True
                    If TypeOf controleFilho Is ComboBox Then CType(controleFilho, ComboBox).Enabled = False
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = False
                    If TypeOf controleFilho Is Button Then CType(controleFilho, Button).Enabled = False
                    If TypeOf controleFilho Is DateTimePicker Then CType(controleFilho, DateTimePicker).Enabled = False
                    If TypeOf controleFilho Is TabPage Then
                        For Each controleNeto As Control In controleFilho.Controls
                            If TypeOf controleNeto Is TextBox Then CType(controleNeto, TextBox).ReadOnly = True
                            If TypeOf controleNeto Is MaskedTextBox Then CType(controleNeto, MaskedTextBox).ReadOnly = True
                            If TypeOf controleNeto Is ComboBox Then CType(controleNeto, ComboBox).Enabled = False
                            If TypeOf controleNeto Is TabPage Then CType(controleNeto, TabPage).Enabled = False
                            If TypeOf controleNeto Is Button Then CType(controleNeto, Button).Enabled = False
                            If TypeOf controleNeto Is DateTimePicker Then CType(controleNeto, DateTimePicker).Enabled = False
                        Next
                    End If
                Next
            End If
            ' Direct children of the panel that are not containers are handled here; types not
            ' listed, such as labels, are left untouched.
            If TypeOf lista2 Is TextBox Then CType(lista2, TextBox).ReadOnly = True
            If TypeOf lista2 Is MaskedTextBox Then CType(lista2, MaskedTextBox).ReadOnly = True
            If TypeOf lista2 Is ComboBox Then CType(lista2, ComboBox).Enabled = False
            If TypeOf lista2 Is TabPage Then CType(lista2, TabPage).Enabled = False
            If TypeOf lista2 Is Button Then CType(lista2, Button).Enabled = False
            If TypeOf lista2 Is DateTimePicker Then CType(lista2, DateTimePicker).Enabled = False
        Next
    End Sub
    ' *********** RETORNA CORPO TEXTO
    Public Function CorpoDoTexto(ByVal tipo As String)
        Dim rtntexto As String = ""
        Dim DataSet1 As New DataSet
        Dim SqlAdapter1 As New SqlClient.SqlDataAdapter("Select texto from tb_corpotexto where tipo = @tipo", conn)
        ' The type is passed as a parameter, and a Nothing argument is sent as "". Fill opens and
        ' closes conn itself when it is closed.
        SqlAdapter1.SelectCommand.Parameters.Add("@tipo", SqlDbType.VarChar).Value = If(tipo, "")
        SqlAdapter1.Fill(DataSet1)  ' RESPONSAVEL POR REALIZAR A BUSCA DOS DADOS !!!!!
        ' Only the first matching row is used. No row, or a NULL texto, returns "", and a database
        ' error is not caught here.
        If DataSet1.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = DataSet1.Tables(0).Rows(0)
            If Not (IsDBNull(row("texto"))) Then
                rtntexto = row("texto").ToString
            End If
        End If
        Return rtntexto
    End Function
    ' **************** aqui fazemos  o DESTRAVAMENTO DO PAINEL
    ' ********************************************************
    ' ********************************************************
    ' ********************************************************
    ' ********************************************************

    Public Sub SetDestravar(ByVal painel As Panel)
        ' Mirror of SetTravar. It visits the same two levels and undoes each lock, so anything
        ' SetTravar reaches is unlocked again.
        Dim lista2 As Control
        For Each lista2 In painel.Controls
            If TypeOf lista2 Is Panel Then
                For Each controleFilho As Control In lista2.Controls
                    If TypeOf controleFilho Is TextBox Then CType(controleFilho, TextBox).ReadOnly = False
                    If TypeOf controleFilho Is MaskedTextBox Then CType(controleFilho, MaskedTextBox).ReadOnly = False
                    If TypeOf controleFilho Is ComboBox Then CType(controleFilho, ComboBox).Enabled = True
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = True
                    If TypeOf controleFilho Is Button Then CType(controleFilho, Button).Enabled = True
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = True
                    If TypeOf controleFilho Is DateTimePicker Then CType(controleFilho, DateTimePicker).Enabled = True
                Next
            End If
            If TypeOf lista2 Is GroupBox Then
                For Each controleFilho As Control In lista2.Controls
                    If TypeOf controleFilho Is TextBox Then CType(controleFilho, TextBox).ReadOnly = False
                    If TypeOf controleFilho Is MaskedTextBox Then CType(controleFilho, MaskedTextBox).ReadOnly = False
                    If TypeOf controleFilho Is ComboBox Then CType(controleFilho, ComboBox).Enabled = True
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = True
                    If TypeOf controleFilho Is Button Then CType(controleFilho, Button).Enabled = True
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = True
                    If TypeOf controleFilho Is DateTimePicker Then CType(controleFilho, DateTimePicker).Enabled = True
                Next
            End If
            If TypeOf lista2 Is TabControl Then
                For Each controleFilho As Control In lista2.Controls
                    If TypeOf controleFilho Is TextBox Then CType(controleFilho, TextBox).ReadOnly = False
                    If TypeOf controleFilho Is MaskedTextBox Then CType(controleFilho, MaskedTextBox).ReadOnly = False
                    If TypeOf controleFilho Is ComboBox Then CType(controleFilho, ComboBox).Enabled = True
                    If TypeOf controleFilho Is TabPage Then CType(controleFilho, TabPage).Enabled = True
                    If TypeOf controleFilho Is Button Then CType(controleFilho, Button).Enabled = True
                    If TypeOf controleFilho Is DateTimePicker Then CType(controleFilho, DateTimePicker).Enabled = True
                    If TypeOf controleFilho Is TabPage Then
                        For Each controleNeto As Control In controleFilho.Controls
                            If TypeOf controleNeto Is TextBox Then CType(controleNeto, TextBox).ReadOnly = False
                            If TypeOf controleNeto Is MaskedTextBox Then CType(controleNeto, MaskedTextBox).ReadOnly = False
                            If TypeOf controleNeto Is ComboBox Then CType(controleNeto, ComboBox).Enabled = True
                            If TypeOf controleNeto Is TabPage Then CType(controleNeto, TabPage).Enabled = True
                            If TypeOf controleNeto Is Button Then CType(controleNeto, Button).Enabled = True
                            If TypeOf controleNeto Is DateTimePicker Then CType(controleNeto, DateTimePicker).Enabled = True
                        Next
                    End If
                Next
            End If
            If TypeOf lista2 Is TextBox Then CType(lista2, TextBox).ReadOnly = False
            If TypeOf lista2 Is MaskedTextBox Then CType(lista2, MaskedTextBox).ReadOnly = False
            If TypeOf lista2 Is ComboBox Then CType(lista2, ComboBox).Enabled = True
            If TypeOf lista2 Is TabPage Then CType(lista2, TabPage).Enabled = True
            If TypeOf lista2 Is Button Then CType(lista2, Button).Enabled = True
            If TypeOf lista2 Is TabPage Then CType(lista2, TabPage).Enabled = True
            If TypeOf lista2 Is DateTimePicker Then CType(lista2, DateTimePicker).Enabled = True
        Next
    End Sub
    ' ****************** FAZ A VERIFICAÇÃO DO BOTÃO DO AUTÔMATO
    ' ****************** FAZ A VERIFICAÇÃO DO BOTÃO DO AUTÔMATO
    Public Sub BotaoNovoAlterar(ByVal TBarra As ToolStrip, ByVal Frame As Panel)
        ' Editing state: only Save (2) and Undo (4) stay enabled, so the user must save or undo
        ' before navigating. The panel is unlocked for input.
        TBarra.Items(0).Enabled = False     ' INICIO
        TBarra.Items(1).Enabled = False     ' NOVO
        TBarra.Items(2).Enabled = True      ' SALVAR
        TBarra.Items(3).Enabled = False     ' ALTERAR
        TBarra.Items(4).Enabled = True      ' DESFAZER
        TBarra.Items(5).Enabled = False     ' EXCLUIR
        TBarra.Items(6).Enabled = False     ' PRIMEIRO
        TBarra.Items(7).Enabled = False     ' ULTIMO
        TBarra.Items(8).Enabled = False     ' PROXIMO
        TBarra.Items(9).Enabled = False     ' ANTERIOR
        TBarra.Items(10).Enabled = False     ' CONSULTAR
        SetDestravar(Frame)
    End Sub
    ' ************** botao pesquisa travar
    ' ************** botao pesquisa travar
    Public Sub BotaoPesquisa(ByVal TBarra As ToolStrip, ByVal Frame As Panel)
        ' Search state: only Consultar (10) stays enabled, and the panel is locked, so only the
        ' search action is available.
        TBarra.Items(0).Enabled = False     ' INICIO
        TBarra.Items(1).Enabled = False     ' NOVO
        TBarra.Items(2).Enabled = False     ' SALVAR
        TBarra.Items(3).Enabled = False     ' ALTERAR
        TBarra.Items(4).Enabled = False     ' DESFAZER
        TBarra.Items(5).Enabled = False     ' EXCLUIR
        TBarra.Items(6).Enabled = False     ' PRIMEIRO
        TBarra.Items(7).Enabled = False     ' ULTIMO
        TBarra.Items(8).Enabled = False     ' PROXIMO
        TBarra.Items(9).Enabled = False     ' ANTERIOR
        TBarra.Items(10).Enabled = True      ' CONSULTAR
        SetTravar(Frame)
    End Sub

    Public Function VerificaMovimento()
        Dim sqlcomm As New SqlCommand("", conn)
        ' Counts every movement row, open or closed. Zero means no movement history exists at all.
        sqlcomm.CommandText = "Select count(*) from tb_movimento"
        sqlcomm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registros As Integer = sqlcomm.ExecuteScalar
        conn.Close()
        ' Both dates are cleared first so values from an earlier session never survive. With no
        ' rows they stay Nothing and the movement code drops to 0.
        WkMovimento = Nothing
        WkEncerrado = Nothing
        If registros > 0 Then
            ' Order matters: BuscaDataMovimento clears WkEncerrado itself, so the closing date is
            ' fetched after it. Swapping these two lines would lose the closing date.
            WkMovimento = BuscaDataMovimento()
            WkEncerrado = BuscaDataFechamento()
        Else
            WkCodigoMovimento = 0
        End If
        ' Returns the total row count as the function's Object result.
        Return registros
    End Function
    Public Function BuscaDataMovimento()
        Dim DataSetcol As New DataSet
        Dim sqlcomm As New SqlCommand("", conn)
        ' Open movements are the rows with no closing date. The count only decides whether the TOP
        ' 1 query below has a row to read.
        sqlcomm.CommandText = "Select count(*) from tb_movimento where data_fechamento is null"
        sqlcomm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registros2 As Integer = sqlcomm.ExecuteScalar
        conn.Close()
        Dim rtn_data As Date?
        ' Clears the closing-date global as a side effect. VerificaMovimento depends on this and
        ' refills the value right after the call.
        WkEncerrado = Nothing
        If registros2 > 0 Then
            ' When several movements are open, the one with the highest movimento number is taken.
            Dim adaptcol As New SqlClient.SqlDataAdapter("Select top 1 movimento,data_abertura from tb_movimento where data_fechamento is null order by movimento desc", conn)
            adaptcol.Fill(DataSetcol)
            Dim row As DataRow = DataSetcol.Tables(0).Rows(0)
            ' The opening date goes through ToString and is converted back into a DateTime, so the
            ' conversion relies on the current culture reading back its own date format.
            Dim data8 As DateTime = row("data_abertura").ToString
            rtn_data = data8

            ' Records the movement number in WkCodigoMovimento, alongside the opening date this
            ' function returns.
            WkCodigoMovimento = row("movimento").ToString()
            Return rtn_data
        Else
            rtn_data = Nothing
            WkCodigoMovimento = 0
            Return rtn_data
        End If
    End Function
    Public Function BuscaDataFechamento()
        Dim sqlcomm As New SqlCommand("", conn)
        ' Takes the latest closing date among movements that are closed and have no data_extorno,
        ' so reversed closings are skipped.
        sqlcomm.CommandText = "Select top 1 data_fechamento from tb_movimento where not data_fechamento is null and data_extorno is null order by data_fechamento desc"
        sqlcomm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim rtn_data As Date?
        ' ExecuteScalar runs twice, once for the check and once for the value. With no row it
        ' returns Nothing rather than DBNull, so the check passes and assigning Nothing leaves the
        ' date empty.
        If IsDBNull(sqlcomm.ExecuteScalar()) = False Then rtn_data = sqlcomm.ExecuteScalar()
        conn.Close()
        Return rtn_data
    End Function
    '----------------------------------------------------------------------------
    ' **************** verifica nome do formulario na tabela do restante do sistema *************p
    ' **************** verifica nome do formulario na tabela do restante do sistema *************p
    ' **************** verifica nome do formulario na tabela do restante do sistema *************p
    Public Function VerificaFormulario(ByVal id_usuario As Integer, ByVal formulario As String)
        Try
            Dim sqlcomm As New SqlCommand("", conn)
            ' Both values are sent as parameters. A user has access to a form when at least one
            ' row pairs that user with that form name.
            sqlcomm.CommandText = "SELECT count(*) FROM tb_controle_formulario Where id_usuario = @id_usuario and nameform = @formulario"
            sqlcomm.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
            sqlcomm.Parameters.Add("@formulario", SqlDbType.VarChar).Value = formulario
            sqlcomm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim resultado As Integer = sqlcomm.ExecuteScalar
            conn.Close()
            ' Returns "S" when a row exists and "" otherwise. A database error is also reported as
            ' "".
            If resultado > 0 Then
                Return "S"
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    '----------------------------------------------------------------------------
    Public Function VerificaFormularioAcao(ByVal id_usuario As Integer, ByVal formulario As String, ByVal tipo As String)
        Try
            ' The column name cannot be sent as a parameter, so it is joined into the SQL text.
            ' Only identifier-shaped names reach the query: "col_x" passes, while "col x" or an
            ' empty string returns 0 without querying.
            If Not System.Text.RegularExpressions.Regex.IsMatch(tipo, "^[A-Za-z_][A-Za-z0-9_]*$") Then Return 0
            Dim sqlcomm As New SqlCommand("", conn)
            ' For a tipo of col_x the filter becomes "col_x = 1", so the count includes only rows
            ' where that permission column is set to 1.
            sqlcomm.CommandText = "SELECT count(*) FROM tb_controle_formulario Where id_usuario = @id_usuario and nameform = @formulario and " & tipo & " = 1"
            sqlcomm.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
            sqlcomm.Parameters.Add("@formulario", SqlDbType.VarChar).Value = formulario
            sqlcomm.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim resultado As Integer = sqlcomm.ExecuteScalar
            conn.Close()
            ' Returns the count itself, not "S", so callers test it for being above 0. Errors,
            ' including a column name that does not exist, give 0.
            Return resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function Crypt(ByVal Text As String) As String
        Dim Senha As String = ""
        Dim I As Integer
        Dim K As Integer = Len(Text)
        ' Moves each character's code by 128: codes below 128 go up and codes above 128 go down.
        ' busca_parametros_inicial and parametros_inicial_PDF run the stored user and password
        ' through this before building a connection string.
        For I = 1 To K    ' For Crip / Decrip -> 1 To K and Change Value  -128 / +128
            If AscW(Mid(Text, I, 1)) < 128 Then
                Senha = AscW(Mid(Text, I, 1)) + 128
            ElseIf AscW(Mid(Text, I, 1)) > 128 Then
                Senha = AscW(Mid(Text, I, 1)) - 128
            End If
            ' Writes the shifted character back in place through the Mid statement, so the
            ' returned string always has the same length as the input.
            Mid(Text, I, 1) = Chr(CInt(Senha))
        Next
        Crypt = Text
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Function ConectaInternet(ByVal local As String, ByVal user As String, ByVal senha As String, ByVal database As String, ByVal porta As String)
        ' Closes any earlier session first, because the connection string cannot be changed while
        ' the connection is open.
        If conn_internet.State = ConnectionState.Open Then conn_internet.Close()
        ' Builds the MySQL connection string from the five arguments exactly as given, with the
        ' port appended after "port= ".
        conn_internet.ConnectionString = "server=" + local + ";user id=" + user + ";password=" + senha + ";database=" + database + ";port= " + porta
        Try
            ' Opens and immediately closes the connection as a reachability check. On success the
            ' connection is left closed and "" is returned.
            conn_internet.Open()
            Try

            Catch ex1 As MySqlException
                MsgBox("Erro de leitura no banco de dados : " + ex1.Message)
            End Try
            conn_internet.Close()
            Return ""
        Catch ex As MySqlException
            MessageBox.Show("Erro ao conectar com o Banco de dados : " + ex.Message)
            Return "Erro"
        End Try
    End Function
    '--------------------------------------------------------------------------------------------------
    Public Function GeradorSenha(ByVal codempresa As String, ByVal chave As String)
        Try
            Dim y As Integer = 0
            Dim S_data As String = ""
            Dim S_data_tot As String = ""
            ' Lookup table for the key characters. Each of the first eight characters of chave is
            ' turned into its 1-based position in this string.
            Dim chaveBase As String = "091627435ABCDEFGHIJ"
            Dim S_data2, S_data3, S_data4, S_data5 As String
            S_data2 = "" : S_data3 = "" : S_data4 = "" : S_data5 = ""
            Dim valor As Integer = 0
            Dim c1, c2, c3, c4, c5, c6, c7, c8 As Integer
            c1 = 0 : c2 = 0 : c3 = 0 : c4 = 0 : c5 = 0 : c6 = 0 : c7 = 0 : c8 = 0
            Dim cod_f1, cod_f2, cod_f3, cod_f4, cod_f5, cod_f6, cod_f7, cod_f8, cEMPRESA As String
            cod_f1 = "" : cod_f2 = "" : cod_f3 = "" : cod_f4 = "" : cod_f5 = "" : cod_f6 = "" : cod_f7 = "" : cod_f8 = "" : cEMPRESA = ""
            ' aqui calculamos data 
20:         cod_f1 = Mid(chave, 1, 1)
            cod_f2 = Mid(chave, 2, 1)
            cod_f3 = Mid(chave, 3, 1)
            cod_f4 = Mid(chave, 4, 1)
            cod_f5 = Mid(chave, 5, 1)
            cod_f6 = Mid(chave, 6, 1)
            cod_f7 = Mid(chave, 7, 1)
            cod_f8 = Mid(chave, 8, 1)
            y = 1
            ' A key character "8" maps to 0. When chave has fewer than eight characters, the
            ' missing position reads as "" and matches the empty Mid one position past the end of
            ' chaveBase, which gives 20.
            If cod_f1 = "8" Then
                c1 = 0
            Else
                Do
1:                  If cod_f1 = Mid(chaveBase, y, 1) Then
                        c1 = y
                        Exit Do
                    End If
                    y = y + 1
                Loop
            End If
            y = 1
            If cod_f2 = "8" Then
                c2 = 0
            Else
                Do
2:                  If cod_f2 = Mid(chaveBase, y, 1) Then
                        c2 = y
                        Exit Do
                    End If
                    y = y + 1
                Loop
            End If
            y = 1
            If cod_f3 = "8" Then
                c3 = 0
            Else
                Do
3:                  If cod_f3 = Mid(chaveBase, y, 1) Then
                        c3 = y
                        Exit Do
                    End If
                    y = y + 1
                Loop
            End If
            y = 1
            If cod_f4 = "8" Then
                c4 = 0
            Else
                Do
4:                  If cod_f4 = Mid(chaveBase, y, 1) Then
                        c4 = y
                        Exit Do
                    End If
                    y = y + 1
                Loop
            End If
            y = 1
            If cod_f5 = "8" Then
                c5 = 0
            Else
                Do
5:                  If cod_f5 = Mid(chaveBase, y, 1) Then
                        c5 = y
                        Exit Do
                    End If
                    y = y + 1
                Loop
            End If
            y = 1
            If cod_f6 = "8" Then
                c6 = 0
            Else
                Do
6:                  If cod_f6 = Mid(chaveBase, y, 1) Then
                        c6 = y
                        Exit Do
                    End If
                    y = y + 1
                Loop
            End If
            y = 1
            If cod_f7 = "8" Then
                c7 = 0
            Else
                Do
7:                  If cod_f7 = Mid(chaveBase, y, 1) Then
                        c7 = y
                        Exit Do
                    End If
                    y = y + 1
                Loop
            End If
            y = 1
            If cod_f8 = "8" Then
                c8 = 0
            Else
                Do
8:                  If cod_f8 = Mid(chaveBase, y, 1) Then
                        c8 = y
                        Exit Do
                    End If
                    y = y + 1
                Loop
            End If
            ' verificando a empresa
            If c7 > 6 Then
                ' c7 picks which of the eight numbers is reduced by c7's own value: values above 6
                ' are brought down by 6. For example, c7 = 9 gives valor 3, so c3 drops by 9; c7 =
                ' 4 reduces c4 by 4; c7 = 0 or c7 above 14 changes nothing.
                valor = c7 - 6
            Else
                valor = c7
            End If
            If valor = 1 Then c1 = c1 - c7
            If valor = 2 Then c2 = c2 - c7
            If valor = 3 Then c3 = c3 - c7
            If valor = 4 Then c4 = c4 - c7
            If valor = 5 Then c5 = c5 - c7
            If valor = 6 Then c6 = c6 - c7
            ' When valor is 7 (c7 equal to 7 or 13), c7 zeroes itself, and that new value is what
            ' the valor = 8 line and the later steps see.
            If valor = 7 Then c7 = c7 - c7
            If valor = 8 Then c8 = c8 - c7
            ' dic - mes ano
            ' acertando dia
            If c1 < 10 Then cod_f1 = "0" & c1
            ' Numbers below 10 become two-character fields such as "05". A number of 10 or more
            ' leaves its field holding the original key character instead.
            If c1 < 10 Then cod_f1 = "0" & c1
            If c1 < 10 Then cod_f2 = "0" & c2
            ' verificando o MES   ' GO-MAR-JU-SE-OU ; OU=MESES 1 2 3 4 5
            If c2 < 10 Then cod_f2 = "0" & c2
            ' verificando o ano
            If c3 < 10 Then cod_f3 = "0" & c3
            ' verificando o MES   ' GO-MAR-JU-SE-OU ; OU=MESES 1 2 3 4 5
            If c4 < 10 Then cod_f4 = "0" & c4
            ' verificando o ano
            If c5 < 10 Then cod_f5 = "0" & c5
            ' verificando o MES   ' GO-MAR-JU-SE-OU ; OU=MESES 1 2 3 4 5
            If c6 < 10 Then cod_f6 = "0" & c6
            ' verificando a empresa
            If c7 < 10 Then cod_f7 = "0" & c7
            If c8 < 10 Then cod_f8 = "0" & c8
            ' pegando empresa
            cEMPRESA = (cod_f1 & cod_f2 & cod_f3 & cod_f4 & cod_f5 & cod_f6 & cod_f7 & cod_f8)
            ' aqui trocamos ano e mes 
            c8 = cod_f1
            ' Each two-character field is converted back to an Integer, which drops the leading
            ' zero, so "05" becomes 5. A field still holding a non-numeric key character makes
            ' this conversion throw, and the Catch returns "".
            c7 = cod_f8
            c6 = cod_f7
            c5 = cod_f6
            c4 = cod_f5
            c3 = cod_f4
            c2 = cod_f3
            c1 = cod_f2 '25/04/2015
            ' dia
            S_data3 = c5 & c6
            ' mes
            S_data4 = c3 & c4
            ' ano
            S_data5 = c1 & c2
            ' After the rotation, day comes from key positions 6 and 7, month from 4 and 5, and
            ' year from 2 and 3, each written as plain digits; day values 1 and 5 give "15". The
            ' two-digit year is then compared as a number: above 60 gets a "19" prefix, 60 or
            ' below gets "20".
            If S_data5 > 60 Then
                S_data5 = "19" & S_data5
            Else
                S_data5 = "20" & S_data5
            End If
            ' separando empresa
            ' 1- comparando data juntando mes/ano
            S_data_tot = S_data3 & "/" & S_data4 & "/" & S_data5
            ' 2- comparando EMPRESA AQUI ESTA PEGANDO AS 2 ULTIMAS LETRAS DO CODIGO
            S_data = c7 & c8  ' PEGA AS 2 ultimas letras do codigo ; tem que ser abertas 
            ' The company check applies only when codempresa has fewer than 3 characters. It
            ' compares codempresa with the values of key positions 8 and 1 joined together, and a
            ' mismatch empties the result. Longer codes skip the check.
            If Len(codempresa) < 3 Then
                If S_data <> codempresa Then
                    S_data_tot = ""
                End If
            End If
            ' Anything that is not a valid date in the current culture, such as a month value of
            ' 13, ends as "". The only non-empty result is the assembled day/month/year string.
            If Not IsDate(S_data_tot) Then
                S_data_tot = ""
            End If
            Return S_data_tot

        Catch
            ' Any exception, including the conversion failures above, also gives "", so callers
            ' only ever receive a date string or "".
            Return ""
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Sub ArrumaGrid(ByVal DataGrid As DataGridView, ByVal dt As DataTable)
        'MONTA COR DO GRID
        DataGrid.GridColor = Color.Blue
        'cor das letras
        DataGrid.DefaultCellStyle.ForeColor = Color.Black
        'cor das faixas do grid
        DataGrid.RowsDefaultCellStyle.BackColor = Color.PaleGreen
        ' Uses the same striped colours as ZebrarGrid, but with a light coral selection colour.
        DataGrid.AlternatingRowsDefaultCellStyle.BackColor = Color.White
        'cor do grid depois das linhas e coluna
        DataGrid.GridColor = Color.White
        'cor do fundo do grid
        DataGrid.BackgroundColor = Color.White
        'selecao de multiplas linhas
        DataGrid.MultiSelect = False
        ' COR DE SELECÃO
        DataGrid.RowsDefaultCellStyle.SelectionBackColor = Color.LightCoral ' aqui usamos um rosa claro mas voce pode mudar
        DataGrid.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        ' Must be set before DataSource. With automatic columns off, the grid shows only columns
        ' already defined on it, bound through their DataPropertyName to columns of dt.
        DataGrid.AutoGenerateColumns = False  ' NAO GERAR COLUNAS AUTOMATICAS
        DataGrid.DataSource = dt ' fonte de dados
        ' DataMember is cleared because the DataTable is bound directly and holds a single list.
        DataGrid.DataMember = String.Empty
    End Sub
    '------------------------------------------------------------------------------------------------------------------
    ' *************** retorno de tabelas para o sistema de EMISSAO DE CERTIDAO *********************
    ' *************** retorno de tabelas para o sistema de EMISSAO DE CERTIDAO *********************

    Public Function CarregarCabecalho() As DataTable
        Try
            Dim dsCabecalho As New DataSet
            'Iniciamos a estrutura do DataTable
            dsCabecalho.Tables.Add("Table")

            ' The table is created with typed columns before Fill. Fill maps its default result
            ' set onto the table named "Table", so values land in these types, and the brasao
            ' image column arrives as a byte array.
            dsCabecalho.Tables("Table").Columns.Add("Documento", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("nome", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("endereco", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("numero", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("complemento", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("bairro", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("UFCodigo", GetType(Integer))
            dsCabecalho.Tables("Table").Columns.Add("CidadeCodigo", GetType(Integer))
            dsCabecalho.Tables("Table").Columns.Add("cep", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("telefones", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("brasao", GetType(Byte()))
            dsCabecalho.Tables("Table").Columns.Add("ibge", GetType(Integer))
            dsCabecalho.Tables("Table").Columns.Add("CidadeCod", GetType(Integer))
            dsCabecalho.Tables("Table").Columns.Add("Cidade", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("EstadoSigla", GetType(String))
            dsCabecalho.Tables("Table").Columns.Add("Codigo", GetType(Integer))
            Dim sqlcomm As String

            ' Formats the stored document number by its length. Eleven digits such as 12345678901
            ' become 123.456.789-01, fourteen such as 12345678000199 become 12.345.678/0001-99,
            ' and a NULL value falls to the ELSE branch and stays NULL.
            sqlcomm = "SELECT
	                TOP 1 (
		                        CASE
		                        WHEN Len(e.cnpj) <= 11 THEN
			                        (
				                        LEFT (e.cnpj, 3) + '.' + RIGHT (LEFT(e.cnpj, 6), 3) + '.' + RIGHT (LEFT(e.cnpj, 9), 3) + '-' + RIGHT (LEFT(e.cnpj, 12), 2)
			                        )
		                        WHEN Len(e.cnpj) > 11 THEN
			                        + (
				                        LEFT (e.cnpj, 2) + '.' + RIGHT (LEFT(e.cnpj, 5), 3) + '.' + RIGHT (LEFT(e.cnpj, 8), 3) + '/' + RIGHT (LEFT(e.cnpj, 12), 4) + '-' + RIGHT (LEFT(e.cnpj, 14), 2)
			                        )
		                        ELSE
			                        e.cnpj
		                        END
	                ) AS Documento,
	                e.nome,
	                e.endereco,
	                e.numero,
	                e.complemento,
	                e.bairro,
	                e.uf as UFCodigo,
	                e.cidade CidadeCodigo,
	                e.cep,
	                e.telefones,
	                e.brasao,
                    e.ibge,
                    e.Cidade as CidadeCod, 
	                c.CidNome as Cidade,
	                tb_estados.EstadoSigla as EstadoSigla, 
                    e.Codigo
                FROM
	                tb_empresa e
                INNER JOIN tb_cidades c ON e.cidade = c.CidadeID
                INNER JOIN tb_estados ON tb_estados.EstadoID = c.EstadoID
                --WHERE
	                --e.exercicio_corrente = YEAR (getdate())
                ORDER BY
	                e.exercicio_corrente DESC"

            ' The inner joins leave out any company whose city or state has no match. TOP 1 with
            ' the descending order keeps the row with the highest exercicio_corrente.
            Dim adapter As New SqlDataAdapter(sqlcomm, conn)
            adapter.Fill(dsCabecalho)

            ' Returns the prebuilt table; it is empty when no company row joins. Any error returns
            ' Nothing, so callers must check for Nothing before binding.
            Return dsCabecalho.Tables(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Function CarregarRodape() As DataTable
        Try
            Dim ds As New DataSet
            'Iniciamos a estrutura do DataTable
            ds.Tables.Add("Table")

            ' Typed columns are created in advance, as in CarregarCabecalho, and the query's
            ' aliases match these names so Fill maps each value to its column.
            ds.Tables("Table").Columns.Add("id", GetType(Integer))
            ds.Tables("Table").Columns.Add("Contato", GetType(String))
            ds.Tables("Table").Columns.Add("Site", GetType(String))
            ds.Tables("Table").Columns.Add("Horarioatend", GetType(String))
            ds.Tables("Table").Columns.Add("Diaatend", GetType(String))
            ds.Tables("Table").Columns.Add("Email", GetType(String))

            Dim cmd As String
            'Pedimos para retornar todos os dados existentes no banco
            cmd = "
                SELECT
                    id, contato as Contato, site as Site, horarioAtend as Horarioatend, diaAtend as Diaatend, email as Email
                FROM 
                    web_tb_rodape"

            Dim adapter As New SqlDataAdapter(cmd, conn)
            ' Every footer row is loaded, with no filter or ordering. Fill opens and closes conn
            ' itself, and any error returns Nothing instead of a table.
            adapter.Fill(ds)
            Return ds.Tables(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


End Module
