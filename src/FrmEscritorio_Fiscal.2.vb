' Maintains one kind of registration record on a form with a toolbar, an edit frame and a search
' panel, handing all data work to a single dbEscritorio_Fiscal instance. The Status field records
' whether the user is creating ("N") or altering ("A") a record, and BtSalvar_Click reads it to
' decide whether to check for a duplicate code before saving. Toolbar state moves between
' CadSis.BotaoInicio, BotaoNovoAlterar and BotaoPesquisa as the user starts, edits, cancels or
' searches. Searching runs from TxtParam through Button1 into the grid, and a double-click on a
' grid row loads that record through Carregar.
Imports System.Windows.Forms
Public Class FrmEscritorio_Fiscal
    ''' <summary>
    ''' One instance serves every handler, so loading, navigating, saving and deleting all go
    ''' through the same object.
    ''' </summary>
    Protected objEscritorio_Fiscal As New dbEscritorio_Fiscal
    ''' <summary>
    ''' Set to "N" by BtNovo, "A" by BtAlterar and "" by BtCancela; only "N" triggers the
    ''' duplicate-code check when saving.
    ''' </summary>
    Private Status As String = ""

    Private Sub FrmEscritorio_Fiscal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' limpar runs before AlimentaUF, and the toolbar is set to its initial state last.
        Call objEscritorio_Fiscal.limpar()
        Call objEscritorio_Fiscal.AlimentaUF()
        Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objEscritorio_Fiscal.limpar()
        CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        ' The suggested code comes from codigoautomatico, but focus moves to the box so the user
        ' can still change it; only digits are accepted there.
        Me.TxtCodigo.Text = CStr(objEscritorio_Fiscal.codigoautomatico())
        Me.TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Code is validated before name, and either failure exits before the data object is
            ' touched.
            If Me.TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                Me.TxtCodigo.Focus()
                Exit Sub
            End If
            If Me.TxtNome.Text = "" Then
                MsgBox("Informe o nome do escritório!", MsgBoxStyle.Critical)
                Me.TxtNome.Focus()
                Exit Sub
            End If

            With objEscritorio_Fiscal

                ' When Status is "A" or "", the check is skipped, so an existing code passes
                ' straight to Gravar.
                If Status = "N" Then
                    ' Any count above zero aborts the save; for example, a result of 1 for code 5
                    ' stops the save with the message.
                    If .VerificaChave(CInt(Me.TxtCodigo.Text)) > 0 Then
                        MsgBox("Código do Setor ja Cadastrado!", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If

                ' CInt of a combo whose SelectedValue is Nothing yields 0. A digit string too long
                ' for Integer makes CInt throw, which the Catch below reports.
                .Gravar(CInt(Me.TxtCodigo.Text), Me.TxtNome.Text, Me.TxtCpf.Text, Me.TxtRg.Text, Me.TxtCnpj.Text, Me.TxtRua.Text, Me.TxtNumero.Text, Me.TxtBairro.Text, Me.TxtComplemento.Text, CInt(Me.CmbCidade.SelectedValue), CInt(Me.CmbUf.SelectedValue), Me.TxtCep.Text, Me.TxtTel_Residencial.Text, Me.TxtTel_Comercial.Text, Me.TxtCelular.Text, Me.TxtNacionalidade.Text, Me.TxtEmail.Text, Me.txtSenha.Text)
                MsgBox("Escritório Salvo com sucesso!", MsgBoxStyle.Information)
                Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
                Call .limpar()
            End With

        Catch ex As Exception
            ' Any conversion or Gravar failure lands here, and the toolbar stays in edit mode so
            ' the user can correct the entry and retry.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click

        ' Only a non-empty code is required; the record is not reloaded before editing.
        If Me.TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)

    End Sub

    Public Sub Carregar()
        Try
            Dim index As Integer
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            index = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If index > -1 Then
                ' Val reads leading digits from the first cell, so "12" gives 12 before CInt
                ' converts it.
                Call objEscritorio_Fiscal.Carregar(CInt(Val(Me.DtGrid.Rows(index).Cells(0).Value)))
            End If
        Catch Ex As Exception
            MsgBox("Erro na Consulta, Informar Suporte Exemplo Sistemas")
        End Try
    End Sub
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If Me.TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Deletion and limpar happen only on Yes, but the toolbar below resets whether the
                ' user confirms or declines.
                Me.objEscritorio_Fiscal.DeletaRegistro(CInt(Me.TxtCodigo.Text))
                With Me.objEscritorio_Fiscal
                    .limpar()
                End With
            End If
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objEscritorio_Fiscal.limpar()
        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    ''' <summary>
    ''' This handler is wired to BtPrimeiro.Click, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objEscritorio_Fiscal.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objEscritorio_Fiscal.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If Me.TxtCodigo.Text <> "" Then
            ' The current code is passed so the neighbour is found relative to it; an empty box is
            ' skipped because CInt("") would throw.
            objEscritorio_Fiscal.MoveAnterior(CInt(Me.TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Me.TxtCodigo.Text <> "" Then
            objEscritorio_Fiscal.MoveProximo(CInt(Me.TxtCodigo.Text))
        End If
    End Sub


    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' Each click toggles the panel, swapping the toolbar between search mode and its initial
        ' state.
        If Not Me.PainelConsulta.Visible Then
            ' Columns are cleared so the next AlimentaGrid call builds the grid from scratch.
            Me.DtGrid.Columns.Clear()
            Me.PainelConsulta.Top = 30
            Me.PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            Me.PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            Me.PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The third argument is the Boolean turned into a string, "True" or "False".
        Call objEscritorio_Fiscal.AlimentaGrid(Me.DtGrid, Me.TxtParam.Text, CStr(Me.OptCodigo.Checked))
    End Sub

    Private Sub DtGrid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick

    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        ' The character is converted to a Short code for SoNumeros; a result of 0 means the key is
        ' rejected and Handled suppresses it. The other KeyPress handlers below repeat this.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' The record is loaded first, then the toolbar resets and the search panel closes.
        Call Carregar()
        Call CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Me.PainelConsulta.Visible = False
    End Sub

    Private Sub CmbUf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            ' Any exception from the conversion or the city load is swallowed, leaving the city
            ' list unchanged.
            objEscritorio_Fiscal.AlimentaCidade(CInt(Me.CmbUf.SelectedValue))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodigo.TextChanged

    End Sub

    Private Sub TxtCpf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpf.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCpf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpf.TextChanged

    End Sub

    Private Sub TxtCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCnpj.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTel_Residencial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Residencial.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTel_Comercial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Comercial.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCelular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCelular.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' Empty text leaves the option unchanged; "123" selects OptCodigo and "abc" selects
        ' OptDescricao, and IsNumeric also accepts text such as "1.5".
        If Me.TxtParam.Text <> "" Then
            If IsNumeric(Me.TxtParam.Text) = False Then
                Me.OptDescricao.Checked = True
            Else
                Me.OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                ' Pressing Enter runs the same search as clicking Button1.
                Me.Button1.PerformClick()
        End Select

    End Sub
End Class
