''' <summary>
''' Read-only record of a user's id, language, default org and default org unit, set once in the
''' constructor. The remoting context factory fills it from the user-options response, passing the
''' seat login as UserId.
''' </summary>
<Serializable>
Public Class UserInformation

#Region " Class Members "
  Private _UserId As String
  Private _Language As String
  Private _DefaultOrgId As String
  Private _DefaultOrgUnitId As String
#End Region

#Region " Constructors "
  ''' <summary>
  ''' No argument is checked, so any value may be Nothing.
  ''' </summary>
  Public Sub New(ByVal UserId As String, ByVal Language As String, ByVal DefaultOrgId As String, ByVal DefaultOrgUnitId As String)
    _UserId = UserId
    _Language = Language
    _DefaultOrgId = DefaultOrgId
    _DefaultOrgUnitId = DefaultOrgUnitId
  End Sub
#End Region

#Region " Properties "
  Public ReadOnly Property UserId() As String
    Get
      Return _UserId
    End Get
  End Property

  Public ReadOnly Property Language() As String
    Get
      Return _Language
    End Get
  End Property

  Public ReadOnly Property DefaultOrgId() As String
    Get
      Return _DefaultOrgId
    End Get
  End Property

  Public ReadOnly Property DefaultOrgUnitId() As String
    Get
      Return _DefaultOrgUnitId
    End Get
  End Property
#End Region

End Class
