' Stands in for Word's Application, Documents, Windows, Window, View, Selection and Find (interop_Office97_Word).
' Nothing is ever shown: Visible, WindowState, the view type and Arrange are only remembered.

Imports System.IO

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("IXVEBEX.Tests")>

Public Class Application
    Friend ReadOnly Open As New List(Of Document)
    ''' <summary>The document opened or added last by any instance: what the user would be looking at (for tests).</summary>
    Friend Shared Latest As Document
    Public Property Visible As Boolean
    ''' <summary>Raised as a document of this instance closes; Cancel keeps it open.</summary>
    Public Event DocumentBeforeClose(Doc As Document, ByRef Cancel As Boolean)
    Public Property WindowState As WdWindowState

    Public ReadOnly Property Documents As Documents
        Get
            Return New Documents(Me)
        End Get
    End Property

    Public ReadOnly Property Windows As Windows
        Get
            Return New Windows()
        End Get
    End Property

    ''' <summary>The window of the document opened or added last.</summary>
    Public ReadOnly Property ActiveWindow As Window
        Get
            If Open.Count = 0 Then Throw New InvalidOperationException("No document is open.")
            Return Open(Open.Count - 1).ActiveWindow
        End Get
    End Property

    Friend Function CancelsClose(d As Document) As Boolean
        Dim cancel As Boolean = False
        RaiseEvent DocumentBeforeClose(d, cancel)
        Return cancel
    End Function

    Public Sub Quit(Optional SaveChanges As Object = Nothing)
        For Each d In Open.ToArray()
            d.Close()
        Next
    End Sub
End Class

Public Class Documents
    Private ReadOnly App As Application

    Friend Sub New(app As Application)
        Me.App = app
    End Sub

    ''' <summary>A new document: empty, or a copy of Template when one is named.</summary>
    Public Function Add(Optional Template As Object = Nothing, Optional NewTemplate As Object = Nothing) As Document
        Dim d As New Document(App)
        If TypeOf Template Is String AndAlso CStr(Template) <> "" Then d.Load(File.ReadAllText(CStr(Template)))
        App.Open.Add(d)
        Application.Latest = d
        Return d
    End Function

    ''' <summary>Reads the file in the plain template form (see Document.Load).</summary>
    Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                         Optional AddToRecentFiles As Object = Nothing, Optional PasswordDocument As Object = Nothing,
                         Optional PasswordTemplate As Object = Nothing, Optional Revert As Object = Nothing,
                         Optional WritePasswordDocument As Object = Nothing, Optional WritePasswordTemplate As Object = Nothing,
                         Optional Format As Object = Nothing) As Document
        Dim name As String = CStr(FileName)
        If Not File.Exists(name) Then Throw New FileNotFoundException("Word cannot find the document.", name)
        Dim d As New Document(App)
        d.Load(File.ReadAllText(name))
        d.FullName = Path.GetFullPath(name)
        d.IsReadOnly = Document.Given([ReadOnly]) AndAlso CBool([ReadOnly])
        App.Open.Add(d)
        Application.Latest = d
        Return d
    End Function
End Class

Public Class Windows
    ''' <summary>Would tile the windows on screen; nothing is shown here.</summary>
    Public Sub Arrange(Optional ArrangeStyle As Object = Nothing)
    End Sub
End Class

Public Class Window
    Public ReadOnly Selection As Selection
    Public ReadOnly View As New View

    Friend Sub New(d As Document)
        Selection = New Selection(d)
    End Sub
End Class

Public Class View
    Public Property Type As WdViewType
End Class

