' Adds no behaviour to the generated MarketingListServeHistory base. It only exposes each
' constructor form the base supports, and every one passes its arguments through unchanged.
Imports System.Data
Imports CALNENIX.API.Core

Namespace MarketingInfo

<Serializable()>
Public Class MarketingListServeHistory

    Inherits CALNENIX.API.Generated.MarketingInfo.MarketingListServeHistory

#Region " Constructor "

    ''' <summary>
    ''' Deserialization constructor, which the Serializable attribute relies on to rebuild an
    ''' instance from a serialized stream.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                                ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection,
                                ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)

    End Sub

#End Region


End Class
End Namespace
