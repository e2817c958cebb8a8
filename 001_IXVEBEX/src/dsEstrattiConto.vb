' Hooks the typed dataset table's column-change event and picks out the changing column by its
' name, before the new value is stored.
Option Compare Text
Option Strict Off
Option Explicit On

Imports IXVEBEX.dsEstrattiConto

Partial Class dsEstrattiConto
    Partial Public Class DatiEcConteggiComplessiviDataTable

        Private Sub DatiEcConteggiComplessiviDataTable_ColumnChanging(sender As Object, e As System.Data.DataColumnChangeEventArgs) Handles Me.ColumnChanging
            ' Option Compare Text makes this name match ignore letter case.
            Select Case e.Column.ColumnName
                Case Me.ConteggioCreditiAbilitantiRELColumn.ColumnName
            End Select
        End Sub

    End Class


End Class
