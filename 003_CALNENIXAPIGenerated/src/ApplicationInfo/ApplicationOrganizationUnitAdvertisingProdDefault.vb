' Defines a bindable business object for advertising product defaults at the organization-unit
' level. Each typed property is a thin wrapper that reads and writes one named field through the
' inherited Getter and Setter, so the base class owns the actual storage. The constructors cover
' an empty object, a container, an existing DataRow, a schema and deserialization, and each
' forwards unchanged to the base. The product type is exposed both as an ICode and as a string
' form that resolves back into an ICode. Audit and concurrency fields have no setter here, and
' PropertyDescriptors returns the bindable descriptors in a fixed display order.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core

Namespace ApplicationInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor further down, which hands all
    ''' restoring of state to the base class.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Application Organization Unit Advertising Prod Defaults")> _
    Public Class ApplicationOrganizationUnitAdvertisingProdDefault
        Inherits BusinessObject
        Implements IApplicationOrganizationUnitAdvertisingProdDefault

        ''' <summary>
        ''' Creates an object with no container, row or schema given; whatever defaults exist come
        ''' from the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub
        ''' <summary>
        ''' Passes Nothing for the row, so the base receives the owning collection but no DataRow to
        ''' read from.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Binds the object to an existing DataRow inside its collection; property reads then go
        ''' through the base accessors against that row.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row supplied.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; it adds no fields of its own, so every value must be
        ''' restored by the base class.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

        ''' <summary>
        ''' Tells the base which collection type holds objects of this class; it must name the
        ''' matching plural collection type or container creation would use the wrong type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(ApplicationOrganizationUnitAdvertisingProdDefaults)
            End Get
        End Property

        '-------------------------------------------------------------------------------
        'Property Definitions.
        '-------------------------------------------------------------------------------

        ''' <summary>
        ''' <para>Organization Identifier.</para>
        ''' </summary>
        Public Overridable Property OrganizationId As String Implements IApplicationOrganizationUnitAdvertisingProdDefault.OrganizationId
            Get
                ' Each field key string must match exactly the name used in the
                ' PropertyDescriptors list below; renaming a property means updating its key and
                ' that list together.
                Return Getter(Of String)("OrganizationId")
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Organization Unit Identifier.</para>
        ''' </summary>
        Public Overridable Property OrganizationUnitId As String Implements IApplicationOrganizationUnitAdvertisingProdDefault.OrganizationUnitId
            Get
                Return Getter(Of String)("OrganizationUnitId")
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Advertising Product Type Code.</para>
        ''' </summary>
        Public Overridable Property ProductTypeCode As ICode Implements IApplicationOrganizationUnitAdvertisingProdDefault.ProductTypeCode
            Get
                ' Returns the stored value typed as ICode rather than as a raw string.
                Return Getter(Of ICode)("ProductTypeCode")
            End Get
            Set(value As ICode)
                Setter("ProductTypeCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Not Overridable and not part of the interface, this is a string-facing companion to
        ''' ProductTypeCode for callers that only have the code text.
        ''' </summary>
        Public Property ProductTypeCodeString As String
            Get
                ' Reads the same ProductTypeCode field as the ICode property, but passes True and
                ' returns the value as a String instead.
                Return Getter(Of String)("ProductTypeCode", True)
            End Get
            Set(value As String)
                ' Resolves the text through the List member reached from the ProductTypeCode
                ' property and converts the match with ToCodeObject. It then assigns through the
                ' ICode property, so the write still reaches the field through that property's
                ' Setter.
                ProductTypeCode = ProductTypeCode.List(value).ToCodeObject()
            End Set
        End Property


        ''' <summary>
        ''' <para>Print Ad Flag.</para>
        ''' </summary>
        Public Overridable Property PrintAdFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.PrintAdFlag
            Get
                ' Boolean flags use the typed Getter, so the caller receives a Boolean rather than
                ' the raw stored value.
                Return Getter(Of Boolean)("PrintAdFlag")
            End Get
            Set(value As Boolean)
                Setter("PrintAdFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Web Ad Flag.</para>
        ''' </summary>
        Public Overridable Property WebAdFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.WebAdFlag
            Get
                Return Getter(Of Boolean)("WebAdFlag")
            End Get
            Set(value As Boolean)
                Setter("WebAdFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Default Requires Contract Flag.</para>
        ''' </summary>
        Public Overridable Property DefaultRequiresContractFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.DefaultRequiresContractFlag
            Get
                Return Getter(Of Boolean)("DefaultRequiresContractFlag")
            End Get
            Set(value As Boolean)
                Setter("DefaultRequiresContractFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Default Fulfills Frequency Flag.</para>
        ''' </summary>
        Public Overridable Property DefaultFulfillsFreqFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.DefaultFulfillsFreqFlag
            Get
                Return Getter(Of Boolean)("DefaultFulfillsFreqFlag")
            End Get
            Set(value As Boolean)
                Setter("DefaultFulfillsFreqFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Default Incl in Percent Fee Flag.</para>
        ''' </summary>
        Public Overridable Property DefaultInclInPercentFeeFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.DefaultInclInPercentFeeFlag
            Get
                Return Getter(Of Boolean)("DefaultInclInPercentFeeFlag")
            End Get
            Set(value As Boolean)
                Setter("DefaultInclInPercentFeeFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Default Eligible for Commission Flag.</para>
        ''' </summary>
        Public Overridable Property DefaultEligForCommissionFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.DefaultEligForCommissionFlag
            Get
                Return Getter(Of Boolean)("DefaultEligForCommissionFlag")
            End Get
            Set(value As Boolean)
                Setter("DefaultEligForCommissionFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Default Renewable Flag.</para>
        ''' </summary>
        Public Overridable Property DefaultRenewableFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.DefaultRenewableFlag
            Get
                Return Getter(Of Boolean)("DefaultRenewableFlag")
            End Get
            Set(value As Boolean)
                Setter("DefaultRenewableFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Default Incl In PG Plan Flag.</para>
        ''' </summary>
        Public Overridable Property DefaultInclInPgPlanFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.DefaultInclInPgPlanFlag
            Get
                Return Getter(Of Boolean)("DefaultInclInPgPlanFlag")
            End Get
            Set(value As Boolean)
                Setter("DefaultInclInPgPlanFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' <para>Added by.</para>
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IApplicationOrganizationUnitAdvertisingProdDefault.AddedBy
            Get
                ' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn are read-only here;
                ' nothing in this class assigns them, so their values come only through the base
                ' accessors.
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        ''' <summary>
        ''' <para>Added on.</para>
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As DateTime Implements IApplicationOrganizationUnitAdvertisingProdDefault.AddedOn
            Get
                Return Getter(Of DateTime)("AddedOn")
            End Get
        End Property

        ''' <summary>
        ''' <para>Changed by.</para>
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy As String Implements IApplicationOrganizationUnitAdvertisingProdDefault.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        ''' <summary>
        ''' <para>Changed on.</para>
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn As DateTime Implements IApplicationOrganizationUnitAdvertisingProdDefault.ChangedOn
            Get
                Return Getter(Of DateTime)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' <para>Concurrency identifier.</para>
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IApplicationOrganizationUnitAdvertisingProdDefault.ConcurrencyId
            Get
                ' ConcurrencyId is exposed as a read-only Long and is included in the bindable
                ' descriptor list at index 15.
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' This flag and the two after it have no summary comment but follow the same pattern; they
        ''' fill the last three slots, 16 to 18, of the descriptor order.
        ''' </summary>
        Public Overridable Property IncludeInDisplayAdPageCountFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.IncludeInDisplayAdPageCountFlag
            Get
                Return Getter(Of Boolean)("IncludeInDisplayAdPageCountFlag")
            End Get
            Set(value As Boolean)
                Setter("IncludeInDisplayAdPageCountFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Separate from DefaultEligForCommissionFlag above; each is stored under its own field
        ''' key.
        ''' </summary>
        Public Overridable Property DefaultEligibleForAgencyCommissionFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.DefaultEligibleForAgencyCommissionFlag
            Get
                Return Getter(Of Boolean)("DefaultEligibleForAgencyCommissionFlag")
            End Get
            Set(value As Boolean)
                Setter("DefaultEligibleForAgencyCommissionFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Like the other flags, a read of this default goes through Getter(Of Boolean) and a write
        ''' goes through Setter under the same key.
        ''' </summary>
        Public Overridable Property DefaultUseAdvertisingRateCardPricingFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefault.DefaultUseAdvertisingRateCardPricingFlag
            Get
                Return Getter(Of Boolean)("DefaultUseAdvertisingRateCardPricingFlag")
            End Get
            Set(value As Boolean)
                Setter("DefaultUseAdvertisingRateCardPricingFlag", value)
            End Set
        End Property


        '-------------------------------------------------------------------------------
        'Shared PropertyDescriptorCollection.
        '-------------------------------------------------------------------------------

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared method that builds the descriptor collection used for data binding. Each call
            ' rebuilds the name array and queries the type cache again.
            Dim Properties As System.ComponentModel.PropertyDescriptorCollection
            ' In Visual Basic, 18 is the upper bound, so the array holds 19 names, at indices 0 to
            ' 18, one for each interface property listed below.
            Dim PropertyList(18) As String
            ' The one-element attribute array is passed to GetProperties together with the
            ' interface type; it holds only the Bindable attribute.
            Dim Attributes(0) As Attribute

            ' BindableAttribute(True) is the single attribute handed to the type cache when
            ' descriptors are requested.
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' The index order here sets the display order; a new interface property needs a new
            ' slot and a larger upper bound, or it falls back to the default order after these
            ' names.
            PropertyList(0) = "OrganizationId"
            PropertyList(1) = "OrganizationUnitId"
            PropertyList(2) = "ProductTypeCode"
            PropertyList(3) = "PrintAdFlag"
            PropertyList(4) = "WebAdFlag"
            PropertyList(5) = "DefaultRequiresContractFlag"
            PropertyList(6) = "DefaultFulfillsFreqFlag"
            PropertyList(7) = "DefaultInclInPercentFeeFlag"
            PropertyList(8) = "DefaultEligForCommissionFlag"
            PropertyList(9) = "DefaultRenewableFlag"
            PropertyList(10) = "DefaultInclInPgPlanFlag"
            PropertyList(11) = "AddedBy"
            PropertyList(12) = "AddedOn"
            PropertyList(13) = "ChangedBy"
            PropertyList(14) = "ChangedOn"
            PropertyList(15) = "ConcurrencyId"
            PropertyList(16) = "IncludeInDisplayAdPageCountFlag"
            PropertyList(17) = "DefaultEligibleForAgencyCommissionFlag"
            PropertyList(18) = "DefaultUseAdvertisingRateCardPricingFlag"
            ' Descriptors are taken from the API type mapped to the interface rather than from
            ' this class directly, so members such as ProductTypeCodeString that the interface
            ' lacks are not expected here.
            Properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationOrganizationUnitAdvertisingProdDefault)), Attributes)
            ' PropertyDescriptorCollection.Sort with a name array returns a new collection with
            ' the named descriptors first, in array order, and any others after them in default
            ' order. For example, OrganizationId comes first and
            ' DefaultUseAdvertisingRateCardPricingFlag comes nineteenth.
            Return Properties.Sort(PropertyList)
        End Function

    End Class
End Namespace
