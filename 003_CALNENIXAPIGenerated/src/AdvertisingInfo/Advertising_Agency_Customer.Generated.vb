' Defines an advertising agency customer business object and a collection type for competitor
' journal items. The customer reads and writes each value by name through the base class Getter
' and Setter, except AdAgencyAdvertisers and AddressLabel, which return Friend fields. The
' collection's InitializeClass maps its list and item interfaces to concrete types through the
' application's interface lookup. InitializeSchema describes the ADV_COMPETITOR_JOURNAL columns,
' the key and the CompetitorAds child list. Fill(code) filters on CompetitorJournalCode, which the
' schema declares as key position 1. Each class exposes a shared PropertyDescriptors function for
' data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AdvertisingInfo
Imports System

Namespace AdvertisingInfo
''' <summary>
''' Business object for an agency customer; most properties are thin wrappers whose string key must
''' match the stored property name exactly, since the compiler does not check those strings.
''' </summary>
<Serializable(), Description("Advertising Agency Customer")> _
Public Class AdvertisingAgencyCustomer
    Inherits BusinessObject
    Implements IAdvertisingAgencyCustomer

    ''' <summary>
    ''' Backing field for AdAgencyAdvertisers, which returns it directly; it has no initializer, so
    ''' it stays Nothing until other code in the assembly assigns it.
    ''' </summary>
    Friend _AdAgencyAdvertisers As CALNENIX.API.CustomerInfo.ICustomers
    ''' <summary>
    ''' Starts as an empty string, so AddressLabel returns "" rather than Nothing until something in
    ''' the assembly assigns a label.
    ''' </summary>
    Friend _AddressLabel As String = ""

#Region "Constructors"

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor for a new object with a reference to its MyBase.Container collection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing as the row, so the object belongs to Container but starts without values
        ' loaded from a database row.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Constructor used when loading the object from the database.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
        ' Passes the DataRow on to the base class, which is where loaded values enter the object.
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Constructor to create an object outside of a container
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        ' Works from a schema alone, with no owning collection.
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Constructor needed for serialization.  Called when object is being DeSerialized.
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region


