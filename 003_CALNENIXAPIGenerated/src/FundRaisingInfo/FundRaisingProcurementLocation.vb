' Represents one fund-raising procurement location as a typed business object with no fields of
' its own: every property reads or writes through the base class Getter and Setter, keyed by the
' property's own name as a string. Plain data properties such as the location name, the customer
' id pairs, the flags and the organization ids have setters. The audit values, the concurrency
' counter, the ICustomer references, the view reference and the two child collections are
' get-only. Each property carries a PropertySchemaAttribute with its column type, caption and
' limits, and the shared PropertyDescriptors function returns the bindable properties in a fixed
' order for binding and designers.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.API.Generated.AttributeConfig
Namespace FundRaisingInfo
    ''' <summary>
    ''' Serializable, and adds nothing beyond what the base holds, so serializing and deserializing
    ''' this object is fully up to BusinessObject.
    ''' </summary>
    <ComponentModel.Description("Fund Raising Procurement Location")>
    <Serializable()> _
    Public Class FundRaisingProcurementLocation
        Inherits BusinessObject
        Implements IFundRaisingProcurementLocation

        ''' <summary>
        ''' Builds a detached instance: no container, row or schema is passed to the base.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object is tied to its collection without a backing
        ''' DataRow; use the two-argument form when a row already exists.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Hands both the owning collection and an existing DataRow to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal [Row] As DataRow)
            MyBase.New(Container, [Row])
        End Sub

        ''' <summary>
        ''' Builds the object from an explicit schema instead of a container; the base receives only
        ''' the schema.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that the runtime calls for Serializable types; it defers
        ''' entirely to the base because this class adds no state to restore.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names FundRaisingProcurementLocations as the collection class for these objects; callers
        ''' that need the matching list type read it here instead of hard-coding it.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(FundRaisingProcurementLocations)
            End Get
        End Property
