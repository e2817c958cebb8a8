' Stands in for Word's Document, Range, FormFields, FormField, TextInput and MailMerge (interop_Office97_Word).
' A document holds its body text, its form fields (named, like Word's bookmarks), tables and mail-merge data source.
' Templates are read in a plain form: UTF-8 text, one paragraph a line; {FORMTEXT Name} is a text form field;
' lines starting with "|" are the rows of a table, cells divided by "|"; {MERGEFIELD Name} is a merge field.
' SaveAs writes plain text: form fields show their result, table cells are divided by tabs, and a main document
' showing merged data (ViewMailMergeFieldCodes 0) is written once per data record, letters divided by a form feed.
' Passwords are accepted and not enforced.

Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>A run of text: the body or one table cell. Form fields and tables stand in it as one marker each.</summary>
Friend Class Story
    Public Text As String = ""
    Public ReadOnly Doc As Document

    Public Sub New(d As Document, Optional t As String = "")
        Doc = d
        Text = t
    End Sub
End Class

Public Class Document
    Private ReadOnly App As Application
    Private ReadOnly Markers As New Dictionary(Of Char, Object)
    Private ReadOnly Window As Window
    Friend Body As Story
    Friend FullName As String = ""
    Friend IsReadOnly As Boolean
    Public ReadOnly Property ProtectionType As WdProtectionType = WdProtectionType.wdNoProtection
    Public ReadOnly MailMerge As New MailMerge

    Friend Sub New(app As Application)
        Me.App = app
        Body = New Story(Me, ControlChars.Cr)
        Window = New Window(Me)
    End Sub

    Friend Shared Function Given(o As Object) As Boolean
        Return o IsNot Nothing AndAlso Not TypeOf o Is Reflection.Missing
    End Function

    Public ReadOnly Property [ReadOnly] As Boolean
        Get
            Return IsReadOnly
        End Get
    End Property

    Public ReadOnly Property ActiveWindow As Window
        Get
            Return Window
        End Get
    End Property

    Public ReadOnly Property Path As String
        Get
            Return If(FullName = "", "", IO.Path.GetDirectoryName(FullName))
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return If(FullName = "", "Document" & (App.Open.IndexOf(Me) + 1).ToString(), IO.Path.GetFileName(FullName))
        End Get
    End Property

    Public ReadOnly Property FormFields As FormFields
        Get
            Return New FormFields(Me)
        End Get
    End Property

    Public ReadOnly Property Tables As Tables
        Get
            Return New Tables(Me)
        End Get
    End Property

    Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
        Dim n = Body.Text.Length
        Dim s = If(Given(Start), Math.Max(0, Math.Min(n, CInt(Start))), 0)
        Return New Range(Body, s, If(Given([End]), Math.Max(s, Math.Min(n, CInt([End]))), n))
    End Function

    ''' <summary>Protecting for forms without NoReset puts every form field back to its default text.</summary>
    Public Sub Protect(Type As WdProtectionType, Optional NoReset As Object = Nothing)
        If Type = WdProtectionType.wdAllowOnlyFormFields AndAlso Not (Given(NoReset) AndAlso CBool(NoReset)) Then
            For Each f In Fields()
                f.Result = f.TextInput.Default
            Next
        End If
        _ProtectionType = Type
    End Sub

    Public Sub Unprotect(Optional Password As Object = Nothing)
        _ProtectionType = WdProtectionType.wdNoProtection
    End Sub

    Friend Sub CheckEditable()
        If ProtectionType <> WdProtectionType.wdNoProtection Then Throw New InvalidOperationException("This method or property is not available because the document is protected.")
    End Sub

    Public Sub SaveAs(Optional FileName As Object = Nothing, Optional FileFormat As Object = Nothing, Optional LockComments As Object = Nothing,
                      Optional Password As Object = Nothing, Optional AddToRecentFiles As Object = Nothing, Optional WritePassword As Object = Nothing)
        Dim target = IO.Path.GetFullPath(CStr(FileName))
        File.WriteAllText(target, SavedText())
        FullName = target
        IsReadOnly = False
    End Sub

    Public Sub Save()
        If FullName = "" OrElse [ReadOnly] Then Throw New IOException("The document has no file name or is read-only: use SaveAs.")
        File.WriteAllText(FullName, SavedText())
    End Sub

    Public Sub Close(Optional SaveChanges As Object = Nothing)
        If App.CancelsClose(Me) Then Exit Sub
        App.Open.Remove(Me)
    End Sub

    ''' <summary>The body's text as Word would print it; once per data record when merged data is shown.</summary>
    Private Function SavedText() As String
        Dim recs = MailMerge.Records
        Dim text As String
        If recs IsNot Nothing AndAlso recs.Count > 0 AndAlso MailMerge.ViewMailMergeFieldCodes = 0 Then
            text = String.Join(ControlChars.FormFeed, recs.Select(Function(r) Render(Body.Text, r)))
        Else
            text = Render(Body.Text, Nothing)
        End If
        Return text.Replace(ControlChars.Cr, ControlChars.CrLf)
    End Function

    ''' <summary>Reads a template in the plain form described at the top of this file.</summary>
    Friend Sub Load(text As String)
        Dim sb As New Text.StringBuilder
        Dim lines = Normal(text).Split(ControlChars.Cr)
        Dim t As Table = Nothing
        For i = 0 To lines.Length - 1
            Dim l = lines(i)
            If i = lines.Length - 1 AndAlso l = "" Then Exit For
            If l.StartsWith("|") Then
                Dim cells = l.Trim().Trim("|"c).Split("|"c)
                If t Is Nothing Then
                    t = New Table(Me, 0, cells.Length)
                    sb.Append(NewMarker(t))
                End If
                t.AddRow(cells.Select(Function(c) ParseFields(c.Trim())))
            Else
                t = Nothing
                sb.Append(ParseFields(l)).Append(ControlChars.Cr)
            End If
        Next
        If sb.Length = 0 OrElse sb(sb.Length - 1) <> ControlChars.Cr Then sb.Append(ControlChars.Cr)
        Body.Text = sb.ToString()
    End Sub

    Private Function ParseFields(l As String) As String
        Return Regex.Replace(l, "\{FORMTEXT\s+([^}\s]+)\s*\}", Function(m) NewMarker(New FormField(Me, m.Groups(1).Value)))
    End Function

    Friend Shared Function Normal(s As String) As String
        Return If(s, "").Replace(ControlChars.CrLf, ControlChars.Cr).Replace(ControlChars.Lf, ControlChars.Cr)
    End Function

    ''' <summary>A private-use character standing for a form field or a table inside a story.</summary>
    Friend Function NewMarker(o As Object) As String
        Dim c = ChrW(&HE000 + Markers.Count)
        Markers(c) = o
        Return c
    End Function

    Friend Function FieldOf(c As Char) As FormField
        Dim o As Object = Nothing
        Markers.TryGetValue(c, o)
        Return TryCast(o, FormField)
    End Function

    Friend Function TableOf(c As Char) As Table
        Dim o As Object = Nothing
        Markers.TryGetValue(c, o)
        Return TryCast(o, Table)
    End Function

    ''' <summary>The stories in document order: the body, then each table's cells where the table stands.</summary>
    Friend Iterator Function Stories(Optional s As Story = Nothing) As IEnumerable(Of Story)
        s = If(s, Body)
        Yield s
        For Each c In s.Text
            Dim t = TableOf(c)
            If t Is Nothing Then Continue For
            For Each cell In t.AllCells()
                For Each inner In Stories(cell.Story)
                    Yield inner
                Next
            Next
        Next
    End Function

    Friend Function Fields() As List(Of FormField)
        Return (From s In Stories() From c In s.Text Let f = FieldOf(c) Where f IsNot Nothing Select f).ToList()
    End Function

    Friend Function Locate(f As FormField) As Range
        For Each s In Stories()
            For i = 0 To s.Text.Length - 1
                If FieldOf(s.Text(i)) Is f Then Return New Range(s, i, i + 1)
            Next
        Next
        Throw New InvalidOperationException("The form field is no longer in the document.")
    End Function

    ''' <summary>Field markers become their results, tables their rows (cells divided by tabs), and merge fields the
    ''' record's values when a record is given.</summary>
    Friend Function Render(text As String, rec As Dictionary(Of String, String)) As String
        Dim sb As New Text.StringBuilder
        For Each c In text
            Dim f = FieldOf(c), t = TableOf(c)
            If f IsNot Nothing Then
                sb.Append(f.Result)
            ElseIf t IsNot Nothing Then
                For Each r In t.RowList
                    sb.Append(String.Join(ControlChars.Tab, r.CellList.Select(Function(x) Render(x.Story.Text, rec)))).Append(ControlChars.Cr)
                Next
            Else
                sb.Append(c)
            End If
        Next
        If rec Is Nothing Then Return sb.ToString()
        Return Regex.Replace(sb.ToString(), "\{MERGEFIELD\s+([^}\s]+)\s*\}", Function(m) If(rec.ContainsKey(m.Groups(1).Value), rec(m.Groups(1).Value), m.Value))
    End Function
End Class

''' <summary>Start to End inside one story. A cell's range reads with Word's end-of-cell mark (CR and character 7).</summary>
Public Class Range
    Friend ReadOnly Story As Story
    Friend ReadOnly Start As Integer
    Private ReadOnly IsCell As Boolean
    Public ReadOnly Property [End] As Integer

    Friend Sub New(s As Story, start As Integer, [end] As Integer, Optional isCell As Boolean = False)
        Story = s
        Me.Start = start
        _End = [end]
        Me.IsCell = isCell
    End Sub

    Public Property Text As String
        Get
            Dim t = Story.Doc.Render(Story.Text.Substring(Start, [End] - Start), Nothing)
            Return If(IsCell, t & ControlChars.Cr & ChrW(7), t)
        End Get
        Set(value As String)
            Replace(Start, [End], value)
        End Set
    End Property

    Public Sub InsertAfter(Text As String)
        Replace([End], [End], Text)
    End Sub

    Public Sub InsertBefore(Text As String)
        Dim e = [End]
        Replace(Start, Start, Text)
        _End = e + Document.Normal(Text).Length
    End Sub

    Private Sub Replace(s As Integer, e As Integer, value As String)
        Story.Doc.CheckEditable()
        value = Document.Normal(value)
        Story.Text = Story.Text.Substring(0, s) & value & Story.Text.Substring(e)
        _End = s + value.Length
    End Sub