#Region "Properties"

    ''' <summary>
    ''' Names AdvertisingAgencyCustomers as the collection type for this object; keep it in step if
    ''' the owning collection class changes.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(AdvertisingAgencyCustomers)
        End Get
    End Property

    ''' <summary>
    ''' Getter(Of T) and Setter take the property name as a string key; every wrapper below follows
    ''' this pattern, and renaming a property means changing both strings.
    ''' </summary>
    Public Overridable Property MasterCustomerId() As String Implements IAdvertisingAgencyCustomer.MasterCustomerId
        Get
            Return Getter(Of String)("MasterCustomerId")
        End Get
        Set(Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId() As Int32 Implements IAdvertisingAgencyCustomer.SubCustomerId
        Get
            Return Getter(Of Int32)("SubCustomerId")
        End Get
        Set(Value As Int32)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property AgencyClassCode() As ICode Implements IAdvertisingAgencyCustomer.AgencyClassCode
        Get
            Return Getter(Of ICode)("AgencyClassCode")
        End Get
        Set(Value As ICode)
            Setter("AgencyClassCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the same "AgencyClassCode" entry but passes True as a second Getter
    ''' argument to get a String. The setter stores no string: it converts Value to a code object
    ''' and assigns it through AgencyClassCode.
    ''' </summary>
    Public Property AgencyClassCodeString() As String Implements IAdvertisingAgencyCustomer.AgencyClassCodeString
        Get
            Return Getter(Of String)("AgencyClassCode", True)
        End Get
        Set(Value As String)
            ' The lookup goes through List on the code object currently held in AgencyClassCode,
            ' and ToCodeObject turns the entry found for Value into the ICode that the typed
            ' setter stores.
            AgencyClassCode = AgencyClassCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property AgencyStatusCode() As ICode Implements IAdvertisingAgencyCustomer.AgencyStatusCode
        Get
            Return Getter(Of ICode)("AgencyStatusCode")
        End Get
        Set(Value As ICode)
            Setter("AgencyStatusCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same string pairing as AgencyClassCodeString, applied to AgencyStatusCode.
    ''' </summary>
    Public Property AgencyStatusCodeString() As String Implements IAdvertisingAgencyCustomer.AgencyStatusCodeString
        Get
            Return Getter(Of String)("AgencyStatusCode", True)
        End Get
        Set(Value As String)
            ' Resolves Value through the List of the current AgencyStatusCode and assigns the
            ' result through the typed property.
            AgencyStatusCode = AgencyStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property AgencyStatusDate() As Date Implements IAdvertisingAgencyCustomer.AgencyStatusDate
        Get
            Return Getter(Of Date)("AgencyStatusDate")
        End Get
        Set(Value As Date)
            Setter("AgencyStatusDate", Value)
        End Set
    End Property

    Public Overridable Property OverrideAgencyDiscountPercent() As [Decimal] Implements IAdvertisingAgencyCustomer.OverrideAgencyDiscountPercent
        Get
            Return Getter(Of [Decimal])("OverrideAgencyDiscountPercent")
        End Get
        Set(Value As [Decimal])
            Setter("OverrideAgencyDiscountPercent", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setters here, so callers
    ''' can only read them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IAdvertisingAgencyCustomer.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IAdvertisingAgencyCustomer.AddedOn
        Get
            Return Getter(Of Date)("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IAdvertisingAgencyCustomer.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IAdvertisingAgencyCustomer.ChangedOn
        Get
            Return Getter(Of Date)("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' Read-only here, so callers cannot change the concurrency value through this object.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IAdvertisingAgencyCustomer.ConcurrencyId
        Get
            Return Getter(Of Int64)("ConcurrencyId")
        End Get
    End Property

    Public Overridable Property CustomerAddressId() As Int64 Implements IAdvertisingAgencyCustomer.CustomerAddressId
        Get
            Return Getter(Of Int64)("CustomerAddressId")
        End Get
        Set(Value As Int64)
            Setter("CustomerAddressId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the address type as an ICode, with a string form in AddressTypeCodeString below.
    ''' </summary>
    Public Overridable Property AddressTypeCode() As ICode Implements IAdvertisingAgencyCustomer.AddressTypeCode
        Get
            Return Getter(Of ICode)("AddressTypeCode")
        End Get
        Set(Value As ICode)
            Setter("AddressTypeCode", Value)
        End Set
    End Property

    Public Property AddressTypeCodeString() As String Implements IAdvertisingAgencyCustomer.AddressTypeCodeString
        Get
            Return Getter(Of String)("AddressTypeCode", True)
        End Get
        Set(Value As String)
            ' Follows the same conversion as the other code strings: it looks Value up in the List
            ' of the current AddressTypeCode.
            AddressTypeCode = AddressTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Advertisements, Contracts, CustomerInfo, CustomerRelationships and AddressDetailInfo are
    ''' read-only related objects fetched by name through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property Advertisements() As CALNENIX.API.AdvertisingInfo.IAdvertisements Implements IAdvertisingAgencyCustomer.Advertisements
        Get
            Return Getter(Of CALNENIX.API.AdvertisingInfo.IAdvertisements)("Advertisements")
        End Get
    End Property

    Public Overridable ReadOnly Property Contracts() As CALNENIX.API.AdvertisingInfo.IAdvertisingContracts Implements IAdvertisingAgencyCustomer.Contracts
        Get
            Return Getter(Of CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)("Contracts")
        End Get
    End Property

    Public Overridable Property Comments() As String Implements IAdvertisingAgencyCustomer.Comments
        Get
            Return Getter(Of String)("Comments")
        End Get
        Set(Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements IAdvertisingAgencyCustomer.CustomerInfo
        Get
            Return Getter(Of CALNENIX.API.CustomerInfo.ICustomer)("CustomerInfo")
        End Get
    End Property

    Public Overridable Property OverrideAgencyCommissionPercent As Decimal Implements IAdvertisingAgencyCustomer.OverrideAgencyCommissionPercent
        Get
            Return Getter(Of Decimal)("OverrideAgencyCommissionPercent")
        End Get
        Set(Value As Decimal)
            Setter("OverrideAgencyCommissionPercent", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the related objects around it, this does not call Getter; it returns the Friend field
    ''' as it stands.
    ''' </summary>
    Public Overridable ReadOnly Property AdAgencyAdvertisers As CALNENIX.API.CustomerInfo.ICustomers Implements IAdvertisingAgencyCustomer.AdAgencyAdvertisers
        Get
            Return _AdAgencyAdvertisers
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerRelationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships Implements IAdvertisingAgencyCustomer.CustomerRelationships
        Get
            Return Getter(Of CALNENIX.API.CustomerInfo.ICustomerRelationships)("CustomerRelationships")
        End Get
    End Property

    Public Overridable ReadOnly Property AddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements IAdvertisingAgencyCustomer.AddressDetailInfo
        Get
            Return Getter(Of CALNENIX.API.CustomerInfo.ICustomerAddressDetail)("AddressDetailInfo")
        End Get
    End Property

    ''' <summary>
    ''' Also bypasses Getter and returns the Friend field, so its value depends only on what other
    ''' assembly code has written to it.
    ''' </summary>
    Public Overridable ReadOnly Property AddressLabel As String Implements IAdvertisingAgencyCustomer.AddressLabel
        Get
            Return _AddressLabel
        End Get
    End Property

#End Region


#Region "Methods (Public)"

    ''' <summary>
    ''' Returns the PropertyDescriptorCollection that contain BindableAttribute(True) with the matching propertyNames.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Used during DataBinding to Control.DataSource</remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Lists 15 names, and this order becomes the display order of the returned descriptors.
        ' The string code forms, related objects, AdAgencyAdvertisers and AddressLabel are not
        ' named here, so any of them that is returned is placed after these.
        Dim nameList As New List(Of String) From {
            "MasterCustomerId",
            "SubCustomerId",
            "AgencyClassCode",
            "AgencyStatusCode",
            "AgencyStatusDate",
            "OverrideAgencyDiscountPercent",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId",
            "CustomerAddressId",
            "AddressTypeCode",
            "Comments",
            "OverrideAgencyCommissionPercent"
            }
        ' A one-element attribute array passed as the filter, so only properties marked
        ' Bindable(True) are requested.
        Dim Attributes(0) As Attribute
        Attributes(0) = New BindableAttribute(True)
        ' Looks up the concrete type registered for IAdvertisingAgencyCustomer instead of using
        ' this class directly. If another implementation is registered, its properties are the
        ' ones described.
        Dim col As PropertyDescriptorCollection = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer)), Attributes)
        ' PropertyDescriptorCollection.Sort places the named properties first in the order given,
        ' then sorts the rest by the default order, normally alphabetical. For example, a returned
        ' AddressTypeCodeString would follow OverrideAgencyCommissionPercent.
        Return col.Sort(nameList.ToArray)
    End Function

#End Region

End Class

''' <summary>
''' A collection of AdvertisingCompetitorJournal objects
''' </summary>
''' <remarks></remarks>
<Serializable(), Description("A collection of Advertising Competitor Journal objects"), ListBindable(True), Bindable(True)> _
Public Class AdvertisingCompetitorJournals
    Inherits BusinessObjectCollection
    Implements IAdvertisingCompetitorJournals

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates the collection as a named child of ParentObject. InitializeClass keeps that name if
    ''' it is not empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Sets only the default name, keeping any non-empty Name already assigned, and fixes the
    ''' namespace and the list and item types for this collection.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then
            Name = "AdvertisingCompetitorJournals"
        End If
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AdvertisingInfo
        ' InitializeSchema reads _ListInterface.FullName as the schema name, so it relies on this
        ' assignment having been made first.
        Me._ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournals)
        ' Resolves the concrete list class through the application's interface-to-type mapping,
        ' not from this class directly.
        Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal)
        ' The item type is resolved the same way, from IAdvertisingCompetitorJournal.
        Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Typed indexer over the base Items. An index outside the valid range returns Nothing instead
    ''' of raising an error: with three items, index 3 or -1 gives Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal _
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournals.Item
        Get
            If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Methods"

#Region "Public"
    ''' <summary>
    ''' Clears any earlier filter criteria first, so repeated calls do not combine codes. It then
    ''' filters on the key property CompetitorJournalCode and reloads through the base Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CompetitorJournalCode As String)
        Me.Filter.Reset()
        Me.Filter.Add("CompetitorJournalCode", CompetitorJournalCode)
        Me.Fill()
    End Sub
    ''' <summary>
    ''' Adds through the base class and reports Count - 1, the last position. For example, adding to
    ''' a two-item collection returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal) As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournals.Add
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        Return (Me.Count - 1)
    End Function
    ''' <summary>
    ''' Lets the base class create the item and casts it to the journal interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournals.AddNew
        Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.AddNew()
        Return CType(Item, CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal)
    End Function
    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag to True on the
    ''' item itself before returning it.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournals.CreateNew
        Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        Item.IsNewObjectFlag = True
        Return CType(Item, CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal)
    End Function
    ''' <summary>
    ''' Casts to IBusinessObject and defers removal to the base collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournals.Remove
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub
#End Region

