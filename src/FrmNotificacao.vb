' Drives notification generation from a shared dbNotificacao object. On load it fills the system
' and text-body lists, and picking a system refills the exemption list. The search button loads
' matching records into the grid with the select-all box checked. The generate button passes the
' system, the registration range and the text body to Gravar, but only once VerSelecao finds a
' selected row.
Imports DevExpress.XtraSplashScreen
Imports MySql.Data.MySqlClient

Public Class FrmNotificacao

    '--instanciando as classes.
    Protected objNotificacao As New dbNotificacao

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CmbSistema.Text = "" Then
            MsgBox("Favor Selecionar um Sistema!")
            Return
        End If

        ' Old rows are cleared first so they do not stay visible while the new query runs.
        Me.GridConsulta.DataSource = Nothing
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        ' DoEvents lets the splash form paint before the blocking query starts.
        System.Windows.Forms.Application.DoEvents()
        ChTodos.Checked = True
        objNotificacao.Consulta(Me.GridConsulta, Me.GridView1, Me.CmbSistema.SelectedValue, Me.TxtCadastroIni.Text, Me.TxtCadastroFin.Text, CmbCodigo_Isencao.SelectedValue)

        System.Windows.Forms.Application.DoEvents()
        SplashScreenManager.CloseForm()
    End Sub

    Private Sub FrmNotificacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objNotificacao.AlimentaSistema()
        objNotificacao.AlimentaCorpoTexto()
        objNotificacao.Limpar()
        Me.CmbSistema.Select()

    End Sub
    Private Sub TxtCadastroIni_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtCadastroIni.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' SoNumeros returns zero for keys to reject, and marking the event handled drops that
        ' character.
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCadastroFin_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtCadastroFin.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ChTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChTodos.Click
        ' The box's new state is passed so every grid row follows it.
        objNotificacao.marcar(Me.GridConsulta, Me.GridView1, Me.ChTodos.Checked)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        objNotificacao.Limpar()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim retorno As String = ""


        ' An empty string from VerSelecao means no row is selected, so nothing is written.
        If objNotificacao.VerSelecao(Me.GridConsulta, Me.GridView1) = "" Then
            MsgBox("Nenhum registro selecionado para geração!")
            Return
        End If

        ' Any value of zero or below, including the -1 set by the Delete key, counts as no text
        ' body chosen.
        If Me.cmbCorpoTexto.SelectedValue <= 0 Then
            MsgBox("Por favor, selecione um corpo de texto!")
            Me.cmbCorpoTexto.Focus()
            Me.cmbCorpoTexto.Select()
            Return
        End If

        ' Disabling the button keeps a second click from starting another generation while Gravar
        ' runs.
        Button2.Enabled = False
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        System.Windows.Forms.Application.DoEvents()
        retorno = objNotificacao.Gravar(Me.CmbSistema.SelectedValue, Me.TxtCadastroIni.Text, Me.TxtCadastroFin.Text, Me.cmbCorpoTexto.SelectedValue)
        System.Windows.Forms.Application.DoEvents()
        SplashScreenManager.CloseForm()
        Button2.Enabled = True

        ' Gravar signals failure by returning a non-empty string, and that text is not shown to
        ' the user.
        If retorno <> "" Then
            MsgBox("Ocorreu algum erro na geração, entre em contato com o suporte técnico!")
        Else
            MsgBox("Operação concluída com sucesso!")
        End If

    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        ' The Delete key clears the selection.
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub cmbCorpoTexto_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbCorpoTexto.KeyUp
        If e.KeyCode = Keys.Delete Then
            cmbCorpoTexto.SelectedValue = -1
        End If
    End Sub

    Private Sub cmbCorpoTexto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCorpoTexto.SelectedIndexChanged
        Try
            ' A failed conversion, or an empty result from BuscaCorpoTexto at Rows(0), falls into
            ' the empty Catch and leaves the preview as it was.
            Dim id As Integer = cmbCorpoTexto.SelectedValue
            If id > 0 Then
                Dim dt As DataTable = objNotificacao.BuscaCorpoTexto(id)
                Dim dr = dt.Rows(0)

                corpoRtxt.Text = dr("texto")
            Else
                corpoRtxt.Clear()
            End If


        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try

            ' A new system invalidates the current results, so the grid is emptied before the
            ' exemption list is rebuilt.
            Me.GridConsulta.DataSource = Nothing

            If CmbSistema.Text <> "" Then

                'popula combo de isenções de acordo com o sistema
                objNotificacao.AlimentaIsencao(Me.CmbSistema.SelectedValue)
                CmbCodigo_Isencao.SelectedIndex = -1

            Else
                CmbCodigo_Isencao.SelectedValue = -1
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbCodigo_Isencao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodigo_Isencao.SelectedIndexChanged

    End Sub

    Private Sub CmbCodigo_Isencao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_Isencao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Isencao.SelectedIndex = -1
        End If
    End Sub
End Class
