' Extension methods that add one OleDbParameter to a list and then retype the newest entry, the
' one at Count - 1, to a fixed OleDbType, which overrides the type the constructor inferred from
' the value. OleDb binds parameters by position, not by name, so these calls must be made in the
' same order as the placeholders in the command text.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.Data.OleDb
Public Module SqlUtilsExtensionMethods
    <System.Runtime.CompilerServices.Extension()>
    Public Sub AddParString(ByVal pList As List(Of OleDbParameter), ByVal pParameterName As String, ByVal pStringValue As String)
        pList.Add(New OleDbParameter(pParameterName, pStringValue))
        pList(pList.Count - 1).OleDbType = OleDbType.VarChar
        pList(pList.Count - 1).Size = pStringValue.Length

        System.Diagnostics.Trace.WriteLine("")
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub AddParDate(ByVal pList As List(Of OleDbParameter), ByVal pParameterName As String, ByVal pDateValue As Object)
        pList.Add(New OleDbParameter(pParameterName, pDateValue))
        pList(pList.Count - 1).OleDbType = OleDbType.Date
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub AddParBoolean(ByVal pList As List(Of OleDbParameter), ByVal pParameterName As String, ByVal pBooleanValue As Object)
        pList.Add(New OleDbParameter(pParameterName, pBooleanValue))
        pList(pList.Count - 1).OleDbType = OleDbType.Boolean
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub AddParInt(ByVal pList As List(Of OleDbParameter), ByVal pParameterName As String, ByVal pIntegerValue As Object)
        pList.Add(New OleDbParameter(pParameterName, pIntegerValue))
        pList(pList.Count - 1).OleDbType = OleDbType.Integer
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub AddParDecimal(ByVal pList As List(Of OleDbParameter), ByVal pParameterName As String, ByVal pDecimalValue As Object)
        pList.Add(New OleDbParameter(pParameterName, pDecimalValue))
        pList(pList.Count - 1).OleDbType = OleDbType.Decimal
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub AddParMemo(ByVal pList As List(Of OleDbParameter), ByVal pParameterName As String, ByVal pMemoValue As String)
        ' Works like AddParString but types the parameter as LongVarChar for long text; Size is
        ' again the value's length, so Nothing is not accepted.
        pList.Add(New OleDbParameter(pParameterName, pMemoValue))
        pList(pList.Count - 1).OleDbType = OleDbType.LongVarChar
        pList(pList.Count - 1).Size = pMemoValue.Length
    End Sub

End Module
