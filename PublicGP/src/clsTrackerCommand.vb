' Holds one command for a tracking unit: the unit's ID, the network endpoint it goes to, the raw
' command bytes, which command it is, whether it has been sent, and a date. Every member is a
' plain get/set property with no validation or side effects.
Imports System.Net


Public Class clsTrackerCommand
  Private m_sUnitID As String
  Public Property sUnitID() As String
    Get
      Return m_sUnitID
    End Get
    Set(ByVal value As String)
      m_sUnitID = value
    End Set
  End Property

  Private m_epClientAddress As IPEndPoint
  Public Property epClientAddress() As IPEndPoint
    Get
      Return m_epClientAddress
    End Get
    Set(ByVal value As IPEndPoint)
      m_epClientAddress = value
    End Set
  End Property

  Private m_bUnitCommand As Byte()
  Public Property bUnitCommand() As Byte()
    Get
      Return m_bUnitCommand
    End Get
    Set(ByVal value As Byte())
      m_bUnitCommand = value
    End Set
  End Property

  Private m_eCmd As ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand
  Public Property eCmd() As ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand
    Get
      Return m_eCmd
    End Get
    Set(ByVal value As ClsGTVTGPRSTransCommand.EnumGTVTGPRSCommand)
      m_eCmd = value
    End Set
  End Property

  ''' <summary>
  ''' Starts False, like any new Boolean field, until a caller sets it.
  ''' </summary>
  Private m_bSent As Boolean
  Public Property bSent() As Boolean
    Get
      Return m_bSent
    End Get
    Set(ByVal value As Boolean)
      m_bSent = value
    End Set
  End Property

  ''' <summary>
  ''' Holds Date.MinValue until a caller assigns it.
  ''' </summary>
  Private m_dtDate As Date
  Public Property dtDate() As Date
    Get
      Return m_dtDate
    End Get
    Set(ByVal value As Date)
      m_dtDate = value
    End Set
  End Property

End Class
