' Windows form for generating automatic-debit batches: the user picks a system, a bank, a year and
' a month, and every database and file operation goes through one shared dbDebitoAutomatico
' object. Generating first fetches the bank's next sequence into TxtSequencia, then builds the
' records for that sequence. Printing and file generation both read that sequence and the selected
' bank, so they depend on a prior generation or on a row loaded from the consult grid. The consult
' panel lists past batches, and a double-click copies the chosen row back into the fields.
Imports Newtonsoft
Imports RestSharp
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports Newtonsoft.Json.Linq
Imports Stimulsoft.Report
Imports Newtonsoft.Json
Imports System.ServiceModel
Imports System.Net.Mail
Imports System.Runtime.Serialization.Json
Imports System.Windows.Forms
Public Class FrmDebitoAutomatico

    ' conexao com o banco 
    Protected objDebitoAutomatico As New dbDebitoAutomatico

    ' inicializa tela 
    Private Sub FrmDebitoAutomatico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Combo Sistema
        objDebitoAutomatico.AlimentaSistema()
        ' Combo Banco
        objDebitoAutomatico.AlimentaBanco()

        ' Limpar runs only after both combos are loaded; focus then goes to the generation date.
        objDebitoAutomatico.Limpar()
        TxtData_Geracao.Focus()
    End Sub

    ' VALIDACAO DO TEXTBOX 
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' A zero from SoNumeros marks the key as rejected, and setting Handled stops the character
        ' from reaching the box.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as the year box; the 1 to 12 range is checked when the box loses
    ''' focus.
    ''' </summary>
    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ' gera registro 
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Holds the text returned by GerarRegistro: an empty string means success, and any other
        ' text is shown as the message.
        Dim wk_dbn As String
        If CmbNome_Banco.Text = "" Then
            MsgBox("Favor Selecionar um Banco")
            Exit Sub
        End If
        If CmbSistema.Text = "" Then
            MsgBox("Favor Selecionar um Sistema")
            Exit Sub
        End If
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        If TxtMes.Text = "" Then
            MsgBox("Mês Inválido!")
            Exit Sub
        End If
        ' The button stays disabled while the sequence lookup and the generation run, so a second
        ' click cannot start another batch.
        Button2.Enabled = False
        ' The sequence is looked up for the selected bank and written to TxtSequencia, which print
        ' and file generation read later; Refresh shows it before the blocking generation call.
        TxtSequencia.Text = objDebitoAutomatico.BuscaSequencia(CmbNome_Banco.SelectedValue)
        TxtSequencia.Refresh()
        ' chamar rotina para gerar registro na tabela 
        wk_dbn = objDebitoAutomatico.GerarRegistro(CmbSistema.SelectedValue, CmbNome_Banco.SelectedValue, TxtExercicio.Text, TxtMes.Text, TxtSequencia.Text)
        Button2.Enabled = True
        If wk_dbn = "" Then
            MsgBox("Geração Efetuada com Sucesso, favor gerar disco para o banco selecionado!")
        Else
            MsgBox(wk_dbn)
        End If
    End Sub
    ' imprimir o registro 
    Private Sub BtImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click
        If TxtSequencia.Text = "" Then
            MsgBox("Sequencia Inválida para Impressão!")
            Exit Sub
        End If
        If CmbNome_Banco.Text = "" Then
            MsgBox("Favor Selecionar um Banco")
            Exit Sub
        End If
        If CmbSistema.Text = "" Then
            MsgBox("Favor Selecionar um Sistema")
            Exit Sub
        End If
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        If TxtMes.Text = "" Then
            MsgBox("Mês Inválido!")
            Exit Sub
        End If
        If TxtSequencia.Text = "" Then
            MsgBox("Sequencia Inválida para Impressão!")
            Exit Sub
        End If
        ' Loads the template from the configured report folder and replaces its data sources with
        ' one SQL source named fonte_dados, using the configured connection string.
        Dim report As StiReport = New StiReport
        report.Load(CadSis.wk_caminho_rel & "\rel_debito_automatico.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' Prints as code-name, e.g. user 7 named Ana gives "7-Ana".
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' Sequence and bank select the batch to print; the report is compiled before being shown.
        report("Sequencia") = TxtSequencia.Text
        report("Banco") = CmbNome_Banco.SelectedValue

        report.Compile()
        report.Show()
    End Sub

    ' Gerar disco 
    Private Sub BtGerarDisco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGerarDisco.Click
        Dim wk_mensagem As String = ""
        If TxtSequencia.Text = "" Then
            MsgBox("Sequencia Inválida para Geração do Arquivo!")
            Exit Sub
        End If

        ' A count of zero for this sequence and bank means nothing is written.
        If objDebitoAutomatico.ContarDebitoAutomatico(TxtSequencia.Text, CmbNome_Banco.SelectedValue) = 0 Then
            MsgBox("Não Existe Registros para Geração do Arquivo!")
        Else
            ' The call returns either the written file's path or the text "Erro"; on "Erro" no
            ' message is shown here.
            wk_mensagem = objDebitoAutomatico.GravarRegistroDebito(TxtSequencia.Text, CmbNome_Banco.SelectedValue, TxtData_Geracao.Value.Date, TxtMes.Text)
            If wk_mensagem <> "Erro" Then
                MsgBox("Gravação concluída com sucesso!, arquivo gerado em: " & wk_mensagem)
            End If
        End If
    End Sub
    ' consultar 
    Private Sub BtConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtConsulta.Click
        ' Toggles the panel; the grid is refilled each time the panel is opened, and the panel is
        ' pinned at 5,5.
        If PainelConsulta.Visible = False Then
            objDebitoAutomatico.AlimentaGrid(DtGrid)
            PainelConsulta.Top = 5
            PainelConsulta.Left = 5
            PainelConsulta.Visible = True
        Else
            PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the first selected grid row into the fields by column position: sequence, year,
    ''' month, bank, date; any conversion error shows one generic message.
    ''' </summary>
    Public Sub Carregar()
        Try
            Dim Index As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Index > -1 Then
                TxtSequencia.Text = DtGrid.Rows(Index).Cells(0).Value
                TxtExercicio.Text = DtGrid.Rows(Index).Cells(1).Value
                TxtMes.Text = DtGrid.Rows(Index).Cells(2).Value
                CmbNome_Banco.SelectedValue = DtGrid.Rows(Index).Cells(3).Value
                TxtData_Geracao.Value = DtGrid.Rows(Index).Cells(4).Value
                PainelConsulta.Visible = False
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
    End Sub


    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus
        Try
            ' Relies on implicit string-to-number conversion: "13" and "0" clear the box, while
            ' text that cannot convert, such as an empty box, throws and is ignored by the empty
            ' Catch.
            If (TxtMes.Text >= 1 AndAlso TxtMes.Text <= 12) = False OrElse TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Manual reset through the same Limpar used on load.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objDebitoAutomatico.Limpar()
    End Sub
End Class
