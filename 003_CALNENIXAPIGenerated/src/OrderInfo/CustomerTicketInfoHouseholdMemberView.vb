Imports CALNENIX.API.Core

Namespace OrderInfo

  ''' <summary>
  ''' A household member's row of a customer's ticket information; its values come from the row and
  ''' schema of the collection that holds it.
  ''' </summary>
  <Serializable()> _
  Public Class CustomerTicketInfoHouseholdMemberView
    Inherits BusinessObject

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

  End Class

End Namespace
