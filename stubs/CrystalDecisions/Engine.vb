' Stand-in for the report renderer's engine (CrystalDecisions.CrystalReports.Engine): loads a report file, keeps its parameters and logon, and "prints" to a spool file.
Imports System.Globalization
Imports System.IO
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>
    ''' One report. Load needs the file to exist; the report's parameters are those that
    ''' SetParameterValue has named (the report files are blank placeholders, so they declare
    ''' none of their own), and its tables are none. PrintToPrinter appends one line to the spool
    ''' file: the file name, the printer and each parameter as name=value, tab-separated. The
    ''' spool file is %CRYSTAL_SPOOL% when set, else crystal-spool.txt in the temp folder. Close
    ''' unloads the file.
    ''' </summary>
    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private mFileName As String = Nothing
        Private ReadOnly mParameterFields As New ParameterFieldDefinitions
        Private ReadOnly mDatabase As New Database
        Private ReadOnly mReportDefinition As New ReportDefinition
        Private ReadOnly mPrintOptions As New PrintOptions

        Public Sub Load(ByVal filename As String)
            If Not File.Exists(filename) Then
                Throw New FileNotFoundException("Load report failed: " & filename, filename)
            End If
            mFileName = filename
        End Sub

        Public Sub Close()
            mFileName = Nothing
        End Sub

        Public ReadOnly Property Database() As Database
            Get
                Return mDatabase
            End Get
        End Property

        Public ReadOnly Property ParameterFields() As ParameterFieldDefinitions
            Get
                Return mParameterFields
            End Get
        End Property

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                Return mReportDefinition
            End Get
        End Property

        Public ReadOnly Property PrintOptions() As PrintOptions
            Get
                Return mPrintOptions
            End Get
        End Property

        ''' <summary>Sets a parameter, matched by name regardless of case, adding it when new.</summary>
        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            CheckLoaded()
            mParameterFields.SetValue(name, val)
        End Sub

        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            CheckLoaded()
            Dim fields As New List(Of String)
            fields.Add(mFileName)
            fields.Add(mPrintOptions.PrinterName)
            For Each p As String In ParameterLines()
                fields.Add(p)
            Next
            Dim spool As String = Environment.GetEnvironmentVariable("CRYSTAL_SPOOL")
            If String.IsNullOrEmpty(spool) Then spool = Path.Combine(Path.GetTempPath(), "crystal-spool.txt")
            File.AppendAllText(spool, String.Join(vbTab, fields) & Environment.NewLine)
        End Sub

        Friend ReadOnly Property FileName() As String
            Get
                Return mFileName
            End Get
        End Property

        ''' <summary>Each parameter as name=value, in the order first set; DBNull and Nothing give an empty value.</summary>
        Friend Function ParameterLines() As List(Of String)
            Dim lines As New List(Of String)
            For i As Integer = 0 To mParameterFields.Count - 1
                Dim p As ParameterFieldDefinition = mParameterFields.Item(i)
                Dim text As String = ""
                If p.Value IsNot Nothing AndAlso Not IsDBNull(p.Value) Then text = Convert.ToString(p.Value, CultureInfo.InvariantCulture)
                lines.Add(p.Name & "=" & text)
            Next
            Return lines
        End Function

        Private Sub CheckLoaded()
            If mFileName Is Nothing Then Throw New InvalidOperationException("No report has been loaded.")
        End Sub

    End Class

    ''' <summary>The report's database: its tables.</summary>
    Public Class Database
        Private ReadOnly mTables As New Tables

        Public ReadOnly Property Tables() As Tables
            Get
                Return mTables
            End Get
        End Property
    End Class

    ''' <summary>The tables that a report reads; a blank report file has none.</summary>
    Public Class Tables
        Implements IEnumerable

        Private ReadOnly mItems As New List(Of Table)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mItems.GetEnumerator()
        End Function
    End Class

    ''' <summary>One table of a report: where it reads from and with which logon.</summary>
    Public Class Table
        Private mLogOnInfo As New TableLogOnInfo

        Public Property Location As String = ""

        Public ReadOnly Property LogOnInfo() As TableLogOnInfo
            Get
                Return mLogOnInfo
            End Get
        End Property

        Public Sub ApplyLogOnInfo(ByVal logonInfo As TableLogOnInfo)
            mLogOnInfo = logonInfo
        End Sub
    End Class

    ''' <summary>The report's parameters, in the order they were first set.</summary>
    Public Class ParameterFieldDefinitions
        Private ReadOnly mItems As New List(Of ParameterFieldDefinition)

        Public ReadOnly Property Count() As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ParameterFieldDefinition
            Get
                Return mItems(index)
            End Get
        End Property

        Friend Sub SetValue(ByVal name As String, ByVal val As Object)
            For Each p As ParameterFieldDefinition In mItems
                If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then
                    p.Value = val
                    Exit Sub
                End If
            Next
            mItems.Add(New ParameterFieldDefinition(name, val))
        End Sub
    End Class

    ''' <summary>One parameter of a report, with the value last set.</summary>
    Public Class ParameterFieldDefinition
        Private ReadOnly mName As String
        Friend Value As Object

        Friend Sub New(ByVal name As String, ByVal val As Object)
            mName = name
            Value = val
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mName
            End Get
        End Property
    End Class

    ''' <summary>The report's layout: its objects.</summary>
    Public Class ReportDefinition
        Private ReadOnly mReportObjects As New ReportObjects

        Public ReadOnly Property ReportObjects() As ReportObjects
            Get
                Return mReportObjects
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The report's objects by name. A blank report file names none, so an object is made the
    ''' first time its name is asked for and kept from then on.
    ''' </summary>
    Public Class ReportObjects
        Private ReadOnly mItems As New Dictionary(Of String, ReportObject)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal name As String) As ReportObject
            Get
                If Not mItems.ContainsKey(name) Then mItems(name) = New FieldObject
                Return mItems(name)
            End Get
        End Property
    End Class

    ''' <summary>An object on a report's layout.</summary>
    Public Class ReportObject
    End Class

    ''' <summary>A field on a report's layout, with its format.</summary>
    Public Class FieldObject
        Inherits ReportObject

        Private ReadOnly mFieldFormat As New FieldFormat

        Public ReadOnly Property FieldFormat() As FieldFormat
            Get
                Return mFieldFormat
            End Get
        End Property
    End Class

    Public Class FieldFormat
        Private ReadOnly mNumericFormat As New NumericFieldFormat

        Public ReadOnly Property NumericFormat() As NumericFieldFormat
            Get
                Return mNumericFormat
            End Get
        End Property
    End Class

    Public Class NumericFieldFormat
        Public Property DecimalPlaces As Integer = 2
    End Class

    ''' <summary>Where PrintToPrinter sends the report.</summary>
    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

End Namespace
