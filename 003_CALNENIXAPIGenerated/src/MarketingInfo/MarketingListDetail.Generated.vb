' Defines a data-bound collection of marketing list detail records and the schema that maps each
' record's properties to columns of the MKT_LIST_DETAIL table. InitializeClass records the list
' and item interfaces and looks up their concrete types through App. InitializeSchema then names
' the schema from _ListInterface, so it can only run after InitializeClass has set that field. The
' schema declares column-backed data properties, one code property, three zero-or-one links to
' customer, prospect and list master collections, and two properties with no column. The typed
' members narrow the base collection to IMarketingListDetail, and Fill(Long) loads through the
' base Fill by first replacing the filter.
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MarketingInfo
  
  ''' <summary>
  ''' Serializable together with the four-argument serialization constructor below lets instances be
  ''' serialized, and ListBindable/Bindable expose the collection to data-binding designers and
  ''' grids.
  ''' </summary>
  <Serializable()> _
  <Description("A collection of MarketingListDetail objects.")> _
  <ListBindable(True)> _
  <Bindable(True)> _
  Public Class MarketingListDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingListDetails

#Region " Constructors "

    ''' <summary>
    ''' Each constructor only forwards its arguments to BusinessObjectCollection; none of them sets
    ''' fields of its own.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Organization and org-unit ids are handed unchanged to the base constructor; this class does
    ''' not read them again.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the collection belongs to another business object: the name and owning parent go
    ''' straight to the base.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This has the signature that .NET serialization formatters call when rebuilding an
    ''' ISerializable object, and all stored state is left for the base to restore.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initializer and Schema "
    
    ''' <summary>
    ''' Sets the name, namespace and the interface/type pairs that InitializeSchema and the typed
    ''' members depend on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Only a blank name is replaced, so a name already given to the collection is kept.
      If Name.Length = 0 Then
        Me.Name = "MarketingListDetails"
      End If
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MarketingInfo
    
      ' The list and item interfaces are fixed here, but their concrete classes come from
      ' App.GetAPITypeForInterface, so the types actually created depend on App's mapping at run
      ' time.
      Me._ListInterface = GetType(API.MarketingInfo.IMarketingListDetails)
      Me._ListType = App.GetAPITypeForInterface(_ListInterface)
      Me._ItemInterface = GetType(API.MarketingInfo.IMarketingListDetail)
      Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)
      
    End Sub

    ''' <summary>
    ''' Builds a single schema, adds every property description in order, and registers it in
    ''' Schemas only once all of them are added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema() 

      Dim oSchema As ISchema

      oSchema = New Schema
      ' The schema is keyed by the list interface's full name, which is why _ListInterface must
      ' already be set; a Nothing value here would throw.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Marketing List Detail"
      oSchema.TableName = "MKT_LIST_DETAIL"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      
      ' The primary key: KeyPosition 1, auto-numbered and required, limited to 0..999999999999
      ' (twelve nines), which fits comfortably in a Long.
      Dim pimarketinglistdetailid As LongValuePropertyInfo
      pimarketinglistdetailid = New LongValuePropertyInfo
      With pimarketinglistdetailid
        .Name = "MarketingListDetailId"
        .ColumnName = "MKT_LIST_DETAIL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Marketing List Detail ID"
        .Description = "This value property displays the marketing list detail ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add( pimarketinglistdetailid )
      ' OrganizationId and OrganizationUnitId are both required, at most 8 characters, forced to
      ' upper case, and read-only on update, so they can be set when a row is inserted but not
      ' changed afterwards.
      Dim piorganizationid As StringValuePropertyInfo
      piorganizationid = New StringValuePropertyInfo
      With piorganizationid
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "ORG"
      End With
      oSchema.Add( piorganizationid )
      Dim piorganizationunitid As StringValuePropertyInfo
      piorganizationunitid = New StringValuePropertyInfo
      With piorganizationunitid
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "ORG"
      End With
      oSchema.Add( piorganizationunitid )
      ' ProspectId is optional. Its maximum length is read from
      ' App.ApplicationRuntimeParameters.CustomerIDLength at the moment the schema is built, so a
      ' later change to that parameter does not affect a schema that already exists.
      Dim piprospectid As StringValuePropertyInfo
      piprospectid = New StringValuePropertyInfo
      With piprospectid
        .Name = "ProspectId"
        .ColumnName = "PROSPECT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Prospect ID"
        .Description = "This value property displays the prospect ID."
        .IsValueType = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.UpperCase
        ' Prospect ids are declared with leading "0" padding and a "P" prefix, while
        ' MasterCustomerId below uses the same padding with an empty prefix; that prefix is the
        ' only difference between the two id formats.
        .PaddingDirection = StringPaddingDirectionEnum.Leading
        .PaddingCharacter = "0"
        .PaddingPrefix = "P"
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "CUSTOMER_ID"
        .IsAvailableforAdvancedSearch = true
      End With
      oSchema.Add( piprospectid )  
      Dim pimastercustomerid As StringValuePropertyInfo
      pimastercustomerid = New StringValuePropertyInfo
      With pimastercustomerid
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Customer ID"
        .Description = "This value prooperty displays the customer ID."
        .IsValueType = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.Leading
        .PaddingCharacter = "0"
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add( pimastercustomerid )
      ' SubCustomerId is optional and bounded to 0..999. It pairs with MasterCustomerId in the
      ' CustomerInfo relationship.
      Dim pisubcustomerid As IntegerValuePropertyInfo
      pisubcustomerid = New IntegerValuePropertyInfo
      With pisubcustomerid
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Sub ID"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add( pisubcustomerid )  
      ' This flag is read-only on both insert and update, so through this schema it only gets its
      ' default of True or a value loaded from the table.
      Dim piunlimitedduseflag As BooleanValuePropertyInfo
      piunlimitedduseflag = New BooleanValuePropertyInfo
      With piunlimitedduseflag
        .Name = "UnlimitedUseFlag"
        .ColumnName = "UNLIMITED_USE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Unlimited Use"
        .Description = "This value property allows for the setting of the Unlimited flag."
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "YES_NO"
      End With
      oSchema.Add( piunlimitedduseflag )  
      ' Mail, Phone, Fax, Email and Combined each have an optional flag with no default and a
      ' required usage number bounded to 0..99999, declared in that order.
      Dim pimailuseflag As BooleanValuePropertyInfo
      pimailuseflag = New BooleanValuePropertyInfo
      With pimailuseflag
        .Name = "MailUseFlag"
        .ColumnName = "MAIL_USE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Mail"
        .Description = "This value property allows for the setting of the Mail flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "YES_NO"
      End With
      oSchema.Add( pimailuseflag )  
      Dim pimailusenumber As IntegerValuePropertyInfo
      pimailusenumber = New IntegerValuePropertyInfo
      With pimailusenumber
        .Name = "MailUseNumber"
        .ColumnName = "MAIL_USE_NUMBER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Mail Use Number"
        .Description = "This value property displays the mail allowed usage number."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "numeric"
      End With
      oSchema.Add( pimailusenumber )
      Dim piphoneuseflag As BooleanValuePropertyInfo
      piphoneuseflag = New BooleanValuePropertyInfo
      With piphoneuseflag
        .Name = "PhoneUseFlag"
        .ColumnName = "PHONE_USE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Phone"
        .Description = "This value property allows for the setting of the Phone flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "YES_NO"
      End With
      oSchema.Add( piphoneuseflag )  
      Dim piphoneusenumber As IntegerValuePropertyInfo
      piphoneusenumber = New IntegerValuePropertyInfo
      With piphoneusenumber
        .Name = "PhoneUseNumber"
        .ColumnName = "PHONE_USE_NUMBER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Phone Use Number"
        .Description = "This value property displays the phone allowed usage number."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "numeric"
      End With
      oSchema.Add( piphoneusenumber )
      Dim pifaxuseflag As BooleanValuePropertyInfo
      pifaxuseflag = New BooleanValuePropertyInfo
      With pifaxuseflag
        .Name = "FaxUseFlag"
        .ColumnName = "FAX_USE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Fax"
        .Description = "This value property allows for the setting of the Fax flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "YES_NO"
      End With
      oSchema.Add( pifaxuseflag )  
      Dim pifaxusenumber As IntegerValuePropertyInfo
      pifaxusenumber = New IntegerValuePropertyInfo
      With pifaxusenumber
        .Name = "FaxUseNumber"
        .ColumnName = "FAX_USE_NUMBER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Fax Use Number"
        .Description = "This value property displays the fax allowed usage number."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "numeric"
      End With
      oSchema.Add( pifaxusenumber )
      Dim piemailuseflag As BooleanValuePropertyInfo
      piemailuseflag = New BooleanValuePropertyInfo
      With piemailuseflag
        .Name = "EmailUseFlag"
        .ColumnName = "EMAIL_USE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Email"
        .Description = "This value property allows for the setting of the Email flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "YES_NO"
      End With
      oSchema.Add( piemailuseflag )  
      Dim piemailusenumber As IntegerValuePropertyInfo
      piemailusenumber = New IntegerValuePropertyInfo
      With piemailusenumber
        .Name = "EmailUseNumber"
        .ColumnName = "EMAIL_USE_NUMBER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Email Use Number"
        .Description = "This value property displays the email allowed usage number."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "numeric"
      End With
      oSchema.Add( piemailusenumber )
      Dim picombineduseflag As BooleanValuePropertyInfo
      picombineduseflag = New BooleanValuePropertyInfo
      With picombineduseflag
        .Name = "CombinedUseFlag"
        .ColumnName = "COMBINED_USE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Combined"
        .Description = "This value property allows for the setting of the Combined flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "YES_NO"
      End With
      oSchema.Add( picombineduseflag )  
      Dim picombinedusenumber As IntegerValuePropertyInfo
      picombinedusenumber = New IntegerValuePropertyInfo
      With picombinedusenumber
        .Name = "CombinedUseNumber"
        .ColumnName = "COMBINED_USE_NUMBER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Combined Use Number"
        .Description = "This value property displays the combined allowed usage number."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "numeric"
      End With
      oSchema.Add( picombinedusenumber )
      ' Like UnlimitedUseFlag, this is read-only on insert and update, but it defaults to False;
      ' its caption "Regenerate List" is what users see, not the column name.
      Dim pilistservdeleteflag As BooleanValuePropertyInfo
      pilistservdeleteflag = New BooleanValuePropertyInfo
      With pilistservdeleteflag
        .Name = "ListServDeleteFlag"
        .ColumnName = "LIST_SERV_DELETE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Regenerate List"
        .Description = "This value property allows for the setting of the List Deleted flag."
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "YES_NO"
      End With
      oSchema.Add( pilistservdeleteflag )  
      ' Among the audit fields only AddedBy is required. Both user fields are at most 20
      ' characters and upper-cased, and neither date is required.
      Dim piaddedby As StringValuePropertyInfo
      piaddedby = New StringValuePropertyInfo
      With piaddedby
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "USER_ID"
      End With
      oSchema.Add( piaddedby ) 
      Dim piaddedon As DateValuePropertyInfo
      piaddedon = New DateValuePropertyInfo
      With piaddedon
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "datetime"
      End With
      oSchema.Add( piaddedon )  
      Dim pichangedby As StringValuePropertyInfo
      pichangedby = New StringValuePropertyInfo
      With pichangedby
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "USER_ID"
      End With
      oSchema.Add( pichangedby ) 
      Dim pichangedon As DateValuePropertyInfo
      pichangedon = New DateValuePropertyInfo
      With pichangedon
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "datetime"
      End With
      oSchema.Add( pichangedon )  
      ' ConcurrencyId has the same 0..999999999999 range as the key, but it is neither a key nor
      ' auto-numbered.
      Dim piconcurrencyid As LongValuePropertyInfo
      piconcurrencyid = New LongValuePropertyInfo
      With piconcurrencyid
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add( piconcurrencyid )
      ' ListCode is required, read-only on insert and editable on update, which is the reverse of
      ' the organization ids. It is at most 24 characters, upper-cased, and offered in advanced
      ' search.
      Dim pilistcode As StringValuePropertyInfo
      pilistcode = New StringValuePropertyInfo
      With pilistcode
        .Name = "ListCode"
        .ColumnName = "LIST_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "List Code"
        .Description = "This value property displays the list code."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "CODE_CODE"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add( pilistcode ) 
      ' OriginalListCode shares the caption "List Code" with ListCode, so code that tells the two
      ' apart must use Name or ColumnName. It has no capitalization rule.
      Dim pioriginallistcode As StringValuePropertyInfo
      pioriginallistcode = New StringValuePropertyInfo
      With pioriginallistcode
        .Name = "OriginalListCode"
        .ColumnName = "ORIGINAL_LIST_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "List Code"
        .Description = "This value property displays the Original List Code."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "varchar"
      End With
      oSchema.Add( pioriginallistcode )
      ' CustomerTypeCode sets no MaxLength, so only capitalization is declared for it.
      Dim picustomertypecode As StringValuePropertyInfo
      picustomertypecode = New StringValuePropertyInfo
      With picustomertypecode
        .Name = "CustomerTypeCode"
        .ColumnName = "CUSTOMER_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Customer Type"
        .Description = "Indicates the customer type for the customer in the list"
        .IsValueType = True
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Friend
        .TypeRef = "CODE_CODE"
      End With
      oSchema.Add( picustomertypecode ) 
      ' OriginalSourceCode is a code property of type AppCode rather than a plain string. The two
      ' CodeParameters restrict it to subsystem "MKT" and code type "SOURCE_CODE".
      Dim pioriginalsourcecode As CodePropertyInfo
      pioriginalsourcecode = New CodePropertyInfo
      With pioriginalsourcecode
        .Name = "OriginalSourceCode"
        .ColumnName = "ORIGINAL_SOURCE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Codevalue
        .Type = GetType(AppCode)
        .Caption = "Source Code"
        .Description = "This codeproperty displays the Original Source Code."
        .AccessModifier = AccessModifiers.Friend
        .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
        .Parameters.Add(New CodeParameter("Type", "SOURCE_CODE", False))
      End With
      oSchema.Add( pioriginalsourcecode )
      ' CustomerInfo has no ColumnName. It links to at most one ICustomer whose MasterCustomerId
      ' and SubCustomerId both equal this row's, and both pairs are marked
      ' ValuePropogationFlags.Always.
      Dim picustomerinfo As ListPropertyInfo
      picustomerinfo = New ListPropertyInfo
      With picustomerinfo
        .Name = "CustomerInfo"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Customer Information"
        .Description = "This list property displays information about the customer."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Always))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToChild
        .AccessModifier = AccessModifiers.Friend
      End With
      oSchema.Add( picustomerinfo )
      ' ProspectInfo links to at most one IMarketingProspect that matches on ProspectId alone.
      Dim piprospectinfo As ListPropertyInfo
      piprospectinfo = New ListPropertyInfo
      With piprospectinfo
        .Name = "ProspectInfo"
        .Type = GetType(API.MarketingInfo.IMarketingProspect)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Prospect Information"
        .Description = "This list property displays information about the prospect."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingProspects)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProspectId", "ProspectId", True, ValuePropogationFlags.Always))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToChild
        .AccessModifier = AccessModifiers.Friend
      End With
      oSchema.Add( piprospectinfo )
      ' MarketingListInfo matches a list master on the three-part key of OrganizationId,
      ' OrganizationUnitId and ListCode. Renaming any of those three properties above breaks this
      ' pairing.
      Dim pimarketinglistinfo As ListPropertyInfo
      pimarketinglistinfo = New ListPropertyInfo
      With pimarketinglistinfo
        .Name = "MarketingListInfo"
        .Type = GetType(API.MarketingInfo.IMarketingListMaster)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Marketing List Info"
        .Description = "This list property displays information about the marketing list."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingListMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
        .Relationship.Add(New RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.Always))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToChild
        .AccessModifier = AccessModifiers.Friend
      End With
      oSchema.Add( pimarketinglistinfo )
      ' CustomerProspectName and CustomerProspectAddress have no ColumnName, so neither maps to a
      ' table column. The name is declared through ObjectValuePropertyInfo even though its Type is
      ' String.
      Dim picustomerprospectname As ObjectValuePropertyInfo
      picustomerprospectname = New ObjectValuePropertyInfo
      With picustomerprospectname
        .Name = "CustomerProspectName"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Customer Prospect Name"
        .Description = "This transient property displays the customer prospect's name."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
      End With
      oSchema.Add( picustomerprospectname ) 
      Dim picustomerprospectaddress As StringValuePropertyInfo
      picustomerprospectaddress = New StringValuePropertyInfo
      With picustomerprospectaddress
        .Name = "CustomerProspectAddress"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Customer Prospect Address"
        .Description = "This transient property displays the customer prospect's address."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Friend
      End With
      oSchema.Add( picustomerprospectaddress )
      ' The schema is registered only after every property has been added.
      Me.Schemas.Add( oSchema )
      
    End Sub
    
#End Region

#Region " Generated Code "
    
    ''' <summary>
    ''' Returns the property descriptors of the concrete item type. If that type has a public static
    ''' PropertyDescriptors method, its own or inherited (FlattenHierarchy), the method is called;
    ''' otherwise the result of TypeDescriptor.GetProperties on the type is used.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim interfaceType As Type
      Dim propertiesPI As MethodInfo
  
      ' The item type is resolved through App here, independently of _ItemType, so this shared
      ' method works without any collection instance.
      interfaceType = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingListDetail))
      propertiesPI = interfaceType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
      If propertiesPI Is Nothing Then
        Return TypeDescriptor.GetProperties(interfaceType)
      Else
        ' The method is static, so Invoke gets Nothing as its target and no arguments. Its result
        ' is cast to PropertyDescriptorCollection and would throw if it were some other type.
        Return CType(propertiesPI.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
      
    End Function
    
    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0..2 return
    ''' records, and both 3 and -1 return Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingListDetail Implements CALNENIX.API.MarketingInfo.IMarketingListDetails.Item
      Get

        If nindex >= 0 And nindex < Items.Count then
          Return CType(Me(nindex), CALNENIX.API.MarketingInfo.IMarketingListDetail)
        Else
          Return Nothing
        End If

      End Get
    End Property
    
