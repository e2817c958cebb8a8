Public Class Utils_AVV

#Region "-- Attività verifica anagrafica e crediti AVV --"
    ''' <summary>
    ''' Calcola il numero di anni di iscrizione di un medico a partire dall'
    ''' anno di iscrizione (pIscrYear) rispetto ad un anno di riferimento
    ''' (pRefYear).
    ''' Es:
    ''' pIscrYear = 1999, pRefYear = 2014 ---> ritorna pRefYear - pIScrYear = (2014-1999) + 1 = 16 
    ''' 
    ''' pRefYear non può essere minore di pIscrYear.
    ''' </summary>
    ''' <param name="pIscrYear">Anno di iscrizione</param>
    ''' <param name="pRefYear">Anno di riferimento. Ex = 2014</param>
    ''' <returns>Anni di iscrizione o -1 se pRefYear </returns>
    Public Shared Function GetAnniIscrizione_AVV(ByVal pIscrYear As Integer, ByVal pRefYear As Integer) As Integer
        Try
            Dim ret As Integer = -1
            If pRefYear < pIscrYear Then
                ret = -1
            Else
                ' Counts both years inclusively: 1999 to 2014 gives 16, and the same year gives 1.
                ret = pRefYear - pIscrYear + 1
            End If

            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Calcola il numero di anni di iscrizione di un medico a partire da 
    ''' data di iscrizione = pIscrDate passata come parametro. 
    ''' 
    ''' Es:
    ''' pIscrDate = "01/01/1999" -->oggi: 15/7/2014 ++> ritorna 15
    ''' 
    ''' </summary>
    ''' <param name="pIscrDate">Data di iscrizione medico. Es = "01/01/1999" </param>
    ''' <returns>Numero di anni di iscrizione o -1 in caso di pIscrDate = Date.MinValue</returns>
    Public Shared Function GetAnniIscrizione_AVV(ByVal pIscrDate As Date) As Integer
        Try
            Dim ret As Integer = -1
            If Not pIscrDate = Date.MinValue Then
                Dim differenza As TimeSpan = Date.Today.Subtract(pIscrDate)
                ' Counts whole 365-day periods, ignoring leap days. 01/01/1999 to 15/07/2014 is
                ' 5674 days, giving 15 where the year overload gives 16. Any span under 730 days
                ' gives 1, as does a future date less than 365 days ahead.
                Dim differenza_anni As Integer = differenza.Days \ 365 'conta intere divisioni
                If differenza_anni = 0 Then
                    ret = 1 'se  il medico si è iscritto nell'anno corrente, a parità di anno di iscrizione, differenza_anni = 0
                Else
                    ret = differenza_anni
                End If
            Else
                ret = -1 'caso particolare in cui la data di iscrizione non è settata
            End If

            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Dato il numero di anni di iscrizione, ritornail numero 
    ''' associato a quel triennio.
    ''' Es 
    ''' anni di iscrizione = 4, triennio = 2
    ''' anni di iscrizione = 6, triennio = 2
    ''' </summary>
    Public Shared Function GetTrienniIscrizione_AVV(ByVal pAnniIscrizione As Integer) As Integer
        Try
            Dim ret As Integer

            ' Ceiling division by 3: 4 and 6 give 2, 7 gives 3, and 0 gives 0.
            If pAnniIscrizione Mod 3 = 0 Then
                ret = pAnniIscrizione \ 3 'limite grande
            Else
                ret = (pAnniIscrizione \ 3) + 1
            End If

            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Dato il numero di anni di iscrizione, ritorna a che anno appartiene sul triennio
    ''' Es 
    ''' anni di iscrizione = 4, ritorna 1
    ''' anni di iscrizione = 5, ritorna 2
    ''' anni di iscrizione = 6, ritorna 3
    ''' </summary>
    Public Shared Function GetAnnoIscrizioneSuTriennio(ByVal pAnniIscrizione As Integer) As Integer
        Try
            Dim ret As Integer
            Dim limite_int As Integer
            Dim limite As Double
            ' Multiples of 3, 0 included, count as the last year of the cycle.
            If pAnniIscrizione Mod 3 = 0 Then
                ret = 3
            Else
                ' The position comes from the fraction of n/3 rounded to two places. 5/3 leaves
                ' 0.67, giving 2, and 4/3 leaves 0.33, giving 1. Math.Abs lets negatives map too:
                ' -4 leaves -0.33, giving 1.
                limite = pAnniIscrizione / 3
                limite_int = Fix(limite)
                limite = Math.Round(limite - limite_int, 2)
                If Math.Abs(limite) = 0.33 Then
                    ret = 1
                ElseIf Math.Abs(limite) = 0.67 Then
                    ret = 2
                End If
            End If

            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Shared Function GetAnnoIscrizioneSuTriennioStr(ByVal pAnniIscrizione As Integer) As String
        Try
            Dim ret As String
            Dim limite_int As Integer
            Dim limite As Double
            If pAnniIscrizione Mod 3 = 0 Then
                ret = "Terzo"
            Else
                limite = pAnniIscrizione / 3
                limite_int = Fix(limite)
                limite = Math.Round(limite - limite_int, 2)
                ' There is no Math.Abs here, so a negative non-multiple of 3 matches neither value
                ' and returns Nothing, while GetAnnoIscrizioneSuTriennio returns 1 or 2.
                If limite = 0.33 Then
                    ret = "Primo"
                ElseIf limite = 0.67 Then
                    ret = "Secondo"
                End If
            End If

            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Shared Function IsAFineTriennio(ByVal pAnniIscrizione As Integer) As Boolean
        Try
            Dim ret As Boolean
            ' 0 and negative multiples of 3 also count as a cycle end.
            If pAnniIscrizione Mod 3 = 0 Then
                ret = True
            Else
                ret = False
            End If

            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
