''' <summary>
''' Edits property-type records through the dbTipoImovel_Iptu object, with each toolbar handler
''' passing one action (new, save, edit, delete, cancel, navigate, search) to that object. Status
''' carries the mode between calls: BtNovo sets "N", BtAlterar sets "A", and BtSalvar checks for a
''' duplicate code only in "N" mode. After each action the helpers BotaoInicio, BotaoNovoAlterar and
''' BotaoPesquisa receive the toolbar and the Frame panel and switch the screen's state. Searching
''' goes through PainelConsulta: the toolbar shows it, Button1 fills DtGrid, and a double click
''' loads the chosen row and hides the panel.
''' </summary>
Public Class FrmTipoImovel_Iptu
    Protected objTipoImovel_Iptu As New dbTipoImovel_Iptu
    ''' <summary>
    ''' Empty after load or cancel; only "N" triggers the duplicate check on save, so "A" mode goes
    ''' straight to Gravar.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objTipoImovel_Iptu.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Text = objTipoImovel_Iptu.codigoautomatico
        TxtCodigo.Focus()
    End Sub
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Code and description are required and the note may stay empty; a failed check leaves
            ' the form in its current mode.
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", vbCritical)
                TxtCodigo.Focus()
            ElseIf TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", vbCritical)
                TxtDescricao.Focus()
            Else
                With objTipoImovel_Iptu
                    If Status = "N" Then
                        ' A count above zero means the code already exists; Exit Sub keeps the
                        ' form in new mode so the user can change the code.
                        If .VerificaChave(TxtCodigo.Text) > 0 Then
                            MsgBox("Registro Duplicado!")
                            Exit Sub
                        End If
                    End If
                    .Gravar(TxtCodigo.Text, TxtDescricao.Text, TxtObservacao.Text)
                    MsgBox("Gravado com sucesso!", vbInformation)
                    BotaoInicio(ToolBotoes, Frame)
                    objTipoImovel_Iptu.limpar()
                End With
            End If
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub
    Public Sub Carregar()
        Try
            Dim I As Integer
            ' GetFirstRow returns -1 when no row is selected, and the next check then skips
            ' loading.
            I = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If I > -1 Then
                ' Val turns the first cell into a number, so "12" gives 12 and text that does not
                ' start with digits gives 0.
                objTipoImovel_Iptu.Carregar(Val(DtGrid.Rows(I).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objTipoImovel_Iptu.DeletaRegistro(TxtCodigo.Text)
                objTipoImovel_Iptu.limpar()
            End If
            ' Runs whether or not the user confirmed, so answering No also returns the toolbar to
            ' its initial state.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objTipoImovel_Iptu.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    ''' <summary>
    ''' Its Handles clause wires it to BtPrimeiro, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objTipoImovel_Iptu.MovePrimeiro()
    End Sub
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objTipoImovel_Iptu.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and next start from the current code, so nothing happens while the code box is
        ' empty.
        If TxtCodigo.Text <> "" Then
            objTipoImovel_Iptu.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objTipoImovel_Iptu.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' The grid is emptied of columns each time the panel opens, until the next search
            ' fills it.
            DtGrid.Columns.Clear()
            ' The designer places the panel at y 157, mostly past the 162-pixel client height;
            ' moving it to 1,25 brings it into view over the edit area.
            PainelConsulta.Top = 25
            PainelConsulta.Left = 1
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid whether TxtParam holds a code or a name.
        objTipoImovel_Iptu.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub
    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        ' A zero from SoNumeros rejects the key, and setting Handled keeps it out of the code box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub
    Private Sub FrmTipoImovel_Iptu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objTipoImovel_Iptu.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' For example "15" selects search by code and "casa" search by name; clearing the box
            ' leaves the option as it was.
            If IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub
    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Lets Enter in the search box run the same query as the Consultar button.
                Button1.PerformClick()
        End Select
    End Sub
End Class
