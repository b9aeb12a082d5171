' Holds a bindable, serializable collection of marketing list map master records stored in the
' MKT_LIST_MAP_MASTER table. InitializeClass picks the collection name and asks [Global].App for
' the concrete list and item types behind the two interfaces. InitializeSchema then describes
' every column, code lookup and child collection in one schema that is keyed by the interface name
' InitializeClass stored. The Fill overload loads records by the two key columns, ListSourceCode
' and ListCategory, and the same pair links each record to its Details and MarketingListMasters
' children. The typed members (Item, Add, AddNew, CreateNew, Remove) wrap the untyped base
' collection and cast to IMarketingListMapMaster.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations

Namespace MarketingInfo

''' <summary>
''' A collection of MarketingListMapMaster objects.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of MarketingListMapMaster objects.")> _
Public Class MarketingListMapMasters
    Inherits BusinessObjectCollection
    Implements IMarketingListMapMasters

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base collection and the two Initialize
    ''' overrides below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a collection scoped to an organisation and organisation unit, which are handed to
    ''' the base collection unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named collection owned by a parent business object; a non-empty Name given here is
    ''' kept by InitializeClass instead of the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor paired with the Serializable attribute; the stored state is
    ''' restored by the base collection.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the type metadata the rest of the class reads; _ListInterface must be assigned here
    ''' because InitializeSchema uses its FullName as the schema name.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when none was supplied, so a caller-given name from the
        ' (Name, ParentObject) constructor survives.
        If Name.Length = 0 Then Name = "MarketingListMapMasters"
        CALNENIXNamespace = NamespaceEnum.MarketingInfo
        _ListInterface = GetType(IMarketingListMapMasters)
        ' The concrete list type is resolved at run time from the interface through the
        ' application's type mapping, not named directly in this class.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IMarketingListMapMaster)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub


    ''' <summary>
    ''' Typed indexer that returns Nothing instead of throwing for an index outside 0 to Count - 1;
    ''' with three items, indexes 3 and -1 both give Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IMarketingListMapMaster
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), IMarketingListMapMaster)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the records matching one list source and category, the two key properties (key
    ''' positions 1 and 2 in the schema).
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ListSourceCode As String, ByVal ListCategory As String)
        ' Clears earlier criteria first, so a previous Fill's filters do not narrow this query.
        Filter.Reset()
        Filter.Add("ListSourceCode", ListSourceCode)
        Filter.Add("ListCategory", ListCategory)
        Fill()
    End Sub

    ''' <summary>
    ''' Returns the position of the new item as Count - 1 after the base add; adding to a list that
    ''' held two items returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As IMarketingListMapMaster) As Integer Implements IMarketingListMapMasters.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Hides the base AddNew only to return the typed interface; DirectCast throws
    ''' InvalidCastException if the base returns an object not implementing IMarketingListMapMaster.
    ''' </summary>
    Public Shadows Function AddNew() As IMarketingListMapMaster
        Return DirectCast(MyBase.AddNew, IMarketingListMapMaster)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and marks it new, unlike AddNew, which leaves that flag
    ''' to the base collection.
    ''' </summary>
    Public Function CreateNew() As IMarketingListMapMaster
        Dim O As IBusinessObject
        O = BaseCreateNew()
        O.IsNewObjectFlag = True
        Return DirectCast(O, IMarketingListMapMaster)
    End Function

    ''' <summary>
    ''' Typed wrapper that hands the item to the base Remove.
    ''' </summary>
    Public Sub Remove(ByVal Item As IMarketingListMapMaster)
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Describes the table: each property info maps a property name to its column, data type,
    ''' caption, limits and lookup rules, and the finished schema is registered at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim S As Core.ISchema
        S = New Core.Schema()
        S.Name = _ListInterface.FullName
        S.ItemCaption = "Marketing List Map Master"
        S.TableName = "MKT_LIST_MAP_MASTER"
        S.DatabaseObjectType = DatabaseObjectTypeEnum.Table


