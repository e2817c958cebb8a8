' Stands in for Crystal Reports' CrystalDecisions.CrystalReports.Engine. No .rpt layout is read: a report
' keeps what it is given (data source, formula texts, selection formula, margins, logon info) and
' ExportToDisk writes that, as plain text, to the named file. Its only "layout" is one field object per
' column of the data source, so that fonts can be applied to something.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports CrystalDecisions.Shared

Namespace CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Private ReadOnly p_PrintOptions As New PrintOptions
        Private ReadOnly p_DataDefinition As New DataDefinition
        Private ReadOnly p_ReportDefinition As New ReportDefinition
        Private ReadOnly p_Database As New Database
        Private ReadOnly subreports As New Dictionary(Of String, ReportDocument)(StringComparer.OrdinalIgnoreCase)
        Private p_FileName As String = ""

        Public Property RecordSelectionFormula As String = ""

        Public ReadOnly Property PrintOptions As PrintOptions
            Get
                Return p_PrintOptions
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                Return p_DataDefinition
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return p_ReportDefinition
            End Get
        End Property

        ''' <summary>One table per table of the data source; without one, a single table for the
        ''' report's own connection, named after the report.</summary>
        Public ReadOnly Property Database As Database
            Get
                ' In Crystal Reports the tables come from the loaded layout. Here, when neither
                ' the layout nor SetDataSource has given one, a single table named after the
                ' report is added, so that logon info always has a table to go to.
                If p_Database.Tables.List.Count = 0 Then p_Database.Tables.List.Add(New Table(DisplayName))
                Return p_Database
            End Get
        End Property

        ''' <summary>The data set last given to SetDataSource (Nothing when none).</summary>
        Friend Property DataSource As DataSet

        Friend Overridable ReadOnly Property DisplayName As String
            Get
                Return If(p_FileName = "", Me.GetType().Name, Path.GetFileName(p_FileName))
            End Get
        End Property

        ''' <summary>
        ''' Only checks that the file exists and keeps its name. No layout is read, unlike Crystal
        ''' Reports, where Load loads the .rpt layout that then supplies the tables, formulas,
        ''' sections and objects.
        ''' </summary>
        Public Sub Load(ByVal filename As String)
            If Not File.Exists(filename) Then Throw New FileNotFoundException("Report file not found.", filename)
            p_FileName = filename
        End Sub

        ''' <summary>Lets go of the data source and the layout file.</summary>
        Public Sub Close()
            SetDataSource(Nothing)
            p_FileName = ""
        End Sub

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            DataSource = dataSet
            ' Each call throws away the tables and field objects and builds them again from the
            ' data set: one table per DataTable and one FieldObject per column. Crystal Reports
            ' keeps the layout's own tables and objects. Fonts applied before this call are lost.
            p_Database.Tables.List.Clear()
            p_ReportDefinition.ReportObjects.List.Clear()
            If dataSet Is Nothing Then Return
            For Each dt As DataTable In dataSet.Tables
                p_Database.Tables.List.Add(New Table(dt.TableName))
                For Each col As DataColumn In dt.Columns
                    p_ReportDefinition.ReportObjects.List.Add(New FieldObject(dt.TableName & "." & col.ColumnName))
                Next
            Next
        End Sub

        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            ' Any name gives a subreport, made on first use and returned again on later calls. In
            ' Crystal Reports a subreport must exist in the layout.
            If Not subreports.ContainsKey(subreportName) Then subreports(subreportName) = New ReportDocument With {.p_FileName = subreportName}
            Return subreports(subreportName)
        End Function

        Public Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            ' formatType is ignored, and the file always gets UTF-8 plain text from ToText.
            ' Crystal Reports writes the asked format, such as a PDF for PortableDocFormat.
            File.WriteAllText(fileName, ToText(), Encoding.UTF8)
        End Sub

        ''' <summary>What the report was given, as the text that ExportToDisk writes.</summary>
        Friend Function ToText() As String
            Dim sb As New StringBuilder
            Dim m As PageMargins = p_PrintOptions.PageMargins
            sb.AppendLine("Report: " & DisplayName)
            sb.AppendLine(String.Format("Margins (twips): top {0}, bottom {1}, left {2}, right {3}", m.topMargin, m.bottomMargin, m.leftMargin, m.rightMargin))
            If RecordSelectionFormula <> "" Then sb.AppendLine("Selection: " & RecordSelectionFormula)
            For Each f As FormulaFieldDefinition In p_DataDefinition.FormulaFields
                sb.AppendLine("Formula " & f.Name & " = " & f.Text)
            Next
            For Each t As Table In Database.Tables
                If t.LogOnInfo.ConnectionInfo.ServerName <> "" Then sb.AppendLine("Logon " & t.Name & ": " & t.LogOnInfo.ConnectionInfo.ServerName)
            Next
            If DataSource IsNot Nothing Then
                For Each dt As DataTable In DataSource.Tables
                    sb.AppendLine("[" & dt.TableName & "]")
                    sb.AppendLine(String.Join(vbTab, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                    For Each r As DataRow In dt.Rows
                        If r.RowState <> DataRowState.Deleted Then sb.AppendLine(String.Join(vbTab, r.ItemArray.Select(Function(v) Convert.ToString(v))))
                    Next
                Next
            End If
            Return sb.ToString()
        End Function
    End Class

    ''' <summary>Base of the classes generated from an .rpt; the stand-in names the report after
    ''' ResourceName.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String = ""
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String = ""

        Friend Overrides ReadOnly Property DisplayName As String
            Get
                Return If(ResourceName = "", MyBase.DisplayName, ResourceName)
            End Get
        End Property
    End Class

    Public Class PrintOptions
        Private p_PageMargins As New PageMargins

        ''' <summary>A copy: changes count only once given back to ApplyPageMargins.</summary>
        Public ReadOnly Property PageMargins As PageMargins
            Get
                Return p_PageMargins.Copy()
            End Get
        End Property

        Public Sub ApplyPageMargins(ByVal margins As PageMargins)
            p_PageMargins = margins.Copy()
        End Sub
    End Class

    Public Class Database
        Private ReadOnly p_Tables As New Tables

        Public ReadOnly Property Tables As Tables
            Get
                Return p_Tables
            End Get
        End Property
    End Class

    Public Class Tables
        Implements IEnumerable

        Friend ReadOnly List As New List(Of Table)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Table
        Private p_LogOnInfo As New TableLogOnInfo

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        ''' <summary>A copy: changes count only once given back to ApplyLogOnInfo.</summary>
        Public ReadOnly Property LogOnInfo As TableLogOnInfo
            Get
                Return p_LogOnInfo.Copy()
            End Get
        End Property

        Public Sub ApplyLogOnInfo(ByVal logOnInfo As TableLogOnInfo)
            p_LogOnInfo = logOnInfo.Copy()
        End Sub
    End Class

    Public Class DataDefinition
        Private ReadOnly p_FormulaFields As New FormulaFieldDefinitions

        Public ReadOnly Property FormulaFields As FormulaFieldDefinitions
            Get
                Return p_FormulaFields
            End Get
        End Property
    End Class

    ''' <summary>Without a layout every name is accepted: a formula field is made the first time it
    ''' is named.</summary>
    Public Class FormulaFieldDefinitions
        Implements IEnumerable

        Private ReadOnly list As New List(Of FormulaFieldDefinition)

        Default Public ReadOnly Property Item(ByVal fieldName As String) As FormulaFieldDefinition
            Get
                Dim f As FormulaFieldDefinition = list.Find(Function(x) String.Equals(x.Name, fieldName, StringComparison.OrdinalIgnoreCase))
                If f Is Nothing Then
                    f = New FormulaFieldDefinition(fieldName)
                    list.Add(f)
                End If
                Return f
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class FormulaFieldDefinition
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Text As String = ""
    End Class

    Public Class ReportDefinition
        Private ReadOnly p_Sections As New Sections
        Private ReadOnly p_ReportObjects As New ReportObjects

        Public ReadOnly Property Sections As Sections
            Get
                Return p_Sections
            End Get
        End Property

        Public ReadOnly Property ReportObjects As ReportObjects
            Get
                Return p_ReportObjects
            End Get
        End Property
    End Class

    ''' <summary>Sections by position; without a layout a section is made the first time it is asked for.</summary>
    Public Class Sections
        Private ReadOnly byIndex As New Dictionary(Of Integer, Section)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                If Not byIndex.ContainsKey(index) Then byIndex(index) = New Section
                Return byIndex(index)
            End Get
        End Property
    End Class

    Public Class Section
    End Class

    Public Class ReportObjects
        Implements IEnumerable

        Friend ReadOnly List As New List(Of ReportObject)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public MustInherit Class ReportObject
        Protected Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    Public Class SubreportObject
        Inherits ReportObject

        Friend Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public ReadOnly Property SubreportName As String
            Get
                Return Name
            End Get
        End Property
    End Class

    ''' <summary>A field of the data source, named Table.Column.</summary>
    Public Class FieldObject
        Inherits ReportObject

        Friend Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public ReadOnly Property Font As Drawing.Font = Drawing.SystemFonts.DefaultFont

        ''' <summary>
        ''' Only stores the font; nothing here draws the field with it.
        ''' </summary>
        Public Sub ApplyFont(ByVal font As Drawing.Font)
            _Font = font
        End Sub
    End Class

End Namespace