#End Region
 
    ''' <summary>
    ''' Loads a single record by key. Resetting first drops any earlier criteria, so the only
    ''' condition the parameterless Fill sees is MarketingListDetailId; for example, Fill(42) gives
    ''' a filter of exactly MarketingListDetailId = 42.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MarketingListDetailId As Long)

      Filter.Reset
      Filter.Add("MarketingListDetailId", MarketingListDetailId)
    
      ' The parameterless Fill is inherited, and it is what reads the filter set just above.
      Fill
      
    End Sub
    
    ''' <summary>
    ''' Returns the item's position as Count - 1 after the base Add, that is, the last index. For
    ''' example, adding to a list of 4 items returns 4.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListDetail) As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListDetails.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function
    
    Public Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingListDetail Implements CALNENIX.API.MarketingInfo.IMarketingListDetails.AddNew
      ' The cast to BindingList(Of IBusinessObject) selects the inherited AddNew. Without it, the
      ' call would resolve to this same method and recurse, because this method hides the base
      ' AddNew by name.
      Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.MarketingInfo.IMarketingListDetail)
    End Function
    
    ''' <summary>
    ''' Unlike AddNew, this method adds nothing to the list itself: it takes the object from
    ''' BaseCreateNew and marks it as new before returning it under the item interface.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingListDetail Implements CALNENIX.API.MarketingInfo.IMarketingListDetails.CreateNew
      Dim NewItem As IBusinessObject = BaseCreateNew()
      NewItem.IsNewObjectFlag = True
      Return CType(NewItem, CALNENIX.API.MarketingInfo.IMarketingListDetail)
    End Function
    
    ''' <summary>
    ''' Removal takes the typed interface but is handled entirely by the base Remove.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListDetail) Implements CALNENIX.API.MarketingInfo.IMarketingListDetails.Remove
      MyBase.Remove(Item)
    End Sub
            
  End Class

End Namespace
