' Stands in for Crystal Reports' CrystalDecisions.Shared: margins, logon info, export format and the
' plain types the generated report classes name.
Namespace [Shared]

    ''' <summary>Page margins in twips (567 to the centimetre).</summary>
    Public Class PageMargins
        Public Property topMargin As Integer
        Public Property bottomMargin As Integer
        Public Property leftMargin As Integer
        Public Property rightMargin As Integer

        Friend Function Copy() As PageMargins
            Return CType(MemberwiseClone(), PageMargins)
        End Function
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo

        Friend Function Copy() As TableLogOnInfo
            Dim c As New TableLogOnInfo
            c.ConnectionInfo = New ConnectionInfo With {.ServerName = ConnectionInfo.ServerName, .DatabaseName = ConnectionInfo.DatabaseName, .Password = ConnectionInfo.Password}
            Return c
        End Function
    End Class

    ''' <summary>Only the PDF format is asked for; the stand-in writes plain text whatever the format.</summary>
    Public Enum ExportFormatType
        PortableDocFormat = 5
    End Enum

    ''' <summary>Named by the generated report classes' toolbox attribute only.</summary>
    Public Class ExportOptions
    End Class

    ''' <summary>Passed to ICachedReport.GetCustomizedCacheKey; it carries nothing here.</summary>
    Public Class RequestContext
    End Class

End Namespace
