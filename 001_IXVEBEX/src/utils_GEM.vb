Public Class Utils_GEM

#Region "-- Attività verifica anagrafica e crediti GEM --"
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
    Public Shared Function GetAnniIscrizione_GEM(ByVal pIscrYear As Integer, ByVal pRefYear As Integer) As Integer
        Try
            Dim ret As Integer = -1
            If pRefYear < pIscrYear Then
                ret = -1
            Else
                ' Both years count, so the result is always pRefYear - pIscrYear + 1, and the zero
                ' branch gives that same 1. The same year gives 1; 1999 to 2014 gives 16.
                ret = pRefYear - pIscrYear
                If ret = 0 Then
                    ret = 1
                Else : ret += 1
                End If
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
    Public Shared Function GetAnniIscrizione_GEM(ByVal pIscrDate As Date) As Integer
        Try
            Dim ret As Integer = -1
            If Not pIscrDate = Date.MinValue Then
                Dim differenza As TimeSpan = Date.Today.Subtract(pIscrDate)
                ' Counts whole 365-day periods, ignoring leap days. 01/01/1999 to 15/07/2014 is
                ' 5674 days, which gives 15, whereas the year overload gives 16. Any span under
                ' 730 days gives 1, and so does a future date less than 365 days ahead.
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
    ''' Dato il numero di anni di iscrizione, ritorna a quale quinquennio appartiene.
    ''' Es anni di iscrizione = 7, appartiene al 2° quinquennio.
    ''' </summary>
    Public Shared Function GetQuinquenniIscrizione_GEM(ByVal pAnniIscrizione As Integer) As Integer
        Try
            Dim ret As Integer

            ' Ceiling division by 5: 7 gives 2, 10 gives 2, 11 gives 3, and 0 gives 0.
            If pAnniIscrizione Mod 5 = 0 Then
                ret = pAnniIscrizione \ 5
            Else
                ret = (pAnniIscrizione \ 5) + 1
            End If

            Return ret

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Position within the five-year cycle, 1 to 5: 7 gives 2, and 10 or 0 gives 5. The Mod 10
    ''' values pair up because ten years are two cycles. A negative count matches no branch, since
    ''' VB Mod keeps the sign, and returns 0.
    ''' </summary>
    Public Shared Function GetAnnoIscrizioneSuQuinquennio(ByVal pAnniIscrizione As Integer) As Integer
        Try
            Dim ret As Integer
            If (pAnniIscrizione Mod 10 = 1) Or (pAnniIscrizione Mod 10 = 6) Then
                ret = 1
            ElseIf (pAnniIscrizione Mod 10 = 2) Or (pAnniIscrizione Mod 10 = 7) Then
                ret = 2
            ElseIf (pAnniIscrizione Mod 10 = 3) Or (pAnniIscrizione Mod 10 = 8) Then
                ret = 3
            ElseIf (pAnniIscrizione Mod 10 = 4) Or (pAnniIscrizione Mod 10 = 9) Then
                ret = 4
            ElseIf (pAnniIscrizione Mod 10 = 5) Or (pAnniIscrizione Mod 10 = 0) Then
                ret = 5
            End If
            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the same mapping as GetAnnoIscrizioneSuQuinquennio, and these exact strings are what
    ''' SetDateForCFPChecking_GEM compares. A negative count returns Nothing.
    ''' </summary>
    Public Shared Function GetAnnoIscrizioneSuQuinquennioStr(ByVal pAnniIscrizione As Integer) As String
        Try
            Dim ret As String
            If (pAnniIscrizione Mod 10 = 1) Or (pAnniIscrizione Mod 10 = 6) Then
                ret = "Primo"
            ElseIf (pAnniIscrizione Mod 10 = 2) Or (pAnniIscrizione Mod 10 = 7) Then
                ret = "Secondo"
            ElseIf (pAnniIscrizione Mod 10 = 3) Or (pAnniIscrizione Mod 10 = 8) Then
                ret = "Terzo"
            ElseIf (pAnniIscrizione Mod 10 = 4) Or (pAnniIscrizione Mod 10 = 9) Then
                ret = "Quarto"
            ElseIf (pAnniIscrizione Mod 10 = 5) Or (pAnniIscrizione Mod 10 = 0) Then
                ret = "Quinto"
            End If
            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Shared Function IsAFineQuinquennio(ByVal pAnniIscrizione As Integer) As Boolean
        Try
            Dim ret As Boolean
            ' True only on multiples of 5, 0 included. The 0 assignments convert to False, and
            ' negative non-multiples keep the default False.
            If (pAnniIscrizione Mod 10 = 1) Or (pAnniIscrizione Mod 10 = 6) Then
                ret = 0
            ElseIf (pAnniIscrizione Mod 10 = 2) Or (pAnniIscrizione Mod 10 = 7) Then
                ret = 0
            ElseIf (pAnniIscrizione Mod 10 = 3) Or (pAnniIscrizione Mod 10 = 8) Then
                ret = 0
            ElseIf (pAnniIscrizione Mod 10 = 4) Or (pAnniIscrizione Mod 10 = 9) Then
                ret = 0
            ElseIf (pAnniIscrizione Mod 10 = 5) Or (pAnniIscrizione Mod 10 = 0) Then
                ret = True
            End If
            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the cycle number unchanged for 1 to 7 and 0 for any other value.
    ''' </summary>
    Public Shared Function GetIDVincoloVerificaCrediti_GEM(ByVal pNumQuinquennio As Integer) As Integer
        Try
            Dim ret As Integer
            If pNumQuinquennio = 1 Then
                ret = 1
            ElseIf pNumQuinquennio = 2 Then
                ret = 2
            ElseIf pNumQuinquennio = 3 Then
                ret = 3
            ElseIf pNumQuinquennio = 4 Then
                ret = 4
            ElseIf pNumQuinquennio = 5 Then
                ret = 5
            ElseIf pNumQuinquennio = 6 Then
                ret = 6
            ElseIf pNumQuinquennio = 7 Then
                ret = 7
            End If
            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds the five calendar-year window that holds the current year at the named position:
    ''' "Terzo" in 2014 gives 01/01/2012 to 31/12/2016. It is based on Date.Today, not on a
    ''' reference year.
    ''' </summary>
    Public Shared Sub SetDateForCFPChecking_GEM(ByVal pAnnoSuQuinquennio As String, ByRef pDataStart As Date, ByRef pDataStop As Date)
        Try

            ' Equals is case-sensitive. A name that matches nothing leaves both dates as they were
            ' passed in, and Nothing throws. CDate reads these strings by the current culture, so
            ' day-first order is required.
            If pAnnoSuQuinquennio.Equals("Primo") Then
                pDataStart = CDate("01/01/" & CStr(Date.Today.Year))
                pDataStop = CDate("31/12/" & CStr(Date.Today.Year + 4))
            ElseIf pAnnoSuQuinquennio.Equals("Secondo") Then
                pDataStart = CDate("01/01/" & CStr(Date.Today.Year - 1))
                pDataStop = CDate("31/12/" & CStr(Date.Today.Year + 3))
            ElseIf pAnnoSuQuinquennio.Equals("Terzo") Then
                pDataStart = CDate("01/01/" & CStr(Date.Today.Year - 2))
                pDataStop = CDate("31/12/" & CStr(Date.Today.Year + 2))
            ElseIf pAnnoSuQuinquennio.Equals("Quarto") Then
                pDataStart = CDate("01/01/" & CStr(Date.Today.Year - 3))
                pDataStop = CDate("31/12/" & CStr(Date.Today.Year + 1))
            ElseIf pAnnoSuQuinquennio.Equals("Quinto") Then
                pDataStart = CDate("01/01/" & CStr(Date.Today.Year - 4))
                pDataStop = CDate("31/12/" & CStr(Date.Today.Year))
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region


End Class