' Duplicate address checking and header skipping both default to True; ActiveFlag below uses the
' same YES_NO type but has no default.
Dim AddressDuplicateCheckFlag As New BooleanValuePropertyInfo With {.Name = "AddressDuplicateCheckFlag", .ColumnName = "ADDRESS_DUP_CHECK_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Check Duplicate Addresses", .Description = "This value property allows for the setting of the Address Duplicate Check flag.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "YES_NO", .DefaultValue = True}
S.Add(AddressDuplicateCheckFlag)

Dim IgnoreHeaderFlag As New BooleanValuePropertyInfo With {.Name = "IgnoreHeaderFlag", .ColumnName = "IGNORE_HEADER_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Ignore Header", .Description = "This value property allows for the setting of the Ignore Header flag.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "YES_NO", .DefaultValue = True}
S.Add(IgnoreHeaderFlag)

Dim ActiveFlag As New BooleanValuePropertyInfo With {.Name = "ActiveFlag", .ColumnName = "ACTIVE_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Active", .Description = "This value property allows for the setting of the Active flag.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "YES_NO"}
S.Add(ActiveFlag)

Dim Comments As New StringValuePropertyInfo With {.Name = "Comments", .ColumnName = "COMMENTS", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Comments", .Description = "This value property displays any comments.", .IsValueType = True, .MaxLength = 2000, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "COMMENTS_LONG"}
S.Add(Comments)

' AddedBy is required, limited to 20 characters and upper-cased; ChangedBy shares the limits but
' is not required.
Dim AddedBy As New StringValuePropertyInfo With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added by", .Description = "This value property displays the name of the person who added the record.", .IsValueType = True, .IsRequired = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.Upper, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "USER_ID"}
S.Add(AddedBy)

Dim AddedOn As New DateValuePropertyInfo With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(Date), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added on", .Description = "This value property displays the date the record was added.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "datetime"}
S.Add(AddedOn)

Dim ChangedBy As New StringValuePropertyInfo With {.Name = "ChangedBy", .ColumnName = "MODOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Modified by", .Description = "This value property displays the name of the person who last modified the record.", .IsValueType = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.Upper, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "USER_ID"}
S.Add(ChangedBy)

Dim ChangedOn As New DateValuePropertyInfo With {.Name = "ChangedOn", .ColumnName = "MODDATE", .Type = GetType(Date), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Modified on", .Description = "This value property displays the date the record was last modified.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "datetime"}
S.Add(ChangedOn)

' ConcurrencyId is limited to the range 0 through 999999999999.
Dim ConcurrencyId As New LongValuePropertyInfo With {.Name = "ConcurrencyId", .ColumnName = "CONCURRENCY_ID", .Type = GetType(Long), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Concurrency ID", .Description = "This value property displays the concurrency ID.", .IsValueType = True, .MinValue = 0, .MaxValue = 999999999999, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "CONCURRENCY_ID"}
S.Add(ConcurrencyId)

' ListCategory is the second key part: required, at most 24 characters and upper-cased.
Dim ListCategory As New StringValuePropertyInfo With {.Name = "ListCategory", .ColumnName = "LIST_CATEGORY", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "List Category", .Description = "This value property displays the list category.", .IsValueType = True, .IsRequired = True, .KeyPosition = 2, .MaxLength = 24, .Capitalization = CapitalizationRuleEnum.Upper, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public, .TypeRef = "varchar"}
' Marked read-only on update, so an existing record keeps its key; the same is done for
' ListSourceCode.
ListCategory.IsReadOnly.OnUpdate = True
S.Add(ListCategory)

' ListSourceCode is the first key part, a required code limited to the MKT subsystem's LIST_SOURCE
' codes.
Dim ListSourceCode As New CodePropertyInfo With {.Name = "ListSourceCode", .ColumnName = "LIST_SOURCE_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "List Source", .Description = "List Source Code", .KeyPosition = 1, .IsRequired = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
ListSourceCode.IsReadOnly.OnUpdate = True
ListSourceCode.Parameters.Add(New CodeParameter("Subsystem", "MKT"))
ListSourceCode.Parameters.Add(New CodeParameter("Type", "LIST_SOURCE"))

S.Add(ListSourceCode)

' File format, delimiter and enclosing character are APP subsystem codes; format and delimiter are
' required, EnclosedByCode is optional.
Dim FileFormatCode As New CodePropertyInfo With {.Name = "FileFormatCode", .ColumnName = "FILE_FORMAT_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "File Format", .Description = "File Format", .IsRequired = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
FileFormatCode.Parameters.Add(New CodeParameter("Subsystem", "APP"))
FileFormatCode.Parameters.Add(New CodeParameter("Type", "FILE_FORMAT"))

S.Add(FileFormatCode)

Dim DelimiterCode As New CodePropertyInfo With {.Name = "DelimiterCode", .ColumnName = "DELIMITER_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "Delimiter", .Description = "Delimiter Code", .IsRequired = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
DelimiterCode.Parameters.Add(New CodeParameter("Subsystem", "APP"))
DelimiterCode.Parameters.Add(New CodeParameter("Type", "DELIMITER"))

S.Add(DelimiterCode)

Dim EnclosedByCode As New CodePropertyInfo With {.Name = "EnclosedByCode", .ColumnName = "ENCLOSED_BY_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "Enclosed by", .Description = "Enclosed By Code", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
EnclosedByCode.Parameters.Add(New CodeParameter("Subsystem", "APP"))
EnclosedByCode.Parameters.Add(New CodeParameter("Type", "ENCLOSED_BY"))

S.Add(EnclosedByCode)

' The record type is a required MKT code of type LIST_RECORD_TYPE.
Dim ListRecordTypeCode As New CodePropertyInfo With {.Name = "ListRecordTypeCode", .ColumnName = "LIST_RECORD_TYPE_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "List Record Type", .Description = "List Record Type Code", .IsRequired = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
ListRecordTypeCode.Parameters.Add(New CodeParameter("Subsystem", "MKT"))
ListRecordTypeCode.Parameters.Add(New CodeParameter("Type", "LIST_RECORD_TYPE"))

S.Add(ListRecordTypeCode)

' The individual and company class codes take the same CUS / CUSTOMER_CLASS parameters but use
' different code types, CustomerClassCodeIndv and CustomerClassCodeCompany, while both status
' codes use plain AppCode.
Dim IndivCustomerClassCode As New CodePropertyInfo With {.Name = "IndivCustomerClassCode", .ColumnName = "INDIV_CUSTOMER_CLASS_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(CustomerClassCodeIndv), .Caption = "Individual Class", .Description = "Indiv Customer Class Code", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
IndivCustomerClassCode.Parameters.Add(New CodeParameter("Subsystem", "CUS"))
IndivCustomerClassCode.Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS"))

S.Add(IndivCustomerClassCode)

Dim IndivCustomerStatusCode As New CodePropertyInfo With {.Name = "IndivCustomerStatusCode", .ColumnName = "INDIV_CUSTOMER_STATUS_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "Individual Status", .Description = "Indiv Customer Status Code", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
IndivCustomerStatusCode.Parameters.Add(New CodeParameter("Subsystem", "CUS"))
IndivCustomerStatusCode.Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS"))

S.Add(IndivCustomerStatusCode)

Dim CompCustomerClassCode As New CodePropertyInfo With {.Name = "CompCustomerClassCode", .ColumnName = "COMP_CUSTOMER_CLASS_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(CustomerClassCodeCompany), .Caption = "Company Class", .Description = "Comp Customer Class Code", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
CompCustomerClassCode.Parameters.Add(New CodeParameter("Subsystem", "CUS"))
CompCustomerClassCode.Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS"))

S.Add(CompCustomerClassCode)

Dim CompCustomerStatusCode As New CodePropertyInfo With {.Name = "CompCustomerStatusCode", .ColumnName = "COMP_CUSTOMER_STATUS_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "Company Status", .Description = "Comp Customer Status Code", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
CompCustomerStatusCode.Parameters.Add(New CodeParameter("Subsystem", "CUS"))
CompCustomerStatusCode.Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS"))

S.Add(CompCustomerStatusCode)

' The date format is a required APP code of type DATE_FORMAT.
Dim DateFormatCode As New CodePropertyInfo With {.Name = "DateFormatCode", .ColumnName = "DATE_FORMAT_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "Date Format", .Description = "Date Format Code", .IsRequired = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
DateFormatCode.Parameters.Add(New CodeParameter("Subsystem", "APP"))
DateFormatCode.Parameters.Add(New CodeParameter("Type", "DATE_FORMAT"))

S.Add(DateFormatCode)

' RelationshipType has no parameters; the two codes after it refer back to it.
Dim RelationshipType As New CodePropertyInfo With {.Name = "RelationshipType", .ColumnName = "RELATIONSHIP_TYPE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(CustomerRelationshipTypeList), .Caption = "Relationship Type", .Description = "Relationship Type", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
S.Add(RelationshipType)

Dim RelationshipCode As New CodePropertyInfo With {.Name = "RelationshipCode", .ColumnName = "RELATIONSHIP_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(CustomerRelationshipCodeList), .Caption = "Relationship Code", .Description = "Relationship Code", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
' Unlike the fixed Subsystem and Type pairs, this parameter names the RELATIONSHIP_TYPE column of
' this table and passes True as a third argument, linking RelationshipCode to the chosen
' relationship type.
RelationshipCode.Parameters.Add(New CodeParameter("RELATIONSHIP_TYPE", "RELATIONSHIP_TYPE", True))

S.Add(RelationshipCode)

Dim ReciprocalCode As New CodePropertyInfo With {.Name = "ReciprocalCode", .ColumnName = "RECIPROCAL_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(CustomerReciprocalCode), .Caption = "Reciprocal", .Description = "Reciprocal", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
' ReciprocalCode is linked in the same way to both RELATIONSHIP_TYPE and RELATIONSHIP_CODE, so it
' comes after both in the schema.
ReciprocalCode.Parameters.Add(New CodeParameter("RELATIONSHIP_TYPE", "RELATIONSHIP_TYPE", True))
ReciprocalCode.Parameters.Add(New CodeParameter("RELATIONSHIP_CODE", "RELATIONSHIP_CODE", True))

S.Add(ReciprocalCode)

' The four duplicate-check properties all take the application MKT001 and the view
' MKT_PROSPECT_LOAD_VW; they differ only in the list type that supplies their values.
Dim ProspectDuplicateCheckAPIProperty As New CodePropertyInfo With {.Name = "ProspectDuplicateCheckAPIProperty", .ColumnName = "PROSPECT_DUP_CHECK_API_PROPERTY", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(MetaViewAPIPropertyList), .Caption = "Duplicate Check Field", .Description = "Duplicate Check Field", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
ProspectDuplicateCheckAPIProperty.Parameters.Add(New CodeParameter("application", "MKT001"))
ProspectDuplicateCheckAPIProperty.Parameters.Add(New CodeParameter("view_name", "MKT_PROSPECT_LOAD_VW"))

S.Add(ProspectDuplicateCheckAPIProperty)

Dim CustomerDuplicateCheckAPIProperty As New CodePropertyInfo With {.Name = "CustomerDuplicateCheckAPIProperty", .ColumnName = "CUSTOMER_DUP_CHECK_API_PROPERTY", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(MetaViewCustomerAPIPropertyList), .Caption = "Use in Duplicate Checking", .Description = "Use in Duplicate Checking", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
CustomerDuplicateCheckAPIProperty.Parameters.Add(New CodeParameter("application", "MKT001"))
CustomerDuplicateCheckAPIProperty.Parameters.Add(New CodeParameter("view_name", "MKT_PROSPECT_LOAD_VW"))

S.Add(CustomerDuplicateCheckAPIProperty)

Dim ProspectDuplicateCheckField As New CodePropertyInfo With {.Name = "ProspectDuplicateCheckField", .ColumnName = "PROSPECT_DUP_CHECK_FIELD", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(MetaViewColumnList), .Caption = "Prospect Field", .Description = "Prospect Field", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
ProspectDuplicateCheckField.Parameters.Add(New CodeParameter("application", "MKT001"))
ProspectDuplicateCheckField.Parameters.Add(New CodeParameter("view_name", "MKT_PROSPECT_LOAD_VW"))

S.Add(ProspectDuplicateCheckField)

Dim CustomerDuplicateCheckField As New CodePropertyInfo With {.Name = "CustomerDuplicateCheckField", .ColumnName = "CUSTOMER_DUP_CHECK_FIELD", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(MetaViewCustomerColumnList), .Caption = "Corresponding Customer Field", .Description = "Corresponding Customer Field", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
CustomerDuplicateCheckField.Parameters.Add(New CodeParameter("application", "MKT001"))
CustomerDuplicateCheckField.Parameters.Add(New CodeParameter("view_name", "MKT_PROSPECT_LOAD_VW"))

S.Add(CustomerDuplicateCheckField)

' Details is a composed child collection joined on both key properties, so its items share this
' record's ListSourceCode and ListCategory; MinOccurs and MaxOccurs are both 0 and the caption is
' empty.
Dim Details As New ListPropertyInfo With {.Name = "Details", .Type = GetType(IMarketingListMapDetails), .PropertyType = PropertyTypeEnum.ChildCollection, .Caption = "", .Description = "This list property displays the details.", .IsValueType = False, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
Details.Relationship.TargetCollectionInterface = GetType(IMarketingListMapDetails)
Details.Relationship.MinOccurs = 0
Details.Relationship.MaxOccurs = 0
Details.Relationship.Add(New RelationshipPair("ListSourceCode", "ListSourceCode", True))
Details.Relationship.Add(New RelationshipPair("ListCategory", "ListCategory", True))
Details.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Compose

S.Add(Details)

' MarketingListMasters is joined the same way on ListSourceCode and ListCategory, also as a
' Compose relationship with both occurrence limits set to 0.
Dim MarketingListMasters As New ListPropertyInfo With {.Name = "MarketingListMasters", .Type = GetType(IMarketingListMasters), .PropertyType = PropertyTypeEnum.ChildCollection, .Caption = "Marketing List Masters", .Description = "This list property displays the marketing list masters.", .IsValueType = False, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
MarketingListMasters.Relationship.TargetCollectionInterface = GetType(IMarketingListMasters)
MarketingListMasters.Relationship.MinOccurs = 0
MarketingListMasters.Relationship.MaxOccurs = 0
MarketingListMasters.Relationship.Add(New RelationshipPair("ListSourceCode", "ListSourceCode", True))
MarketingListMasters.Relationship.Add(New RelationshipPair("ListCategory", "ListCategory", True))
MarketingListMasters.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Compose

S.Add(MarketingListMasters)

' The only DataProperty with no ColumnName; it is typed as a prospect collection, not a column
' value.
Dim MarketingProspectSchema As New ObjectValuePropertyInfo With {.Name = "MarketingProspectSchema", .Type = GetType(IMarketingProspects), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Prospect Schema", .Description = "This transient property displays the prospect schema.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public}
S.Add(MarketingProspectSchema)


        ' The schema is registered only after every property has been added, so it is complete
        ' when added.
        Schemas.Add(S)
    End Sub

    ''' <summary>
    ''' Returns the property descriptors of the resolved item type: a public static
    ''' PropertyDescriptors method, inherited ones included through FlattenHierarchy, is invoked
    ''' when present, otherwise the descriptors come from TypeDescriptor.GetProperties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim the_type As System.Type
        ' The item type is looked up through the same application mapping InitializeClass uses, so
        ' both agree on the concrete class.
        the_type = [Global].App.GetAPITypeForInterface(GetType(IMarketingListMapMaster))
        Dim M As System.Reflection.MethodInfo
        M = the_type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If M Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(the_type)
        Else
            ' Invoked with no target and no arguments because the method found is static and
            ' parameterless.
            Return M.Invoke(Nothing, Nothing)
        End If
    End Function

End Class
End Namespace
