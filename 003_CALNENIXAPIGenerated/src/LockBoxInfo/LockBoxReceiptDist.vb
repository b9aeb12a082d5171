Imports CALNENIX.API.Core
Namespace LockBoxInfo

    ''' <summary>
    ''' One distribution line of a lockbox receipt: the amount of a receipt applied to one order
    ''' line. Stored values are read and written by property name through Getter and Setter, using
    ''' the property names.
    ''' </summary>
    <Serializable, System.ComponentModel.Description("LockBox Receipt Dist")>
    Public Class LockBoxReceiptDist
        Inherits BusinessObject
        Implements API.LockBoxInfo.ILockBoxReceiptDist

#Region " Construction "

        ''' <summary>
        ''' Create a new business object.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a new business object with the specified parent container.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' No data row is passed, so the object starts without row values.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Create a new business object based on the specified data row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Create a new business object based on a schema.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The constructor used for deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


#End Region

#Region " Public Methods "



#End Region

#Region " Private Methods "


#End Region

#Region " Friend Methods "


#End Region

#Region " Properties "

        ''' <summary>
        ''' LineBalance reads this field, not Getter, so it is not one of the stored property
        ''' values. Being Friend, it can only be set from inside this assembly, and it stays 0 until
        ''' then.
        ''' </summary>
        Friend _LineBalance As Decimal


#End Region

#Region " API Properties "

        ''' <summary>
        ''' The collection type for this item, matching the LockBoxReceiptDists container.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(LockBoxReceiptDists)
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the Batch.
        ''' </summary>
        Public Overridable Property Batch() As String Implements API.LockBoxInfo.ILockBoxReceiptDist.Batch
            Get
                Return Getter("Batch")
            End Get
            Set(Value As String)
                Setter("Batch", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the File Id.
        ''' </summary>
        Public Overridable Property FileId() As Long Implements API.LockBoxInfo.ILockBoxReceiptDist.FileId
            Get
                Return Getter("FileId")
            End Get
            Set(Value As Long)
                Setter("FileId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the Bank Seq.
        ''' </summary>
        Public Overridable Property BankSeq() As Integer Implements API.LockBoxInfo.ILockBoxReceiptDist.BankSeq
            Get
                Return Getter("BankSeq")
            End Get
            Set(Value As Integer)
                Setter("BankSeq", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the Order Number.
        ''' </summary>
        Public Overridable Property OrderNumber() As String Implements API.LockBoxInfo.ILockBoxReceiptDist.OrderNumber
            Get
                Return Getter("OrderNumber")
            End Get
            Set(Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the Order Line Number.
        ''' </summary>
        Public Overridable Property OrderLineNumber() As Integer Implements API.LockBoxInfo.ILockBoxReceiptDist.OrderLineNumber
            Get
                Return Getter("OrderLineNumber")
            End Get
            Set(Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the Organization Id.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements API.LockBoxInfo.ILockBoxReceiptDist.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the Organization Unit Id.
        ''' </summary>
        Public Overridable Property OrganizationUnitId() As String Implements API.LockBoxInfo.ILockBoxReceiptDist.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the Receipt Amount.
        ''' </summary>
        Public Overridable Property ReceiptAmount() As Decimal Implements API.LockBoxInfo.ILockBoxReceiptDist.ReceiptAmount
            Get
                Return Getter("ReceiptAmount")
            End Get
            Set(Value As Decimal)
                Setter("ReceiptAmount", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the Receipt Number.
        ''' </summary>
        Public Overridable Property ReceiptNumber() As Long Implements API.LockBoxInfo.ILockBoxReceiptDist.ReceiptNumber
            Get
                Return Getter("ReceiptNumber")
            End Get
            Set(Value As Long)
                Setter("ReceiptNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the Added On.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As DateTime Implements API.LockBoxInfo.ILockBoxReceiptDist.AddedOn
            Get
                ' The audit and concurrency properties from here on have no setter, so callers can
                ' only read the values the object already holds.
                Return Getter("AddedOn")
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the Changed By.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy() As String Implements API.LockBoxInfo.ILockBoxReceiptDist.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the Changed On.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements API.LockBoxInfo.ILockBoxReceiptDist.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the ConcurrencyId.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.LockBoxInfo.ILockBoxReceiptDist.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the Added By.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements API.LockBoxInfo.ILockBoxReceiptDist.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the Actual Receipt Amount.
        ''' </summary>
        Public Overridable Property ActualReceiptAmount() As Decimal Implements API.LockBoxInfo.ILockBoxReceiptDist.ActualReceiptAmount
            Get
                Return Getter("ActualReceiptAmount")
            End Get
            Set(Value As Decimal)
                Setter("ActualReceiptAmount", Value)
            End Set
        End Property


        ''' <summary>
        ''' This value property displays the Line Balance.
        ''' </summary>
        Public Overridable ReadOnly Property LineBalance() As Decimal Implements API.LockBoxInfo.ILockBoxReceiptDist.LineBalance
            Get
                ' Returns the field directly, so setters and row values never change it. An
                ' unassigned balance reads 0.
                Return _LineBalance
            End Get
        End Property


#End Region

#Region " API Shared Methods "

        ''' <summary>
        ''' Returns this type's bindable property descriptors in a fixed display order, for binding
        ''' and grids.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' This array sets the order of the columns. LineBalance is not listed, and any name
            ' missing here comes after the listed ones in the collection's default, usually
            ' alphabetical, order. Keep the list in step with the properties.
            Dim orderedProperties As String() = {"Batch",
"FileId",
"BankSeq",
"OrderNumber",
"OrderLineNumber",
"OrganizationId",
"OrganizationUnitId",
"ReceiptAmount",
"ReceiptNumber",
"AddedOn",
"ChangedBy",
"ChangedOn",
"ConcurrencyId",
"AddedBy",
"ActualReceiptAmount"
}

            ' A one-element array holding BindableAttribute(True), passed as the attribute filter
            ' for the property lookup.
            Dim attributeList(0) As System.Attribute
            attributeList(0) = New System.ComponentModel.BindableAttribute(True)
            ' The type is resolved from the interface through App, not taken as
            ' GetType(LockBoxReceiptDist). The descriptors therefore follow whatever type App maps
            ' the interface to.
            Dim baseCollection As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.LockBoxInfo.ILockBoxReceiptDist)), attributeList)

            ' Sort returns a new ordered collection and leaves baseCollection as it was.
            Return baseCollection.Sort(orderedProperties)
        End Function

#End Region

    End Class

End Namespace
