' Represents one rejected-EFT-payment detail row as a business object whose typed properties read
' and write named fields through the base class's Getter and Setter. Numeric and date getters
' convert the untyped stored value with System.Convert. The ACH return code appears twice on one
' field: once as an ICode object and once as text. The audit and concurrency fields have no setter
' here. ContainerType ties each instance to the OrderDetailEftRejectedPaymentDetails collection,
' and the shared PropertyDescriptors gives binding code the bindable properties in a fixed order.
Imports CALNENIX
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
<Serializable()>
<Description("Order Detail Eft Rejected Pymt Detail")>
Public Class OrderDetailEftRejectedPaymentDetail
    Inherits CALNENIX.API.Core.BusinessObject
    Implements IOrderDetailEftRejectedPaymentDetail
    
    #Region " Constructors "
    ''' <summary>
    ''' The parameterless form leaves all construction to the base class. The other constructors
    ''' forward a container, data row, schema or serialization data unchanged.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so the object joins its container without any backing data
        ' row.
        MyBase.New(Container, Nothing)
    End Sub
    
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.new(Container, Row)
    End Sub
    
    Public Sub New(Schema As Core.ISchema)
        MyBase.new(Schema)
    End Sub
	
    ''' <summary>
    ''' Lets a serializer rebuild the object; this class adds no state of its own, so the base
    ''' constructor restores everything.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    #End Region
    
    #Region " Properties "
    ''' <summary>
    ''' Returns the plural detail collection type, OrderDetailEftRejectedPaymentDetails, not the
    ''' OrderDetailEftRejectedPayments collection that owns the parent rows.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(OrderDetailEftRejectedPaymentDetails)
        End Get
    End Property
    
    ' OrderDetailEftRejectedPymtDetailId - Order Detail Eft Rejected Pymt Detail Id
    Public Overridable Property OrderDetailEftRejectedPymtDetailId As Long Implements IOrderDetailEftRejectedPaymentDetail.OrderDetailEftRejectedPymtDetailId
        Get
            ' Getter returns an untyped value that Convert.ToInt64 turns into a Long; if Getter
            ' returns Nothing the result is 0.
            Return System.Convert.ToInt64(Getter("OrderDetailEftRejectedPymtDetailId"))
        End Get
        Set(Value As Long)
            Setter("OrderDetailEftRejectedPymtDetailId", Value)
        End Set
    End Property
    
    ' OrderDetailEftRejectedPymtId - Order Detail Eft Rejected Pymt Id
    Public Overridable Property OrderDetailEftRejectedPymtId As Long Implements IOrderDetailEftRejectedPaymentDetail.OrderDetailEftRejectedPymtId
        Get
            Return System.Convert.ToInt64(Getter("OrderDetailEftRejectedPymtId"))
        End Get
        Set(Value As Long)
            Setter("OrderDetailEftRejectedPymtId", Value)
        End Set
    End Property
    
    ' CollectionAttemptDate - Collection Attempt Date
    Public Overridable Property CollectionAttemptDate As Date Implements IOrderDetailEftRejectedPaymentDetail.CollectionAttemptDate
        Get
            ' Convert.ToDateTime gives Date.MinValue when Getter returns Nothing, so an unset date
            ' reads as that minimum.
            Return System.Convert.ToDateTime(Getter("CollectionAttemptDate"))
        End Get
        Set(Value As Date)
            Setter("CollectionAttemptDate", Value)
        End Set
    End Property
    
    ' AchReturnCode - Ach Return Code
    Public Overridable Property AchReturnCode As Core.ICode Implements IOrderDetailEftRejectedPaymentDetail.AchReturnCode
        Get
            ' CType casts directly, so the stored value must be an ICode or Nothing; any other
            ' type raises InvalidCastException.
            Return CType(Getter("AchReturnCode"),Global.CALNENIX.API.Core.ICode)
        End Get
        Set(Value As Core.ICode)
            Setter("AchReturnCode", Value)
        End Set
    End Property
    
    Public Property AchReturnCodeString() As String Implements IOrderDetailEftRejectedPaymentDetail.AchReturnCodeString
        Get
            ' Reads the same AchReturnCode field, passes True to Getter and casts the result to
            ' String. The field is therefore exposed as text here, while AchReturnCode exposes the
            ' ICode.
            Return CType(Getter("AchReturnCode", True),String)
        End Get
        Set(Value As String)
            ' Text is turned back into a code by indexing the current code's List with the string
            ' and calling ToCodeObject. The result goes through the AchReturnCode setter, so both
            ' properties keep writing the one field.
            AchReturnCode = AchReturnCode.List(Value).ToCodeObject()
        End Set
    End Property
    
    ' EFT681ReportingJobId - EFT Reporting Job Id
    Public Overridable Property EFT681ReportingJobId As Long Implements IOrderDetailEftRejectedPaymentDetail.EFT681ReportingJobId
        Get
            Return System.Convert.ToInt64(Getter("EFT681ReportingJobId"))
        End Get
        Set(Value As Long)
            Setter("EFT681ReportingJobId", Value)
        End Set
    End Property
    
    ' AddedBy - Added By
    Public Overridable ReadOnly Property AddedBy() As String Implements IOrderDetailEftRejectedPaymentDetail.AddedBy
        Get
            ' The audit properties below are read-only here, so callers cannot overwrite who or
            ' when through this class.
            Return System.Convert.ToString(Getter("AddedBy"))
        End Get
    End Property
    
    ' AddedOn - Added On
    Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderDetailEftRejectedPaymentDetail.AddedOn
        Get
            Return System.Convert.ToDateTime(Getter("AddedOn"))
        End Get
    End Property
    
    ' ChangedBy - Changed By
    Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderDetailEftRejectedPaymentDetail.ChangedBy
        Get
            Return System.Convert.ToString(Getter("ChangedBy"))
        End Get
    End Property
    
    ' ChangedOn - Changed On
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderDetailEftRejectedPaymentDetail.ChangedOn
        Get
            Return System.Convert.ToDateTime(Getter("ChangedOn"))
        End Get
    End Property
    
    ' ConcurrencyId - Concurrency Id
    Public Overridable ReadOnly Property ConcurrencyId() As String Implements IOrderDetailEftRejectedPaymentDetail.ConcurrencyId
        Get
            Return System.Convert.ToString(Getter("ConcurrencyId"))
        End Get
    End Property
    
    '  PropertyDescriptors
    '
    '  Description:
    '		Returns a collection of the property descriptors for the given properties.  Sorts the 
    '		collection in the order that the properties appear in 'PropertyNames'.
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        
        ' A bound of 9 creates ten slots, indexes 0 to 9, one per stored field.
        ' AchReturnCodeString is not in the list.
        Dim PropertyNames(9) as string
        PropertyNames(0) = "OrderDetailEftRejectedPymtDetailId"
        PropertyNames(1) = "OrderDetailEftRejectedPymtId"
        PropertyNames(2) = "CollectionAttemptDate"
        PropertyNames(3) = "AchReturnCode"
        PropertyNames(4) = "EFT681ReportingJobId"
        PropertyNames(5) = "AddedBy"
        PropertyNames(6) = "AddedOn"
        PropertyNames(7) = "ChangedBy"
        PropertyNames(8) = "ChangedOn"
        PropertyNames(9) = "ConcurrencyId"
        
        Dim Attributes(0) as Attribute
        ' The lookup below returns only properties marked Bindable(True).
        Attributes(0) = New BindableAttribute(true)
        
        ' Properties come from whatever type App.GetAPITypeForInterface maps the interface to,
        ' read through the shared type cache.
        Dim Collection as PropertyDescriptorCollection = _
        	App.TypeCache.GetProperties( _
        	App.GetAPITypeForInterface( GetType(IOrderDetailEftRejectedPaymentDetail) ), _
        		Attributes)
        
        ' Sort returns a new collection with the listed names first, in array order; for example,
        ' OrderDetailEftRejectedPymtDetailId comes before ConcurrencyId. Any other bindable
        ' property follows them.
        Return Collection.Sort( PropertyNames )
    End Function
    
    #End Region
    
End Class
End Namespace
