' Defines a bindable, serializable collection of order shipping master records, each keyed by
' organization, org unit, ship-via code and country code. InitializeClass names the collection and
' resolves its concrete list and item types at run time from their interfaces through Global.App.
' InitializeSchema then describes how each item maps onto the ORD_SHIPPING_MASTER table: columns,
' key order, validation limits, code lookups and the child lists tied to the four key fields. The
' keyed Fill overload writes those same four keys into the shared Filter before handing off to the
' base Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast between the base
' collection's objects and IOrderShippingMaster.
Option Strict On
Option Explicit On
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection

Namespace OrderInfo

    ''' <summary>
    ''' Serializable is paired with the SerializationInfo constructor below, and
    ''' ListBindable/Bindable expose the collection to data-binding UI controls.
    ''' </summary>
    <Serializable(),
    Description("A collection of OrderShippingMaster objects."),
    ListBindable(True),
    Bindable(True)>
    Public Class OrderShippingMasters
        Inherits Core.BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderShippingMasters
        'implements IBusinessObjects for specific type

#Region " Listable Business Class Template "

#Region " Constructors "

        ''' <summary>
        ''' The parameterless constructor adds nothing of its own; all setup comes from the base
        ''' class.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and org unit identifiers straight to the base class; this class
        ''' does not store or check them itself.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when this collection belongs to a parent business object. If Name is empty when
        ''' InitializeClass runs, the default name "OrderShippingMasters" replaces it.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Deserialization constructor needed by the Serializable attribute; the base class
        ''' restores all state from info and context.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Business Class Interface Code "

        ''' <summary>
        ''' Sets up the type metadata that the rest of the class depends on. InitializeSchema reads
        ''' _ListInterface.FullName, so this method must have run before the schema is built. If it
        ''' has not, that read fails on a null reference.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Name.Length needs Name to be a non-Nothing string; only an empty name is replaced,
            ' so a caller-supplied name is kept.
            If Name.Length = 0 Then
                Name = "OrderShippingMasters"
            End If
            ' Tags the collection as belonging to the OrderInfo namespace group of the
            ' enumeration.
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
            _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingMasters)
            ' Resolves the concrete list class from the interface at run time instead of naming it
            ' directly, so the class returned is whatever Global.App maps to this interface.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

            ' The item interface and its resolved type are what AddNew and CreateNew produce and
            ' what the casts below expect.
            _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingMaster)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region

#End Region

