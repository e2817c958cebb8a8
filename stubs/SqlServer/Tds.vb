' Part of the SQL Server stand-in: the TDS 7.4 messages (MS-TDS) that it reads and writes. A message travels in
' packets of an 8-byte header (type, status with 1 on the last packet, big-endian length) and its part of the payload;
' what the server answers is a stream of tokens (metadata, rows, done, error, ...), little-endian.
Imports System.Globalization

''' <summary>A column of a result set: its TDS type and length, and what browse mode tells of it.</summary>
Friend Class Column
    Public Name, Table, BaseName As String
    Public Type As Byte
    Public Size As Integer
    Public Nullable, Identity, Key As Boolean
End Class

Friend Module Tds
    Friend Const IntN As Byte = &H26, BitN As Byte = &H68, FltN As Byte = &H6D, MoneyN As Byte = &H6E, DateTimeN As Byte = &H6F, NVarChar As Byte = &HE7
    Friend Const Max As Integer = &HFFFF                     ' the length of an nvarchar(max), sent in chunks
    Friend ReadOnly Epoch As New DateTime(1900, 1, 1)
    Friend ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' SQL_Latin1_General_CP1_CI_AS

    ''' <summary>Sends a response in packets of at most 4096 bytes, the packet size agreed at login.</summary>
    Friend Sub Send(ByVal stream As Stream, ByVal payload As Byte())
        Dim offset As Integer = 0, id As Integer = 1
        Do
            Dim n As Integer = Math.Min(4088, payload.Length - offset)
            Dim last As Boolean = offset + n = payload.Length
            stream.Write(New Byte() {4, If(last, 1, 0), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}, 0, 8)
            stream.Write(payload, offset, n)
            offset += n
            id += 1
        Loop Until offset = payload.Length
    End Sub

    ''' <summary>A parameter's TYPE_INFO and value, as SqlClient sends those of the types it maps the calls' values to.</summary>
    Friend Function ReadValue(ByVal r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        Select Case type
            Case IntN, BitN, FltN, MoneyN, DateTimeN
                r.ReadByte()
                Dim b = r.ReadBytes(r.ReadByte())
                If b.Length = 0 Then Return DBNull.Value
                Select Case type
                    Case BitN : Return b(0) <> 0
                    Case FltN : Return If(b.Length = 4, BitConverter.ToSingle(b, 0), BitConverter.ToDouble(b, 0))
                    Case MoneyN : Return If(b.Length = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
                    Case DateTimeN : Return Epoch.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
                End Select
                Return If(b.Length = 8, BitConverter.ToInt64(b, 0), If(b.Length = 4, BitConverter.ToInt32(b, 0), If(b.Length = 2, BitConverter.ToInt16(b, 0), b(0))))
            Case &H28                                                                           ' date: days since 1/1/0001
                Dim b = r.ReadBytes(r.ReadByte())
                If b.Length = 0 Then Return DBNull.Value
                Return New DateTime(1, 1, 1).AddDays(b(0) + b(1) * 256 + b(2) * 65536)
            Case NVarChar, &HEF, &HA7, &HAF                                                     ' nvarchar, nchar, varchar, char
                Dim length = r.ReadUInt16()
                r.ReadBytes(5)
                Dim text As New MemoryStream
                If length = Max Then
                    If r.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
                    Dim n = r.ReadInt32()
                    While n > 0
                        text.Write(r.ReadBytes(n), 0, n)
                        n = r.ReadInt32()
                    End While
                Else
                    length = r.ReadUInt16()
                    If length = Max Then Return DBNull.Value
                    text.Write(r.ReadBytes(length), 0, length)
                End If
                Return If(type > &HE0, Encoding.Unicode, Encoding.GetEncoding(1252)).GetString(text.ToArray())
        End Select
        Throw New NotSupportedException("The SQL Server stand-in does not read parameters of TDS type 0x" & type.ToString("X2"))
    End Function
End Module

''' <summary>A response being written: its tokens, the last DONE of which ends it.</summary>
Friend Class TdsWriter
    Private ReadOnly buffer As New MemoryStream
    Private ReadOnly w As New BinaryWriter(buffer)
    Private lastDone As Integer = -1

    Private Sub BVarChar(ByVal s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub UsVarChar(ByVal s As String)
        w.Write(CUShort(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>VERSION 15.0.2000 and ENCRYPTION not supported: the client sends everything in the clear.</summary>
    Public Sub PreLogin()
        w.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2})
    End Sub

    Public Sub EnvChange(ByVal type As Byte, ByVal value As String)
        w.Write(CByte(&HE3))
        w.Write(CUShort(3 + value.Length * 2))
        w.Write(type)
        BVarChar(value)
        w.Write(CByte(0))
    End Sub

    ''' <summary>ENVCHANGE of the collation, the database, the packet size, then LOGINACK for TDS 7.4.</summary>
    Public Sub LoginAck(ByVal database As String)
        w.Write(New Byte() {&HE3, 8, 0, 7, 5})
        w.Write(Collation)
        w.Write(CByte(0))
        EnvChange(1, database)
        EnvChange(4, "4096")
        Const name As String = "SqlServer stand-in"
        w.Write(CByte(&HAD))
        w.Write(CUShort(10 + name.Length * 2))
        w.Write(New Byte() {1, &H74, 0, 0, 4})
        BVarChar(name)
        w.Write(New Byte() {15, 0, 7, &HD0})
    End Sub

    Public Sub [Error](ByVal number As Integer, ByVal message As String)
        w.Write(CByte(&HAA))
        w.Write(CUShort(14 + message.Length * 2))
        w.Write(number)
        w.Write(New Byte() {1, 16})                              ' state, class (16: the statement failed)
        UsVarChar(message)
        w.Write(New Byte() {0, 0})                               ' server and procedure names
        w.Write(0)
    End Sub

    ''' <summary>DONE, DONEPROC or DONEINPROC (token), "more follows" set until Finish; count sets DONE_COUNT.</summary>
    Public Sub Done(ByVal token As Byte, Optional ByVal count As Long = -1, Optional ByVal isError As Boolean = False, Optional ByVal command As UShort = 0)
        w.Write(token)
        lastDone = CInt(buffer.Position)
        w.Write(CUShort(1 Or If(isError, 2, 0) Or If(count >= 0, &H10, 0)))
        w.Write(command)
        w.Write(Math.Max(count, 0))
    End Sub

    Public Sub ReturnStatus()
        w.Write(CByte(&H79))
        w.Write(0)
    End Sub

    ''' <summary>COLMETADATA and, in browse mode, TABNAME and COLINFO: each column's table, and which are keys.</summary>
    Public Sub Columns(ByVal cols As List(Of Column), ByVal browse As Boolean)
        w.Write(CByte(&H81))
        w.Write(CUShort(cols.Count))
        For Each c In cols
            w.Write(0)
            w.Write(CUShort(If(c.Nullable, 1, 0) Or If(c.Table = "", 0, 8) Or If(c.Identity, &H10, 0)))   ' updatable unless computed
            If c.Type = NVarChar Then
                w.Write(c.Type)
                w.Write(CUShort(c.Size))
                w.Write(Collation)
            ElseIf c.Nullable Then
                w.Write(c.Type)
                w.Write(CByte(c.Size))
            Else                                                  ' SqlClient reads a required column's values as fixed
                Dim sizes = {0, &H30, &H34, 0, &H38, 0, 0, 0, &H7F}
                w.Write(CByte(If(c.Type = BitN, &H32, If(c.Type = FltN, &H3E, If(c.Type = MoneyN, &H3C, If(c.Type = DateTimeN, &H3D, sizes(c.Size)))))))
            End If
            BVarChar(c.Name)
        Next
        If Not browse Then Return
        Dim tables = cols.Select(Function(c) c.Table).Where(Function(t) t <> "").Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        w.Write(CByte(&HA4))
        w.Write(CUShort(tables.Sum(Function(t) 3 + t.Length * 2)))
        For Each t In tables
            w.Write(CByte(1))
            UsVarChar(t)
        Next
        Dim renamed = Function(c As Column) c.Table <> "" AndAlso c.BaseName <> c.Name
        w.Write(CByte(&HA5))
        w.Write(CUShort(cols.Sum(Function(c) 3 + If(renamed(c), 1 + c.BaseName.Length * 2, 0))))
        For i As Integer = 0 To cols.Count - 1
            Dim c = cols(i)
            Dim table = tables.FindIndex(Function(t) String.Equals(t, c.Table, StringComparison.OrdinalIgnoreCase)) + 1
            w.Write(New Byte() {CByte(i + 1), CByte(table), CByte(If(table = 0, 4, 0) Or If(c.Key, 8, 0) Or If(renamed(c), &H20, 0))})
            If renamed(c) Then BVarChar(c.BaseName)
        Next
    End Sub

    Public Sub Row(ByVal cols As List(Of Column), ByVal values As Object())
        w.Write(CByte(&HD1))
        For i As Integer = 0 To cols.Count - 1
            Dim c = cols(i), v = values(i)
            If TypeOf v Is DBNull Then
                If c.Type <> NVarChar Then w.Write(CByte(0)) Else If c.Size = Max Then w.Write(ULong.MaxValue) Else w.Write(CUShort(Max))
                Continue For
            End If
            If c.Type <> NVarChar AndAlso c.Nullable Then w.Write(CByte(c.Size))
            Select Case c.Type
                Case BitN : w.Write(CBool(v))
                Case FltN : w.Write(CDbl(v))
                Case MoneyN                                       ' ten-thousandths, the high half first
                    Dim m = CLng(CDec(v) * 10000)
                    w.Write(CInt(m >> 32))
                    w.Write(CUInt(m And &HFFFFFFFFL))
                Case DateTimeN
                    w.Write((CDate(v).Date - Epoch).Days)
                    w.Write(CUInt(Math.Round(CDate(v).TimeOfDay.TotalMilliseconds * 0.3)))
                Case IntN
                    If c.Size = 8 Then w.Write(CLng(v)) Else If c.Size = 4 Then w.Write(CInt(v)) Else If c.Size = 2 Then w.Write(CShort(v)) Else w.Write(CByte(v))
                Case Else
                    Dim b = Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture))
                    If c.Size <> Max Then
                        w.Write(CUShort(b.Length))
                    Else
                        w.Write(CULng(b.Length))
                        If b.Length > 0 Then w.Write(b.Length)
                    End If
                    w.Write(b)
                    If c.Size = Max Then w.Write(0)
            End Select
        Next
    End Sub

    ''' <summary>The response's bytes, its last DONE no longer saying that more follows.</summary>
    Public Function Finish() As Byte()
        Dim bytes = buffer.ToArray()
        If lastDone >= 0 Then bytes(lastDone) = CByte(bytes(lastDone) And &HFE)
        Return bytes
    End Function
End Class
