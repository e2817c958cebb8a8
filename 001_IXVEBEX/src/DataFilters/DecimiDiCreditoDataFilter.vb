Imports Infragistics.Win

Namespace DataFilters
    ''' <summary>
    ''' Solo per UNBOUND ultraGrid: SOLO per la convesione da decimi in unità e viceversa,
    ''' questa classe serve quando i datatype nell'arrivo e nel percorso di ritorno sono differenti
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DecimiDiCreditoDataFilter
        Implements IEditorDataFilter

#Region "Data Filter implementation"

        Public Function Convert(ByVal args As EditorDataFilterConvertArgs) As Object Implements IEditorDataFilter.Convert
            Try
                Select Case args.Direction
                    Case ConversionDirection.EditorToOwner
                        args.Handled = True
                        ' Units to whole tenths, e.g. 2.4 becomes 24. CInt rounds half to even, so
                        ' 2.35 becomes 24 and 2.25 becomes 22. Results outside the Integer range
                        ' throw.
                        Return CInt(ISIVarie.NullToDecimal(args.Value) * 10) 'tutto in Interi, ho verificato che è necessario perchè esiste la conversione iventro in intero

                    Case ConversionDirection.OwnerToEditor
                        args.Handled = True
                        ' Tenths back to units, e.g. 24 becomes 2.4. Decimal divided by 10 stays
                        ' Decimal, so there is no rounding step.
                        Return ISIVarie.NullToDecimal(args.Value) / 10

                End Select
            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "args.Value = " & ISIVarie.NullToZero(args.Value).ToString & "   args.Direction = " & args.Direction.ToString)
                ' The failure is logged and then rethrown so the grid still sees it.
                Throw
            End Try

        End Function

#End Region

    End Class
End Namespace
