Namespace Utils.JsonDTO
  ''' <summary>
  ''' Base of the plain data-transfer objects written out as JSON. A derived DTO copies the values it
  ''' carries from the object it is built from.
  ''' </summary>
  <Serializable()>
  Public MustInherit Class DTOBase

    Protected Sub New()
    End Sub

    Protected Sub New(ByVal source As Object)
    End Sub

  End Class
End Namespace
