Imports System.Data.SqlClient
Imports GMAP.NET.WindowsForms
Imports GMap.NET
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Threading
Imports System.Data.SQLite

Partial Public Class PublicGP

    Inherits System.Windows.Forms.Form
End Class
