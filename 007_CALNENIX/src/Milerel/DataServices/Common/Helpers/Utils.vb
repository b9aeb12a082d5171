Namespace Global.Milerel.DataServices.Common.Helpers

  ''' <summary>
  ''' The organization and unit of the authenticated user (the user of the current application
  ''' context): the defaults registered for that user, Nothing for an unregistered user.
  ''' </summary>
  Public NotInheritable Class Utils

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property CurrentOrgIdOfAuthnUser As String
      Get
        Dim User As CALNENIX.UserInformation = AuthenticatedUser()
        Return If(User Is Nothing, Nothing, User.DefaultOrgId)
      End Get
    End Property

    Public Shared ReadOnly Property CurrentOrgUnitIdOfAuthnUser As String
      Get
        Dim User As CALNENIX.UserInformation = AuthenticatedUser()
        Return If(User Is Nothing, Nothing, User.DefaultOrgUnitId)
      End Get
    End Property

    Private Shared Function AuthenticatedUser() As CALNENIX.UserInformation
      Return CALNENIX.[Global].UserInformation(CALNENIX.[Global].App.Context.UserId)
    End Function

  End Class

End Namespace
