' Represents one sales territory mapping record as a business object whose properties read and
' write named fields through the base class's Getter and Setter, so the base holds the actual
' values. Plain fields map one to one onto a field name. Each code-typed field also has a String
' companion: it reads the same field with Getter's second argument set to True, and on assignment
' it resolves the text through the current code's List before storing the resulting code object.
' Audit, concurrency and related-record properties are read-only here and only return what the
' base gives back. Constructors pass their arguments straight to the base, ContainerType pairs
' instances with the SalesForceAutomationSalesTerritoryMappings collection type, and the shared
' PropertyDescriptors returns bindable properties in a fixed field order.
Imports System.ComponentModel
Imports System.Data
Imports CALNENIX.API.Core

Namespace SalesForceAutomationInfo
''' <summary>Sales Force Automation Sales Territory Mapping</summary>
<Serializable()>
<Description("Sales Force Automation Sales Territory Mapping")>
Public Class SalesForceAutomationSalesTerritoryMapping
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping

    ''' <summary>
    ''' Creates a standalone instance with no container or row; any starting field state comes from
    ''' the base parameterless constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection but passes Nothing as the row, so the base starts it
    ''' without an existing DataRow behind it.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow within its collection; the property getters below
    ''' then read whatever the base exposes for that row.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with neither a container nor a row.
    ''' </summary>
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; this class declares
    ''' no fields of its own, so everything restored comes from the base.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Tells the base which collection type holds these objects; changing it would pair the record
    ''' with a different container class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get 
            Return GetType(SalesForceAutomationSalesTerritoryMappings)
        End Get
    End Property
    ''' <summary>Sales Territory Mapping Identity</summary>
	Public Overridable Property SalesTerritoryMappingId As Long Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.SalesTerritoryMappingId
        Get
			' Every getter passes a field name string that must match the stored field exactly,
			' because the lookup is by name; the returned value is converted to the property's
			' type, Long here.
			Return Getter( "SalesTerritoryMappingId")
        End Get
        Set(Value as Long)
			' Setters also write by name, so renaming a property without keeping its string
			' unchanged would still read and write the old field.
			Setter( "SalesTerritoryMappingId", Value)
        End Set
    End Property
    ''' <summary>Organization Id</summary>
	Public Overridable Property OrganizationId As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.OrganizationId
        Get
			Return Getter( "OrganizationId")
        End Get
        Set(Value as String)
			Setter( "OrganizationId", Value)
        End Set
    End Property
    ''' <summary>Organization Unit Id</summary>
	Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.OrganizationUnitId
        Get
			Return Getter( "OrganizationUnitId")
        End Get
        Set(Value as String)
			Setter( "OrganizationUnitId", Value)
        End Set
    End Property
    ''' <summary>Sales Territory</summary>
	Public Overridable Property SalesTerritory As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.SalesTerritory
        Get
			Return Getter( "SalesTerritory")
        End Get
        Set(Value as String)
			Setter( "SalesTerritory", Value)
        End Set
    End Property
    ''' <summary>Mapping Status</summary>
	Public Overridable Property MappingStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.MappingStatusCode
        Get
			' Returns the code object itself; the String companion below reads the same field in
			' text form.
			Return Getter( "MappingStatusCode")
        End Get
        Set(Value as CALNENIX.API.Core.ICode)
			Setter( "MappingStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other String companions in this class, this one has no Implements clause, so it
    ''' can be reached only through the class type and not through the interface.
    ''' </summary>
    Public Property MappingStatusCodeString As String
        Get
			' Passing True to Getter for the same field name is what separates this text form from
			' the object form returned by MappingStatusCode.
			Return Getter( "MappingStatusCode", True)
        End Get
        Set(Value as String)
			' Resolves the text against the List of the code currently stored, converts the match
			' to a code object and assigns it through the typed property, so the write still goes
			' through Setter. The current MappingStatusCode must already be a non-null object,
			' because its List is the only lookup source. For example, assigning a status text
			' looks that text up in MappingStatusCode.List and stores whatever ToCodeObject
			' returns for the matching entry.
			Me.MappingStatusCode = Me.MappingStatusCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>Mapping Status Date</summary>
	Public Overridable Property MappingStatusDate As DateTime Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.MappingStatusDate
        Get
			Return Getter( "MappingStatusDate")
        End Get
        Set(Value as DateTime)
			Setter( "MappingStatusDate", Value)
        End Set
    End Property
    ''' <summary>Map To Address Flag</summary>
	Public Overridable Property MapToAddressFlag As Boolean Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.MapToAddressFlag
        Get
			' The three MapTo flags are stored independently; nothing in this class enforces a
			' combination between them or ties them to the address or customer fields.
			Return Getter( "MapToAddressFlag")
        End Get
        Set(Value as Boolean)
			Setter( "MapToAddressFlag", Value)
        End Set
    End Property
    ''' <summary>Map To Customer Class Flag</summary>
	Public Overridable Property MapToCustomerClassFlag As Boolean Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.MapToCustomerClassFlag
        Get
			Return Getter( "MapToCustomerClassFlag")
        End Get
        Set(Value as Boolean)
			Setter( "MapToCustomerClassFlag", Value)
        End Set
    End Property
    ''' <summary>Map To Customer Demographic Flag</summary>
	Public Overridable Property MapToCustomerDemographicFlag As Boolean Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.MapToCustomerDemographicFlag
        Get
			Return Getter( "MapToCustomerDemographicFlag")
        End Get
        Set(Value as Boolean)
			Setter( "MapToCustomerDemographicFlag", Value)
        End Set
    End Property
    ''' <summary>Address Level Mapping Code</summary>
	Public Overridable Property AddressLevelMappingCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.AddressLevelMappingCode
        Get
			Return Getter( "AddressLevelMappingCode")
        End Get
        Set(Value as CALNENIX.API.Core.ICode)
			Setter( "AddressLevelMappingCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Follows the same pattern as MappingStatusCodeString, reading by name and writing through the
    ''' code list, but this one is declared on the interface.
    ''' </summary>
    Public Property AddressLevelMappingCodeString As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.AddressLevelMappingCodeString
        Get
			Return Getter( "AddressLevelMappingCode", True)
        End Get
        Set(Value as String)
			' Depends on AddressLevelMappingCode already holding an object whose List can resolve
			' the text; the result is stored through the typed property rather than by a direct
			' Setter call.
			Me.AddressLevelMappingCode = Me.AddressLevelMappingCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>Continent Code</summary>
	Public Overridable Property ContinentCode As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.ContinentCode
        Get
			Return Getter( "ContinentCode")
        End Get
        Set(Value as String)
			Setter( "ContinentCode", Value)
        End Set
    End Property
    ''' <summary>Country Code</summary>
	Public Overridable Property CountryCode As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CountryCode
        Get
			Return Getter( "CountryCode")
        End Get
        Set(Value as String)
			Setter( "CountryCode", Value)
        End Set
    End Property
    ''' <summary>Census Region Code</summary>
	Public Overridable Property CensusRegionCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CensusRegionCode
        Get
			Return Getter( "CensusRegionCode")
        End Get
        Set(Value as CALNENIX.API.Core.ICode)
			Setter( "CensusRegionCode", Value)
        End Set
    End Property
    Public Property CensusRegionCodeString As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CensusRegionCodeString
        Get
			Return Getter( "CensusRegionCode", True)
        End Get
        Set(Value as String)
			' The census region and census division companions each resolve against their own
			' field's current code list, so setting CensusDivisionCodeString does not consult
			' CensusRegionCode.
			Me.CensusRegionCode = Me.CensusRegionCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>Census Division Code</summary>
	Public Overridable Property CensusDivisionCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CensusDivisionCode
        Get
			Return Getter( "CensusDivisionCode")
        End Get
        Set(Value as CALNENIX.API.Core.ICode)
			Setter( "CensusDivisionCode", Value)
        End Set
    End Property
    Public Property CensusDivisionCodeString As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CensusDivisionCodeString
        Get
			Return Getter( "CensusDivisionCode", True)
        End Get
        Set(Value as String)
			Me.CensusDivisionCode = Me.CensusDivisionCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>State Code</summary>
	Public Overridable Property StateCode As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.StateCode
        Get
			Return Getter( "StateCode")
        End Get
        Set(Value as String)
			Setter( "StateCode", Value)
        End Set
    End Property
    ''' <summary>Main City</summary>
	Public Overridable Property MainCity As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.MainCity
        Get
			Return Getter( "MainCity")
        End Get
        Set(Value as String)
			Setter( "MainCity", Value)
        End Set
    End Property
    ''' <summary>City</summary>
	Public Overridable Property City As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.City
        Get
			Return Getter( "City")
        End Get
        Set(Value as String)
			Setter( "City", Value)
        End Set
    End Property
    ''' <summary>County</summary>
	Public Overridable Property County As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.County
        Get
			Return Getter( "County")
        End Get
        Set(Value as String)
			Setter( "County", Value)
        End Set
    End Property
    ''' <summary>Congressional District</summary>
	Public Overridable Property CongressionalDistrict As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CongressionalDistrict
        Get
			Return Getter( "CongressionalDistrict")
        End Get
        Set(Value as String)
			Setter( "CongressionalDistrict", Value)
        End Set
    End Property
    ''' <summary>School District</summary>
	Public Overridable Property SchoolDistrict As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.SchoolDistrict
        Get
			Return Getter( "SchoolDistrict")
        End Get
        Set(Value as String)
			Setter( "SchoolDistrict", Value)
        End Set
    End Property
    ''' <summary>Commission District</summary>
	Public Overridable Property CommissionDistrict As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CommissionDistrict
        Get
			Return Getter( "CommissionDistrict")
        End Get
        Set(Value as String)
			Setter( "CommissionDistrict", Value)
        End Set
    End Property
    ''' <summary>Ward District</summary>
	Public Overridable Property WardDistrict As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.WardDistrict
        Get
			Return Getter( "WardDistrict")
        End Get
        Set(Value as String)
			Setter( "WardDistrict", Value)
        End Set
    End Property
    ''' <summary>Assembly District</summary>
	Public Overridable Property AssemblyDistrict As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.AssemblyDistrict
        Get
			Return Getter( "AssemblyDistrict")
        End Get
        Set(Value as String)
			Setter( "AssemblyDistrict", Value)
        End Set
    End Property
    ''' <summary>Begin Postal Code</summary>
	Public Overridable Property BeginPostalCode As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.BeginPostalCode
        Get
			' Begin and end postal codes are plain strings held as separate fields; no ordering or
			' range check between them is made here.
			Return Getter( "BeginPostalCode")
        End Get
        Set(Value as String)
			Setter( "BeginPostalCode", Value)
        End Set
    End Property
    ''' <summary>End Postal Code</summary>
	Public Overridable Property EndPostalCode As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.EndPostalCode
        Get
			Return Getter( "EndPostalCode")
        End Get
        Set(Value as String)
			Setter( "EndPostalCode", Value)
        End Set
    End Property
    ''' <summary>Customer Class</summary>
	Public Overridable Property CustomerClassCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CustomerClassCode
        Get
			Return Getter( "CustomerClassCode")
        End Get
        Set(Value as CALNENIX.API.Core.ICode)
			Setter( "CustomerClassCode", Value)
        End Set
    End Property
    Public Property CustomerClassCodeString As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CustomerClassCodeString
        Get
			Return Getter( "CustomerClassCode", True)
        End Get
        Set(Value as String)
			' Uses the same lookup as the other String companions: the text is resolved in the
			' current CustomerClassCode's list, so a code object must already be stored before
			' text can be assigned.
			Me.CustomerClassCode = Me.CustomerClassCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>Customer Demographic</summary>
	Public Overridable Property CustomerDemographicCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CustomerDemographicCode
        Get
			Return Getter( "CustomerDemographicCode")
        End Get
        Set(Value as CALNENIX.API.Core.ICode)
			Setter( "CustomerDemographicCode", Value)
        End Set
    End Property
    Public Property CustomerDemographicCodeString As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CustomerDemographicCodeString
        Get
			Return Getter( "CustomerDemographicCode", True)
        End Get
        Set(Value as String)
			' The demographic code and subcode resolve independently, each against its own stored
			' code's list; setting the code here does not change the subcode.
			Me.CustomerDemographicCode = Me.CustomerDemographicCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>Customer Demographic Subcode</summary>
	Public Overridable Property CustomerDemographicSubcode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CustomerDemographicSubcode
        Get
			Return Getter( "CustomerDemographicSubcode")
        End Get
        Set(Value as CALNENIX.API.Core.ICode)
			Setter( "CustomerDemographicSubcode", Value)
        End Set
    End Property
    Public Property CustomerDemographicSubcodeString As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CustomerDemographicSubcodeString
        Get
			Return Getter( "CustomerDemographicSubcode", True)
        End Get
        Set(Value as String)
			Me.CustomerDemographicSubcode = Me.CustomerDemographicSubcode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>Comments</summary>
	Public Overridable Property Comments As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.Comments
        Get
			Return Getter( "Comments")
        End Get
        Set(Value as String)
			Setter( "Comments", Value)
        End Set
    End Property
    ''' <summary>AddedBy</summary>
	Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.AddedBy
        Get
			' Audit fields have getters only, so callers cannot assign them through this class;
			' their values come solely from what the base holds for the field.
			Return Getter( "AddedBy")        
        End Get
    End Property

    ''' <summary>AddedOn</summary>
	Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.AddedOn
        Get
			Return Getter( "AddedOn")        
        End Get
    End Property

    ''' <summary>Changed By</summary>
	Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.ChangedBy
        Get
			Return Getter( "ChangedBy")        
        End Get
    End Property

    ''' <summary>Changed On</summary>
	Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.ChangedOn
        Get
			Return Getter( "ChangedOn")        
        End Get
    End Property

    ''' <summary>Concurrency Lock</summary>
	Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.ConcurrencyId
        Get
			' ConcurrencyId is also exposed read-only; this class never compares or increments it.
			Return Getter( "ConcurrencyId")        
        End Get
    End Property

    ''' <summary>Sales Force Automation Sales Territory Information</summary>
	Public Overridable ReadOnly Property SalesTerritoryInfo As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.SalesTerritoryInfo
        Get
			' Related records are fetched with the same by-name Getter call, so building and
			' loading them is left to the base.
			Return Getter( "SalesTerritoryInfo")        
        End Get
    End Property

    ''' <summary>Customer Sales Assignments</summary>
	Public Overridable ReadOnly Property CustomerSalesAssignments As CALNENIX.API.CustomerInfo.ICustomerSalesAssignments Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.CustomerSalesAssignments
        Get
			' Returns the customer sales assignments as a collection interface through the same
			' by-name Getter call.
			Return Getter( "CustomerSalesAssignments")        
        End Get
    End Property

    ''' <summary>Order Master - Bill Sales Territory</summary>
	Public Overridable ReadOnly Property OrderMasterBillSalesTerritory As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.OrderMasterBillSalesTerritory
        Get
			' Bill and ship territory links on the order master use separate field names, so each
			' can point to a different order record.
			Return Getter( "OrderMasterBillSalesTerritory")        
        End Get
    End Property

    ''' <summary>Order Master - Ship Sales Territory</summary>
	Public Overridable ReadOnly Property OrderMasterShipSalesTerritory As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.OrderMasterShipSalesTerritory
        Get
			Return Getter( "OrderMasterShipSalesTerritory")        
        End Get
    End Property

    ''' <summary>Order Detail - Ship Sales Territory</summary>
	Public Overridable ReadOnly Property OrderDetailShipSalesTerritory As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping.OrderDetailShipSalesTerritory
        Get
			Return Getter( "OrderDetailShipSalesTerritory")        
        End Get
    End Property
    ''' <summary>
    ''' Declared Shared and Shadows, so it is called on the type rather than on an instance, and it
    ''' hides a base member of the same name instead of overriding it; calls made through the base
    ''' type reach the base version.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Fixed display order of the 34 stored fields. The String companions and the
        ' related-record properties are not listed, so adding a field means adding its name here
        ' to give it a position in this order.
        Dim Props() As String = { "SalesTerritoryMappingId",  "OrganizationId",  "OrganizationUnitId",  "SalesTerritory",  "MappingStatusCode",  "MappingStatusDate",  "MapToAddressFlag",  "MapToCustomerClassFlag",  "MapToCustomerDemographicFlag",  "AddressLevelMappingCode",  "ContinentCode",  "CountryCode",  "CensusRegionCode",  "CensusDivisionCode",  "StateCode",  "MainCity",  "City",  "County",  "CongressionalDistrict",  "SchoolDistrict",  "CommissionDistrict",  "WardDistrict",  "AssemblyDistrict",  "BeginPostalCode",  "EndPostalCode",  "CustomerClassCode",  "CustomerDemographicCode",  "CustomerDemographicSubcode",  "Comments",  "AddedBy",  "AddedOn",  "ChangedBy",  "ChangedOn",  "ConcurrencyId" }

        ' Passed as the attribute filter, so only properties marked Bindable(True) are requested
        ' from the cache.
        Dim Attrs() As Attribute = { New BindableAttribute(True) }
    
        ' Looks up the API type registered for the interface rather than naming this class
        ' directly, so the descriptors come from whatever type App maps to
        ' ISalesForceAutomationSalesTerritoryMapping; they are then ordered by the Props list.
        Return App.TypeCache.GetProperties( App.GetAPITypeForInterface(GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping)), Attrs ).Sort(Props)

    End Function
	End Class
End Namespace
