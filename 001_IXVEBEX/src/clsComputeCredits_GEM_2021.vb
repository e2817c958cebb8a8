''' <summary>
''' Extends the inherited yearly verification with a check on obligatory credits. After the base
''' ConteggiVerifiche fills p_DatiVerifiche, it revisits each year entry: years from myFirstYear on
''' add their obligatory exemptions, and each earlier year counts for a third of the group's
''' obligatory minimum. It then rewrites the obligatory, period and overall flags of the group
''' summary. Year entries are read back by Anno.ToString and the summary by the group description,
''' so the base method must have stored them under those keys. When CheckBondOnPeriod rejects the
''' yearFrom–yearTo range, the base results are left unchanged.
''' </summary>
Public Class clsComputeCredits_GEM_2021
    Inherits clsComputeCredits_GEM_2015

    Public Sub New(ByVal cTipoOrd As String, ByVal conn As OleDb.OleDbConnection, ByVal IDPersona As Integer, _
                   ByVal dateStart As Date, ByVal dateStop As Date, _
                   Optional ByVal askingForm As Windows.Forms.Form = Nothing, _
                   Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, _
                   Optional ByVal parIDRegolamento As Integer = 0)
        MyBase.New(cTipoOrd, conn, IDPersona, dateStart, dateStop, askingForm, parCacheCreditsData, parIDRegolamento)

    End Sub

    Public Overrides Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)
        Dim DatiCreditiTotali As DatiEcVerificheStruct
        Dim conteggioCreditiEsentatiObl As Double
        Dim conteggioCreditiEsentatiObl2 As Double
        Dim conteggioCreditiMancantiEsentatiObl As Double
        Dim conteggioCreditiMancantiEsentatiObl1 As Double
        Dim creditiObbligatoriAnniPrecedenti As Double
        Dim gruppoVincoliPeriodi As clsVincoliGruppoPeriodi

        ' The base call runs outside the Try, so its exceptions reach the caller directly.
        MyBase.ConteggiVerifiche(myFirstYear)

        Try
            gruppoVincoliPeriodi = New clsVincoliGruppoPeriodi(connection, IDVingoloGruppoAnni)

            If Not gruppoVincoliPeriodi.CheckBondOnPeriod(yearFrom, yearTo) Then
                Return
            End If

            conteggioCreditiEsentatiObl = 0
            conteggioCreditiEsentatiObl2 = 0
            conteggioCreditiMancantiEsentatiObl = 0
            conteggioCreditiMancantiEsentatiObl1 = 0
            creditiObbligatoriAnniPrecedenti = 0

            For Each vincoloSingoloAnno As clsVincoliPeriodo In gruppoVincoliPeriodi.vincoliSingoloAnno
                ' Each year entry is read here, changed, and written back by key further down.
                Dim DatiCrediti As DatiEcVerificheStruct = CType(p_DatiVerifiche(vincoloSingoloAnno.Anno.ToString), DatiEcVerificheStruct)

                If vincoloSingoloAnno.Anno >= myFirstYear Then
                    conteggioCreditiEsentatiObl += GetCreditiEsentatiPerAnnoSpecifici(vincoloSingoloAnno.Anno)
                    ' conteggioCreditiEsentatiObl is reset every year, so
                    ' conteggioCreditiEsentatiObl2 ends up as the group total of obligatory
                    ' exemptions.
                    conteggioCreditiEsentatiObl2 += conteggioCreditiEsentatiObl

                    If conteggioCreditiEsentatiObl > 0 Then
                        DatiCrediti.DescEsentato = "Si"
                        DatiCrediti.ConteggioCreditiEsentatiObbligatori = conteggioCreditiEsentatiObl
                    End If

                    ' The specific shortfall of a single year is always recorded as 0.
                    conteggioCreditiMancantiEsentatiObl = 0
                    DatiCrediti.ConteggioCreditiMancantiSpecifici = conteggioCreditiMancantiEsentatiObl
                    conteggioCreditiMancantiEsentatiObl1 += conteggioCreditiMancantiEsentatiObl

                    conteggioCreditiEsentatiObl = 0
                    conteggioCreditiMancantiEsentatiObl = 0
                Else
                    DatiCrediti.flgCreditiObbligatoriOk = True
                    ' E.g. NunMinCreditiObl 15 with two years before myFirstYear credits 10.
                    creditiObbligatoriAnniPrecedenti += gruppoVincoliPeriodi.NunMinCreditiObl / 3

                End If

                p_DatiVerifiche(vincoloSingoloAnno.Anno.ToString) = DatiCrediti

                DatiCrediti = Nothing
            Next

            DatiCreditiTotali = CType(p_DatiVerifiche(gruppoVincoliPeriodi.Descrizione), DatiEcVerificheStruct)
            DatiCreditiTotali.ConteggioCreditiEsentatiObbligatori = conteggioCreditiEsentatiObl2

            'verifica crediti obbligatori eventualmente esentati
            If conteggioCreditiEsentatiObl2 >= gruppoVincoliPeriodi.NunMinCreditiObl Then
                DatiCreditiTotali.flgCreditiObbligatoriOk = True
            Else
                ' E.g. minimum 15, exempt 3, obligatory 6 and earlier years 5 give 14, a shortfall
                ' of 1.
                If conteggioCreditiEsentatiObl2 + DatiCreditiTotali.ConteggioCreditiObbligatori + creditiObbligatoriAnniPrecedenti >= gruppoVincoliPeriodi.NunMinCreditiObl Then
                    DatiCreditiTotali.flgCreditiObbligatoriOk = True
                Else
                    conteggioCreditiMancantiEsentatiObl1 += gruppoVincoliPeriodi.NunMinCreditiObl - _
                        (conteggioCreditiEsentatiObl2 + DatiCreditiTotali.ConteggioCreditiObbligatori + creditiObbligatoriAnniPrecedenti)

                End If
            End If

            'Valutazione totale
            If DatiCreditiTotali.flgCreditiComputabiliOk And DatiCreditiTotali.flgCreditiObbligatoriOk Then
                DatiCreditiTotali.flgPeriodoOk = True
                DatiCreditiTotali.flgVerificaComplessivaOk = True

            Else
                DatiCreditiTotali.flgPeriodoOk = False
                DatiCreditiTotali.flgVerificaComplessivaOk = False

            End If

            DatiCreditiTotali.ConteggioCreditiMancantiSpecifici = conteggioCreditiMancantiEsentatiObl1
            p_DatiVerifiche(gruppoVincoliPeriodi.Descrizione) = DatiCreditiTotali


        Catch ex As Exception
            Throw ex

        End Try
    End Sub

End Class
