' Exposes one read-only row of order-detail award nomination data as a bindable business object.
' Each property reads a named field through the inherited Getter and converts it with a strict
' cast, so the class keeps no fields of its own. ContainerType links instances to
' OrderDetailAwardNominationViewList, and the shared PropertyDescriptors method lists the bindable
' properties in a fixed display order.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace OrderInfo

    <Serializable()> _
    <Description("Order Detail Award Nomination View")> _
    Public Class OrderDetailAwardNominationView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView


#Region " Construction "
       
        Public Sub New()
            MyBase.New()
        End Sub
        
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' This overload passes no row, so the base starts without a backing DataRow.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that goes with the Serializable attribute; the base restores
        ''' state from info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection type that holds instances of this class.
                Return GetType(OrderDetailAwardNominationViewList)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property OrderNumber() As String Implements CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView.OrderNumber
            Get
                Return CStr(Getter("OrderNumber"))
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView.OrderLineNumber
            Get
                ' Option Strict requires the explicit CDec, and a value that cannot be converted
                ' raises InvalidCastException.
                Return CDec(Getter("OrderLineNumber"))
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property AwardNomineeNominationId() As Long Implements CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView.AwardNomineeNominationId
            Get
                Return CLng(Getter("AwardNomineeNominationId"))
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property NomineeLastFirstName() As String Implements CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView.NomineeLastFirstName
            Get
                Return CStr(Getter("NomineeLastFirstName"))
            End Get
        End Property


        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Array bounds are upper indexes, so attributes holds one element and holdSortOrder
            ' holds four.
            Dim attributes(0) As Attribute
            Dim holdSortOrder(3) As String
            holdSortOrder(0) = "OrderNumber"
            holdSortOrder(1) = "OrderLineNumber"
            holdSortOrder(2) = "AwardNomineeNominationId"
            holdSortOrder(3) = "NomineeLastFirstName"
            attributes(0) = New BindableAttribute(True)
            ' Only properties marked Bindable(True) on the type resolved for the interface are
            ' returned.
            Dim propList As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView)), attributes)
            ' Sort returns a new collection with the four named properties first in this order;
            ' any other properties follow alphabetically.
            Return propList.Sort(holdSortOrder)
        End Function

    End Class

End Namespace
