''' <summary>
''' Windows form for recording and removing costs against a chosen process, with all data access
''' going through the single objProcessoCustas instance. The user opens a lookup panel and
''' double-clicks a row, which loads the process header fields, including TxtControle, through
''' Carregar. TxtControle must be filled before costs can be saved or listed, and it is the key
''' passed to Gravar and AlimentaGridCustas. A second panel lists the process's existing costs;
''' double-clicking one loads it through CarregarCustas so it can be deleted by its TxtID.
''' </summary>
Public Class FrmProcessoCustas
    Protected objProcessoCustas As New dbProcessoCustas

    Private Sub FrmProcessoCustas_Load(sender As Object, e As EventArgs) Handles Me.Load
        objProcessoCustas.Limpar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The panel is positioned before it is shown, and the grid is refilled each time the panel
        ' opens.
        PainelConsulta.Top = 22
        PainelConsulta.Left = 7
        PainelConsulta.Visible = True
        objProcessoCustas.AlimentaGrid(GridConsulta, GridView1)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        PainelConsulta.Visible = False
    End Sub

    Private Sub GridConsulta_Click(sender As Object, e As EventArgs) Handles GridConsulta.Click

    End Sub

    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick

        ' The RowCount guard makes a double-click on an empty grid do nothing and leaves the panel
        ' open.
        If GridView1.RowCount > 0 Then
            Carregar()
            PainelConsulta.Visible = False
        End If
    End Sub
    Sub Carregar()

        Try
            ' Val turns the year and najuizamento cells into numbers, so non-numeric text becomes
            ' 0. A null cell makes ToString throw, which falls into the generic message below.
            txtAnoProcesso.Text = Val(GridView1.GetFocusedRowCellValue("ano_processo").ToString)
            txtNProcesso.Text = GridView1.GetFocusedRowCellValue("n_processo").ToString
            txtDescContribuinte.Text = GridView1.GetFocusedRowCellValue("nome").ToString
            TxtControle.Text = Val(GridView1.GetFocusedRowCellValue("najuizamento").ToString)

            TxtData.Focus()

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Sub CarregarCustas()

        Try
            objProcessoCustas.LimparCustas()

            TxtID.Text = Val(GridView2.GetFocusedRowCellValue("id").ToString)
            ' Mid keeps only the first ten characters, which drops any time part that follows a
            ' ten-character date.
            TxtData.Text = Mid(GridView2.GetFocusedRowCellValue("data_custas").ToString, 1, 10)
            TxtDescricao.Text = GridView2.GetFocusedRowCellValue("descricao").ToString
            txtPercentual.Text = Val(GridView2.GetFocusedRowCellValue("percentual_cobranca").ToString)
            txtValorFixo.Text = Val(GridView2.GetFocusedRowCellValue("valor_fixo").ToString)

            TxtData.Focus()

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        objProcessoCustas.Limpar()
        Button1.Focus()
    End Sub

    Private Sub TxtData_GotFocus(sender As Object, e As EventArgs) Handles TxtData.GotFocus
        ' An empty box gets today's date. Otherwise the whole text is selected, so typing replaces
        ' it.
        If TxtData.Text = "" Then
            TxtData.Text = Now.Date
        Else
            TxtData.SelectionStart = 0
            TxtData.SelectionLength = Len(TxtData.Text)
        End If
    End Sub

    Private Sub TxtData_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtData.KeyPress
        Dim Digitos As Short = Asc(e.KeyChar)
        ' SoNumeros returning 0 means the key is rejected. Code 8 is backspace, which never
        ' triggers a slash. When the text is "12" and a digit is typed, "/" is appended first,
        ' giving "12/" followed by that digit.
        Digitos = ValidaTextBox.SoNumeros(Digitos)
        If Digitos = 0 Then e.Handled = True
        'Coloca as barras
        If (Len(TxtData.Text) = 2 Or Len(TxtData.Text) = 5) And Digitos <> 8 And Digitos <> 0 Then
            TxtData.Text = TxtData.Text + "/"
            TxtData.SelectionStart = Len(TxtData.Text) + 1
        End If
    End Sub

    Private Sub TxtData_LostFocus(sender As Object, e As EventArgs) Handles TxtData.LostFocus
        If TxtData.Text <> "" Then
            If IsDate(TxtData.Text) = False Then
                MsgBox("Data Inválida!")
                ' Clearing the text and refocusing fires GotFocus on an empty box, so the bad
                ' entry is replaced by today's date.
                TxtData.Text = ""
                TxtData.Focus()
            End If
        End If
    End Sub

    Private Sub txtPercentual_TextChanged(sender As Object, e As EventArgs) Handles txtPercentual.TextChanged
        ' Both value boxes go through the same Utils.TextBoxMoeda handling on every text change.
        Utils.TextBoxMoeda(txtPercentual)
    End Sub

    Private Sub txtValorFixo_TextChanged(sender As Object, e As EventArgs) Handles txtValorFixo.TextChanged
        Utils.TextBoxMoeda(txtValorFixo)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim ValorPercentual As Decimal = 0
        Dim ValorFixo As Decimal = 0
        ' A save needs a process loaded by Carregar and a description.
        If TxtControle.Text = "" Then
            MsgBox("Favor Selecionar um Processo!")
            Button1.Focus()
            Exit Sub
        End If

        If TxtDescricao.Text = "" Then
            MsgBox("Descrição das Custas Obrigatória!")
            TxtDescricao.Focus()
            Exit Sub
        End If

        ValorPercentual = CDec(txtPercentual.Text)
        ValorFixo = CDec(txtValorFixo.Text)

        ' Percentage and fixed value are exclusive: 5 and 0 passes, but 5 and 10 is rejected.
        If ValorPercentual > 0 And ValorFixo > 0 Then
            MsgBox("Erro - Valor Percentual e Valor Fixo maior que 0(zero), Favor Informar valor em apenas uma opção!")
            txtPercentual.Focus()
            Exit Sub
        End If

        TxtID.Text = objProcessoCustas.Gravar(TxtControle.Text, TxtData.Text, txtPercentual.Text, txtValorFixo.Text, TxtDescricao.Text)

        ' Only a positive id returned by Gravar counts as success. The cost fields are then
        ' cleared and focus goes back to the date for the next entry.
        If CInt(TxtID.Text) > 0 Then
            MsgBox("Inclusão de Custas efetuada com Sucesso!")
            objProcessoCustas.LimparCustas()
            TxtData.Focus()
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' TxtID is filled by CarregarCustas or by the id Gravar returns, so an empty box means no
        ' cost record is selected.
        If TxtID.Text = "" Then
            MsgBox("Registro Inválido para Exclusão!")
            Exit Sub
        End If

        objProcessoCustas.DeletarRegistro(TxtID.Text)
        MsgBox("Registro Excluído!")
        objProcessoCustas.LimparCustas()

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Panel1.Visible = False
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' The cost list is filtered by the loaded process's TxtControle value, so it cannot open
        ' without one.
        If TxtControle.Text = "" Then
            MsgBox("Favor Selecionar um Processo para pesquisar custas!")
            Exit Sub
        End If

        Panel1.Top = 6
        Panel1.Left = 1
        Panel1.Visible = True
        objProcessoCustas.AlimentaGridCustas(GridControl1, GridView2, TxtControle.Text)
    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub

    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick
        If GridView2.RowCount > 0 Then
            CarregarCustas()
            Panel1.Visible = False
        End If
    End Sub

End Class
