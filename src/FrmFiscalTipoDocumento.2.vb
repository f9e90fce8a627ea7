''' <summary>
''' A create, edit, delete and browse screen for fiscal document-type records, backed by
''' objFiscalTipoDocumento, with CadSis switching the toolbar and frame between idle, editing and
''' search states. BtNovo or BtAlterar sets Status and CodigoAntigo, and BtSalvar reads them to
''' choose the duplicate-key check and the key passed to Gravar. The record navigation buttons step
''' relative to the code shown in TxtCodigo. The search panel fills DtGrid from TxtParam, and
''' double-clicking a row loads it by the value in its first cell.
''' </summary>
Public Class FrmFiscalTipoDocumento
    Protected objFiscalTipoDocumento As New dbFiscalTipoDocumento
    ''' <summary>
    ''' Set to "N" by BtNovo and "A" by BtAlterar, and cleared by BtCancela. Only "N" changes how
    ''' BtSalvar behaves.
    ''' </summary>
    Dim Status As String = ""
    ''' <summary>
    ''' Holds the code the record had when BtAlterar was pressed, so a save can tell whether the key
    ''' was changed. It is empty for a new record.
    ''' </summary>
    Dim CodigoAntigo As String = ""

    Private Sub FrmFiscalTipoDocumento_Load(sender As Object, e As EventArgs) Handles Me.Load
        objFiscalTipoDocumento.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objFiscalTipoDocumento.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' The code is proposed by codigoautomatico but stays editable before saving.
        TxtCodigo.Text = objFiscalTipoDocumento.codigoautomatico()
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try

            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If
            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            With objFiscalTipoDocumento
                ' The key is checked for duplicates on a new record, or when an edit changed the
                ' code. Example: editing "10" into "12" gives CodigoAntigo "10" ≠ "12", so
                ' VerificaChave("12") runs; editing "10" without changing the code skips the
                ' check.
                If Status = "N" Or ((CodigoAntigo <> "") And (CodigoAntigo <> TxtCodigo.Text)) Then
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Código já Cadastrado!!")
                        Exit Sub
                    End If
                End If

                ' CodigoAntigo gives Gravar the prior key of an edited record, or an empty string
                ' for a new one.
                .Gravar(TxtCodigo.Text, TxtDescricao.Text, CodigoAntigo)


                CadSis.BotaoInicio(ToolBotoes, Frame)
                objFiscalTipoDocumento.Limpar()
                ' Cleared so a later save is not compared against this record's old code.
                CodigoAntigo = ""


            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click

        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CodigoAntigo = TxtCodigo.Text
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub
    Public Sub Carregar()
        Try
            Dim i As Integer
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded.
            i = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' The first grid column is taken as the record key.
                objFiscalTipoDocumento.Carregar(DtGrid.Rows(i).Cells(0).Value)
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
   
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objFiscalTipoDocumento.DeletaRegistro(TxtCodigo.Text)
                objFiscalTipoDocumento.Limpar()

            End If
            ' The toolbar returns to idle whether the user answered Yes or No.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
       

    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        CodigoAntigo = ""
        objFiscalTipoDocumento.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Runs for BtPrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objFiscalTipoDocumento.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objFiscalTipoDocumento.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Navigation needs a current code to move from, so it does nothing when no record is
        ' shown.
        If TxtCodigo.Text <> "" Then
            objFiscalTipoDocumento.MoveAnterior(TxtCodigo.Text)
        End If

    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objFiscalTipoDocumento.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' Columns are cleared each time the panel opens, so the grid is rebuilt by the next
            ' AlimentaGrid call.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The OptCodigo flag chooses whether TxtParam is matched as a code or as a description.
        objFiscalTipoDocumento.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text. "12" selects OptCodigo and "nota" selects
        ' OptDescricao, while empty text leaves the choice unchanged.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If

        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Enter runs the same search as Button1.
            Case Keys.Enter
                Button1.PerformClick()

        End Select
    End Sub
End Class
