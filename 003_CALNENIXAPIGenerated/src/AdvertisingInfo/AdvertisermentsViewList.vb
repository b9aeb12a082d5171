' Holds a typed, bindable list of advertisement view records read from the database view
' ADV_ADVERTISERMENTS_VW, on top of the generic BusinessObjectCollection. InitializeClass sets the
' collection's name and namespace, records the list and item interfaces, and resolves each
' interface to a concrete type through Global.App.GetAPITypeForInterface. InitializeSchema then
' describes every column of the view as a property definition and registers that schema; it reads
' _ListInterface, so it relies on InitializeClass having run first. Fill(AdvertisementId) narrows
' loading to one advertisement, and the typed Add, AddNew, CreateNew, Remove and Item members cast
' to and from IAdvertisermentsView. The shared PropertyDescriptors function hands out the item
' type's property descriptors for data binding without needing an instance.
#Region " Imports "

Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces

#End Region

#Region " AdvertisermentsViewList "

Namespace AdvertisingInfo


  ''' <summary>
  ''' Marked serializable and bindable so instances can be serialized and bound as a list to
  ''' designers and grids; the Description attribute text is what such tools show for the class.
  ''' </summary>
  <Serializable()>
  <ComponentModel.ListBindable(True)>
  <ComponentModel.Bindable(True)>
  <ComponentModel.Description("A collection of Advertiserments View objects")>
  Public Class AdvertisermentsViewList
    Inherits BusinessObjectCollection
    Implements API.AdvertisingInfo.IAdvertisermentsViewList

