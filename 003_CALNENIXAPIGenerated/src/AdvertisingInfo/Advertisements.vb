' Defines a typed collection of advertisement business objects on top of the generic
' BusinessObjectCollection, and describes the advertisement table as a schema: its columns, its
' code lookups and its child and related lists. InitializeClass names the collection and resolves
' the concrete list and item types from their interfaces through App. InitializeSchema reads the
' list interface field to name the schema, so it depends on that field having been set beforehand.
' The typed members cast between the advertisement interface and IBusinessObject and pass the work
' to the base class, and Fill by ID narrows the shared Filter before loading. The static
' PropertyDescriptors hands binding metadata off to the resolved item type.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Collections.Generic

Namespace AdvertisingInfo
''' <summary>
''' Serializable pairs with the SerializationInfo constructor below so the collection can take part
''' in runtime serialization. ListBindable and Bindable let designers and data-binding tools treat
''' the class as a bindable list.
''' </summary>
<Serializable(), _
Description("A collection of Advertisement objects"), _
ListBindable(True), Bindable(True)> _
 Public Class Advertisements
  Inherits BusinessObjectCollection
  Implements API.AdvertisingInfo.IAdvertisements

#Region "Constructors"
  ''' <summary>
  ''' Parameterless constructor. InitializeClass supplies the name "Advertisements" whenever Name is
  ''' still empty when it runs.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub


  ''' <summary>
  ''' Scopes the collection to an organization and organization unit. Both values go to the base
  ''' constructor unchanged. The schema marks the matching item properties as required, uppercase
  ''' and limited to 8 characters.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub


  ''' <summary>
  ''' Used when the collection sits under a parent business object. A non-empty Name given here
  ''' survives InitializeClass, which replaces only an empty name.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub


  ''' <summary>
  ''' Deserialization constructor expected by the Serializable pattern. All restoration of state is
  ''' left to the base constructor.
  ''' </summary>
  Public Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region "Class Members and Overrides"

  ''' <summary>
  ''' Sets up the collection's identity. The list and item types are looked up from their interfaces
  ''' rather than named directly, so App decides which concrete classes back IAdvertisements and
  ''' IAdvertisement.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' Only an empty name is replaced. For example, Name "" becomes "Advertisements", while a name
    ' such as "PendingAds" passed to the parent constructor is kept.
    If Me.Name.Length = 0 Then Me.Name = "Advertisements"
    ' Tags the collection with the AdvertisingInfo namespace value from the shared enumeration.
    CALNENIXNamespace = NamespaceEnum.AdvertisingInfo
    _ListInterface = GetType(API.AdvertisingInfo.IAdvertisements)
    ' _ListInterface must be assigned on the line above before this lookup reads it. The same
    ' pairing holds for _ItemInterface and _ItemType below, and InitializeSchema also reads
    ' _ListInterface.FullName.
    _ListType = App.GetAPITypeForInterface(Me._ListInterface)
    _ItemInterface = GetType(API.AdvertisingInfo.IAdvertisement)
    ' The item type resolved here is the same type that PropertyDescriptors resolves on its own,
    ' through the same App lookup.
    _ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub
#End Region

#Region " IAdvertisements Members "
  ''' <summary>
  ''' Bounds-checked typed indexer: an index outside 0 to Count - 1 returns Nothing instead of
  ''' throwing, so callers must test the result. With three items, indexes 0, 1 and 2 return items,
  ''' while -1 and 3 both return Nothing.
  ''' </summary>
  Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.AdvertisingInfo.IAdvertisement Implements API.AdvertisingInfo.IAdvertisements.Item
    Get
      ' The range check uses Me.Items.Count, the same count the base indexer works against, so any
      ' index that passes can be read.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        ' The stored object is cast to the advertisement interface. An object that does not
        ' implement it would raise InvalidCastException here.
        Return CType(MyBase.Item(nIndex), API.AdvertisingInfo.IAdvertisement)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Loads advertisements by ID by rewriting the shared Filter and then running the parameterless
  ''' Fill, so the condition stays on the collection's Filter after the call returns.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal AdvertisementId As Long) Implements API.AdvertisingInfo.IAdvertisements.Fill
    ' Reset is called before Add so that the AdvertisementId condition is the one in place when
    ' Fill runs.
    Filter.Reset()
    ' The criterion is keyed by the property name "AdvertisementId", which matches the Name given
    ' to that property in InitializeSchema rather than its column name ADVERTISEMENT_ID.
    Filter.Add("AdvertisementId", AdvertisementId)
    ' Me.Fill resolves to the base overload without parameters; this overload is marked Overloads
    ' so both stay reachable.
    Me.Fill()
  End Sub

  ''' <summary>
  ''' Appends through the base Add and reports the position of the new item.
  ''' </summary>
  Public Function Add(ByVal Item As API.AdvertisingInfo.IAdvertisement) As Integer Implements API.AdvertisingInfo.IAdvertisements.Add
    ' The typed item is widened to IBusinessObject, the type the base collection stores.
    MyBase.Add(CType(Item, IBusinessObject))
    ' The index is computed as Count - 1 after the add, that is, the last position. Adding to an
    ' empty collection returns 0, and adding to a collection of four returns 4.
    Return Me.Count - 1
  End Function

  ''' <summary>
  ''' Shadows the base AddNew only to give it the typed return. The object itself comes from
  ''' MyBase.AddNew unchanged.
  ''' </summary>
  Public Shadows Function AddNew() As API.AdvertisingInfo.IAdvertisement Implements API.AdvertisingInfo.IAdvertisements.AddNew
    Return CType(MyBase.AddNew, API.AdvertisingInfo.IAdvertisement)
  End Function

  ''' <summary>
  ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag on it before returning. AddNew,
  ''' by contrast, leaves that flag to the base class.
  ''' </summary>
  Public Function CreateNew() As API.AdvertisingInfo.IAdvertisement Implements API.AdvertisingInfo.IAdvertisements.CreateNew
    Dim obj As IBusinessObject = MyBase.BaseCreateNew
    ' The flag is set through the IBusinessObject view before the cast, so the caller receives an
    ' object already marked new.
    obj.IsNewObjectFlag = True
    Return CType(obj, API.AdvertisingInfo.IAdvertisement)
  End Function

  Public Shadows Sub Remove(ByVal Item As API.AdvertisingInfo.IAdvertisement) Implements API.AdvertisingInfo.IAdvertisements.Remove
    ' Nothing passes through this CType unchanged and reaches the base Remove as Nothing. An
    ' object that is not an IBusinessObject fails at the cast.
    MyBase.Remove(CType(Item, IBusinessObject))
  End Sub
#End Region

#Region " Schema Definition "

  ''' <summary>
  ''' Initializes the schema table.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    ' One PropertyInfo variable is reused for every property. Each block assigns a fresh instance,
    ' configures it through a With on the matching subclass, and hands it to oSchema.Add before
    ' the next block overwrites the variable.
    Dim mPropInfo As PropertyInfo
    Dim oSchema As ISchema = New Schema()
    ' The schema is named after the full name of the list interface, so _ListInterface must
    ' already hold a type or this line fails.
    oSchema.Name = Me._ListInterface.FullName
    ' ItemCaption is the singular label for one row, while the class Description attribute speaks
    ' of the collection.
    oSchema.ItemCaption = "Advertisement"
    ' Maps the collection onto the ADV_ADVERTISEMENT table. Each data property below pairs a
    ' property Name with a ColumnName in that table, except the two transient flags at the end.
    oSchema.TableName = "ADV_ADVERTISEMENT"
    oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    'AdvertisementId
    mPropInfo = New LongValuePropertyInfo()
    ' The With target is cast to the subclass just created, so setters such as MinValue, MaxValue
    ' and IsAutoNumbered that the base PropertyInfo may lack are reachable.
    With CType(mPropInfo, LongValuePropertyInfo)
      .Name = "AdvertisementId"
      .ColumnName = "ADVERTISEMENT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Advertisement ID"
      .Description = "This value property displays the advertisement ID."
      .IsValueType = True
      ' IsAutoNumbered together with IsNumberGeneratedUpfront marks the ID as generated, and
      ' IsReadOnly.OnUpdate keeps it fixed once stored. The child lists below join on this value
      ' through their own AdvertisementId.
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' KeyPosition 1 makes this the first key column, and no other property in this schema sets a
      ' KeyPosition.
      .KeyPosition = 1
      .MinValue = 0
      ' The allowed range is 0 through 999,999,999,999, twelve digits.
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
      ' IsAvailableforAdvancedSearch is set on a subset of properties: ID, customer ad key, both
      ' customer IDs, keyword, subject, tag line, campaign and advertisement type.
      .IsAvailableforAdvancedSearch = True
    End With
    oSchema.Add(mPropInfo)

    'OrganizationId
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      ' Organization and unit IDs share the same rules: required, fixed after insert, uppercase,
      ' at most 8 characters, and typed as ORG.
      .IsReadOnly.OnUpdate = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    oSchema.Add(mPropInfo)

    'OrganizationUnitId
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Org Unit"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    oSchema.Add(mPropInfo)

    'CustomerAdKeyId
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "CustomerAdKeyId"
      .ColumnName = "CUSTOMER_AD_KEY_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Customer Ad Key ID"
      .Description = "This value property displays the Advertisement Key ID."
      .IsValueType = True
      ' An optional key of up to 12 characters. Unlike the organization IDs, it carries no
      ' capitalization rule.
      .MaxLength = 12
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    oSchema.Add(mPropInfo)

    'ActiveFlag
    mPropInfo = New BooleanValuePropertyInfo()
    With CType(mPropInfo, BooleanValuePropertyInfo)
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Active"
      .Description = "This value property allows for the setting of the Active flag."
      .IsValueType = True
      ' Among the YES_NO flags, Active is the only one whose DefaultValue is True. The house, PSA,
      ' camera-ready, blind-box and voice-mail flags all default to False.
      .DefaultValue = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(mPropInfo)

    'HouseAdFlag
    mPropInfo = New BooleanValuePropertyInfo()
    With CType(mPropInfo, BooleanValuePropertyInfo)
      .Name = "HouseAdFlag"
      .ColumnName = "HOUSE_AD_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "House Ad"
      .Description = "This value property allows for the setting of the House Ad flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(mPropInfo)

    'PsaAdFlag
    mPropInfo = New BooleanValuePropertyInfo()
    With CType(mPropInfo, BooleanValuePropertyInfo)
      .Name = "PsaAdFlag"
      .ColumnName = "PSA_AD_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "PSA Ad"
      .Description = "This value property allows for the setting of the PSA Ad flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(mPropInfo)

    'AdvertiserMasterCustomerId
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AdvertiserMasterCustomerId"
      .ColumnName = "ADVERTISER_MAST_CUST_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Advertiser ID"
      .Description = "This value property displays the advertiser customer ID."
      .IsValueType = True
      ' The advertiser is required and fixed after insert. The agency fields below drop IsRequired
      ' but keep the read-only-on-update rule, so an agency is optional yet cannot be changed
      ' through an update once stored.
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' The length comes from the runtime parameter CustomerIDLength rather than a constant, so it
      ' follows the configured customer ID length, while the agency ID below reads the same
      ' parameter.
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.Uppercase
      ' Left padding with "0" and an empty prefix describe zero-filled IDs. With a configured
      ' length of 8, the value 123 is described as 00000123.
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
      .IsAvailableforAdvancedSearch = True
    End With
    oSchema.Add(mPropInfo)

    'AdvertiserSubCustomerId
    mPropInfo = New IntegerValuePropertyInfo()
    With CType(mPropInfo, IntegerValuePropertyInfo)
      .Name = "AdvertiserSubCustomerId"
      .ColumnName = "ADVERTISER_SUB_CUST_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Sub ID"
      .Description = "This value property displays the advertisor subcustomer ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' Sub-customer IDs default to 0 and are limited to 0 through 999, the same range for
      ' advertiser and agency.
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    oSchema.Add(mPropInfo)

    'AgencyMasterCustomerId
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AgencyMasterCustomerId"
      .ColumnName = "AGENCY_MAST_CUST_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Agency ID"
      .Description = "This value property displays the agency customer ID."
      .IsValueType = True
      ' Not required, so a blank agency ID is acceptable, and the agency relationships further
      ' down have nothing to match in that case.
      .IsReadOnly.OnUpdate = True
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
      .IsAvailableforAdvancedSearch = True
    End With
    oSchema.Add(mPropInfo)

    'AgencySubCustomerId
    mPropInfo = New IntegerValuePropertyInfo()
    With CType(mPropInfo, IntegerValuePropertyInfo)
      .Name = "AgencySubCustomerId"
      .ColumnName = "AGENCY_SUB_CUST_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Sub ID"
      .Description = "This value property displays the agency subcustomer ID."
      .IsValueType = True
      .IsReadOnly.OnUpdate = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    oSchema.Add(mPropInfo)

    'ReceivedDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "ReceivedDate"
      .ColumnName = "RECEIVED_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Date Received"
      .Description = "This value property displays the received date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      ' Every date property here uses the datetime TypeRef, with no range or default, and only
      ' AddedOn is required.
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'FirstUsedDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "FirstUsedDate"
      .ColumnName = "FIRST_USED_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Date First Used"
      .Description = "This value property displays the first used date."
      .IsValueType = True
      ' First and last used dates are read-only on update, while the received, disposal and
      ' request dates stay editable.
      .IsReadOnly.OnUpdate = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'LastUsedDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "LastUsedDate"
      .ColumnName = "LAST_USED_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Date Last Used"
      .Description = "This value property displays the last used date."
      .IsValueType = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'DoNotDisposeRequestDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "DoNotDisposeRequestDate"
      .ColumnName = "DO_NOT_DISPOSE_REQUEST_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Do Not Dispose Request Date"
      .Description = "This value property displays the 'do not dispose request' date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'MaterialDisposalDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "MaterialDisposalDate"
      .ColumnName = "MATERIAL_DISPOSAL_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Material Disposal Date"
      .Description = "This value property displays the material disposal date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'AdSearchKeyword
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AdSearchKeyword"
      .ColumnName = "AD_SEARCH_KEYWORD"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Search Keyword"
      .Description = "This value property displays the advertisement search keyword."
      .IsValueType = True
      ' Keyword, subject, caption and tag line are plain varchar strings capped at 24, 50, 255 and
      ' 100 characters respectively.
      .MaxLength = 24
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    oSchema.Add(mPropInfo)

    'AdSubject
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AdSubject"
      .ColumnName = "AD_SUBJECT"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Subject"
      .Description = "This value property displays the advertisement subject."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    oSchema.Add(mPropInfo)

    'AdCaption
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AdCaption"
      .ColumnName = "AD_CAPTION"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Caption"
      .Description = "This value property displays the advertisement caption."
      .IsValueType = True
      .MaxLength = 255
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    oSchema.Add(mPropInfo)

    'AdTagLine
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AdTagLine"
      .ColumnName = "AD_TAG_LINE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Tag Line"
      .Description = "This value property displays the advertisement tag line."
      .IsValueType = True
      .MaxLength = 100
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    oSchema.Add(mPropInfo)

    'CameraReadyFlag
    mPropInfo = New BooleanValuePropertyInfo()
    With CType(mPropInfo, BooleanValuePropertyInfo)
      .Name = "CameraReadyFlag"
      .ColumnName = "CAMERA_READY_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Camera Ready"
      .Description = "This value property allows for the setting of the Camera Ready flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(mPropInfo)

    'FileSize
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "FileSize"
      .ColumnName = "FILE_SIZE"
      ' File size is held as a string of up to 50 characters typed MEDIUM_DESCRIPTION, not as a
      ' numeric value, and image size follows the same pattern.
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "File Size"
      .Description = "This value property displays the file size."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    oSchema.Add(mPropInfo)

    'ImageSize
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "ImageSize"
      .ColumnName = "IMAGE_SIZE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Image Size"
      .Description = "This value property displays the image size."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    oSchema.Add(mPropInfo)

    'DimensionsDescription
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "DimensionsDescription"
      .ColumnName = "DIMENSIONS_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Dimensions"
      .Description = "This value property displays the dimensions description."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    oSchema.Add(mPropInfo)

    'Fonts
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "Fonts"
      .ColumnName = "FONTS"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Fonts Used"
      .Description = "This value property displays the fonts being used."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    oSchema.Add(mPropInfo)

    'BleedInstructions
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "BleedInstructions"
      .ColumnName = "BLEED_INSTRUCTIONS"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Bleed Description"
      .Description = "This value property displays the bleed instructions."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    oSchema.Add(mPropInfo)

    'AdvertisingUrl
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AdvertisingUrl"
      .ColumnName = "ADV_URL"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "URL"
      .Description = "This value property displays the advertising URL."
      .IsValueType = True
      ' The URL is capped at 150 characters and typed URL. No format rule is set here.
      .MaxLength = 150
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "URL"
    End With
    oSchema.Add(mPropInfo)

    'UnitQuantity
    mPropInfo = New LongValuePropertyInfo()
    With CType(mPropInfo, LongValuePropertyInfo)
      .Name = "UnitQuantity"
      .ColumnName = "UNIT_QTY"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Quantity"
      .Description = "This value property displays the unit quantity."
      .IsValueType = True
      .MinValue = 0
      ' Quantity ranges from 0 to 9,999,999,999, ten digits, two fewer than the advertisement ID
      ' allows.
      .MaxValue = 9999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "QUANTITY"
    End With
    oSchema.Add(mPropInfo)

    'RequiresBlindBoxFlag
    mPropInfo = New BooleanValuePropertyInfo()
    With CType(mPropInfo, BooleanValuePropertyInfo)
      .Name = "RequiresBlindBoxFlag"
      .ColumnName = "REQUIRES_BLIND_BOX_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Requires Blind Response Box"
      .Description = "This value property allows for the setting of the Requires Blind Box flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(mPropInfo)

    'RequiresVoiceMailFlag
    mPropInfo = New BooleanValuePropertyInfo()
    With CType(mPropInfo, BooleanValuePropertyInfo)
      .Name = "RequiresVoiceMailFlag"
      .ColumnName = "REQUIRES_VOICE_MAIL_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Requires Voice Mail"
      .Description = "This value property allows for the setting of the Requires Voice Mail flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(mPropInfo)

    'WebRichMediaDescription
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "WebRichMediaDescription"
      .ColumnName = "WEB_RICH_MEDIA_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Rich Media Type"
      .Description = "This value property displays the Web rich media description."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    oSchema.Add(mPropInfo)

    'WebAnimationCycles
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "WebAnimationCycles"
      .ColumnName = "WEB_ANIMATION_CYCLES"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Animation Cycles"
      .Description = "This value property displays the Wev animation cycles."
      .IsValueType = True
      ' Animation cycles are stored as a string of up to 20 characters, not as a number.
      .MaxLength = 20
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    oSchema.Add(mPropInfo)

    'AddedBy
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      ' Audit columns: AddedBy and AddedOn are required, while ChangedBy and ChangedOn are
      ' optional. Both user ID columns are uppercase with at most 20 characters.
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    oSchema.Add(mPropInfo)

    'AddedOn
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'ChangedBy
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    oSchema.Add(mPropInfo)

    'ChangedOn
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'ConcurrencyId
    mPropInfo = New LongValuePropertyInfo()
    With CType(mPropInfo, LongValuePropertyInfo)
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      ' Unlike the other numeric ranges, this one is symmetric, from -999,999,999,999 to
      ' 999,999,999,999, and the value is required with a default of 0.
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    oSchema.Add(mPropInfo)

    'AdCampaign
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AdCampaign"
      .ColumnName = "AD_CAMPAIGN"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Campaign"
      .Description = "This value property displays the advertisement campaign."
      .IsValueType = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    oSchema.Add(mPropInfo)

    'ArtReceivedDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "ArtReceivedDate"
      .ColumnName = "ART_RECEIVED_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Art Received"
      .Description = "This value property displays the date the art was received."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'CopyReceivedDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "CopyReceivedDate"
      .ColumnName = "COPY_RECEIVED_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Copy Received"
      .Description = "This value property displays the date the copy was received."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'CameraReadyReceivedDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "CameraReadyReceivedDate"
      .ColumnName = "CAMERA_READY_RECEIVED_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Camera Ready Material Received"
      .Description = "This value property displays the date the 'Camera Ready' was received."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'DigitalFileReceivedDate
    mPropInfo = New DateValuePropertyInfo()
    With CType(mPropInfo, DateValuePropertyInfo)
      .Name = "DigitalFileReceivedDate"
      .ColumnName = "DIGITAL_FILE_RECEIVED_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Digital File Received"
      .Description = "This value property displays the date the Digital File was received."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    oSchema.Add(mPropInfo)

    'Description
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "Description"
      .ColumnName = "DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Description"
      .Description = "This value property displays the description."
      .IsValueType = True
      ' Description is required, one of the few free-text strings in this schema that is,
      ' alongside AddedBy.
      .IsRequired = True
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    oSchema.Add(mPropInfo)

    'ColorKeyComments
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "ColorKeyComments"
      .ColumnName = "COLOR_KEY_COMMENTS"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Color Key Comments"
      .Description = "This value property displays additional comments related to the color to be used in the ad."
      .IsValueType = True
      .MaxLength = 100
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "COMMENTS_SHORT"
    End With
    oSchema.Add(mPropInfo)

    'AdvText
    mPropInfo = New StringValuePropertyInfo()
    With CType(mPropInfo, StringValuePropertyInfo)
      .Name = "AdvText"
      .ColumnName = "ADVERTISEMENT_TEXT"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Advertising Text"
      .Description = "This value property displays the Advertising text"
      .IsValueType = True
      ' Holds up to 2000 characters, the longest string limit in the schema, typed COMMENTS_LONG.
      .MaxLength = 2000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "COMMENTS_LONG"
    End With
    oSchema.Add(mPropInfo)

    'Advertisement Type Code
    mPropInfo = New CodePropertyInfo()
    ' Code properties use the CodeProperty kind and the AppCode type rather than a primitive. The
    ' two CodeParameters select the lookup list by Type within the ADV subsystem.
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "AdvertisementTypeCode"
      .ColumnName = "ADVERTISEMENT_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Advertisement Type"
      .Description = "This code property displays a list of Advertisement Type codes."
      ' Advertisement type is the only code property marked required. It is also the only code
      ' property offered for advanced search.
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = AccessModifiers.Public
      ' Each code property adds the Type parameter first and Subsystem second, except ColorKeyCode
      ' and PageOrientationCode, which add Subsystem first. Each parameter carries its own name.
      .Parameters.Add(New CodeParameter("Type", "ADVERTISEMENT_TYPE", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    oSchema.Add(mPropInfo)

    'AdCategoryCode
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "AdCategoryCode"
      .ColumnName = "AD_CATEGORY_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Category"
      .Description = "This code property displays a list of Ad Category codes."
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "AD_CATEGORY", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    oSchema.Add(mPropInfo)

    'MaterialTypeCode
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "MaterialTypeCode"
      .ColumnName = "MATERIAL_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Material Type"
      .Description = "This code property displays a list of Material Type codes."
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "MATERIAL_TYPE", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    oSchema.Add(mPropInfo)

    'PcMac
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "PcMacCode"
      .ColumnName = "PC_MAC_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "PC or MAC"
      .Description = "This code property displays a list of PC Mac Codes."
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "PC_MAC", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    oSchema.Add(mPropInfo)

    'ApplicationTypeCode
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "ApplicationTypeCode"
      .ColumnName = "APPLICATION_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Application Type"
      .Description = "This code property displays a list of Application Type codes."
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "APPLICATION_TYPE", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    oSchema.Add(mPropInfo)

    'FileTypeCode
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "FileTypeCode"
      .ColumnName = "FILE_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Graphic File Format"
      .Description = "This code property displays a list of File Type codes."
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    oSchema.Add(mPropInfo)

    'UnitCode
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "UnitCode"
      .ColumnName = "UNIT_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Unit"
      .Description = "This code property displays a list of Unit Type codes."
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "UNIT", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    oSchema.Add(mPropInfo)

    'MediaSectionCode
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "MediaSectionCode"
      .ColumnName = "MEDIA_SECTION_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Section"
      .Description = "This code property displays a list of Media Section codes."
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "MEDIA_SECTION", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    oSchema.Add(mPropInfo)

    'ColorKeyCode
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "ColorKeyCode"
      .ColumnName = "COLOR_KEY_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Color Key"
      .Description = "This code property displays list of Color Key Codes."
      .AccessModifier = AccessModifiers.Public
      ' Subsystem is added before Type in this block and in PageOrientationCode, the reverse of
      ' the code properties above.
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      .Parameters.Add(New CodeParameter("Type", "COLOR_KEY", False))
    End With
    oSchema.Add(mPropInfo)

    'PageOrientationCode
    mPropInfo = New CodePropertyInfo()
    With CType(mPropInfo, CodePropertyInfo)
      .Name = "PageOrientationCode"
      .ColumnName = "PAGE_ORIENTATION_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Page Orientation"
      .Description = "This code property displays a list of Page Orientation Codes."
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      .Parameters.Add(New CodeParameter("Type", "PAGE_ORIENTATION", False))
    End With
    oSchema.Add(mPropInfo)

    'Advertisement Contacts
    mPropInfo = New ListPropertyInfo()
    ' Child lists have no ColumnName and are linked through Relationship pairs instead. Here the
    ' advertisement's AdvertisementId is paired with the child's AdvertisementId, flagged with
    ' ToChild propagation.
    With CType(mPropInfo, ListPropertyInfo)
      .Name = "Contacts"
      .Type = GetType(API.AdvertisingInfo.IAdvertisementContacts)
      .PropertyType = PropertyTypeEnum.ChildList
      .Caption = ""
      .Description = "This list property displays the contacts."
      ' IsValueType is False for every list property and True for every data and code property,
      ' which separates the two groups in this schema.
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.AdvertisingInfo.IAdvertisementContacts)
      .Relationship.MinOccurs = 0
      ' Contacts, Files and OrderAdvertisingDetails set MaxOccurs to 0 and declare the collection
      ' interface as the property type. The text and customer properties set MaxOccurs to 1 and
      ' declare a single-item interface.
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("AdvertisementId", "AdvertisementId", True, ValuePropogationFlags.ToChild))
      ' Contacts, Files and AdvertisementText are OneToMany. The order details and all four
      ' customer lookups are ManyToOne.
      .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'Advertisement Files
    mPropInfo = New ListPropertyInfo()
    With CType(mPropInfo, ListPropertyInfo)
      .Name = "Files"
      .Type = GetType(API.AdvertisingInfo.IAdvertisementFiles)
      .PropertyType = PropertyTypeEnum.ChildList
      .Caption = ""
      .Description = "This list property displays the files."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.AdvertisingInfo.IAdvertisementFiles)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("AdvertisementId", "AdvertisementId", True, ValuePropogationFlags.ToChild))
      .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'AdvertisementText
    mPropInfo = New ListPropertyInfo()
    With CType(mPropInfo, ListPropertyInfo)
      .Name = "AdvertisementText"
      ' Type names the single-item interface IAdvertisementText, while the relationship targets
      ' the list interface IAdvertisementTextList, matching MaxOccurs 1.
      .Type = GetType(API.AdvertisingInfo.IAdvertisementText)
      .PropertyType = PropertyTypeEnum.ChildList
      ' Unlike Contacts, Files and OrderAdvertisingDetails, this list carries a non-empty caption.
      .Caption = "Advertisement Text"
      .Description = "This list property displays the Advertisement text."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.AdvertisingInfo.IAdvertisementTextList)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("AdvertisementId", "AdvertisementId", True, ValuePropogationFlags.ToChild))
      .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'OrderAdvertisingDetails
    mPropInfo = New ListPropertyInfo()
    With CType(mPropInfo, ListPropertyInfo)
      .Name = "OrderAdvertisingDetails"
      ' This list reaches into the OrderInfo namespace, so the advertisement schema depends on the
      ' order advertising detail interfaces as well as its own.
      .Type = GetType(API.OrderInfo.IOrderAdvertisingDetails)
      .PropertyType = PropertyTypeEnum.ChildList
      .Caption = ""
      .Description = "This list property displays the advertising order details."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderAdvertisingDetails)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("AdvertisementId", "AdvertisementId", True, ValuePropogationFlags.ToChild))
      ' Joined on AdvertisementId like the lists above, but recorded as ManyToOne instead of
      ' OneToMany.
      .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'Advertiser Customer Info
    mPropInfo = New ListPropertyInfo()
    With CType(mPropInfo, ListPropertyInfo)
      .Name = "AdvertisingCustomerInfo"
      .Type = GetType(API.AdvertisingInfo.IAdvertisingCustomer)
      .PropertyType = PropertyTypeEnum.ChildList
      .Caption = "Advertising Customer"
      .Description = "This list property displays the advertisor customer Information."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.AdvertisingInfo.IAdvertisingCustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' Two pairs form a composite match: AdvertiserMasterCustomerId to MasterCustomerId, and
      ' AdvertiserSubCustomerId to SubCustomerId. Both source columns are required above.
      .Relationship.Add(New RelationshipPair("AdvertiserMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ToChild))
      .Relationship.Add(New RelationshipPair("AdvertiserSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ToChild))
      .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'agency Customer Info
    mPropInfo = New ListPropertyInfo()
    With CType(mPropInfo, ListPropertyInfo)
      .Name = "AdvertisingAgencyCustomerInfo"
      .Type = GetType(API.AdvertisingInfo.IAdvertisingAgencyCustomer)
      .PropertyType = PropertyTypeEnum.ChildList
      .Caption = "Advertising Agency Customer"
      .Description = "This list property displays the advertisor agency customer Information."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.AdvertisingInfo.IAdvertisingAgencyCustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' Same composite shape as the advertiser lookup, built on the agency ID columns, which are
      ' optional.
      .Relationship.Add(New RelationshipPair("AgencyMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ToChild))
      .Relationship.Add(New RelationshipPair("AgencySubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ToChild))
      .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'Advertiser Customer Info
    mPropInfo = New ListPropertyInfo()
    With CType(mPropInfo, ListPropertyInfo)
      .Name = "AdvertiserInfo"
      ' AdvertiserInfo uses the same key pairs as AdvertisingCustomerInfo but targets the general
      ' ICustomers collection instead of IAdvertisingCustomers, giving two views of one
      ' advertiser.
      .Type = GetType(API.CustomerInfo.ICustomer)
      .PropertyType = PropertyTypeEnum.ChildList
      .Caption = "Advertiser"
      .Description = "This list property displays the customer information for the Advertiser."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("AdvertiserMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ToChild))
      .Relationship.Add(New RelationshipPair("AdvertiserSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ToChild))
      .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'Agency Customer Info
    mPropInfo = New ListPropertyInfo()
    With CType(mPropInfo, ListPropertyInfo)
      .Name = "AgencyInfo"
      ' AgencyInfo mirrors AdvertiserInfo against ICustomers, keyed on the agency columns instead
      ' of the advertiser columns.
      .Type = GetType(API.CustomerInfo.ICustomer)
      .PropertyType = PropertyTypeEnum.ChildList
      .Caption = "Agency Info"
      .Description = "This list property displays the customer information for the Agency."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("AgencyMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ToChild))
      .Relationship.Add(New RelationshipPair("AgencySubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ToChild))
      .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'IsAdvertisementFileDeleteRequired
    mPropInfo = New BooleanValuePropertyInfo()
    With CType(mPropInfo, BooleanValuePropertyInfo)
      ' IsAdvertisementFileDeleteRequired and HasAgency are the only data properties with no
      ' ColumnName. Their descriptions call them transient, and neither sets a DefaultValue or a
      ' TypeRef.
      .Name = "IsAdvertisementFileDeleteRequired"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = ""
      .Description = "This transient property displays whether advertisement files are to be deleted."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    'HasAgency
    mPropInfo = New BooleanValuePropertyInfo()
    With CType(mPropInfo, BooleanValuePropertyInfo)
      .Name = "HasAgency"
      ' HasAgency sits beside the optional agency ID columns. Its value is not derived anywhere in
      ' this class.
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Has Agency"
      .Description = "This transient property returns true if agency is defined for the advertisement."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
    End With
    oSchema.Add(mPropInfo)

    ' The schema is handed to Schemas only after every property has been added to it.
    Schemas.Add(oSchema)
  End Sub
#End Region

  ''' <summary>
  ''' Returns binding metadata for the item type rather than for the collection. It resolves the
  ''' concrete IAdvertisement type through App and calls that type's public static
  ''' PropertyDescriptors when one exists, falling back to the standard TypeDescriptor view.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim rType As Type, mi As System.Reflection.MethodInfo
    ' The same interface-to-type lookup as InitializeClass, repeated here because a Shared method
    ' cannot read the instance field _ItemType.
    rType = App.GetAPITypeForInterface(GetType(API.AdvertisingInfo.IAdvertisement))
    ' FlattenHierarchy lets GetMethod find a public static PropertyDescriptors declared on a base
    ' class of the item type. Because the lookup is by name only, more than one such public static
    ' overload would raise AmbiguousMatchException.
    mi = rType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or _
                                                Reflection.BindingFlags.FlattenHierarchy)
    If mi Is Nothing Then
      ' Without such a method, the reflected properties of the concrete item type are returned.
      Return TypeDescriptor.GetProperties(rType)
    End If
    ' Static invocation with Nothing as the target and no arguments, so the method found must be
    ' parameterless. Its result is cast to PropertyDescriptorCollection.
    Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
  End Function

End Class
End Namespace
