' Stand-in for the Crystal Reports runtime (not served by any registry): the report viewer control
' of CrystalDecisions.Windows.Forms. It draws no layout; it shows the report's name, parameter
' values, record selection formula and table connections as plain text.

Imports System.Linq
Imports System.Text
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly _text As TextBox
        Private _reportSource As Object

        Public Sub New()
            _text = New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False, .TabStop = False,
                                      .ScrollBars = ScrollBars.Both, .BackColor = SystemColors.Window,
                                      .Dock = DockStyle.Fill}
            Controls.Add(_text)
        End Sub

        Public Property ActiveViewIndex As Integer

        ''' <summary>
        ''' The report shown. A ReportDocument whose parameter fields do not all have values is
        ''' refused with an exception naming the missing ones.
        ''' </summary>
        Public Property ReportSource As Object
            Get
                Return _reportSource
            End Get
            Set(value As Object)
                If value Is Nothing Then
                    _reportSource = Nothing
                    _text.Text = ""
                    Return
                End If
                Dim report = TryCast(value, ReportDocument)
                ' Only a ReportDocument is accepted here, while the Crystal Reports viewer also
                ' takes a report file path or an ICachedReport object as its ReportSource.
                If report Is Nothing Then Throw New NotSupportedException("The viewer shows only a ReportDocument, not a " & value.GetType().Name & ".")
                Dim missing = report.MissingParameterValues
                ' This stub throws when parameter values are missing, where the Crystal Reports
                ' viewer would instead prompt the user to enter them.
                If missing.Length > 0 Then
                    Throw New InvalidOperationException("Missing parameter values in report " & ReportName(report) & ": " & String.Join(", ", missing) & ".")
                End If
                _reportSource = value
                _text.Text = Describe(report)
            End Set
        End Property

        Private Shared Function Describe(report As ReportDocument) As String
            Dim sb As New StringBuilder()
            sb.AppendLine("Report: " & ReportName(report))
            sb.AppendLine()
            sb.AppendLine("Parameters:")
            For Each field In report.DataDefinition.ParameterFields
                sb.AppendLine("  " & field.Name & " = " & FormatValue(field.CurrentValue))
            Next
            sb.AppendLine()
            sb.AppendLine("Record selection formula:")
            sb.AppendLine("  " & OrNone(report.DataDefinition.RecordSelectionFormula))
            sb.AppendLine()
            sb.AppendLine("Tables:")
            For Each table In report.Database.Tables
                Dim info = If(table.LogOnInfo IsNot Nothing, table.LogOnInfo.ConnectionInfo, Nothing)
                If info Is Nothing Then
                    sb.AppendLine("  " & table.Name & ": no connection")
                Else
                    sb.AppendLine(String.Format("  {0}: server {1}, database {2}, user {3}", table.Name, OrNone(info.ServerName), OrNone(info.DatabaseName), OrNone(info.UserID)))
                End If
            Next
            Return sb.ToString()
        End Function

        Private Shared Function ReportName(report As ReportDocument) As String
            Dim typed = TryCast(report, ReportClass)
            Return If(typed IsNot Nothing AndAlso Not String.IsNullOrEmpty(typed.ResourceName), typed.ResourceName, report.GetType().Name)
        End Function

        Private Shared Function OrNone(text As String) As String
            Return If(String.IsNullOrEmpty(text), "(none)", text)
        End Function

        Private Shared Function FormatValue(value As Object) As String
            Dim values = TryCast(value, Array)
            If values IsNot Nothing Then
                Return String.Join("; ", values.Cast(Of Object)())
            End If
            Return String.Format("{0}", value)
        End Function
    End Class

End Namespace
