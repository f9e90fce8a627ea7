Imports MySql.Data.MySqlClient
''' <summary>
''' Windows form for keeping registration types, where each handler reads the code, description and
''' note text boxes and hands the work to objFiscalTipoCadastro to save, delete, load or step
''' between records. BotaoNovoAlterar, BotaoInicio and BotaoPesquisa switch ToolBotoes and Frame
''' between editing, idle and search states. The Status field carries the mode from the New or Alter
''' click to the Save click. BtPesquisar toggles a search panel whose grid, on double-click, loads
''' the chosen row and closes the panel.
''' </summary>
Public Class FrmFiscalTipoCadastro


    Protected objFiscalTipoCadastro As New dbFiscalTipoCadastro
    ''' <summary>
    ''' Holds "N" after New, "A" after Alter and "" after Cancel; only "N" makes BtSalvar check for
    ''' a duplicate code.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objFiscalTipoCadastro.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' The suggested code is written after BotaoNovoAlterar, so it lands in the box the user is
        ' about to edit.
        TxtCodigo.Text = objFiscalTipoCadastro.codigoautomatico
        TxtCodigo.Focus()

    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", vbCritical)
                TxtCodigo.Focus()
                Exit Sub
            End If
            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", vbCritical)
                TxtDescricao.Focus()
                Exit Sub
            End If
            With objFiscalTipoCadastro
                If Status = "N" Then
                    ' CInt can throw for a code too large for Integer, because TxtCodigo accepts
                    ' up to 10 digits and 9999999999 is above 2147483647; the Catch below then
                    ' shows the error.
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, TxtObservacao.Text)
                MsgBox("Tipo de cadastro gravado com sucesso!", vbInformation)
                BotaoInicio(ToolBotoes, Frame)
                objFiscalTipoCadastro.limpar()
            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
        Exit Sub

    End Sub

    Public Sub Carregar()
        Try
            Dim Linha As Integer
            ' GetFirstRow returns -1 when no grid row is selected, so nothing is loaded in that
            ' case.
            Linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If (Linha > -1) Then
                ' Val reads only the leading number of the first cell, so "12abc" gives 12.
                objFiscalTipoCadastro.Carregar(CInt(Val(DtGrid.Rows(Linha).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objFiscalTipoCadastro.DeletaRegistro(CInt(TxtCodigo.Text))
                objFiscalTipoCadastro.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objFiscalTipoCadastro.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Runs on the BtPrimeiro click and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objFiscalTipoCadastro.MovePrimeiro()

    End Sub

    ''' <summary>
    ''' Runs on the BtUltimo click and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objFiscalTipoCadastro.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Runs on the BtAnterior click and steps back from the code shown; with no code shown nothing
    ''' happens.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objFiscalTipoCadastro.MoveAnterior(CInt(TxtCodigo.Text))
        End If
    End Sub

    ''' <summary>
    ''' Runs on the BtProximo click and steps forward from the code shown.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objFiscalTipoCadastro.MoveProximo(CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' Clearing the columns leaves an empty grid until the next search fills it.
            DtGrid.Columns.Clear()
            ' The designer places the panel at y 156, below the 154-pixel client area, so it is
            ' moved up over Frame before being shown.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            Me.PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            Me.PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The search mode is passed as text, "True" for code and "False" for name.
        objFiscalTipoCadastro.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim Tecla As Int16 = CShort(Asc(e.KeyChar))
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        ' A zero from SoNumeros rejects the key, so the character is not typed.
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        Me.PainelConsulta.Visible = False
    End Sub

    Private Sub FrmFiscalTipoCadastro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objFiscalTipoCadastro.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as the Consultar button.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' Picks the search mode from the text: "15" selects code and "agua" selects name.
            ' Empty text leaves the choice as it was.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub
End Class
