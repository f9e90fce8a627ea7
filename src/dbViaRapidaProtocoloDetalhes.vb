' Binds lists of a protocol's details to DevExpress grids for read-only display. Each public
' AlimentaGrid method passes its grid, view and list unchanged to the private Alimentar, so all
' eleven grids are filled the same way. TemItensValidos works apart from the grid methods and
' reports whether a list has anything to show.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Fills the grids of a Via Rápida protocol's detail screens (the protocol, a partner, the reasons
''' of a situation) from the lists of its details, one column a property.
''' </summary>
Public Class dbViaRapidaProtocoloDetalhes

    ''' <summary>True when the list holds at least one item.</summary>
    Public Function TemItensValidos(Of T)(lista As IEnumerable(Of T)) As Boolean
        ' A Nothing list gives False, and Nothing entries don't count, so a list holding only two
        ' Nothing items also gives False.
        Return lista IsNot Nothing AndAlso lista.Any(Function(item) item IsNot Nothing)
    End Function

    ''' <summary>Read-only listings; the details columns open on a click.</summary>
    Private Sub Alimentar(gridControl As GridControl, gridView As GridView, lista As Object)
        ' With editing off, users cannot change the bound items from the grid.
        gridView.OptionsBehavior.Editable = False
        gridControl.DataSource = lista
        ' The columns are rebuilt after the new DataSource is set, so they come from this list's
        ' properties and not from an earlier binding. BestFitColumns then sizes these new columns
        ' to their content.
        gridView.PopulateColumns()
        gridView.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Each AlimentaGrid method is a pass-through. If one grid needs different handling, change its
    ''' own method and not Alimentar, which fills every grid.
    ''' </summary>
    Public Sub AlimentaGridAreaPublicidades(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridAtividadesAuxiliares(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridAtividadesEconomicas(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridComplementoEndereco(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridEventos(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridFormasAtuacao(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridHorariosFuncionamento(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridInscricoes(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridMotivoSituacao(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridSituacoesInscricao(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

    Public Sub AlimentaGridSocios(gridControl As GridControl, gridView As GridView, lista As Object)
        Alimentar(gridControl, gridView, lista)
    End Sub

End Class
