' Declares the business-object shell of FundRaisingProcurementDetail. It inherits BusinessObject,
' implements IFundRaisingProcurementDetail and holds the two name fields that the other partial
' half returns. Each constructor form forwards to the base class, and ContainerType names
' FundRaisingProcurementDetails as this object's collection type.
Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    <Serializable()> _
    <Description("Fund Raising Procurement Detail")> _
    Public Partial Class FundRaisingProcurementDetail
        Inherits Global.CALNENIX.API.Core.BusinessObject
        Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail

        ''' <summary>
        ''' This is Friend so code in this assembly can fill it. It starts as String.Empty, so
        ''' LocationName never starts as Nothing.
        ''' </summary>
        Friend _LocationName As String = String.Empty
        Friend _ProcurementItemName As String = String.Empty

        Sub New()
            MyBase.New()
        End Sub

        Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
            ' The cast gives Nothing the DataRow type, which fixes which base overload this call
            ' binds to.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; it passes the serialized state straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Returns the collection type, not an instance, for the base class to use.
                Return GetType(FundRaisingProcurementDetails)
            End Get
        End Property


#Region " Custom Properties and Methods "



#End Region

    End Class

End Namespace
