' Builds and shows a Stimulsoft report of certidões from execução debts for an emission period,
' with optional exercício and certidão number ranges and optional inclusion of cancelled rows. The
' date and certidão boxes filter keystrokes as they are typed, and the date boxes check the date
' when focus leaves them. The print handler re-checks which fields are required, rebuilds the SQL
' behind the report's data band from the current field values, then compiles and shows the report.
' Loading the form clears the date and exercício fields.
Imports Arrecadacao.ValidaTextBox

Public Class FrmRelCertidoesDivAt

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click


        ' Both period dates are required, because the query always filters on data_geracao; the
        ' date boxes' focus handlers accept an empty box, so the check is made here.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Período de Emissão Obrigatório!")
            TxtDataIni.Focus()
            Exit Sub
        End If

        ' A certidão range is all or nothing: filling either box requires the other, so a lone
        ' bound can't reach the query.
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

        Dim rel As New Stimulsoft.Report.StiReport

        rel.Load(wk_caminho_rel & "\rel_certidoes.mrt")

        ' The template's own connections are dropped and replaced with "fonte_dados" built from
        ' rel_caminho, so the report runs against the connection configured at runtime.
        rel.Dictionary.Databases.Clear()

        rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ' These variables only feed the report's printed header and footer fields; the filtering
        ' itself happens in the SQL built below.
        rel.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
        rel.Dictionary.Variables.Item("wperiodoini").Value = TxtDataIni.Text
        rel.Dictionary.Variables.Item("wperiodofin").Value = TxtDataFin.Text

        Dim band As Stimulsoft.Report.Components.StiDataBand

        Dim src As Stimulsoft.Report.Dictionary.StiSqlSource

        ' The template must contain a band named DataBand1 with an SQL source, whose command text
        ' is replaced wholesale.
        band = rel.GetComponentByName("DataBand1")
        src = band.DataSource

        ' Converts the typed date and writes it as yyyy-mm-dd, e.g. "05/03/2024" becomes
        ' "2024-03-05", so a date typed without a year still yields a full date.
        Dim wperiodoini As String = Format(CDate(TxtDataIni.Text), "yyyy-MM-dd")
        Dim wperiodofin As String = Format(CDate(TxtDataFin.Text), "yyyy-MM-dd")
        Dim Wp1 As String = ""

        Wp1 = "SELECT dbo.tb_execucao.data_geracao, dbo.tb_execucao.usuario, dbo.tb_execucao.exercicio_inicial, dbo.tb_execucao.exercicio_final, dbo.tb_execucao_debitos.certidao_exercicio, " _
         & "dbo.tb_execucao_debitos.certidao_numero, dbo.tb_execucao_debitos.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, dbo.tb_contribuinte.rg, " _
         & "dbo.tb_execucao_debitos.sistema, dbo.tb_sistemas.descricao, dbo.tb_execucao_debitos.cadastro, dbo.tb_execucao_debitos.valor_corrigido, dbo.tb_execucao_debitos.data_exclusao, " _
         & "dbo.tb_execucao_debitos.usuario_exclusao FROM dbo.tb_execucao INNER JOIN dbo.tb_execucao_debitos ON dbo.tb_execucao.id = dbo.tb_execucao_debitos.id_execucao INNER JOIN " _
         & "dbo.tb_sistemas ON dbo.tb_execucao_debitos.sistema = dbo.tb_sistemas.codigo INNER JOIN dbo.tb_contribuinte ON dbo.tb_execucao_debitos.contribuinte = dbo.tb_contribuinte.codigo"

        ' Single quotes are doubled so each date stays inside its SQL string literal.
        Wp1 = Wp1 & " where dbo.tb_execucao.data_geracao BETWEEN '" & Replace(wperiodoini, "'", "''") & "' AND '" & Replace(wperiodofin, "'", "''") & "'"

        If TxtExercicioIni.Text <> "" Then
            ' Val reads only the leading number of the text, so "2020x" gives 2020 and non-numeric
            ' text gives 0.
            Wp1 = Wp1 & " and dbo.tb_execucao.exercicio_inicial >= " & Val(TxtExercicioIni.Text)
        End If
        If TxtExercicioFin.Text <> "" Then
            Wp1 = Wp1 & " and dbo.tb_execucao.exercicio_final <= " & Val(TxtExercicioFin.Text)
        End If

        If TxtCertidaoIni.Text <> "" Then
            Wp1 = Wp1 & " and dbo.tb_execucao_debitos.certidao_numero >= " & Val(TxtCertidaoIni.Text)
        End If

        If TxtCertidaoFin.Text <> "" Then
            Wp1 = Wp1 & " and dbo.tb_execucao_debitos.certidao_numero <= " & Val(TxtCertidaoFin.Text)
        End If

        ' With the box unchecked, rows that have a data_exclusao are left out, so cancelled
        ' certidões appear only on request.
        If ChCancelada.Checked = False Then
            Wp1 = Wp1 & " and dbo.tb_execucao_debitos.data_exclusao is null"
        End If


        ' The command must be set before Compile, since the compiled report reads its data with
        ' this SQL when shown.
        src.SqlCommand = Wp1

        rel.Compile()

        rel.Show()

    End Sub

    Private Sub TxtDataIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        ' A return of 0 from SoNumeros marks the key as rejected, and the key is swallowed.
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then
            e.Handled = True
        End If

        ' The slash is added before the pending key is inserted, so typing 0, 5, 0 gives "05/0"
        ' and a fifth accepted key after "05/03" gives "05/03/x". Backspace (8) and rejected keys
        ' never add one.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And Wk <> 8 And Wk <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' Moving the caret to the end makes the pending digit land after the new slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text = "" Then Exit Sub

        ' An invalid date is wiped and focus is sent back, so only empty or parseable text can
        ' stay in the box.
        If Not IsDate(TxtDataIni.Text) Then
            MsgBox("Data Inválida!")
            TxtDataIni.Text = ""
            TxtDataIni.Focus()
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then
            e.Handled = True
        End If

        ' Same slash insertion as the start date, at lengths 2 and 5.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And Wk <> 8 And Wk <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text = "" Then Exit Sub
        If Not IsDate(TxtDataFin.Text) Then
            MsgBox("Data Inválida!")
            TxtDataFin.Text = ""
            TxtDataFin.Focus()
        End If
    End Sub

    Private Sub FrmRelCertidoesDivAt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpar()
    End Sub

    ''' <summary>
    ''' Only the date and exercício boxes are reset; the certidão boxes and the cancelled check box
    ''' keep their state.
    ''' </summary>
    Public Sub Limpar()
        TxtDataIni.Text = ""
        TxtDataFin.Text = ""
        TxtExercicioIni.Text = ""
        TxtExercicioFin.Text = ""
    End Sub

    Private Sub TxtCertidaoIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCertidaoIni.TextChanged

    End Sub

    Private Sub TxtCertidaoIni_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCertidaoIni.KeyPress
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        ' Certidão numbers take only keys that SoNumeros accepts, and no separators are inserted.
        Wk = SoNumeros(Wk)
        If Wk = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCertidaoFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCertidaoFin.TextChanged

    End Sub

    Private Sub TxtCertidaoFin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCertidaoFin.KeyPress
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
