' Stand-in for Crystal Reports (CrystalDecisions.Shared): a report renderer is not rebuilt here.
' These classes only hold the values that the program hands a report.
Namespace CrystalDecisions.Shared

    Public Enum ReportObjectKind
        SubreportObject
    End Enum

    Public Enum ExportDestinationType
        DiskFile
    End Enum

    Public Enum ExportFormatType
        PortableDocFormat
    End Enum

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    Public Class ParameterValues
        Inherits List(Of ParameterDiscreteValue)

        Public Sub AddValue(ByVal value As Object)
            Add(New ParameterDiscreteValue With {.Value = value})
        End Sub
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class PdfRtfWordFormatOptions
    End Class

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String
        Public Property DatabaseName As String
        Public Property UserID As String

        ''' <summary>Keeps the values; the stand-in connects to nothing.</summary>
        Public Sub SetConnection(ByVal server As String, ByVal database As String, ByVal user As String, ByVal password As String)
            ServerName = server
            DatabaseName = database
            UserID = user
        End Sub
    End Class

End Namespace