End Class

''' <summary>The document's form fields in document order, by 1-based number or by name.</summary>
Public Class FormFields
    Implements IEnumerable
    Private ReadOnly Doc As Document

    Friend Sub New(d As Document)
        Doc = d
    End Sub

    Default Public ReadOnly Property Item(Index As Object) As FormField
        Get
            Dim all = Doc.Fields()
            Dim f = If(TypeOf Index Is String, all.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase)),
                       If(CInt(Index) >= 1 AndAlso CInt(Index) <= all.Count, all(CInt(Index) - 1), Nothing))
            If f Is Nothing Then Throw New ArgumentException("The requested member of the collection does not exist.")
            Return f
        End Get
    End Property

    ''' <summary>The new field stands at the start of Range and replaces its text, paragraph marks apart.</summary>
    Public Function Add(Range As Range, Type As WdFieldType) As FormField
        Doc.CheckEditable()
        Dim f As New FormField(Doc, "Text" & (Doc.Fields().Count + 1).ToString())
        Dim s = Range.Story
        Dim kept = s.Text.Substring(Range.Start, Range.End - Range.Start).Where(Function(c) c = ControlChars.Cr).ToArray()
        s.Text = s.Text.Substring(0, Range.Start) & Doc.NewMarker(f) & New String(kept) & s.Text.Substring(Range.End)
        Return f
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Doc.Fields().GetEnumerator()
    End Function
