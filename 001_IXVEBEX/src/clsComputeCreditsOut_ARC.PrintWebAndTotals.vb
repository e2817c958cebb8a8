' Defines two subclasses of clsComputeCreditsOut_ARC that add no behaviour and pass every
' constructor argument unchanged to the base class, plus two small holder classes for credit
' totals. Each holder keeps a running totCrediti that callers reset, overwrite or add to, beside
' maximum values stored as plain fields that the holders never compare against.
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class clsComputeCreditsToPrint_ARC
    Inherits clsComputeCreditsOut_ARC

    ''' <summary>
    ''' askingForm and parCacheCreditsData default to Nothing and are forwarded as given, so any
    ''' handling of a missing form or cache happens in the base constructor.
    ''' </summary>
    Public Sub New(ByVal conn As OleDbConnection,
                   ByVal connTempDB As OleDbConnection,
                   ByVal IDPersona As Integer,
                   ByVal dateStart As Date, ByVal dateStop As Date,
                   ByVal pIDVincoloGruppoAnni As Integer,
                   Optional ByVal askingForm As Form = Nothing,
                   Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing)
        MyBase.New(conn, connTempDB, IDPersona,
                   dateStart, dateStop, pIDVincoloGruppoAnni,
                   askingForm, parCacheCreditsData)
    End Sub

End Class

Public Class clsComputeCreditsToWeb_ARC
    Inherits clsComputeCreditsOut_ARC

    Public Sub New(ByVal conn As OleDbConnection,
                   ByVal connTempDB As OleDbConnection,
                   ByVal IDPersona As Integer,
                   ByVal dateStart As Date, ByVal dateStop As Date,
                   ByVal pIDVincoloGruppoAnni As Integer,
                   Optional ByVal askingForm As Form = Nothing,
                   Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing)
        MyBase.New(conn, connTempDB, IDPersona,
                   dateStart, dateStop, pIDVincoloGruppoAnni,
                   askingForm, parCacheCreditsData)
    End Sub
End Class

''' <summary>
''' This is a class, not a structure, so every variable assigned from one instance shares it, and an
''' increment made through any of them changes totCrediti for all.
''' </summary>
Public Class structPerConteggiPeriodoGruppiPeriodi
    Public iDEvFormParticolarePadre As Integer
    Public maxCrediti As Double
    Public maxCreditiGruppoAnni As Double
    Public totCrediti As Double

    Public Sub AzzeraTotCrediti()
        totCrediti = 0
    End Sub

    Public Sub AssegnaTotCrediti(parValue As Double)
        totCrediti = parValue
    End Sub

    ''' <summary>
    ''' Adds to the current total with no cap: after a reset, adding 2.5 and then 1.5 gives 4.0.
    ''' </summary>
    Public Sub IncrTotCrediti(parValue As Double)
        totCrediti += parValue
    End Sub
End Class

''' <summary>
''' Handles totals the same way as the class above, but has no parent id and no per-item maximum.
''' </summary>
Public Class structConteggiTemp
    Public maxCreditiGruppoAnni As Double
    Public totCrediti As Double

    Public Sub AzzeraTotCrediti()
        totCrediti = 0
    End Sub

    Public Sub AssegnaTotCrediti(parValue As Double)
        totCrediti = parValue
    End Sub

    Public Sub IncrTotCrediti(parValue As Double)
        totCrediti += parValue
    End Sub
End Class
