' Adds no behaviour to the generated GLSystemAccount base: each of its constructors forwards its
' arguments unchanged. The constructors cover deserialization, an empty object, a container, a
' container with a data row and a schema.
Namespace GeneralLedgerInfo
<Serializable()> Public Class GLSystemAccount
    Inherits Generated.GeneralLedgerInfo.GLSystemAccount

#Region "Constructors"

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

End Class
End Namespace
