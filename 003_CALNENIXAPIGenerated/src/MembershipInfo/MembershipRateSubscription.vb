' Holds one membership rate subscription record as a business object. Most properties read and
' write named fields through the inherited Getter and Setter, so their values live in the base
' class's field store, filled from a DataRow when one is passed in. Each ICode property has a
' String companion: reading it returns the code as text, and writing it looks the text up in the
' current code's List. A few values are kept in Friend fields instead, which code in the same
' assembly must fill. PropertyDescriptors returns the bindable properties in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace MembershipInfo

<Serializable()> _
<System.ComponentModel.Description("Membership Rate Subscription")> _
Public Class MembershipRateSubscription
	Inherits BusinessObject
    Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription

    ''' <summary>
    ''' These three Friend fields back read-only or local-only properties and bypass Getter and
    ''' Setter. They start as empty strings, so readers get "" rather than Nothing until assembly
    ''' code assigns them.
    ''' </summary>
    Friend _SubscriptionParentProduct As String = String.Empty
    Friend _SubscriptionProductCode As String = String.Empty
    Friend _SubscriptionProductDescription As String = String.Empty

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is tied to a collection without initial field
    ''' values from a DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' The supplied row provides the field values that later Getter calls read.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the SerializationInfo and StreamingContext signature that .NET uses for custom
    ''' deserialization of a Serializable type; all restoring is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Reports MembershipRateSubscriptions as the collection type that holds instances of this
    ''' object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(MembershipRateSubscriptions)
        End Get
    End Property

    Public Overridable Property ProductId As Long Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.ProductId
        Get
            ' Getter returns Object, and CType converts it to Long; a field holding Nothing
            ' converts to 0.
            Return CType(Getter("ProductId"), Long)
        End Get
        Set(Value As Long)
            Setter("ProductId", Value)
        End Set
    End Property

    Public Overridable Property RateStructure As ICode Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.RateStructure
        Get
            Return CType(Getter("RateStructure"), ICode)
        End Get
        Set(Value As ICode)
            Setter("RateStructure", Value)
        End Set
    End Property

    ' <exclude />
    Public Property RateStructureString As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.RateStructureString
        Get
            ' Getter is called with True here and the result goes through CStr, so this reads the
            ' code field as plain text instead of as an ICode.
            Return CStr(Getter("RateStructure", True))
        End Get
        Set(Value As String)
            ' The text is resolved against the List of the code object already in RateStructure,
            ' then assigned through the typed property so it still passes through Setter.
            ' RateStructure must therefore be non-Nothing first, or calling List throws
            ' NullReferenceException; the other String setters below follow the same rule.
            RateStructure = RateStructure.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property RateCode As ICode Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.RateCode
        Get
            Return CType(Getter("RateCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("RateCode", Value)
        End Set
    End Property

    ' <exclude />
    Public Property RateCodeString As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.RateCodeString
        Get
            Return CStr(Getter("RateCode", True))
        End Get
        Set(Value As String)
            ' Needs a current RateCode to reach its List, as above.
            RateCode = RateCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property SubProductId As Long Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubProductId
        Get
            Return CType(Getter("SubProductId"), Long)
        End Get
        Set(Value As Long)
            Setter("SubProductId", Value)
        End Set
    End Property

    Public Overridable Property SubRateStructure As ICode Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubRateStructure
        Get
            Return CType(Getter("SubRateStructure"), ICode)
        End Get
        Set(Value As ICode)
            Setter("SubRateStructure", Value)
        End Set
    End Property

    ' <exclude />
    Public Property SubRateStructureString As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubRateStructureString
        Get
            Return CStr(Getter("SubRateStructure", True))
        End Get
        Set(Value As String)
            ' Uses the List of the existing SubRateStructure, so that field must already hold a
            ' code object.
            SubRateStructure = SubRateStructure.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property SubRateCode As ICode Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubRateCode
        Get
            Return CType(Getter("SubRateCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("SubRateCode", Value)
        End Set
    End Property

    ' <exclude />
    Public Property SubRateCodeString As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubRateCodeString
        Get
            Return CStr(Getter("SubRateCode", True))
        End Get
        Set(Value As String)
            ' Requires a current SubRateCode object for the lookup.
            SubRateCode = SubRateCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property AssociatesFlag As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.AssociatesFlag
        Get
            ' A field holding Nothing converts to False.
            Return CType(Getter("AssociatesFlag"), Boolean)
        End Get
        Set(Value As Boolean)
            Setter("AssociatesFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields below have no setters, so their values can only come from the field store,
    ''' for example a loaded row.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.ConcurrencyId
        Get
            ' Read-only like the audit fields; this class never writes it.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    Public Overridable Property ShipViaCode As ICode Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.ShipViaCode
        Get
            Return CType(Getter("ShipViaCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("ShipViaCode", Value)
        End Set
    End Property

    ' <exclude />
    Public Property ShipViaCodeString As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.ShipViaCodeString
        Get
            Return CStr(Getter("ShipViaCode", True))
        End Get
        Set(Value As String)
            ' Requires a current ShipViaCode object to reach its List.
            ShipViaCode = ShipViaCode.List(Value).ToCodeObject
        End Set
    End Property

    ' <exclude />
    Public Overridable ReadOnly Property Product As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.Product
        Get
            ' Returns whatever object the field store keeps under "Product", cast to IProduct;
            ' there is no setter.
            Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    ' <exclude />
    Public Overridable ReadOnly Property SubscriptionProduct As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubscriptionProduct
        Get
            Return CType(Getter("SubscriptionProduct"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    Public Overridable ReadOnly Property SubscriptionParentProduct As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubscriptionParentProduct
        Get
            ' Returns the Friend field, not a store field, so this stays empty until assembly code
            ' sets it.
            Return _SubscriptionParentProduct
        End Get
    End Property

    Public Overridable ReadOnly Property SubscriptionProductCode As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubscriptionProductCode
        Get
            Return _SubscriptionProductCode
        End Get
    End Property

    Public Overridable Property SubscriptionProductDescription As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SubscriptionProductDescription
        Get
            Return _SubscriptionProductDescription
        End Get
        Set(Value As String)
            ' Writes only the in-memory field and does not go through Setter, so the value is not
            ' kept in the named-field store used by the other properties.
            _SubscriptionProductDescription = Value
        End Set
    End Property

    Public Overridable Property EffectiveBeginDate As DateTime Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.EffectiveBeginDate
        Get
            ' A field holding Nothing converts to the default DateTime value rather than failing.
            Return CType(Getter("EffectiveBeginDate"), DateTime)
        End Get
        Set(Value As DateTime)
            Setter("EffectiveBeginDate", Value)
        End Set
    End Property

    Public Overridable Property EffectiveEndDate As DateTime Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.EffectiveEndDate
        Get
            Return CType(Getter("EffectiveEndDate"), DateTime)
        End Get
        Set(Value As DateTime)
            Setter("EffectiveEndDate", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property ActiveFlag As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.ActiveFlag
        Get
            ' Read-only, so this class never sets it.
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
    End Property

    Public Overridable Property MembershipRateSubscriptionID As Long Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.MembershipRateSubscriptionID
        Get
            Return CType(Getter("MembershipRateSubscriptionID"), Long)
        End Get
        Set(Value As Long)
            Setter("MembershipRateSubscriptionID", Value)
        End Set
    End Property

    ''' <summary>
    ''' Backing field with no initializer, so it reads False until assembly code sets it; the same
    ''' applies to _DigitalEditionFlag.
    ''' </summary>
    Friend _PrintEditionFlag As Boolean
    Public Overridable ReadOnly Property PrintEditionFlag As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.PrintEditionFlag
        Get
            Return _PrintEditionFlag
        End Get
    End Property

    Friend _DigitalEditionFlag As Boolean
    Public Overridable ReadOnly Property DigitalEditionFlag As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.DigitalEditionFlag
        Get
            Return _DigitalEditionFlag
        End Get
    End Property

    ''' <summary>
    ''' Starts empty, like the other Friend string fields.
    ''' </summary>
    Friend _AlternateSubscriptionProductDescription As String = String.Empty
    Public Overridable ReadOnly Property AlternateSubscriptionProductDescription As String Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.AlternateSubscriptionProductDescription
        Get
            Return _AlternateSubscriptionProductDescription
        End Get
    End Property

    Public Overridable Property MemberPriceAllocatedToSubscriptionBenifit As Decimal Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.MemberPriceAllocatedToSubscriptionBenifit
        Get
            ' Stored and read through the same field name as the property, spelling included;
            ' renaming one side without the other breaks the lookup.
            Return CType(Getter("MemberPriceAllocatedToSubscriptionBenifit"), Decimal)
        End Get
        Set(Value As Decimal)
            Setter("MemberPriceAllocatedToSubscriptionBenifit", Value)
        End Set
    End Property

    ''' <summary>
    ''' Calling this on the class itself always throws. Because it is Overridable, a derived class
    ''' has to supply the working behaviour.
    ''' </summary>
    Public Overridable Function SetEndDateForPreviousRecord() As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscription.SetEndDateForPreviousRecord
        Throw New NotImplementedException(" SetEndDateForPreviousRecord is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Returns only properties marked Bindable(True), read from the type that Global.App returns
    ''' for the interface, not from this class directly. Sort puts the names in sortNames first, in
    ''' array order, and the remaining properties follow in the collection's default order. That
    ''' means the String companions and Friend-backed properties, if bindable, come after these.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes() As System.Attribute
        ' ReDim to bound 0 gives a one-element array, which holds the single BindableAttribute
        ' filter.
        ReDim attributes(0)
        ' A bound of 17 gives 18 slots, indexes 0 to 17; adding a name means raising the bound.
        Dim sortNames(17) As String
        sortNames(0) = "ProductId"
		sortNames(1) = "RateStructure"
		sortNames(2) = "RateCode"
		sortNames(3) = "SubProductId"
		sortNames(4) = "SubRateStructure"
		sortNames(5) = "SubRateCode"
		sortNames(6) = "AssociatesFlag"
		sortNames(7) = "AddedBy"
		sortNames(8) = "AddedOn"
		sortNames(9) = "ChangedBy"
		sortNames(10) = "ChangedOn"
		sortNames(11) = "ConcurrencyId"
	    sortNames(12) = "ShipViaCode"
		sortNames(13) = "EffectiveBeginDate"
		sortNames(14) = "EffectiveEndDate"
		sortNames(15) = "ActiveFlag"
		sortNames(16) = "MembershipRateSubscriptionID"
		sortNames(17) = "MemberPriceAllocatedToSubscriptionBenifit"
		' Passing BindableAttribute(True) as the filter excludes properties that are not bindable.
		attributes(0) = new System.ComponentModel.BindableAttribute(True)
		Dim pds As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipRateSubscription)),attributes)
		' Any name in sortNames that matches no returned property does not fail the sort; the
		' order only applies to properties that are present.
		Return pds.Sort( sortNames )
	End Function

End Class
End Namespace