End Class

Public Class FormField
    Private ReadOnly Doc As Document
    Private _Result As String = ""
    Public Property Name As String
    Public Property OwnStatus As Boolean
    Public Property HelpText As String
    Public Property StatusText As String
    Public ReadOnly TextInput As New TextInput

    Friend Sub New(d As Document, n As String)
        Doc = d
        Name = n
    End Sub

    ''' <summary>A form field's result holds at most 255 characters.</summary>
    Public Property Result As String
        Get
            Return _Result
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso value.Length > 255 Then Throw New ArgumentException("String too long.")
            _Result = Document.Normal(value)
        End Set
    End Property

    Public ReadOnly Property Range As Range
        Get
            Return Doc.Locate(Me)
        End Get
    End Property
End Class

Public Class TextInput
    Public Property [Default] As String = ""
End Class

''' <summary>Merge type, data source and whether merge fields show as codes or as the data.</summary>
Public Class MailMerge
    Private _Type As WdMailMergeMainDocType = WdMailMergeMainDocType.wdNotAMergeDocument
    Private ShowCodes As Boolean = True
    Friend Records As List(Of Dictionary(Of String, String))

    ''' <summary>Making it no merge document detaches the data source.</summary>
    Public Property MainDocumentType As WdMailMergeMainDocType
        Get
            Return _Type
        End Get
        Set(value As WdMailMergeMainDocType)
            If value = WdMailMergeMainDocType.wdNotAMergeDocument Then Records = Nothing
            _Type = value
        End Set
    End Property

    ''' <summary>-1 shows the merge field codes, 0 the current record's data, 9999998 (wdToggle) switches.</summary>
    Public Property ViewMailMergeFieldCodes As Integer
        Get
            Return If(ShowCodes, -1, 0)
        End Get
        Set(value As Integer)
            ShowCodes = If(value = 9999998, Not ShowCodes, value <> 0)
        End Set
    End Property

    ''' <summary>Reads a tab-delimited data file (what SaveAs writes for a table): the first line names the
    ''' fields, each further non-empty line is a record. Field codes show until the view is switched.</summary>
    Public Sub OpenDataSource(Name As String, Optional Format As Object = Nothing, Optional ConfirmConversions As Object = Nothing,
                              Optional [ReadOnly] As Object = Nothing, Optional LinkToSource As Object = Nothing, Optional AddToRecentFiles As Object = Nothing,
                              Optional PasswordDocument As Object = Nothing, Optional PasswordTemplate As Object = Nothing, Optional Revert As Object = Nothing,
                              Optional WritePasswordDocument As Object = Nothing, Optional WritePasswordTemplate As Object = Nothing,
                              Optional Connection As Object = Nothing, Optional SQLStatement As Object = Nothing, Optional SQLStatement1 As Object = Nothing)
        Dim lines = Document.Normal(File.ReadAllText(Name)).Split(ControlChars.Cr)
        Dim heads = lines(0).Split(ControlChars.Tab)
        Records = New List(Of Dictionary(Of String, String))
        For Each l In lines.Skip(1).Where(Function(x) x <> "")
            Dim vals = l.Split(ControlChars.Tab)
            Dim rec As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For i = 0 To heads.Length - 1
                rec(heads(i)) = If(i < vals.Length, vals(i), "")
            Next
            Records.Add(rec)
        Next
        ShowCodes = True
    End Sub
End Class
