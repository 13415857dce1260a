' Stand-in for the Crystal Reports runtime (not served by any registry): the log-on, parameter and
' request types of CrystalDecisions.Shared that PublicGP uses.

Namespace CrystalDecisions.Shared

    ''' <summary>The connection a report table uses.</summary>
    Public Class ConnectionInfo
        Public Property ServerName As String
        Public Property DatabaseName As String
        Public Property UserID As String
        Public Property Password As String
    End Class

    ''' <summary>Log-on information of one report table.</summary>
    Public Class TableLogOnInfo
        Public Property ConnectionInfo As ConnectionInfo = New ConnectionInfo()
    End Class

    ''' <summary>A report parameter field and the value the caller gave it.</summary>
    Public Interface IParameterField
        ReadOnly Property Name As String
        ''' <summary>The value set with SetParameterValue (an array for several values).</summary>
        ReadOnly Property CurrentValue As Object
        ReadOnly Property HasCurrentValue As Boolean
    End Interface

    ''' <summary>The request a cached report is asked for.</summary>
    Public Class RequestContext
    End Class

    ''' <summary>Export settings; PublicGP only names the type in a ToolboxBitmap attribute.</summary>
    Public Class ExportOptions
    End Class

End Namespace
