Imports CALNENIX.Configuration

Namespace API.Core
  ''' <summary>
  ''' Represents a simple business context that can be passed around by calling code
  ''' </summary>
  <Serializable>
  Public Class BusinessContext

    ''' <summary>
    ''' Both ids start as empty strings rather than Nothing.
    ''' </summary>
    Public Sub New()
      _OrgId = String.Empty
      _OrgUnitId = String.Empty
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' The empty defaults are set first and then overwritten; passing Nothing stores Nothing.
      Me.New()
      _OrgId = OrgId
      _OrgUnitId = OrgUnitId
    End Sub

    Private _OrgId As String
    Public ReadOnly Property OrgId() As String
      Get
        Return _OrgId
      End Get
    End Property

    Private _OrgUnitId As String
    Public ReadOnly Property OrgUnitId() As String
      Get
        Return _OrgUnitId
      End Get
    End Property

  End Class
End Namespace
