''' <summary>
''' Partial form whose controls are declared in the designer file; the code here filters keystrokes,
''' checks the filters, and turns them into the SQL behind the certificate report.
''' </summary>
Public Class FrmRelCertidoesDivAt

    ''' <summary>
    ''' Validates the filters, loads the report template, points it at the connection, sets display
    ''' variables, replaces the data band's SQL with a query built from the filters, then compiles
    ''' and shows the report.
    ''' </summary>
    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        ' Only emptiness is checked here, because the LostFocus handlers already blank any text
        ' that is not a valid date.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Período de Emissão Obrigatório!")
            TxtDataIni.Focus()
            Exit Sub
        End If

        ' The certificate range is all-or-nothing: if only one bound is filled, the message names
        ' the missing one and focus moves to it.
        If TxtCertidaoIni.Text <> "" Or TxtCertidaoFin.Text <> "" Then
            If TxtCertidaoIni.Text = "" Then
                MsgBox("Favor digitar certidão inicial!")
                TxtCertidaoIni.Focus()
                Exit Sub
            End If

            If TxtCertidaoFin.Text = "" Then
                MsgBox("Favor digitar certidão final!")
                TxtCertidaoFin.Focus()
                Exit Sub
            End If
        End If

        Dim report As New Stimulsoft.Report.StiReport

        report.Load(wk_caminho_rel & "\rel_certidoes.mrt")
        ' Clearing the template's databases and adding one named "fonte_dados" makes the report
        ' use the rel_caminho connection under the name its data sources refer to.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ' The issue dates go to the template exactly as typed, in dd/mm/yyyy form, for display
        ' only; the query uses the reordered copies built below.
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("wperiodoini").Value = TxtDataIni.Text
        report.Dictionary.Variables("wperiodofin").Value = TxtDataFin.Text

        Dim dtb As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
        Dim sql As Stimulsoft.Report.Dictionary.StiSqlSource = dtb.DataSource
        ' Converts the typed date, which the LostFocus handlers have already accepted as valid,
        ' and writes it as yyyy-mm-dd, so a date typed without a year still yields a full date.
        Dim wdata_ini = Format(CDate(TxtDataIni.Text), "yyyy-MM-dd")
        Dim wdata_fim = Format(CDate(TxtDataFin.Text), "yyyy-MM-dd")

        Dim wsql As String = ""


        wsql = "SELECT dbo.tb_execucao.data_geracao, dbo.tb_execucao.usuario, dbo.tb_execucao.exercicio_inicial, dbo.tb_execucao.exercicio_final, dbo.tb_execucao_debitos.certidao_exercicio, dbo.tb_execucao_debitos.certidao_numero, dbo.tb_execucao_debitos.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, dbo.tb_contribuinte.rg, dbo.tb_execucao_debitos.sistema, dbo.tb_sistemas.descricao, dbo.tb_execucao_debitos.cadastro, dbo.tb_execucao_debitos.valor_corrigido, dbo.tb_execucao_debitos.data_exclusao, dbo.tb_execucao_debitos.usuario_exclusao FROM dbo.tb_execucao INNER JOIN dbo.tb_execucao_debitos ON dbo.tb_execucao.id = dbo.tb_execucao_debitos.id_execucao INNER JOIN dbo.tb_sistemas ON dbo.tb_execucao_debitos.sistema = dbo.tb_sistemas.codigo INNER JOIN dbo.tb_contribuinte ON dbo.tb_execucao_debitos.contribuinte = dbo.tb_contribuinte.codigo"

        ' BETWEEN includes both end dates.
        wsql = wsql & " where dbo.tb_execucao.data_geracao BETWEEN '" & Replace(wdata_ini, "'", "''") & "' AND '" & Replace(wdata_fim, "'", "''") & "'"

        ' Val reads the leading digits and CLng makes them a whole number, so the value is
        ' appended unquoted. Both year bounds must hold: an execution's first year must be at or
        ' after the start and its last year at or before the end.
        If TxtExercicioIni.Text <> "" Then
            wsql = wsql & " and dbo.tb_execucao.exercicio_inicial >= " & CLng(Val(TxtExercicioIni.Text))
        End If

        If TxtExercicioFin.Text <> "" Then
            wsql = wsql & " and dbo.tb_execucao.exercicio_final <= " & CLng(Val(TxtExercicioFin.Text))
        End If

        If TxtCertidaoIni.Text <> "" Then
            wsql = wsql & " and dbo.tb_execucao_debitos.certidao_numero >= " & CLng(Val(TxtCertidaoIni.Text))
        End If

        If TxtCertidaoFin.Text <> "" Then
            wsql = wsql & " and dbo.tb_execucao_debitos.certidao_numero <= " & CLng(Val(TxtCertidaoFin.Text))
        End If

        ' Cancelled certificates are those with a data_exclusao, so leaving the box unchecked
        ' keeps only rows where it is null.
        If ChCancelada.Checked = False Then
            wsql = wsql & " and dbo.tb_execucao_debitos.data_exclusao is null"
        End If

        ' The SQL must be replaced before Compile, because the compiled report uses whatever
        ' command the data band holds at that moment.
        sql.SqlCommand = wsql
        report.Compile()
        report.Show()

    End Sub

    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    ''' <summary>
    ''' A zero from SoNumeros marks the key as rejected, and setting Handled drops it. When the text
    ''' is 2 or 5 characters long and the key is a digit, a slash is appended before the typed
    ''' character, so eight digits become dd/mm/yyyy.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim ascii As Short
        ascii = CShort(Asc(e.KeyChar))
        ascii = SoNumeros(ascii)
        If ascii = 0 Then
            e.Handled = True
        End If

        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And ascii <> 8 And ascii <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' Moves the caret to the end so the typed character lands after the new slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' A non-empty, invalid date is cleared and focus returns, so only empty text or a valid date
    ''' survives leaving the box.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text <> "" Then
            If Not IsDate(TxtDataIni.Text) Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim ascii As Short
        ascii = CShort(Asc(e.KeyChar))
        ascii = SoNumeros(ascii)
        If ascii = 0 Then
            e.Handled = True
        End If

        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And ascii <> 8 And ascii <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> "" Then
            If Not IsDate(TxtDataFin.Text) Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blanks the designer's "99/99/9999" and "9999" placeholders so the fields start empty.
    ''' </summary>
    Private Sub FrmRelCertidoesDivAt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpar()

    End Sub

    Public Sub Limpar()
        TxtDataIni.Text = ""
        TxtDataFin.Text = ""
        TxtExercicioIni.Text = ""
        TxtExercicioFin.Text = ""
    End Sub

    Private Sub TxtCertidaoIni_TextChanged(sender As Object, e As EventArgs) Handles TxtCertidaoIni.TextChanged

    End Sub

    ''' <summary>
    ''' Certificate numbers only pass the digit filter; no separators are inserted.
    ''' </summary>
    Private Sub TxtCertidaoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCertidaoIni.KeyPress
        Dim ascii As Short
        ascii = CShort(Asc(e.KeyChar))
        ascii = SoNumeros(ascii)
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCertidaoFin_TextChanged(sender As Object, e As EventArgs) Handles TxtCertidaoFin.TextChanged

    End Sub

    Private Sub TxtCertidaoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCertidaoFin.KeyPress
        Dim ascii As Short
        ascii = CShort(Asc(e.KeyChar))
        ascii = SoNumeros(ascii)
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
