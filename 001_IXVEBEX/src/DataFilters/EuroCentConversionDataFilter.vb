Imports Infragistics.Win

Namespace DataFilters
    ''' <summary>
    ''' Solo per UNBOUND ultraGrid: SOLO per la convesione da centesimi di euro in Euro e viceversa,
    ''' questa classe serve quando i datatype nell'arrivo e nel percorso di ritorno sono differenti
    ''' </summary>
    ''' <remarks></remarks>
    Public Class EuroCentConversionDataFilter
        Implements IEditorDataFilter

#Region "Data Filter implementation"

        Public Function Convert(ByVal args As EditorDataFilterConvertArgs) As Object Implements IEditorDataFilter.Convert
            Try
                ' Only the two directions below are handled; any other direction returns Nothing
                ' with Handled left False.
                Select Case args.Direction
                    Case ConversionDirection.EditorToOwner
                        args.Handled = True
                        ' Euros to whole cents, e.g. 12.34 becomes 1234. CInt rounds a half cent
                        ' to the even neighbour, so 0.125 becomes 12.
                        Return CInt(ISIVarie.NullToDecimal(args.Value) * 100) 'tutto in centesimi

                    Case ConversionDirection.OwnerToEditor
                        args.Handled = True
                        ' Cents back to euros for the editor, e.g. 1250 becomes 12.5.
                        Return CDec(ISIVarie.NullToInteger(args.Value) / 100)

                End Select
            Catch ex As Exception
                ErrorLog.Log("Errore EuroCentConversionFilter", ex, False, "args.Value = " & ISIVarie.NullToZero(args.Value).ToString & "   args.Direction = " & args.Direction.ToString)
                ' The failure is logged and still rethrown to the grid.
                Throw
            End Try

        End Function

#End Region

    End Class
End Namespace
