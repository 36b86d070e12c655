' Stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine): a report renderer is not
' rebuilt here. A report keeps what the program hands it (connection, record selection formulas,
' parameter values) and describes it as plain text, which the viewer shows and Export writes.
' A design (.rpt) is read as plain lines: "Subreport=<name>" and "Parameter=<name>".

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Private reportName As String = ""
        Private designLines As String()
        Private definition As ReportDefinition
        Private data As DataDefinition
        ''' <summary>
        ''' This stub always holds exactly one connection and reads none from the design; in Crystal
        ''' Reports this lists the connections that the report's design uses.
        ''' </summary>
        Public ReadOnly Property DataSourceConnections As New List(Of ConnectionInfo) From {New ConnectionInfo}
        Public ReadOnly Property ExportOptions As New ExportOptions

        Public Sub Load(ByVal fileName As String)
            reportName = Path.GetFileNameWithoutExtension(fileName)
            designLines = File.ReadAllLines(fileName)
        End Sub

        ''' <summary>The design's lines, read once; a report built in code has none.</summary>
        Protected Overridable Function ReadDesign() As String()
            Return New String() {}
        End Function

        Private Function Design(ByVal key As String) As IEnumerable(Of String)
            If designLines Is Nothing Then designLines = ReadDesign()
            Return From line In designLines Where line.StartsWith(key & "=") Select line.Substring(key.Length + 1).Trim()
        End Function

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                If definition Is Nothing Then
                    definition = New ReportDefinition
                    For Each entry In Design("Subreport")
                        definition.ReportObjects.Add(New SubreportObject(entry))
                    Next
                End If
                Return definition
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                If data Is Nothing Then
                    data = New DataDefinition
                    For Each entry In Design("Parameter")
                        data.ParameterFields.Add(entry, New ParameterFieldDefinition With {.Name = entry})
                    Next
                End If
                Return data
            End Get
        End Property

        Public ReadOnly Property ParameterFields As ParameterFieldDefinitions
            Get
                Return DataDefinition.ParameterFields
            End Get
        End Property

        Public Property RecordSelectionFormula As String
            Get
                Return DataDefinition.RecordSelectionFormula
            End Get
            Set(ByVal value As String)
                DataDefinition.RecordSelectionFormula = value
            End Set
        End Property

        Friend Property Name As String
            Get
                Return reportName
            End Get
            Set(ByVal value As String)
                reportName = value
            End Set
        End Property

        ''' <summary>
        ''' Does nothing in this stub; in Crystal Reports, Refresh makes the report read its data
        ''' from the data source again.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        ''' <summary>Writes the report's text to the disk file of its export options.</summary>
        Public Sub Export()
            ' Always writes the plain-text description to a disk file, whatever ExportFormatType
            ' names; Crystal Reports renders the report in that format, such as PDF.
            File.WriteAllText(CType(ExportOptions.DestinationOptions, DiskFileDestinationOptions).DiskFileName, Describe())
        End Sub

        ''' <summary>The report as text: its name, connection, formulas and parameter values.</summary>
        Public Function Describe() As String
            Dim c = DataSourceConnections(0)
            Dim text As New Text.StringBuilder
            text.AppendLine("Report: " & reportName)
            text.AppendLine("Connection: " & c.ServerName & " " & c.DatabaseName & " " & c.UserID)
            text.AppendLine("Record selection: " & RecordSelectionFormula)
            For Each item In ReportDefinition.ReportObjects.OfType(Of SubreportObject)()
                text.AppendLine("Subreport " & item.SubreportName & ": " & item.OpenSubreport(item.SubreportName).RecordSelectionFormula)
            Next
            For Each field In ParameterFields.Values
                text.AppendLine("Parameter " & field.Name & ": " & String.Join(", ", field.CurrentValues.Select(Function(v) v.Value)))
            Next
            Return text.ToString()
        End Function
    End Class

    ''' <summary>A report class of the program: its design is the embedded resource ResourceName.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String

        Protected Overrides Function ReadDesign() As String()
            Dim assembly = Me.GetType().Assembly
            Dim resource = assembly.GetManifestResourceNames().First(Function(n) n.EndsWith("." & ResourceName))
            Name = Path.GetFileNameWithoutExtension(ResourceName)
            Using reader As New StreamReader(assembly.GetManifestResourceStream(resource))
                Return reader.ReadToEnd().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
        End Function
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property ReportObjects As New List(Of ReportObject)
    End Class

    Public Class ReportObject
        Public ReadOnly Property Kind As ReportObjectKind
    End Class

    Public Class SubreportObject
        Inherits ReportObject
        Private ReadOnly subreport As New ReportDocument

        Public Sub New(ByVal name As String)
            subreport.Name = name
        End Sub

        Public ReadOnly Property SubreportName As String
            Get
                Return subreport.Name
            End Get
        End Property

        Public Function OpenSubreport(ByVal name As String) As ReportDocument
            ' Returns this object's single subreport whatever name is passed; in Crystal Reports
            ' the name picks which subreport opens.
            Return subreport
        End Function
    End Class

    Public Class DataDefinition
        Public Property RecordSelectionFormula As String = ""
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
    End Class

    Public Class ParameterFieldDefinitions
        Inherits Dictionary(Of String, ParameterFieldDefinition)
    End Class

    Public Class ParameterFieldDefinition
        Public Property Name As String
        Public Property AllowCustomValues As Boolean
        Public Property CurrentValues As New ParameterValues

        Public Sub ApplyCurrentValues(ByVal values As ParameterValues)
            CurrentValues = values
        End Sub
    End Class

End Namespace
