' Holds the main form's shared state: its settings object, a player table, pending tracker
' commands, a sixty-second timer and several flags. The constructor builds the designer controls,
' and Dispose releases them before the base form.
Option Strict On
Option Explicit On

Imports PublicGP.PublicFunctions
Imports System.Threading
Imports System.Drawing.Imaging
Imports ZedGraph
Imports MySql.Data.MySqlClient
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports BSE.Windows.Forms
Imports System.Timers
Imports System.Data.SQLite
Imports Dashboard
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource


Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

    Dim PGPsettings As New clsSettings
    Private playerTable As DataTable = New DataTable
    Private alTrackerCommands As New List(Of clsTrackerCommand)
    ''' <summary>
    ''' 60000 ms gives a one-minute interval; the timer is not started here, and its Elapsed event
    ''' runs on a thread-pool thread unless SynchronizingObject is set.
    ''' </summary>
    Private WithEvents tCheckOldCommands As System.Timers.Timer = New System.Timers.Timer(60000)
    Private boolDOservice As Boolean = True
    Public messageSent As Boolean = False
    Private MouseIsDownLoc As New Point

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on the finalizer path, where managed components must not be
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so the base form is disposed even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
