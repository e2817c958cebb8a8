' Declares a subclass of clsComputeCreditsOut_COM_2023 that adds no members of its own, so it
' computes credits exactly as the base class does; its only code is a constructor that passes its
' arguments through.
Imports System.Data.OleDb

Public Class clsComputeCreditsToPrint_COM_2023
    Inherits clsComputeCreditsOut_COM_2023

    ' Initialize by setting the base class properties.
    Public Sub New(ByVal conn As OleDbConnection,
                   ByVal connTempDB As OleDbConnection,
                   ByVal IDPersona As Integer,
                   ByVal dateStart As Date,
                   ByVal dateStop As Date,
                   ByVal pIDVincoloGruppoAnni As Integer,
                   Optional ByVal askingForm As Windows.Forms.Form = Nothing,
                   Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing,
                   Optional ByVal parIDRegolamento As Integer = Nothing)

        ' All nine arguments go to the base in the same order and unchanged. An omitted
        ' parIDRegolamento arrives as 0, because Nothing for an Integer is 0. An omitted form or
        ' cache arrives as Nothing.
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData, parIDRegolamento)

    End Sub


End Class