#Region " Strongly-typed Object/Value Accessors "

        ''' <summary>
        ''' Shadows the base indexer to return the typed interface. Out-of-range indexes return
        ''' Nothing instead of throwing. For example, with three items, indexes 0 to 2 return items,
        ''' while 3 or -1 return Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderShippingMaster
            Get
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    ' CType throws InvalidCastException if the stored object does not implement
                    ' IOrderShippingMaster.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderShippingMaster)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Filling Methods "

        ''' <summary>
        ''' Loads only the rows matching one full composite key. The four filter entries are the
        ''' properties given KeyPosition 1 to 4 in the schema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ShipViaCode As String, ByVal CountryCode As String)
            ' Filter is shared collection state. Resetting it first keeps criteria from an earlier
            ' fill out of this query.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("ShipViaCode", ShipViaCode)
            Filter.Add("CountryCode", CountryCode)
            ' The parameterless base Fill runs the query using the Filter just built.
            Fill()
        End Sub


#End Region

#Region " Add Overrides "

        ''' <summary>
        ''' Returns Count - 1, the index of the last element after the base Add. For example, adding
        ''' to a collection of 2 items gives Count 3 and a return value of 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingMaster) As Integer Implements CALNENIX.API.OrderInfo.IOrderShippingMasters.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' DirectCast requires the base AddNew result to implement IOrderShippingMaster itself; any
        ''' other object raises InvalidCastException.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderShippingMaster Implements CALNENIX.API.OrderInfo.IOrderShippingMasters.AddNew
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderShippingMaster)
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and marks it as new. Unlike AddNew, this method
        ''' does not call Add, so the caller must add the item to a collection if it should belong
        ''' to one.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.OrderInfo.IOrderShippingMaster Implements CALNENIX.API.OrderInfo.IOrderShippingMasters.CreateNew
            ' The object is held as Core.IBusinessObject so IsNewObjectFlag can be set before the
            ' cast to the item interface.
            Dim obj As Core.IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.OrderInfo.IOrderShippingMaster)
        End Function

#End Region

#Region " Remove Overrides "

        ''' <summary>
        ''' Typed wrapper only; removal behavior comes entirely from the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingMaster)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " SCHEMA AND PROPERTY DESCRIPTOR "


        ''' <summary>
        ''' Builds the single schema for this collection. Each property info maps a property name to
        ''' a column, type, caption and rules. OrganizationId, OrganizationUnitId, ShipViaCode and
        ''' CountryCode get KeyPositions 1 to 4, forming the composite key used by Fill and by every
        ''' child relationship.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' The schema is only registered through Me.Schemas.Add at the end, after all
            ' properties are configured.
            With Schemas
                Dim aSchema As Core.ISchema = New Core.Schema
                ' The schema is named after the list interface's full name, taken from the field
                ' set in InitializeClass.
                aSchema.Name = _ListInterface.FullName

                aSchema.ItemCaption = "Order Shipping Master"

                ' All column names below refer to this table, which is marked as a table rather
                ' than another database object type.
                aSchema.TableName = "ORD_SHIPPING_MASTER"
                aSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table
                With aSchema
                    ' These variables are reused: each property block assigns a new instance
                    ' before setting it up and adding it.
                    Dim aBVPI As Core.BooleanValuePropertyInfo
                    Dim aCODEPI As Core.CodePropertyInfo
                    Dim aLPI As Core.ListPropertyInfo
                    Dim aOVPI As Core.ObjectValuePropertyInfo
                    Dim aStrVPI As Core.StringValuePropertyInfo
                    Dim aLongVPI As Core.LongValuePropertyInfo
                    Dim aDateVPI As Core.DateValuePropertyInfo

                    '-- Automatically Generated Schema Initialization

                    aStrVPI = New Core.StringValuePropertyInfo
                    ' First key field, limited to 8 characters, forced to uppercase and required.
                    ' TypeRef "ORG" is shared with the org unit field.
                    With aStrVPI
                        .Name = "OrganizationId"
                        .ColumnName = "ORG_ID"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Organization"
                        .Description = "This value property displays the organization ID."
                        .IsValueType = True
                        .IsRequired = True
                        .KeyPosition = 1
                        .MaxLength = 8

                        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "ORG"
                    End With
                    .Add(aStrVPI)

                    ' Second key field, with the same length, case and requirement rules as
                    ' OrganizationId.
                    aStrVPI = New Core.StringValuePropertyInfo
                    With aStrVPI
                        .Name = "OrganizationUnitId"
                        .ColumnName = "ORG_UNIT_ID"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Org Unit"
                        .Description = "This value property displays the Org Unit ID."
                        .IsValueType = True
                        .IsRequired = True
                        .KeyPosition = 2
                        .MaxLength = 8

                        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "ORG"
                    End With
                    .Add(aStrVPI)

                    ' VAT flag defaults to False and is offered in advanced search. Neither this
                    ' flag nor AvailableToWebFlag is marked required.
                    aBVPI = New Core.BooleanValuePropertyInfo
                    With aBVPI
                        .Name = "VATTaxableFlag"
                        .ColumnName = "VAT_TAXABLE_FLAG"
                        .Type = GetType(System.Boolean)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Calculate VAT"
                        .Description = "This value property allows for the setting of the VAT Taxable flag."
                        .IsValueType = True
                        .DefaultValue = False
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "YES_NO"
                        .IsAvailableforAdvancedSearch = True
                    End With
                    .Add(aBVPI)

                    ' Like VATTaxableFlag, this defaults to False and can be searched.
                    aBVPI = New Core.BooleanValuePropertyInfo
                    With aBVPI
                        .Name = "AvailableToWebFlag"
                        .ColumnName = "AVAILABLE_TO_WEB_FLAG"
                        .Type = GetType(System.Boolean)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Available to Web"
                        .Description = "This value property allows for the setting of the Available to Web flag."
                        .IsValueType = True
                        .DefaultValue = False
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "YES_NO"
                        .IsAvailableforAdvancedSearch = True
                    End With
                    .Add(aBVPI)

                    ' Audit field for the creator. It is required, limited to 20 characters and
                    ' uppercased, and shares the USER_ID TypeRef with ChangedBy.
                    aStrVPI = New Core.StringValuePropertyInfo
                    With aStrVPI
                        .Name = "AddedBy"
                        .ColumnName = "ADDOPER"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Added by"
                        .Description = "This value property displays the name of the person who created the record."
                        .IsValueType = True
                        .IsRequired = True
                        .MaxLength = 20

                        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "USER_ID"
                    End With
                    .Add(aStrVPI)

                    ' Creation timestamp mapped to ADDDATE; it is not marked required, unlike
                    ' AddedBy.
                    aDateVPI = New Core.DateValuePropertyInfo
                    With aDateVPI
                        .Name = "AddedOn"
                        .ColumnName = "ADDDATE"
                        .Type = GetType(System.DateTime)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Added on"
                        .Description = "This value property displays the date the record was added."
                        .IsValueType = True
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "datetime"
                    End With
                    .Add(aDateVPI)

                    ' ChangedBy has the same limits as AddedBy but is not required.
                    aStrVPI = New Core.StringValuePropertyInfo
                    With aStrVPI
                        .Name = "ChangedBy"
                        .ColumnName = "MODOPER"
                        .Type = GetType(System.String)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Modified by"
                        .Description = "This value property displays the name of the last person to modify the record."
                        .IsValueType = True
                        .MaxLength = 20

                        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "USER_ID"
                    End With
                    .Add(aStrVPI)

                    ' The modification timestamp mirrors AddedOn, mapped to MODDATE.
                    aDateVPI = New Core.DateValuePropertyInfo
                    With aDateVPI
                        .Name = "ChangedOn"
                        .ColumnName = "MODDATE"
                        .Type = GetType(System.DateTime)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Modified on"
                        .Description = "This value property displays the date the record was last modified."
                        .IsValueType = True
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "datetime"
                    End With
                    .Add(aDateVPI)

                    ' Int64 concurrency value bounded from 0 up to twelve nines, 999999999999.
                    aLongVPI = New Core.LongValuePropertyInfo
                    With aLongVPI
                        .Name = "ConcurrencyId"
                        .ColumnName = "CONCURRENCY_ID"
                        .Type = GetType(System.Int64)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Concurrency ID"
                        .Description = "This value property displays the concurrency ID."
                        .IsValueType = True
                        .MinValue = CType(0, Int64)
                        .MaxValue = CType(999999999999, Int64)

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "CONCURRENCY_ID"
                    End With
                    .Add(aLongVPI)

                    ' The property name differs from its column name ALL_INTERNATIONAL_ONLY_FLAG,
                    ' so queries must use the column name given here. Defaults to False.
                    aBVPI = New Core.BooleanValuePropertyInfo
                    With aBVPI
                        .Name = "InternationalOnly"
                        .ColumnName = "ALL_INTERNATIONAL_ONLY_FLAG"
                        .Type = GetType(System.Boolean)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "International Only"
                        .Description = "This property is used to provide international shipping."
                        .IsValueType = True
                        .DefaultValue = False
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "YES_NO"
                    End With
                    .Add(aBVPI)

                    ' Third key field. It is required, and IsReadOnly.OnUpdate stops it from
                    ' changing on an existing record. The Subsystem "ORD" and Type "SHIP_VIA"
                    ' parameters choose which code list supplies valid values.
                    aCODEPI = New Core.CodePropertyInfo
                    With aCODEPI
                        .Name = "ShipViaCode"
                        .ColumnName = "SHIP_VIA_CODE"
                        .IsValueType = True
                        .PropertyType = Enumerations.PropertyTypeEnum.Code
                        .Type = GetType(CALNENIX.API.Core.AppCode)
                        .Caption = "Ship-Via"
                        .Description = "This code property displays the Ship-Via code."
                        .KeyPosition = 3
                        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                        .IsRequired = True
                        .IsReadOnly.OnUpdate = True

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .Parameters.Add(New Core.CodeParameter("Subsystem", "ORD", False))
                        .Parameters.Add(New Core.CodeParameter("Type", "SHIP_VIA", False))
                    End With
                    .Add(aCODEPI)
                    ' The three VAT code properties are optional, are not keys and can be changed
                    ' on update. Each one differs only in its column and in the Type parameter
                    ' selecting its code list.
                    aCODEPI = New Core.CodePropertyInfo
                    With aCODEPI
                        .Name = "VATRateCode"
                        .ColumnName = "VAT_RATE_CODE"
                        .IsValueType = True
                        .PropertyType = Enumerations.PropertyTypeEnum.Code
                        .Type = GetType(CALNENIX.API.Core.AppCode)
                        .Caption = "VAT Rate"
                        .Description = "This code property displays the VAT Rate code."
                        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .Parameters.Add(New Core.CodeParameter("Subsystem", "ORD", False))
                        .Parameters.Add(New Core.CodeParameter("Type", "VAT_CATEGORY", False))
                    End With
                    .Add(aCODEPI)
                    aCODEPI = New Core.CodePropertyInfo
                    With aCODEPI
                        .Name = "VATDeliveryTermCode"
                        .ColumnName = "VAT_DELIVERY_TERM_CODE"
                        .IsValueType = True
                        .PropertyType = Enumerations.PropertyTypeEnum.Code
                        .Type = GetType(CALNENIX.API.Core.AppCode)
                        .Caption = "VAT Delivery Term"
                        .Description = "This code property displays the VAT Delivery Term code."
                        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .Parameters.Add(New Core.CodeParameter("Subsystem", "ORD", False))
                        .Parameters.Add(New Core.CodeParameter("Type", "VAT_DELIVERY_TERM", False))
                    End With
                    .Add(aCODEPI)
                    aCODEPI = New Core.CodePropertyInfo
                    With aCODEPI
                        .Name = "VATTransportModeCode"
                        .ColumnName = "VAT_TRANSPORT_MODE_CODE"
                        .IsValueType = True
                        .PropertyType = Enumerations.PropertyTypeEnum.Code
                        .Type = GetType(CALNENIX.API.Core.AppCode)
                        .Caption = "VAT Transport Mode"
                        .Description = "This code property displays the VAT Transport Mode code."
                        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .Parameters.Add(New Core.CodeParameter("Subsystem", "ORD", False))
                        .Parameters.Add(New Core.CodeParameter("Type", "VAT_TRANSPORT_MODE", False))
                    End With
                    .Add(aCODEPI)

                    ' Fourth key field. It uses the CountryCodeAll type instead of AppCode and so
                    ' takes no Subsystem/Type parameters. It is required, fixed after insert and
                    ' defaults to "USA".
                    aCODEPI = New Core.CodePropertyInfo
                    With aCODEPI
                        .Name = "CountryCode"
                        .ColumnName = "COUNTRY_CODE"
                        .IsValueType = True
                        .PropertyType = Enumerations.PropertyTypeEnum.Code
                        .Type = GetType(CALNENIX.API.Core.CountryCodeAll)
                        .Caption = "Country"
                        .Description = "This code property displays the Country code."
                        .KeyPosition = 4
                        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                        .IsRequired = True
                        .IsReadOnly.OnUpdate = True

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .DefaultValue = "USA"
                    End With
                    .Add(aCODEPI)
                    ' This is the only code property here that looks up the "INV" subsystem
                    ' instead of "ORD". It is required, but no DatabaseFillPriority is set, unlike
                    ' the other code properties.
                    aCODEPI = New Core.CodePropertyInfo
                    With aCODEPI
                        .Name = "FixedShipFeeZeroLineCode"
                        .ColumnName = "FIXED_SHIP_FEE_ZERO_LINE_CODE"
                        .IsValueType = True
                        .PropertyType = Enumerations.PropertyTypeEnum.Code
                        .Type = GetType(CALNENIX.API.Core.AppCode)
                        .Caption = "Calculation for $0 Lines"
                        .Description = "This value property holds how the percetage of shipping to be applied on $0 lines"
                        .IsRequired = True
                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                        .Parameters.Add(New Core.CodeParameter("Subsystem", "INV", False))
                        .Parameters.Add(New Core.CodeParameter("Type", "FIXED_SHIP_FEE_ZERO_LINE", False))

                    End With
                    .Add(aCODEPI)

                    ' Child list of shipping accounts with a Composition relationship. Each
                    ' RelationshipPair matches one of the four key properties to the same-named
                    ' child property, so the children are the ones that share this master's full
                    ' key.
                    aLPI = New Core.ListPropertyInfo
                    With aLPI
                        .Name = "Accounts"
                        .Type = GetType(CALNENIX.API.OrderInfo.IOrderShippingAccounts)
                        .PropertyType = Enumerations.PropertyTypeEnum.List
                        .Caption = ""
                        .Description = "This list property displays the accounts."
                        .IsValueType = False
                        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingAccounts)
                        .Relationship.MinOccurs = 0
                        .Relationship.MaxOccurs = 0
                        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("ShipViaCode", "ShipViaCode", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    End With
                    .Add(aLPI)
                    ' Same four-key composition link as Accounts, with IOrderShippingSimpleDetails
                    ' as the target collection.
                    aLPI = New Core.ListPropertyInfo
                    With aLPI
                        .Name = "SimpleDetails"
                        .Type = GetType(CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails)
                        .PropertyType = Enumerations.PropertyTypeEnum.List
                        .Caption = ""
                        .Description = "This list property displays the simple details."
                        .IsValueType = False
                        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails)
                        .Relationship.MinOccurs = 0
                        .Relationship.MaxOccurs = 0
                        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("ShipViaCode", "ShipViaCode", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    End With
                    .Add(aLPI)
                    ' The name refers to simple details, but the type and target collection here
                    ' are IOrderShippingSchedules, not IOrderShippingSimpleDetails.
                    aLPI = New Core.ListPropertyInfo
                    With aLPI
                        .Name = "SimpleDetailsBySchedule"
                        .Type = GetType(CALNENIX.API.OrderInfo.IOrderShippingSchedules)
                        .PropertyType = Enumerations.PropertyTypeEnum.List
                        .Caption = "Simple Details By Schedule"
                        .Description = "This list property displays the simple details by schedule."
                        .IsValueType = False
                        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingSchedules)
                        .Relationship.MinOccurs = 0
                        .Relationship.MaxOccurs = 0
                        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("ShipViaCode", "ShipViaCode", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.Add(New Core.RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.Default))
                        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    End With
                    .Add(aLPI)

                    ' The three ObjectValuePropertyInfo entries have no ColumnName or
                    ' Relationship, so none of them maps to a table column or a keyed child link.
                    ' Each holds an IOrderShippingSimpleDetails value.
                    aOVPI = New Core.ObjectValuePropertyInfo
                    With aOVPI
                        .Name = "SimpleDetailsByWeight"
                        .Type = GetType(CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Simple Details By Weight"
                        .Description = "This transient property displays the simple details by weight."
                        .IsValueType = True

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    End With
                    .Add(aOVPI)
                    ' Same setup as SimpleDetailsByWeight; only the name, caption and description
                    ' differ.
                    aOVPI = New Core.ObjectValuePropertyInfo
                    With aOVPI
                        .Name = "SimpleDetailsByPrice"
                        .Type = GetType(CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Simple Details By Price"
                        .Description = "This transient property displays the simple details by price."
                        .IsValueType = True

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    End With
                    .Add(aOVPI)
                    ' Last of the three simple-details value properties, set up the same way as
                    ' the other two.
                    aOVPI = New Core.ObjectValuePropertyInfo
                    With aOVPI
                        .Name = "SimpleDetailsByFlatRate"
                        .Type = GetType(CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails)
                        .PropertyType = Enumerations.PropertyTypeEnum.Value
                        .Caption = "Simple Details By Flat Rate"
                        .Description = "This transient property displays the simple details by flat rate."
                        .IsValueType = True

                        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    End With
                    .Add(aOVPI)

                End With

                ' Registers the finished schema under the name taken from the list interface.
                Me.Schemas.Add(aSchema)
            End With

        End Sub

        ''' <summary>
        ''' This is a shadowing function used to return the property descriptors available from the API class for User Interface controls.
        ''' </summary>
        ''' <returns>The property descriptor collection associated with this class</returns>
        ''' <remarks>Delegates to the API class version</remarks>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Describes the item type rather than the collection, resolved through the same
            ' Global.App mapping InitializeClass uses. Being Shared, it can be called without an
            ' instance.
            Dim aType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderShippingMaster))
            ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method
            ' inherited from a base class of the item type.
            Dim aMethod As MethodInfo = aType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' If no such method exists, falls back to the standard reflection-based descriptors of
            ' the item type.
            If aMethod Is Nothing Then Return TypeDescriptor.GetProperties(aType)
            ' The static method is invoked with no target and no arguments. DirectCast throws if
            ' its result is not a PropertyDescriptorCollection.
            Return DirectCast(aMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace
