' Adds only pass-through constructors to the generated ticket-info household member view, one for
' each way the base can be built: deserialization, empty, inside a collection, from a data row, or
' from a schema.
Namespace OrderInfo
Partial Public Class CustomerTicketInfoHouseholdMemberView
    Inherits CALNENIX.API.Generated.OrderInfo.CustomerTicketInfoHouseholdMemberView

    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub


    Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container)

    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)

    End Sub


    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)

    End Sub

End Class
End Namespace