''' <summary>A stretch of the document's body, from Start to End.</summary>
Public Class Selection
    Private ReadOnly Doc As Document
    Friend Start, [End] As Integer

    Friend Sub New(d As Document)
        Doc = d
    End Sub

    Public ReadOnly Property Find As Find
        Get
            Return New Find(Doc, Me)
        End Get
    End Property

    Public Sub WholeStory()
        Start = 0
        [End] = Doc.Body.Text.Length
    End Sub

    ''' <summary>The file's text replaces the selection, which then stands after it.</summary>
    Public Sub InsertFile(FileName As String, Optional Range As Object = Nothing, Optional ConfirmConversions As Object = Nothing,
                          Optional Link As Object = Nothing, Optional Attachment As Object = Nothing)
        Dim r As New Range(Doc.Body, Start, [End])
        r.Text = File.ReadAllText(FileName)
        Start = r.End
        [End] = r.End
    End Sub

    ''' <summary>Each paragraph of the selection becomes a row, each tab starts a new cell. With NumColumns every
    ''' row has that many cells (missing ones empty, extra text kept in the last); otherwise the widest row decides.</summary>
    Public Sub ConvertToTable(Optional Separator As Object = Nothing, Optional NumRows As Object = Nothing, Optional NumColumns As Object = Nothing,
                              Optional InitialColumnWidth As Object = Nothing, Optional Format As Object = Nothing, Optional ApplyBorders As Object = Nothing,
                              Optional ApplyShading As Object = Nothing, Optional ApplyFont As Object = Nothing, Optional ApplyColor As Object = Nothing,
                              Optional ApplyHeadingRows As Object = Nothing, Optional ApplyLastRow As Object = Nothing, Optional ApplyFirstColumn As Object = Nothing,
                              Optional ApplyLastColumn As Object = Nothing, Optional AutoFit As Object = Nothing)
        Doc.CheckEditable()
        Dim lines = Doc.Body.Text.Substring(Start, [End] - Start).TrimEnd(ControlChars.Cr).Split(ControlChars.Cr)
        Dim cols As Integer = If(Document.Given(NumColumns), CInt(NumColumns), lines.Max(Function(l) l.Split(ControlChars.Tab).Length))
        Dim t As New Table(Doc, 0, cols)
        For Each l In lines
            Dim parts = l.Split(New Char() {ControlChars.Tab}, cols)
            Dim row = t.Rows.Add()
            For i = 0 To parts.Length - 1
                row.Cells.Item(i + 1).Story.Text = parts(i)
            Next
        Next
        Dim r As New Range(Doc.Body, Start, [End])
        r.Text = Doc.NewMarker(t) & ControlChars.Cr
        [End] = Start + 1
    End Sub
End Class

''' <summary>Find and replace over the selection, table cells inside it included. ^^ is a caret, ^l a manual line
''' break (character 11), ^p a paragraph mark and ^t a tab, in both the text looked for and its replacement.</summary>
Public Class Find
    Private ReadOnly Doc As Document
    Private ReadOnly Sel As Selection

    Friend Sub New(d As Document, s As Selection)
        Doc = d
        Sel = s
    End Sub

    Public Function Execute(Optional FindText As Object = Nothing, Optional ReplaceWith As Object = Nothing, Optional Replace As Object = Nothing) As Boolean
        Dim f As String = Special(CStr(FindText)), w As String = Special(CStr(ReplaceWith))
        If f = "" Then Return False
        Dim all As Boolean = Document.Given(Replace) AndAlso CType(Replace, WdReplace) = WdReplace.wdReplaceAll
        Dim body = Doc.Body.Text
        Dim part = body.Substring(Sel.Start, Sel.End - Sel.Start)
        Dim found As Boolean = part.Contains(f)
        If all Then Doc.CheckEditable()
        For Each c In part
            Dim t = Doc.TableOf(c)
            If t Is Nothing Then Continue For
            For Each cell In t.AllCells()
                If cell.Story.Text.Contains(f) Then found = True
                If all Then cell.Story.Text = cell.Story.Text.Replace(f, w)
            Next
        Next
        If all AndAlso part.Contains(f) Then
            part = part.Replace(f, w)
            Doc.Body.Text = body.Substring(0, Sel.Start) & part & body.Substring(Sel.End)
            Sel.End = Sel.Start + part.Length
        End If
        Return found
    End Function

    Private Shared Function Special(s As String) As String
        Dim sb As New Text.StringBuilder
        Dim i As Integer = 0
        While i < s.Length
            If s(i) = "^"c AndAlso i + 1 < s.Length Then
                Select Case s(i + 1)
                    Case "^"c : sb.Append("^"c)
                    Case "l"c : sb.Append(ChrW(11))
                    Case "p"c : sb.Append(ControlChars.Cr)
                    Case "t"c : sb.Append(ControlChars.Tab)
                    Case Else : sb.Append(s, i, 2)
                End Select
                i += 2
            Else
                sb.Append(s(i))
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function
End Class