#Region "Schema Initialization"

    ''' <summary>
    ''' Builds the schema for ADV_COMPETITOR_JOURNAL, naming it after the list interface. It adds
    ''' each property in turn and registers the finished schema in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Advertising Competitor Journal"
        Schema.TableName = "ADV_COMPETITOR_JOURNAL"
        Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        'Create the schema parameters
        Dim valStringPropertyInfo As CALNENIX.API.Core.StringValuePropertyInfo
        ' Each block below assigns a New instance to one of these variables before setting it up.
        ' So reusing valStringPropertyInfo never changes an object that was already passed to
        ' Schema.Add.
        Dim DescriptionPropertyInfo As CALNENIX.API.Core.StringValuePropertyInfo
        Dim ActiveFlagPropertyInfo As CALNENIX.API.Core.BooleanValuePropertyInfo
        Dim valDateTimePropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo
        Dim valLongPropertyInfo As CALNENIX.API.Core.LongValuePropertyInfo
        Dim listPropertyInfo As CALNENIX.API.Core.ListPropertyInfo

        'Create the schema properties
        DescriptionPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        ' The journal's display name: required, at most 50 characters.
        With DescriptionPropertyInfo
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Journal Name"
            .Description = "This value property displays the Description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(DescriptionPropertyInfo)

        ' A new journal defaults to active through DefaultValue = True.
        ActiveFlagPropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With ActiveFlagPropertyInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Active Flag"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "YES_NO"
        End With
        Schema.Add(ActiveFlagPropertyInfo)

        ' Optional free text up to 255 characters.
        valStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With valStringPropertyInfo
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Comments"
            .Description = "This value property displays the comments."
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        Schema.Add(valStringPropertyInfo)

        ' The only property here with a KeyPosition, making it the record key. It is required, at
        ' most 24 characters and set to upper case, and Fill filters on this name.
        valStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With valStringPropertyInfo
            .Name = "CompetitorJournalCode"
            .ColumnName = "COMPETITOR_JOURNAL_CODE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Journal"
            .Description = "This value property displays the Competitor Journal Code."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MaxLength = 24
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "CODE_CODE"
        End With
        Schema.Add(valStringPropertyInfo)

        ' AddedBy and ChangedBy map to the ADDOPER and MODOPER columns, each at most 20 upper-case
        ' characters. Only AddedBy is marked required.
        valStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With valStringPropertyInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "USER_ID"
        End With
        Schema.Add(valStringPropertyInfo)

        ' AddedOn and ChangedOn map to ADDDATE and MODDATE and carry no required flag.
        valDateTimePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With valDateTimePropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "datetime"
        End With
        Schema.Add(valDateTimePropertyInfo)

        valStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With valStringPropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "USER_ID"
        End With
        Schema.Add(valStringPropertyInfo)

        valDateTimePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With valDateTimePropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "datetime"
        End With
        Schema.Add(valDateTimePropertyInfo)

        ' Required, defaulting to 0, and limited to the range -999,999,999,999 to 999,999,999,999.
        valLongPropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
        With valLongPropertyInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Normal
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(valLongPropertyInfo)

        'ListProperties
        listPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
        ' Declares the CompetitorAds child list with no column of its own. Children are matched by
        ' pairing CompetitorJournalCode on both sides, as an aggregation relationship.
        With listPropertyInfo
            .Name = "CompetitorAds"
            .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "CompetitorAds"
            .Description = "This list property displays the Advertising Customer Competitor Ads."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' The pair passes True and SetOnly propagation exactly as given, linking the child's
            ' CompetitorJournalCode to this journal's key.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompetitorJournalCode", "CompetitorJournalCode", True, Enumerations.ValuePropogationFlags.SetOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
            .AccessModifier = Enumerations.AccessModifiers.Normal
        End With
        Schema.Add(listPropertyInfo)

        ' Nothing is registered until every property has been added, so the schema is added
        ' complete.
        Me.Schemas.Add(Schema)

    End Sub

#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Returns the PropertyDescriptorCollection class. Invokes the item's method.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Forwards to the item type's own PropertyDescriptors when one exists, so binding gets the
        ' item's filtered and ordered list.
        Dim desiredMethod As Reflection.MethodInfo
        Dim itemType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal))
        ' FlattenHierarchy together with Public and Static also finds a shared PropertyDescriptors
        ' inherited from a base class of the item type.
        desiredMethod = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        If desiredMethod Is Nothing Then
            ' When no such method exists, this falls back to every property TypeDescriptor reports
            ' for the item type, with no Bindable filter and no custom order.
            Return ComponentModel.TypeDescriptor.GetProperties(itemType)
        Else
            ' Invoke gets Nothing for both the target and the arguments, because the method found
            ' is shared and takes no parameters.
            Return CType(desiredMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region

#End Region

End Class
End Namespace
