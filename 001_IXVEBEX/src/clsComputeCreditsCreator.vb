''' <summary>
''' Chooses and builds the credit-computation object that matches a type code, and gives each
''' implementation the same connection, person id, date range, optional form and cache. Callers can
''' reach it through the shared Instance, which is created on first use, and the public constructor
''' also allows separate instances. For the COM and GEM codes, the regulation id then picks between
''' an older and a newer implementation. The result is Nothing when no implementation applies.
''' </summary>
Public Class clsComputeCreditsCreator

    ''' <summary>
    ''' Holds the shared instance. It stays Nothing until Instance is first read.
    ''' </summary>
    Private Shared _instance As clsComputeCreditsCreator = Nothing
    Public Sub New()

    End Sub

    Public Shared ReadOnly Property Instance() As clsComputeCreditsCreator
        Get
            ' The first read creates the object, and every later read returns that same object.
            If IsNothing(_instance) Then
                _instance = New clsComputeCreditsCreator
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' The code comparisons are case-sensitive, so "arc" matches no branch and yields Nothing.
    ''' cTipoOrd must not be Nothing, because calling Equals on it would throw.
    ''' </summary>
    Public Function CreateComputeCredits(ByVal cTipoOrd As String, ByVal pConn As OleDb.OleDbConnection, _
                                         ByVal pIDPersona As Integer, _
                                         ByVal pDateStart As DateTime, ByVal pDateStop As DateTime, _
                                         Optional ByVal pAskingForm As System.Windows.Forms.Form = Nothing, _
                                         Optional ByVal pCacheCreditsData As clsCreditsCache = Nothing, _
                                         Optional ByVal parIDRegolamento As Integer = 0) As clsComputeCredits

        Dim vComputeCredits As clsComputeCredits = Nothing

        If cTipoOrd.Equals("ARC") Then
            ' The ARC, AVV and ING constructors take no regulation id, so parIDRegolamento has no
            ' effect for these codes.
            vComputeCredits = New clsComputeCredits_ARC(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop, _
                                                        pAskingForm, pCacheCreditsData)
        ElseIf cTipoOrd.Equals("AVV") Then
            vComputeCredits = New clsComputeCredits_AVV(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop, _
                                                        pAskingForm, pCacheCreditsData)
        ElseIf cTipoOrd.Equals("CDL") Then
            ' CDL yields no computer, the same as an unknown code, so callers must check for
            ' Nothing.
            vComputeCredits = Nothing
        ElseIf cTipoOrd.Equals("COM") Then

            If parIDRegolamento = 1 Then
                ' Prima dell'introduzione dei nuovi crediti...
                vComputeCredits = New clsComputeCredits_COM(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop,
                                                            pAskingForm, pCacheCreditsData, parIDRegolamento)
            ElseIf parIDRegolamento = 2 Then
                ' Introduzione dei nuovi crediti nel 2023
                vComputeCredits = New clsComputeCredits_COM_2023(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop,
                                                                pAskingForm, pCacheCreditsData, parIDRegolamento)
            Else
                ' Any value other than 1 or 2 lands here. For example, omitting parIDRegolamento
                ' (default 0) selects the 2023 implementation and passes 0 on to it.
                vComputeCredits = New clsComputeCredits_COM_2023(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop,
                                        pAskingForm, pCacheCreditsData, parIDRegolamento)
            End If

        ElseIf cTipoOrd.Equals("GEM") Then
            If parIDRegolamento = 1 Then
                ' Prima dell'introduzione dei nuovi crediti...
                vComputeCredits = New clsComputeCredits_GEM(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop,
                                                            pAskingForm, pCacheCreditsData, parIDRegolamento)
            ElseIf parIDRegolamento = 2 Then
                vComputeCredits = New clsComputeCredits_GEM_2015(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop,
                                                            pAskingForm, pCacheCreditsData, parIDRegolamento)
            Else
                ' As for COM, 0 or any unlisted id picks the 2015 implementation.
                vComputeCredits = New clsComputeCredits_GEM_2015(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop,
                                        pAskingForm, pCacheCreditsData, parIDRegolamento)

            End If

        ElseIf cTipoOrd.Equals("ING") Then
            vComputeCredits = New clsComputeCredits_ING(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop, _
                                                        pAskingForm, pCacheCreditsData)
        ElseIf cTipoOrd.Equals("ASS") Then
            ' ASS reuses the older GEM implementation and always passes regulation id 0, whatever
            ' parIDRegolamento holds.
            vComputeCredits = New clsComputeCredits_GEM(cTipoOrd, pConn, pIDPersona, pDateStart, pDateStop,
                                                       pAskingForm, pCacheCreditsData, 0)

        End If


        ' Assigning to the function name returns the selection, which is Nothing when no branch
        ' matched.
        CreateComputeCredits = vComputeCredits

    End Function


End Class
