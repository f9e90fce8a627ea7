''' <summary>
''' Windows form for maintaining one type-of-collection record, and it holds the editing state while
''' the dbTipoArrecadacao instance does the data work. The toolbar buttons change Status between ""
''' (idle), "N" (new) and "A" (edit), and CadSis switches the ToolBotoes and Frame controls to
''' match. A search panel fills DtGrid, and double-clicking a row loads that record. Saving checks
''' the inputs in order and then passes every field to Gravar. A bank combo, a logo picture box and
''' navigation buttons complete the form.
''' </summary>
Public Class FrmTipoArrecadacao


    Protected objTipoArrecadacao As New dbTipoArrecadacao()

    Private Sub FrmCadSetor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        objTipoArrecadacao.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub

    Public Sub Carregar()
        Try


            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded then. Cell 1
            ' holds the key, and Val turns it into a number: "12" gives 12, and non-numeric text
            ' gives 0.
            Dim lin As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)


            If lin > -1 Then

                objTipoArrecadacao.Carregar(Val(DtGrid.Rows(lin).Cells(1).Value))

            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False

    End Sub

    ''' <summary>
    ''' Holds "N" after Novo and "A" after Alterar, and Cancela clears it. BtSalvar checks for a
    ''' duplicate key only when it is "N".
    ''' </summary>
    Private Status As String = ""
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objTipoArrecadacao.limpar()

        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Focus()
        ' The key proposed by codigoautomatico is only shown here. BtSalvar still checks it for
        ' duplicates.
        TxtCodigo.Text = objTipoArrecadacao.codigoautomatico()

    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try

            If TxtCodigo.Text = "" Then
                MsgBox("Código Obrigatório!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If

            With objTipoArrecadacao


                ' Checks run in this order: empty code, then a duplicate key (new records only),
                ' then the bank selection. CInt throws on text it cannot convert, and the Catch
                ' below reports that as a save error.
                If Status = "N" Then
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If


                If CmbBanco.SelectedIndex = -1 Then
                    MsgBox("Selecione o Banco!", MsgBoxStyle.Critical)
                    Exit Sub
                End If


                ' Gravar takes its arguments by position, so this order must match its parameter
                ' list. The bank is passed as SelectedValue rather than the shown text.
                .Gravar(TxtCodigo.Text, CmbBanco.SelectedValue, CmbTipo.Text, TxtConvenio_Cedente.Text, _
                        TxtCarteira.Text, TxtAgencia.Text, TxtConta.Text, txtLocalPag.Text, txtCodBanco.Text, _
                        txtCarteiraRel.Text, TxtEspecieDoc.Text, CmbInativo.Text, CmbRecebe_aposvencto.Text, _
                        CmbSegmento.Text, TxtVerLayoutArq.Text, TxtVerLayoutLote.Text, TxtId.Text, txtConvenioPix.Text, _
                        txtChaveAleatoria.Text, txtClientID.Text, txtClientSecret.Text, txtTokenEndPoint.Text, txtUrlApi.Text, _
                        txtDevAppKey.Text, TxtCodigoAcesso.Text, CmbRegistroWebService.Text)
            End With

            MsgBox("Tipo de arrecadação salvo com sucesso!", MsgBoxStyle.Information)
            CadSis.BotaoInicio(ToolBotoes, Frame)

            objTipoArrecadacao.limpar()

            TxtCodigo.Focus()
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf + ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' Or evaluates both sides. Either an empty code or an empty bank text blocks editing.
        If TxtCodigo.Text = "" Or CmbBanco.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If

        Status = "A"

        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then

            ' Clears the old columns so the next AlimentaGrid call builds the grid again. The
            ' panel is placed at a fixed offset before it is shown.
            DtGrid.Columns.Clear()

            PainelConsulta.Top = 30
            PainelConsulta.Left = 8

            CadSis.BotaoPesquisa(ToolBotoes, Frame)

            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False

        End If

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objTipoArrecadacao.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' Deletes by TxtId, not by the visible code. The toolbar is reset even if the user answers
        ' No.
        If TxtId.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objTipoArrecadacao.DeletaRegistro(TxtId.Text)
                objTipoArrecadacao.limpar()

            End If
            CadSis.BotaoInicio(ToolBotoes, Frame)

        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If

    End Sub

    Private Sub BtPrimeiro_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objTipoArrecadacao.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objTipoArrecadacao.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        ' Next and previous use the current code as the starting point, so they do nothing when no
        ' record is shown. First and last need no starting point.
        If TxtCodigo.Text <> "" Then
            objTipoArrecadacao.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objTipoArrecadacao.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub FrmTipoArrecadacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fills the bank combo before any record is loaded or entered.
        objTipoArrecadacao.AlimentaBanco()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OptCodigo chooses whether TxtParam is matched as a code or as a description.
        objTipoArrecadacao.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim Tipo As Int16 = Asc(e.KeyChar)

        ' A key that SoNumeros maps to 0 is discarded by setting Handled.
        Tipo = ValidaTextBox.SoNumeros(Tipo)

        If Tipo = 0 Then e.Handled = True
    End Sub

    Private Sub TxtConta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConta.KeyPress

    End Sub


    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the typed text: "123" selects code and "abc" selects
        ' description. Empty text leaves the current option unchanged.
        If TxtParam.Text <> "" Then
            If IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If

    End Sub



    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode

            Case Keys.Enter
                ' Enter runs the same search as Button1.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub BtAdcContribuinte_Click(sender As Object, e As EventArgs) Handles BtAdcContribuinte.Click
        ' Opens the bank form modally, which lets a bank be added without leaving this form.
        FrmCadBanc.ShowDialog()

    End Sub

    Private Sub CmbBanco_GotFocus(sender As Object, e As EventArgs) Handles CmbBanco.GotFocus
        ' The bank list is reloaded on focus only while the bank form's salvo flag is set. The
        ' next selection change clears the flag again.
        If FrmCadBanc.salvo Then
            objTipoArrecadacao.AlimentaBanco()
        End If
    End Sub

    Private Sub CmbBanco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbBanco.SelectedIndexChanged
        FrmCadBanc.salvo = False

    End Sub

    Private Sub btExclui_Click(sender As Object, e As EventArgs) Handles btExclui.Click
        Dim imgAnterior As Image = PBLogo.Image
        ' The picture box is detached from the image before the image is disposed, so it never
        ' paints a disposed image. Disposing also releases the file that Image.FromFile keeps
        ' open.
        PBLogo.Image = Nothing
        If imgAnterior IsNot Nothing Then imgAnterior.Dispose()

    End Sub

    Private Sub btPesquisa_Click(sender As Object, e As EventArgs) Handles btPesquisa.Click
        ' The previous logo is released the same way before a new file is chosen.
        If Not IsNothing(PBLogo.Image) Then
            Dim imgAnterior As Image = PBLogo.Image
            PBLogo.Image = Nothing
            imgAnterior.Dispose()

        End If

        Dim ofdPesquisar As New OpenFileDialog

        ofdPesquisar.Filter = "All Jpg files|*.jpg"
        ofdPesquisar.Title = "Abrir Arq. Jpg"


        If ofdPesquisar.ShowDialog() = DialogResult.OK Then

            ' Only .jpg files are offered. The image stays tied to its file until it is disposed.
            PBLogo.Image = Image.FromFile(ofdPesquisar.FileName)
            PBLogo.SizeMode = PictureBoxSizeMode.StretchImage

        End If

        ofdPesquisar.Dispose()

    End Sub

    Private Sub txtConvenioPix_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConvenioPix.KeyPress
        Dim Tipo As Int16 = Asc(e.KeyChar)

        Tipo = ValidaTextBox.SoNumeros(Tipo)

        ' The PIX agreement field uses the same keystroke filter as TxtCodigo.
        If Tipo = 0 Then e.Handled = True
    End Sub
End Class
