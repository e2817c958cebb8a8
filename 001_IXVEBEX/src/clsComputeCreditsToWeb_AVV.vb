''' <summary>
''' Identical in shape to the print variant: every behaviour comes from clsComputeCreditsOut_AVV,
''' and only the type differs.
''' </summary>
Public Class clsComputeCreditsToWeb_AVV
    Inherits clsComputeCreditsOut_AVV
    ' *** Incidenze/crediti ai fini della export su web ***
    Public Sub New(conn As OleDb.OleDbConnection, connTempDB As OleDb.OleDbConnection, IDPersona As Integer, dateStart As Date, dateStop As Date, pIDVincoloGruppoAnni As Integer, Optional askingForm As System.Windows.Forms.Form = Nothing, Optional parCacheCreditsData As clsCreditsCache = Nothing)
        ' Forwards all eight arguments as received, so the base sees the same person, date range
        ' and group constraint.
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData)
    End Sub

End Class
