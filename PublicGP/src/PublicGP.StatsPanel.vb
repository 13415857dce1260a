' Gives the PublicGP form one panel field, panelStats.
Imports System.Drawing.Drawing2D
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports GMap.NET.Internals
Imports System.Data.SQLite
Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets form methods handle this panel's events through Handles clauses.
    ''' </summary>
    Private WithEvents panelStats As BSE.Windows.Forms.Panel
End Class