#Region "Schema Property Accessors"
        ''' <summary>
        ''' Record key: IsKeyProp marks it as the key and IsRequired as mandatory, and the range 0
        ''' to 999999999999 allows up to twelve digits. ReadOnly(True) only tells designers and
        ''' bound controls not to edit it; the setter below still writes through Setter when called
        ''' from code.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("FundRaisingProcurementLocationId", GetType(Long), PropertyTypeEnum.DataProperty, vbTypeName:="BIGINT", caption:="FundRaising Procurement Location Id", description:="FundRaising Procurement Location Id", IsRequired:=True, isvaluetype:=True, MinValue:=0L, MaxValue:=999999999999, IsKeyProp:=1), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Data")> _
        Public Overridable Property FundRaisingProcurementLocationId As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation.FundRaisingProcurementLocationId
            Get
                ' The string passed to Getter and Setter must match the name in the schema
                ' attribute and in the PropertyDescriptors list exactly. If Getter returns
                ' Nothing, CType turns it into 0.
                Return CType(Getter("FundRaisingProcurementLocationId"), Long)
            End Get
            Set(value As Long)
                Setter("FundRaisingProcurementLocationId", value)
            End Set
        End Property
        ''' <summary>
        ''' This property and the key are the only ones whose declarations carry an Implements
        ''' clause for IFundRaisingProcurementLocation; the rest are reached through the class type
        ''' itself.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("LocationName", GetType(String), PropertyTypeEnum.DataProperty, vbTypeName:="varchar", Caption:="Location", Description:="Location Name", MaxLength:=80, IsValueType:=True), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        Category("Business")> _
        Public Overridable Property LocationName As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation.LocationName
            Get
                Return CType(Getter("LocationName"), String)
            End Get
            Set(value As String)
                Setter("LocationName", value)
            End Set
        End Property

        ''' <summary>
        ''' The subgroup customer is identified by a pair: this master id of up to 19 characters
        ''' plus the integer SubgroupSubCustomerId below. SubgroupCustomer further down exposes an
        ''' ICustomer for the same role but has no setter.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("SubgroupMasterCustomerId", GetType(String), PropertyTypeEnum.DataProperty, vbTypeName:="varchar", caption:="Master Customer Id", description:="Master Customer Id", maxLength:=19, isvaluetype:=True), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Data")> _
        Public Overridable Property SubgroupMasterCustomerId As String
            Get
                Return CType(Getter("SubgroupMasterCustomerId"), String)
            End Get
            Set(value As String)
                Setter("SubgroupMasterCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' With Option Strict Off, CType turns a Nothing from Getter into 0, so an unset sub id
        ''' reads as 0 rather than raising an error.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("SubgroupSubCustomerId", GetType(Integer), PropertyTypeEnum.DataProperty, vbTypeName:="INTEGER", caption:="Sub Customer Id", description:="Sub Customer Id", isvaluetype:=True), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Data")> _
        Public Overridable Property SubgroupSubCustomerId As Integer
            Get
                Return CType(Getter("SubgroupSubCustomerId"), Integer)
            End Get
            Set(value As Integer)
                Setter("SubgroupSubCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties have no setter, so code outside the base cannot assign them. Their
        ''' values are only what Getter returns under these names.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("AddedBy", GetType(String), PropertyTypeEnum.DataProperty, vbTypeName:="LOGIN_ID", caption:="Added By", description:="The Login Id of the user who added this record.", minValue:=0, maxValue:=20), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Audit")> _
        Public Overridable ReadOnly Property AddedBy As String
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' datatypeOverride pins the SQL type to DateTime. If Getter returns Nothing, CType yields
        ''' the default Date of 1 January 0001 rather than an error.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("AddedOn", GetType(Date), PropertyTypeEnum.DataProperty, vbTypeName:="DATE_TIME", caption:="Added On", description:="The date when this record was added.", datatypeOverride:=SqlDbType.DateTime, minValue:=0, maxValue:=50), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Audit")> _
        Public Overridable ReadOnly Property AddedOn As Date
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        <Attributes.PropertySchemaAttribute("ChangedBy", GetType(String), PropertyTypeEnum.DataProperty, vbTypeName:="LOGIN_ID", caption:="Changed By", description:="The Login Id of the user who last changed this record.", minValue:=0, maxValue:=20), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Audit")> _
        Public Overridable ReadOnly Property ChangedBy As String
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        <Attributes.PropertySchemaAttribute("ChangedOn", GetType(Date), PropertyTypeEnum.DataProperty, vbTypeName:="DATE_TIME", caption:="Changed On", description:="The date when this record was Changed.", datatypeOverride:=SqlDbType.DateTime, minValue:=0, maxValue:=50), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Audit")> _
        Public Overridable ReadOnly Property ChangedOn As Date
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' The update counter is read-only here, so this class never changes it; any increment
        ''' happens outside this class.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("ConcurrencyId", GetType(Long), PropertyTypeEnum.DataProperty, vbTypeName:="CONCURRENCY_ID", caption:="Record", description:="number of times updated", minValue:=0, maxValue:=999999999999), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Data")> _
        Public Overridable ReadOnly Property ConcurrencyId As Long
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property
        ''' <summary>
        ''' Aggregate property holding a child collection of procurement details, with
        ''' FUND_RAISING_DETAIL_PROCLOCATION_VW as its vbTypeName. Browsable(False) hides it from
        ''' property grids. It is absent from the PropertyDescriptors order list, so if the bindable
        ''' filter returns it at all, it sorts after the listed names.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("Details", GetType(IFundRaisingProcurementDetails), PropertyTypeEnum.AggregateProperty, vbTypeName:="FUND_RAISING_DETAIL_PROCLOCATION_VW", caption:="Procurement Locations", minValue:=0, maxValue:=50), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(False), _
        System.ComponentModel.ReadOnly(True), _
        Category("Data")> _
        Public Overridable ReadOnly Property Details As IFundRaisingProcurementDetails
            Get
                Return CType(Getter("Details"), IFundRaisingProcurementDetails)
            End Get
        End Property

        ''' <summary>
        ''' Contact customer pair: a master id of up to 19 characters plus the integer
        ''' ContactSubCustomerId below, both writable.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("ContactMasterCustomerId", GetType(String), PropertyTypeEnum.DataProperty, vbTypeName:="varchar", caption:="Contact Master Customer Id", description:="Contact Master Customer Id", maxLength:=19), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Data")> _
        Public Overridable Property ContactMasterCustomerId As String
            Get
                Return CType(Getter("ContactMasterCustomerId"), String)
            End Get
            Set(value As String)
                Setter("ContactMasterCustomerId", value)
            End Set
        End Property

        <Attributes.PropertySchemaAttribute("ContactSubCustomerId", GetType(Integer), PropertyTypeEnum.DataProperty, vbTypeName:="INTEGER", caption:="Contact Sub Customer Id", description:="Contact Sub Customer Id"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Data")> _
        Public Overridable Property ContactSubCustomerId As Integer
            Get
                Return CType(Getter("ContactSubCustomerId"), Integer)
            End Get
            Set(value As Integer)
                Setter("ContactSubCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' Get-only ICustomer reference read through Getter("ContactCustomer"). The only writable
        ''' contact fields in this class are the two id properties above.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("ContactCustomer", GetType(ICustomer), PropertyTypeEnum.ReferenceProperty, vbTypeName:="CUSTOMER_VW", caption:="Contact Customer", description:="Contact Customer"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Data")> _
        Public Overridable ReadOnly Property ContactCustomer As ICustomer
            Get
                Return CType(Getter("ContactCustomer"), ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' displayGroup "Location" groups this id with LocationSubCustomerId and LocationCustomer;
        ''' the master id is limited to 19 characters like the other customer ids.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("LocationMasterCustomerId", GetType(String), PropertyTypeEnum.DataProperty, vbTypeName:="varchar", caption:="Location Master Customer Id", description:="Location Master Customer Id", maxLength:=19, displayGroup:="Location"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Data")> _
        Public Overridable Property LocationMasterCustomerId As String
            Get
                Return CType(Getter("LocationMasterCustomerId"), String)
            End Get
            Set(value As String)
                Setter("LocationMasterCustomerId", value)
            End Set
        End Property

        <Attributes.PropertySchemaAttribute("LocationSubCustomerId", GetType(Integer), PropertyTypeEnum.DataProperty, vbTypeName:="INTEGER", caption:="Location Sub Customer Id", description:="Location Sub Customer Id", displayGroup:="Location"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Data")> _
        Public Overridable Property LocationSubCustomerId As Integer
            Get
                Return CType(Getter("LocationSubCustomerId"), Integer)
            End Get
            Set(value As Integer)
                Setter("LocationSubCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' Get-only ICustomer for the location pair above, in the same "Location" display group.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("LocationCustomer", GetType(ICustomer), PropertyTypeEnum.ReferenceProperty, vbTypeName:="CUSTOMER_VW", caption:="Location Customer", description:="Location Customer", displayGroup:="Location"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Data")> _
        Public Overridable ReadOnly Property LocationCustomer As ICustomer
            Get
                Return CType(Getter("LocationCustomer"), ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Get-only ICustomer for the subgroup id pair declared near the top of the class.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("SubgroupCustomer", GetType(ICustomer), PropertyTypeEnum.ReferenceProperty, vbTypeName:="CUSTOMER_VW", caption:="Subgroup Customer", description:="Subgroup Customer"), _
    System.ComponentModel.DesignOnly(True), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.ReadOnly(True), _
    Category("Data")> _
        Public Overridable ReadOnly Property SubgroupCustomer As ICustomer
            Get
                Return CType(Getter("SubgroupCustomer"), ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Aggregate property holding the procurement history collection, with
        ''' FUND_RAISING_PROCUREMENT_HISTORY_VW as its vbTypeName. Like Details, it is hidden from
        ''' grids and not in the sort list.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("Transactions", GetType(IFundRaisingProcurementHistories), PropertyTypeEnum.AggregateProperty, vbTypeName:="FUND_RAISING_PROCUREMENT_HISTORY_VW", caption:="Procurement History Transactions", minValue:=0, maxValue:=50), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(False), _
        System.ComponentModel.ReadOnly(True), _
        Category("Data")> _
        Public Overridable ReadOnly Property Transactions As IFundRaisingProcurementHistories
            Get
                Return CType(Getter("Transactions"), IFundRaisingProcurementHistories)
            End Get
        End Property

        ''' <summary>
        ''' Both flags sit in the Configuration category. If Getter returns Nothing, CType yields
        ''' False.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("DefaultFlag", GetType(Boolean), PropertyTypeEnum.DataProperty, vbTypeName:="BOOLEAN", caption:="Default", description:="Default flag"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Configuration")> _
        Public Overridable Property DefaultFlag As Boolean
            Get
                Return CType(Getter("DefaultFlag"), Boolean)
            End Get
            Set(value As Boolean)
                Setter("DefaultFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Get-only reference to an IFundRaisingProcurementLocationView item, the read-only view
        ''' row defined with FundRaisingProcurementLocationViewList, which carries location, contact
        ''' and subgroup names.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("LocationViewInfo", GetType(IFundRaisingProcurementLocationView), PropertyTypeEnum.ReferenceProperty, vbTypeName:="FUND_RAISING_PROCUREMENT_LOCATION_VW", caption:="Procurement History view", description:="Procurement History Transaction"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(True), _
        Category("Data")> _
        Public Overridable ReadOnly Property LocationViewInfo As IFundRaisingProcurementLocationView
            Get
                Return CType(Getter("LocationViewInfo"), IFundRaisingProcurementLocationView)
            End Get
        End Property

        <Attributes.PropertySchemaAttribute("ActiveFlag", GetType(Boolean), PropertyTypeEnum.DataProperty, vbTypeName:="BOOLEAN", caption:="Active", description:="Active flag"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Configuration")> _
        Public Overridable Property ActiveFlag As Boolean
            Get
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(value As Boolean)
                Setter("ActiveFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Organization id pair with OrganizationUnitId; neither attribute sets a MaxLength.
        ''' </summary>
        <Attributes.PropertySchemaAttribute("OrganizationId", GetType(String), PropertyTypeEnum.DataProperty, vbTypeName:="varchar", caption:="Organization Id", description:="Organization Id"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Data")> _
        Public Overridable Property OrganizationId As String
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property

        <Attributes.PropertySchemaAttribute("OrganizationUnitId", GetType(String), PropertyTypeEnum.DataProperty, vbTypeName:="varchar", caption:="Organization Unit Id", description:="Organization Unit Id"), _
        System.ComponentModel.DesignOnly(True), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.ReadOnly(False), _
        Category("Data")> _
        Public Overridable Property OrganizationUnitId As String
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property

#End Region

#Region " Shared PropertyDescriptors "
        ''' <summary>
        ''' Asks App.TypeCache for the properties of whatever type App maps
        ''' IFundRaisingProcurementLocation to, filtered by Bindable(True), then orders them.
        ''' PropertyDescriptorCollection.Sort applies the given name order first and then the
        ''' collection's default order. For example, LocationName always follows
        ''' FundRaisingProcurementLocationId, and any returned property missing from the list comes
        ''' after OrganizationUnitId.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Holds all 17 data properties and none of the reference or aggregate ones. A new data
            ' property needs an entry here to get a fixed position.
            Dim propertyNames() As String = {"FundRaisingProcurementLocationId", "LocationName", "SubgroupMasterCustomerId", "SubgroupSubCustomerId", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ContactMasterCustomerId", "ContactSubCustomerId", "LocationMasterCustomerId", "LocationSubCustomerId", "DefaultFlag", "ActiveFlag", "OrganizationId", "OrganizationUnitId"}
            Dim Attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
            Dim propColl As System.ComponentModel.PropertyDescriptorCollection = _
              App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingProcurementLocation)), Attributes)
            Return propColl.Sort(propertyNames)
        End Function
#End Region

    End Class


End Namespace
