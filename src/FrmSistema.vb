Imports MySql.Data.MySqlClient

''' <summary>
''' Every toolbar action is passed to one dbSistema instance, keyed by the numeric code taken from
''' TxtCodigo or from the first cell of a grid row. Status records whether the form is creating
''' ("N") or editing ("A"), and BtSalvar checks for a duplicate key only in the "N" case before
''' calling Gravar. The search path has three steps: BtPesquisar shows the panel, Button1 or Enter
''' fills DtGrid through AlimentaGrid, and a double-click loads the selected row and hides the panel
''' again. On load, the collection-type list is filled before limpar and BotaoInicio run.
''' </summary>
Public Class FrmSistema

    Protected objSistema As New dbSistema
    ''' <summary>
    ''' Holds "", "N" or "A". BtNovo and BtAlterar set it, BtCancela resets it, and BtSalvar reads
    ''' it.
    ''' </summary>
    Private Status As String = ""

    Public Sub Carregar()
        Try
            Dim Pos As Integer
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded in that case.
            Pos = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Pos > -1 Then
                ' Val turns a cell value of "12" into 12, and a non-numeric value into 0.
                objSistema.Carregar(CInt(Val(DtGrid.Rows(Pos).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Entre em contato com o suporte!")
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N" 'Inclusão
        objSistema.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            With objSistema
                ' The checks run in order: code, then description, then the duplicate key. The
                ' first one that fails stops the save and focuses its field.
                If TxtCodigo.Text = "" Then
                    MsgBox("Informe a Código!", MsgBoxStyle.Critical)
                    TxtCodigo.Focus()
                    Exit Sub
                End If
                If TxtDescricao.Text = "" Then
                    MsgBox("Informe a Descrição!", MsgBoxStyle.Critical)
                    TxtDescricao.Focus()
                    Exit Sub
                End If
                If Status = "N" Then
                    ' A count above zero means the code already exists. CInt throws for a code
                    ' beyond the Integer range, such as "9999999999" (allowed by MaxLength 10),
                    ' and that exception lands in the Catch below.
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!", MsgBoxStyle.Critical)
                        TxtCodigo.Focus()
                        Exit Sub
                    End If
                End If
                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, CStr(CmbTipo_Arrecadacao.SelectedValue))
                MsgBox("Sistema salvo com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objSistema.limpar()
                TxtCodigo.Focus()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" + vbCrLf + ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            ' Moves the panel from its design position to sit over the record frame while
            ' searching.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        'Operação serve para saber se é inclusâo ("N") ou alteração ("A") 
        Status = ""
        objSistema.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objSistema.DeletaRegistro(CInt(TxtCodigo.Text))
                objSistema.limpar()
            End If
            ' Runs whether the user confirmed the deletion or declined it.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtPrimeiro_Click_1(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objSistema.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objSistema.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        ' Next and previous move relative to the current code, so they do nothing while TxtCodigo
        ' is empty. First and last need no code.
        If TxtCodigo.Text <> "" Then
            objSistema.MoveProximo(CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objSistema.MoveAnterior(CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub FrmTipoArrecadacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objSistema.AlimentaTipoArrecadacao()
        objSistema.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The third argument is OptCodigo.Checked passed as the string "True" or "False".
        objSistema.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub CmbTipo_Arrecadacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTipo_Arrecadacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the selection because the DropDownList style does not let the user
            ' type the value away.
            CmbTipo_Arrecadacao.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returning 0 means the key is rejected, and Handled stops it from reaching the
        ' box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' Chooses the search option from the text: "12" selects Código and "12a" selects
            ' Descrição. Empty text leaves the choice unchanged.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter starts the same search as the Consultar button.
                Button1.PerformClick()
        End Select
    End Sub
End Class