#Region " Constructors "

    ''' <summary>
    ''' Parameterless form leaves all setup to the base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base collection,
    ''' which keeps them for its own use.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the list as a named child of another business object; both arguments go unchanged to
    ''' the base constructor.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This (info, context) signature is the one the runtime's serialization calls to rebuild a
    ''' serialized instance, so it must stay together with the Serializable attribute; it only
    ''' forwards to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Initializations "

    ''' <summary>
    ''' Sets the collection's identity: a default name, the namespace enum value, and the list and
    ''' item interfaces with the concrete types the application maps them to; InitializeSchema and
    ''' PropertyDescriptors depend on these interface settings.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      '*******************************************************
      '* Set the name of the "Schema" of the class
      '* This is normally the same as the class name
      '*******************************************************
      If Name.Length = 0 Then Name = "AdvertisermentsViewList"

      '*******************************************************
      '* If this Business Object exists only on the server 
      '* (ie: no list interface is provided to the GUI or OBA Classes), 
      '* set the CALNENIXNamespace to NamespaceEnum.Server. 
      '* Otherwise, define the CALNENIXNamespace within the
      '* namespace enumeration in InitializeClass
      '*******************************************************
      CALNENIXNamespace = NamespaceEnum.AdvertisingInfo

      '*******************************************************
      '* Set the List interface (the name of itself)
      '*******************************************************
      _ListInterface = GetType(API.AdvertisingInfo.IAdvertisermentsViewList)

      '*******************************************************
      '* Set the type definition of itself
      '*******************************************************
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

      '*******************************************************
      '* Set the item interface
      '*******************************************************
      _ItemInterface = GetType(API.AdvertisingInfo.IAdvertisermentsView)

      '*******************************************************
      '* Set the type definition of the item
      '*******************************************************
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed default indexer; an index outside 0 to Count - 1 yields Nothing rather than an
    ''' exception, so callers must check for Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(nIndex As Integer) As API.AdvertisingInfo.IAdvertisermentsView Implements API.AdvertisingInfo.IAdvertisermentsViewList.Item
      Get
        ' With three items, indexes 0, 1 and 2 reach the base list, while -1 or 3 fall through to
        ' the Nothing return.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return MyBase.Item(nIndex)
        End If

        Return Nothing
      End Get
    End Property

#End Region

#Region " Properties "


#End Region

#Region " Methods "

    ''' <summary>
    ''' Loads only the rows for one advertisement: the filter is reset first so conditions from an
    ''' earlier Fill do not pile up, the Long is converted with CStr because the filter takes string
    ''' values, and the parameterless base Fill then runs with that single condition. For example,
    ''' Fill(42) filters on AdvertisementId = "42".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AdvertisementId As Long)
      Filter.Reset()
      Filter.Add("AdvertisementId", CStr(AdvertisementId))
      Fill()
    End Sub

    ''' <summary>
    ''' Returns the position of the added item as Count - 1 after the base Add, which assumes the
    ''' base appends at the end; adding to an empty list returns 0, and adding to a list of five
    ''' returns 5.
    ''' </summary>
    Public Overloads Function Add(Item As API.AdvertisingInfo.IAdvertisermentsView) As Integer Implements API.AdvertisingInfo.IAdvertisermentsViewList.Add
      MyBase.Add(Item)
      Return Count - 1
    End Function

    ''' <summary>
    ''' Lets the base create and add the item, then casts it to the item interface; DirectCast
    ''' throws InvalidCastException if the base returns an object that does not implement
    ''' IAdvertisermentsView.
    ''' </summary>
    Public Overloads Function AddNew() As API.AdvertisingInfo.IAdvertisermentsView Implements API.AdvertisingInfo.IAdvertisermentsViewList.AddNew
      Return DirectCast(MyBase.AddNew(), API.AdvertisingInfo.IAdvertisermentsView)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew instead of AddNew and sets IsNewObjectFlag on it before
    ''' returning it, so the item is treated as a new object.
    ''' </summary>
    Public Overloads Function CreateNew() As API.AdvertisingInfo.IAdvertisermentsView Implements API.AdvertisingInfo.IAdvertisermentsViewList.CreateNew
      Dim item As IBusinessObject

      item = MyBase.BaseCreateNew()
      ' The flag is set on the IBusinessObject reference before the cast, since the typed
      ' interface is not needed to set it.
      item.IsNewObjectFlag = True
      Return DirectCast(item, API.AdvertisingInfo.IAdvertisermentsView)
    End Function


    ''' <summary>
    ''' Typed wrapper that hands the item to the base Remove unchanged.
    ''' </summary>
    Public Overloads Sub Remove(Item As API.AdvertisingInfo.IAdvertisermentsView) Implements API.AdvertisingInfo.IAdvertisermentsViewList.Remove
      MyBase.Remove(Item)
    End Sub


#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds the single schema for this collection: one property definition per column of the
    ''' view, each naming its property, column, .NET type, caption, limits and type reference, then
    ''' adds the schema to Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema

      '*******************************************************
      '* Create the shema object.  
      '*******************************************************
      oSchema = New Schema()
      ' The schema name is the full name of the list interface, which is only available after
      ' InitializeClass has set _ListInterface.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Advertiserments View"
      '*******************************************************
      '* Set Table Name
      '*******************************************************
      oSchema.TableName = "ADV_ADVERTISERMENTS_VW"
      ' Declares the table name as a database view rather than a table.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

#Region " Property Definitions "

      ' Organization Id
      Dim mOrganizationIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      ' Organization Id is required, at most 8 characters and uppercased; Organization Unit Id
      ' below uses the same limits and type reference.
      With (mOrganizationIdInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      oSchema.Add(mOrganizationIdInfo)

      ' Organization Unit Id
      Dim mOrgUnitIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      With (mOrgUnitIdInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      oSchema.Add(mOrgUnitIdInfo)

      ' Advertisement Id
      Dim mAdvertisementIdInfo As LongValuePropertyInfo = New LongValuePropertyInfo
      ' AdvertisementId is the only property in this schema with a KeyPosition, so it alone
      ' identifies a row; it is also the column that Fill(AdvertisementId) filters on.
      With (mAdvertisementIdInfo)
        .Name = "AdvertisementId"
        .ColumnName = "ADVERTISEMENT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Advertisement Id"
        .Description = "This value property displays the advertisement ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        ' The bounds allow up to twelve digits either way, from -999999999999 to 999999999999,
        ' which fits well inside a Long.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(mAdvertisementIdInfo)

      ' Customer Ad Key Id
      Dim mCustomerAdKeyIDIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      ' Customer Ad Key Id is optional and allows up to 8000 characters; the other varchar text
      ' columns in this schema use the same 8000 limit.
      With (mCustomerAdKeyIDIdInfo)
        .Name = "CustomerAdKeyId"
        .ColumnName = "CUSTOMER_AD_KEY_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Customer Ad Key Id"
        .Description = "This value property displays the Customer Ad Key ID."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(mCustomerAdKeyIDIdInfo)

      ' Active Flag
      Dim mActiveFlagIdInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
      ' Active Flag is the only Boolean property, and new values default to True.
      With (mActiveFlagIdInfo)
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Active Flag"
        .Description = "This value property allows for the setting of the Active flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(mActiveFlagIdInfo)

      ' Ad Search Keyword
      Dim mAdSearchKeywordIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      With (mAdSearchKeywordIdInfo)
        .Name = "AdSearchKeyword"
        .ColumnName = "AD_SEARCH_KEYWORD"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Ad Search Keyword"
        .Description = "This value property displays the Advertising Search keyword."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(mAdSearchKeywordIdInfo)

      ' Ad Tag Line
      Dim mAdTagLineIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      With (mAdTagLineIdInfo)
        .Name = "AdTagLine"
        .ColumnName = "AD_TAG_LINE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Ad Tag Line"
        .Description = "This value property displays the Advertising Tag Line."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(mAdTagLineIdInfo)

      ' Ad Campaign 
      Dim mAdCampaignIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      With (mAdCampaignIdInfo)
        .Name = "AdCampaign"
        .ColumnName = "AD_CAMPAIGN"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Ad Campaign"
        .Description = "This value property displays the advertising campaign."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(mAdCampaignIdInfo)

      ' Advertiser Master Customer Id
      Dim advertiserMasterCustomerIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      ' Advertiser master customer ID is required and uppercased, and its settings call for
      ' left-padding with "0" and no prefix, so with a customer ID length of 8 the value "123"
      ' would be described as "00000123".
      With (advertiserMasterCustomerIdInfo)
        .Name = "AdvertiserMasterCustomerId"
        .ColumnName = "ADVERTISER_MAST_CUST_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Advertiser Master Customer Id"
        .Description = "This value property displays the Advertiser's master customer ID."
        .IsValueType = True
        .IsRequired = True
        ' The maximum length is not fixed here; it is read from the application's runtime
        ' CustomerIDLength parameter when the schema is built and converted with CInt.
        .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.leftpad
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(advertiserMasterCustomerIdInfo)

      ' Advertiser Sub Customer Id
      Dim advertiserSubCustomerIdInfo As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
      ' Advertiser sub customer ID is required and limited to -999 through 999.
      With (advertiserSubCustomerIdInfo)
        .Name = "AdvertiserSubCustomerId"
        .ColumnName = "ADVERTISER_SUB_CUST_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Advertiser Sub Customer Id"
        .Description = "This value property displays the Advertiser's subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(advertiserSubCustomerIdInfo)

      ' Agency Master Customer Id
      Dim agencyMasterCustomerIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      ' Agency master customer ID shares the advertiser ID's padding, casing and length rules but,
      ' unlike it, is not required.
      With (agencyMasterCustomerIdInfo)
        .Name = "AgencyMasterCustomerId"
        .ColumnName = "AGENCY_MAST_CUST_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Agency Master Customer Id"
        .Description = "This value property displays the Agency's master customer ID."
        .IsValueType = True
        .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.leftpad
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(agencyMasterCustomerIdInfo)

      ' Agency Sub Customer Id
      Dim agencySubCustomerIdInfo As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
      ' Agency sub customer ID has the same -999 to 999 range as the advertiser's but is optional.
      With (agencySubCustomerIdInfo)
        .Name = "AgencySubCustomerId"
        .ColumnName = "AGENCY_SUB_CUST_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Agency Sub Customer Id"
        .Description = "This value property displays the Agency's subcustomer ID."
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(agencySubCustomerIdInfo)

      ' Received Date
      Dim receivedDateIdInfo As DateValuePropertyInfo = New DateValuePropertyInfo
      ' Received Date is an optional Date with no range limits set here.
      With (receivedDateIdInfo)
        .Name = "ReceivedDate"
        .ColumnName = "RECEIVED_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Received Date"
        .Description = "This value property displays the received date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(receivedDateIdInfo)

      ' Ad Subject
      Dim adSubjectIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      With (adSubjectIdInfo)
        .Name = "AdSubject"
        .ColumnName = "AD_SUBJECT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Ad Subject"
        .Description = "This value property displays the advertising subject."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(adSubjectIdInfo)

      ' Ad Caption
      Dim adCaptionIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      With (adCaptionIdInfo)
        .Name = "AdCaption"
        .ColumnName = "AD_CAPTION"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Ad Caption"
        .Description = "This value property displays the advertisement's caption."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(adCaptionIdInfo)

      ' File Size
      Dim fileSizeIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      ' File size is held as text of up to 50 characters, not as a number, so no numeric range
      ' applies to it.
      With (fileSizeIdInfo)
        .Name = "FileSize"
        .ColumnName = "FILE_SIZE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "File Size"
        .Description = "This value property displays the size of the advertising digital file."
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(fileSizeIdInfo)

      ' Advertisement Text
      Dim advertisementTextIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      ' Advertisement text is capped at 2000 characters, shorter than the 8000 allowed for the
      ' other free-text columns.
      With (advertisementTextIdInfo)
        .Name = "AdvertisementText"
        .ColumnName = "ADVERTISEMENT_TEXT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Advertisement Text"
        .Description = "This value property displays the text of the advertisement."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "COMMENTS_LONG"
      End With
      oSchema.Add(advertisementTextIdInfo)

      ' Description 
      Dim DescriptionIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      ' The Description column maps to DESCR and shares the 50-character MEDIUM_DESCRIPTION type
      ' reference with File Size.
      With (DescriptionIdInfo)
        .Name = "Description"
        .ColumnName = "DESCR"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Description"
        .Description = "This value property displays a description of the advertisement."
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(DescriptionIdInfo)

      ' Agency Label Name
      Dim AgencyLabelNameIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      With (AgencyLabelNameIdInfo)
        .Name = "AgencyLabelName"
        .ColumnName = "AGENCY_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Agency Label Name"
        .Description = "This value property displays the agency's label name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(AgencyLabelNameIdInfo)

      ' Advertiser Label Name
      Dim AdvertiserLabelNameIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
      With (AdvertiserLabelNameIdInfo)
        .Name = "AdvertiserLabelName"
        .ColumnName = "ADVERTISER_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Advertiser Label Name"
        .Description = "This value property displays the advertiser's label name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(AdvertiserLabelNameIdInfo)

      ' Advertisement Type Code
      Dim AdvertisementTypeCodeIdInfo As CodePropertyInfo = New CodePropertyInfo
      ' Code properties hold AppCode values instead of plain strings; the Type and Subsystem
      ' parameters choose which code list the value belongs to, here ADVERTISEMENT_TYPE within
      ' ADV.
      With (AdvertisementTypeCodeIdInfo)
        .Name = "AdvertisementTypeCode"
        .ColumnName = "ADVERTISEMENT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Advertisement Type Code"
        .Description = "This code property displays the Advertisement Type code."
        ' Advertisement Type Code is the only required code property; the other code properties
        ' below are optional.
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "ADVERTISEMENT_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      End With
      oSchema.Add(AdvertisementTypeCodeIdInfo)

      ' Ad Category Code
      Dim AdCategoryCodeIdInfo As CodePropertyInfo = New CodePropertyInfo
      ' Ad Category, Material Type, Application Type, File Type and Media Section codes follow the
      ' same pattern, each with its own Type parameter and the shared ADV subsystem.
      With (AdCategoryCodeIdInfo)
        .Name = "AdCategoryCode"
        .ColumnName = "AD_CATEGORY_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Ad Category Code"
        .Description = "This value property displays the Ad Category code."
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "AD_CATEGORY", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      End With
      oSchema.Add(AdCategoryCodeIdInfo)

      ' Material Type Code
      Dim MaterialTypeCodeIdInfo As CodePropertyInfo = New CodePropertyInfo
      With (MaterialTypeCodeIdInfo)
        .Name = "MaterialTypeCode"
        .ColumnName = "MATERIAL_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Material Type Code"
        .Description = "This value property displays the Material Type code."
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "MATERIAL_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      End With
      oSchema.Add(MaterialTypeCodeIdInfo)

      ' Application Type Code
      Dim ApplicationTypeCodeIdInfo As CodePropertyInfo = New CodePropertyInfo
      With (ApplicationTypeCodeIdInfo)
        .Name = "ApplicationTypeCode"
        .ColumnName = "APPLICATION_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Application Type Code"
        .Description = "This value property displays the Application Type code."
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "APPLICATION_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      End With
      oSchema.Add(ApplicationTypeCodeIdInfo)

      ' File Type Code
      Dim fileTypeCodeIdInfo As CodePropertyInfo = New CodePropertyInfo
      With (fileTypeCodeIdInfo)
        .Name = "FileTypeCode"
        .ColumnName = "FILE_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "File Type Code"
        .Description = "This value property displays the File Type code."
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      End With
      oSchema.Add(fileTypeCodeIdInfo)

      ' Media Section Code
      Dim mediaSectionCodeIdInfo As CodePropertyInfo = New CodePropertyInfo
      With (mediaSectionCodeIdInfo)
        .Name = "MediaSectionCode"
        .ColumnName = "MEDIA_SECTION_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Media Section Code"
        .Description = "This value property displays the Media Section code."
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "MEDIA_SECTION", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      End With
      oSchema.Add(mediaSectionCodeIdInfo)

      ' Registering the schema is the last step; without it none of the property definitions built
      ' above would be available to the collection.
      Schemas.Add(oSchema)

#End Region

    End Sub

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Shared so binding tools can get the item's properties without an instance: it resolves the
    ''' concrete item type, looks for a public static PropertyDescriptors method on it, and
    ''' otherwise falls back to reflection-based descriptors.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim ItemType As Type
      Dim _PDM As System.Reflection.MethodInfo

      ItemType = Global.App.GetAPITypeForInterface(GetType(API.AdvertisingInfo.IAdvertisermentsView))
      ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method declared
      ' on a base class of the item type, not only on the type itself.
      _PDM = ItemType.GetMethod("PropertyDescriptors",
        BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
      If _PDM Is Nothing Then
        ' When the item type has no such method, TypeDescriptor.GetProperties supplies descriptors
        ' for the type's public properties instead.
        Return TypeDescriptor.GetProperties(ItemType)
      Else
        ' The method is called with no instance and no arguments because it is static, and its
        ' result is cast to PropertyDescriptorCollection.
        Return DirectCast(_PDM.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function


#End Region

  End Class

End Namespace

#End Region
