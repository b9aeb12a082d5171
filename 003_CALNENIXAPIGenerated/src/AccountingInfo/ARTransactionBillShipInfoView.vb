' Presents one record from an accounts-receivable data view as a read-only business object, where
' every data property reads its field by name through the inherited Getter and converts the result
' to the property's declared type. The constructors only forward to BusinessObject, so any row,
' container or schema supplied at creation is what the getters later read from. ContainerType ties
' each instance to its list type. The shared PropertyDescriptors method returns the bindable
' properties of the interface's API type in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core

Namespace AccountingInfo
    ''' <summary>
    ''' Serializable goes with the SerializationInfo constructor below; all state restoration is
    ''' left to the base class.
    ''' </summary>
    <Serializable()>  _
    <Description("AR Transaction Bill Ship Info View")>  _
    Public Class ARTransactionBillShipInfoView
        Inherits BusinessObject
        Implements IARTransactionBillShipInfoView
        
        ''' <summary>
        ''' Creates an instance with no container or row; what the getters return then depends
        ''' entirely on BusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the row, so the object belongs to a container but has no backing
        ''' DataRow yet.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the object to an existing DataRow owned by the container; the getters read from
        ''' whatever the base class keeps for that row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        
        ''' <summary>
        ''' This signature is the one .NET serialization uses for custom deserialization; it only
        ''' hands the data to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection type that holds instances of this view.
                Return GetType(ARTransactionBillShipInfoViewList)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property OrganizationId() As String Implements IARTransactionBillShipInfoView.OrganizationId
            Get
                ' Getter returns Object and CType converts it, so a stored value of an
                ' incompatible type fails here with InvalidCastException rather than when the row
                ' is filled.
                Return CType(Me.Getter("OrganizationId"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property OrganizationUnitId() As String Implements IARTransactionBillShipInfoView.OrganizationUnitId
            Get
                Return CType(Me.Getter("OrganizationUnitId"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property Batch() As String Implements IARTransactionBillShipInfoView.Batch
            Get
                Return CType(Me.Getter("Batch"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property ARTransactionNumber() As Long Implements IARTransactionBillShipInfoView.ARTransactionNumber
            Get
                ' For value-type properties such as this Long, if Getter returns Nothing, CType
                ' yields the type's default (0) rather than throwing.
                Return CType(Me.Getter("ARTransactionNumber"),Long)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property OrderNumber() As String Implements IARTransactionBillShipInfoView.OrderNumber
            Get
                Return CType(Me.Getter("OrderNumber"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property OrderLineNumber() As Decimal Implements IARTransactionBillShipInfoView.OrderLineNumber
            Get
                Return CType(Me.Getter("OrderLineNumber"),Decimal)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property TransactionTypeCode() As ICode Implements IARTransactionBillShipInfoView.TransactionTypeCode
            Get
                ' Returns the code as an ICode object; the String variant below reads the same
                ' field differently.
                Return CType(Me.Getter("TransactionTypeCode"),ICode)
            End Get
        End Property
        
        Public ReadOnly Property TransactionTypeCodeString() As String
            Get
                ' Reads the same TransactionTypeCode field through Getter's two-argument overload
                ' with True and casts the result to String. Unlike the other properties, it is
                ' neither Overridable nor part of the interface.
                Return CType(Me.Getter("TransactionTypeCode", True),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property InvoiceNumber() As String Implements IARTransactionBillShipInfoView.InvoiceNumber
            Get
                Return CType(Me.Getter("InvoiceNumber"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property InvoiceDate() As Date Implements IARTransactionBillShipInfoView.InvoiceDate
            Get
                ' If Getter returns Nothing, CType gives Date's default (midnight, January 1 of
                ' year 1), which is indistinguishable from a stored date with that value.
                Return CType(Me.Getter("InvoiceDate"),Date)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property BillMasterCustomerId() As String Implements IARTransactionBillShipInfoView.BillMasterCustomerId
            Get
                Return CType(Me.Getter("BillMasterCustomerId"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property BillSubCustomerId() As Integer Implements IARTransactionBillShipInfoView.BillSubCustomerId
            Get
                Return CType(Me.Getter("BillSubCustomerId"),Integer)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property BillLabelName() As String Implements IARTransactionBillShipInfoView.BillLabelName
            Get
                Return CType(Me.Getter("BillLabelName"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property ShipMasterCustomerId() As String Implements IARTransactionBillShipInfoView.ShipMasterCustomerId
            Get
                Return CType(Me.Getter("ShipMasterCustomerId"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property ShipSubCustomerId() As Integer Implements IARTransactionBillShipInfoView.ShipSubCustomerId
            Get
                Return CType(Me.Getter("ShipSubCustomerId"),Integer)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property ShipLabelName() As String Implements IARTransactionBillShipInfoView.ShipLabelName
            Get
                Return CType(Me.Getter("ShipLabelName"),String)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property BaseAmount() As Decimal Implements IARTransactionBillShipInfoView.BaseAmount
            Get
                Return CType(Me.Getter("BaseAmount"),Decimal)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property ReceiptNumber() As Long Implements IARTransactionBillShipInfoView.ReceiptNumber
            Get
                Return CType(Me.Getter("ReceiptNumber"),Long)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property TransactionDate() As Date Implements IARTransactionBillShipInfoView.TransactionDate
            Get
                Return CType(Me.Getter("TransactionDate"),Date)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property PostedFlag() As Boolean Implements IARTransactionBillShipInfoView.PostedFlag
            Get
                ' Under the same conversion rule, a Nothing result reads as False, so an unset
                ' flag looks the same as an unposted one.
                Return CType(Me.Getter("PostedFlag"),Boolean)
            End Get
        End Property
        
        Public Overridable Overloads ReadOnly Property Details() As IARTransactionDetails Implements IARTransactionBillShipInfoView.Details
            Get
                ' Details is exposed through the interface but does not appear in the sort list in
                ' PropertyDescriptors.
                Return CType(Me.Getter("Details"),IARTransactionDetails)
            End Get
        End Property
        
        ''' <summary>
        ''' Looks up the properties carrying Bindable(True) on the API type mapped from
        ''' IARTransactionBillShipInfoView, then orders them by the fieldNames list.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            'Get the properties in sorted order
            Dim fieldNames() As String = {"OrganizationId", "OrganizationUnitId", "Batch", "ARTransactionNumber", "OrderNumber", "OrderLineNumber", "TransactionTypeCode", "InvoiceNumber", "InvoiceDate", "BillMasterCustomerId", "BillSubCustomerId", "BillLabelName", "ShipMasterCustomerId", "ShipSubCustomerId", "ShipLabelName", "BaseAmount", "ReceiptNumber", "TransactionDate", "PostedFlag"}
            ' A one-element array, because the TypeCache lookup takes its filter as an array of
            ' attributes.
            Dim attributes(0) As Attribute
            attributes(0) = New BindableAttribute(True)
            Dim properties As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IARTransactionBillShipInfoView)), attributes)
            ' PropertyDescriptorCollection.Sort puts the named properties first in list order and
            ' ignores names it does not contain. Properties not in the list, such as Details or
            ' TransactionTypeCodeString if they pass the filter, follow in the collection's
            ' default order.
            Return properties.Sort(fieldNames)
        End Function
    End Class
End Namespace
