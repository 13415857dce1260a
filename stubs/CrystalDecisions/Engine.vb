' Stand-in for the Crystal Reports runtime (not served by any registry): the report document of
' CrystalDecisions.CrystalReports.Engine that PublicGP's typed reports inherit. No .rpt layout is
' read: a report's parameter fields and sections come from its typed class's Parameter_<name> and
' Section<n> properties, and it has one table, "Table1".

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Linq
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>A report: its tables, parameter fields, selection formula and sections.</summary>
    Public Class ReportDocument
        Inherits Component

        Private _database As Database
        Private _dataDefinition As DataDefinition
        Private _reportDefinition As ReportDefinition

        Public ReadOnly Property Database As Database
            Get
                EnsureLoaded()
                Return _database
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                EnsureLoaded()
                Return _dataDefinition
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                EnsureLoaded()
                Return _reportDefinition
            End Get
        End Property

        ''' <summary>Gives the parameter field with this name its value.</summary>
        Public Sub SetParameterValue(name As String, value As Object)
            For Each field In DataDefinition.ParameterFields
                If String.Equals(field.Name, name, StringComparison.OrdinalIgnoreCase) Then
                    field.SetValue(value)
                    Return
                End If
            Next
            Dim known = String.Join(", ", DataDefinition.ParameterFields.Select(Function(f) f.Name))
            Throw New ArgumentException(String.Format("The report {0} has no parameter field named '{1}' (its parameter fields: {2}).",
                                                      Me.GetType().Name, name, If(known = "", "none", known)), NameOf(name))
        End Sub

        ''' <summary>The names of the parameter fields that have no value yet, in layout order.</summary>
        Public ReadOnly Property MissingParameterValues As String()
            Get
                Return DataDefinition.ParameterFields.Where(Function(f) Not f.HasCurrentValue).Select(Function(f) f.Name).ToArray()
            End Get
        End Property

        Private Sub EnsureLoaded()
            If _dataDefinition Is Nothing Then LoadLayout()
        End Sub

        ''' <summary>
        ''' Builds the report afresh from its class: one parameter field per public Parameter_&lt;name&gt;
        ''' property and one section per Section&lt;n&gt; property, in declaration order (the getters are
        ''' not called), and one table. Values, formula and log-on info set before are dropped.
        ''' </summary>
        Protected Sub LoadLayout()
            Dim properties = Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance).OrderBy(Function(p) p.MetadataToken).ToList()
            Dim fields = properties.Where(Function(p) p.Name.StartsWith("Parameter_") AndAlso p.Name.Length > "Parameter_".Length) _
                                   .Select(Function(p) New ParameterFieldDefinition(p.Name.Substring("Parameter_".Length))).ToList()
            Dim sections = properties.Where(Function(p) Regex.IsMatch(p.Name, "^Section\d+$")) _
                                     .Select(Function(p) New Section()).ToList()
            _database = New Database(New ReadOnlyCollection(Of Table)(New List(Of Table) From {New Table("Table1")}))
            _dataDefinition = New DataDefinition(New ReadOnlyCollection(Of ParameterFieldDefinition)(fields))
            _reportDefinition = New ReportDefinition(New ReadOnlyCollection(Of Section)(sections))
        End Sub
    End Class

    ''' <summary>Base of the typed report classes that name their embedded layout.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String

        ''' <summary>Loads the report's layout, dropping any values set before.</summary>
        Public Sub Load()
            LoadLayout()
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Property Tables As ReadOnlyCollection(Of Table)

        Friend Sub New(tables As ReadOnlyCollection(Of Table))
            Me.Tables = tables
        End Sub
    End Class

    ''' <summary>A report table; it keeps the log-on info last applied to it.</summary>
    Public Class Table
        Public ReadOnly Property Name As String
        Public ReadOnly Property LogOnInfo As TableLogOnInfo = New TableLogOnInfo()

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public Sub ApplyLogOnInfo(info As TableLogOnInfo)
            _LogOnInfo = info
        End Sub
    End Class

    Public Class DataDefinition
        Public Property RecordSelectionFormula As String = ""
        Public ReadOnly Property ParameterFields As ReadOnlyCollection(Of ParameterFieldDefinition)

        Friend Sub New(parameterFields As ReadOnlyCollection(Of ParameterFieldDefinition))
            Me.ParameterFields = parameterFields
        End Sub
    End Class

    Public Class ParameterFieldDefinition
        Implements IParameterField

        Public ReadOnly Property Name As String Implements IParameterField.Name
        Public ReadOnly Property CurrentValue As Object Implements IParameterField.CurrentValue
        Public ReadOnly Property HasCurrentValue As Boolean Implements IParameterField.HasCurrentValue

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Friend Sub SetValue(value As Object)
            _CurrentValue = value
            _HasCurrentValue = True
        End Sub
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As ReadOnlyCollection(Of Section)

        Friend Sub New(sections As ReadOnlyCollection(Of Section))
            Me.Sections = sections
        End Sub
    End Class

    Public Class Section
        Friend Sub New()
        End Sub
    End Class

End Namespace
