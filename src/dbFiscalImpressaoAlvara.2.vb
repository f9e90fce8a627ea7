Public Class dbFiscalImpressaoAlvara

    ''' <summary>
    ''' Unbinds the grid, so the selection methods below need ALIMENTA_GRID to run again before
    ''' use.
    ''' </summary>
    Sub Limpar()
        FrmFiscalImpressaoAlvara.TxtExercicio.Text = WkExercicio
        FrmFiscalImpressaoAlvara.GridConsulta.DataSource = Nothing
        FrmFiscalImpressaoAlvara.GridConsulta.Refresh()
        FrmFiscalImpressaoAlvara.GridView1.Columns.Clear()

    End Sub

    ''' <summary>
    ''' Returns "S" when at least one row is ticked, otherwise "" (also for an empty table). It
    ''' expects the grid to be bound to a DataSet; after Limpar the DataSource is Nothing.
    ''' </summary>
    Public Function VerificaMarcacao()
        Dim Marcado As String = ""
        Dim ds As New DataSet
        ds = FrmFiscalImpressaoAlvara.GridConsulta.DataSource
        For Each Row As DataRow In ds.Tables(0).Rows
            ' The query names the column "selecao"; DataTable finds "Selecao" because its name
            ' lookup falls back to a case-insensitive match.
            If Row.Item("Selecao") = True Then
                Marcado = "S"
            End If
        Next

        Return (Marcado)

    End Function

    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal exercicio As Integer)

        Try
            consultaGridControl.DataSource = Nothing  'zera a fonte de dados 
            consultaGridControl.Refresh()             'atualiza a pintura do objeto
            consultaGridView.Columns.Clear()          'remove as colunas existentes

            ' CONVERT(BIT,'0') adds an editable boolean column, unticked on every row, that
            ' holds the user's choice. Rows with data_exclusao filled are left out.
            Dim sql As String = "SELECT CONVERT (BIT,'0') AS selecao, dbo.tb_fiscal_alvara.id, dbo.tb_fiscal_alvara.exercicio, dbo.tb_fiscal_alvara.numero_alvara, dbo.tb_fiscal_alvara.cadastro, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_fiscal_alvara.validade " & _
                          "FROM dbo.tb_fiscal_alvara INNER JOIN dbo.tb_cadastro_fiscal ON dbo.tb_fiscal_alvara.cadastro = dbo.tb_cadastro_fiscal.cadastro " & _
                          "where tb_fiscal_alvara.data_exclusao is null and exercicio=@exercicio " & _
                          "order by numero_alvara"
            ' Fill opens the connection if it is closed and closes it again afterwards.
            Dim cmd As New SqlClient.SqlDataAdapter(sql, conn)

            cmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            Dim dsConsulta As New DataSet

            cmd.Fill(dsConsulta)

            consultaGridControl.DataSource = dsConsulta               'atualiza a fonte de dados 
            consultaGridControl.DataMember = dsConsulta.Tables(0).ToString         'preenche o dataMember

            consultaGridView.OptionsFind.ClearFindOnClose = True      'Faz o Grid limpar os valores informados na pesquisa quando fechar o "Find Panel".
            consultaGridView.OptionsFilter.AllowFilterEditor = False 'Desabilita o filtro pelo botão direito do grid.

            'Criação das colunas a serem exibidas no grid.
            Dim z As Integer = -1                                             'Inicializa a variável "z" com -1 para que ela seja incrementada no início do código abaixo:

            z += 1                                                            'Incrementa a variável z
            consultaGridView.Columns(z).Visible = True
            consultaGridView.Columns(z).Caption = "S"
            consultaGridView.Columns(z).Width = 10
            ' Only the selection column is editable; every other column is read-only.
            consultaGridView.Columns(z).OptionsColumn.AllowEdit = True       ' Informa se a coluna é editável ou não.
            consultaGridView.Columns(z).OptionsColumn.AllowMove = False      'Informa se a coluna pode ou não de movimentada pelo usuário.

            z += 1    'Incrementa a variável z
            consultaGridView.Columns(z).Visible = True
            consultaGridView.Columns(z).Caption = "ID"
            consultaGridView.Columns(z).Width = 30
            consultaGridView.Columns(z).OptionsColumn.AllowEdit = False      ' Informa se a coluna é editável ou não.
            consultaGridView.Columns(z).OptionsColumn.AllowMove = False      'Informa se a coluna pode ou não de movimentada pelo usuário.

            z += 1    'Incrementa a variável z
            consultaGridView.Columns(z).Visible = True
            consultaGridView.Columns(z).Caption = "Exercício"
            consultaGridView.Columns(z).Width = 50
            consultaGridView.Columns(z).OptionsColumn.AllowEdit = False      ' Informa se a coluna é editável ou não.
            consultaGridView.Columns(z).OptionsColumn.AllowMove = False      'Informa se a coluna pode ou não de movimentada pelo usuário.

            z += 1    'Incrementa a variável z
            consultaGridView.Columns(z).Visible = True
            consultaGridView.Columns(z).Caption = "N.º Alvará"
            consultaGridView.Columns(z).Width = 50
            consultaGridView.Columns(z).OptionsColumn.AllowEdit = False      ' Informa se a coluna é editável ou não.
            consultaGridView.Columns(z).OptionsColumn.AllowMove = False      'Informa se a coluna pode ou não de movimentada pelo usuário.

            z += 1    'Incrementa a variável z
            consultaGridView.Columns(z).Visible = True
            consultaGridView.Columns(z).Caption = "Cadastro"
            consultaGridView.Columns(z).Width = 60
            consultaGridView.Columns(z).OptionsColumn.AllowEdit = False      ' Informa se a coluna é editável ou não.
            consultaGridView.Columns(z).OptionsColumn.AllowMove = False      'Informa se a coluna pode ou não de movimentada pelo usuário.

            z += 1    'Incrementa a variável z
            consultaGridView.Columns(z).Visible = True
            consultaGridView.Columns(z).Caption = "Razão Social"
            consultaGridView.Columns(z).Width = 150
            consultaGridView.Columns(z).OptionsColumn.AllowEdit = False      ' Informa se a coluna é editável ou não.
            consultaGridView.Columns(z).OptionsColumn.AllowMove = False      'Informa se a coluna pode ou não de movimentada pelo usuário.

            z += 1    'Incrementa a variável z
            consultaGridView.Columns(z).Visible = True
            consultaGridView.Columns(z).Caption = "Validade"
            consultaGridView.Columns(z).Width = 50
            consultaGridView.Columns(z).OptionsColumn.AllowEdit = False       ' Informa se a coluna é editável ou não.
            consultaGridView.Columns(z).OptionsColumn.AllowMove = False      'Informa se a coluna pode ou não de movimentada pelo usuário.

        Catch ex As Exception
            ' Any failure, including a missing column index, ends in this single message and
            ' may leave the grid partly configured.
            MsgBox("Não foi possível realizar a consulta.", vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Ticks or unticks every row in the bound table. The grid shows the change through its
    ''' binding.
    ''' </summary>
    Public Sub Marcar(ByVal marcarTodos As Boolean)

    ''Recebe DataSet
        Dim ds As New DataSet
        ds = FrmFiscalImpressaoAlvara.GridConsulta.DataSource
        For Each Row As DataRow In ds.Tables(0).Rows
            If marcarTodos = True Then
                Row.Item("Selecao") = True
            Else
                Row.Item("Selecao") = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds an OR list of the ticked ids, e.g. ids 5 and 9 give " tb_fiscal_alvara.id = 5 or
    ''' tb_fiscal_alvara.id = 9". Returns "" when nothing is ticked.
    ''' </summary>
    Public Function MontarImpressao()
        Dim where As String = ""
        Dim identificacao As String = ""
        Dim ds As New DataSet
        ds = FrmFiscalImpressaoAlvara.GridConsulta.DataSource
        For Each Row As DataRow In ds.Tables(0).Rows
            If Row.Item("Selecao") = True Then
                ' identificacao only marks that the first term was written, so later terms get
                ' the " or " prefix.
                If identificacao = "" Then
                    identificacao = "N"
                    where = " tb_fiscal_alvara.id = " & Row.Item("id")
                Else
                    where = where & " or tb_fiscal_alvara.id = " & Row.Item("id")
                End If
            End If
        Next

        ' The terms are not enclosed in parentheses, so ANDing this with another condition
        ' needs the whole fragment grouped.
        Return (where)
    End Function

End Class
