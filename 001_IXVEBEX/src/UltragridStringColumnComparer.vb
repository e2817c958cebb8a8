''' <summary>
''' usato da DocClientiEffetti (incasso immediato dal payment form mediante semplice colonna con
''' data incasso = data effetto) ma ancheda DocFornitori
''' </summary>
''' <remarks></remarks>
Public Class UltragridStringColumnComparer
    Implements IComparer

    ''' <summary>
    ''' Sorts cells by their displayed Text and ignores case. Both arguments must be UltraGridCell,
    ''' or the cast throws.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
       Implements IComparer.Compare
        Return String.Compare(CType(x, Infragistics.Win.UltraWinGrid.UltraGridCell).Text, CType(y, Infragistics.Win.UltraWinGrid.UltraGridCell).Text, True)
    End Function 'IComparer.Compare
End Class
