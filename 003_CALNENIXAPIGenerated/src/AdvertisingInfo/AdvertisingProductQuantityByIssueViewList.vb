' Holds a typed, data-bindable list of rows read from the ADV_PRODUCT_QTY_BY_ISSUE_VW database
' view, built on the framework's BusinessObjectCollection. InitializeClass names the list and
' resolves the concrete list and item types from their interfaces through Global.App.
' InitializeSchema describes every column of the view as a property-info entry in one schema, and
' it reads the list interface that InitializeClass stores, so class initialization has to happen
' before the schema is built. Fill narrows the query to one product, issue and supplement through
' the three key columns. The typed Item, Add, AddNew, CreateNew and Remove members wrap base-class
' operations with casts to the item interface, and the shared PropertyDescriptors exposes the item
' type's properties for binding.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AdvertisingInfo


Namespace AdvertisingInfo
''' <summary>
''' Serializable lets the list go through .NET serialization, which uses the deserialization
''' constructor below, while ListBindable and Bindable mark it for list data binding; the
''' Description text is the caption seen in designers and property grids.
''' </summary>
<Global.System.Serializable(), _
 Global.System.ComponentModel.Description("A collection of Advertising Product Quantity By Issue View objects"), _
 Global.System.ComponentModel.ListBindable(True), _
 Global.System.ComponentModel.Bindable(True)> _
Public Class AdvertisingProductQuantityByIssueViewList
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList
#Region "Constructor"

	''' <summary>
	''' The parameterless constructor only calls the base constructor; this type does no setup of
	''' its own here.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The organisation and organisation-unit identifiers go straight to the base constructor
	''' without any checks in this class.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' The name given here reaches the base class, and InitializeClass replaces it with a default
	''' name only when it is still empty.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' This is the standard (SerializationInfo, StreamingContext) deserialization constructor.
	''' Nothing is read here, so any state this class adds would have to be restored by the base
	''' class.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region


	''' <summary>
	''' This hook fills the fields that the rest of the class relies on: InitializeSchema reads
	''' _ListInterface, and the base class receives the resolved list and item types.
	''' </summary>
	Protected Overrides Sub InitializeClass()

		' A name that is already non-empty is kept, so only a list created without a name gets the
		' class name as its default.
		If Me.Name.Length = 0 Then
			Me.Name = "AdvertisingProductQuantityByIssueViewList"
		End If

		' This tags the list with the AdvertisingInfo namespace value from the shared enumeration.
		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
		' InitializeSchema later uses the FullName of this interface as the schema name, so this
		' assignment must come before the schema is built.
		Me._ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList)
		' The concrete list type is not hard-coded here. Global.App maps the interface to an
		' implementing type at run time.
		Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView)
		' The item type is resolved through the same interface-to-type lookup that the shared
		' PropertyDescriptors function uses.
		Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
	End Sub

  ''' <summary>
  ''' This Shadows the base indexer so callers get the item interface without casting. An index
  ''' outside the list returns Nothing instead of raising an error: with 3 items, index 3 or -1
  ''' gives Nothing, so callers must test the result.
  ''' </summary>
  Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView Implements CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList.Item
		Get
			' Both comparisons are always evaluated because And does not short-circuit, but both
			' are plain integer comparisons, so evaluating both has no side effect.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				' DirectCast raises InvalidCastException if a stored item does not implement the
				' item interface. It never converts the item.
				Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView)
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' This loads the rows for one product, issue and supplement. The filter names match the schema
	''' properties that carry KeyPosition 1, 2 and 3, so one call selects by the view's full
	''' three-part key.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal AdvertisingProductId As String, ByVal IssueSeq As Long, ByVal SupplementSeq As Long)
		' The reset clears any criteria left from an earlier Fill, so that a second call with
		' other arguments does not combine with the first.
		Me.Filter.Reset()
		Me.Filter.Add("AdvertisingProductId", AdvertisingProductId)
		' Both sequence numbers are passed as text through CStr: IssueSeq 42 becomes "42", and a
		' SupplementSeq of -1 becomes "-1".
		Me.Filter.Add("IssueSeq", CStr(IssueSeq))
		Me.Filter.Add("SupplementSeq", CStr(SupplementSeq))
		' The base Fill runs the query with the filter built above, and the results are read back
		' through the typed Item indexer.
		MyBase.Fill()
	End Sub

	''' <summary>
	''' The returned index is computed after the add as Count - 1, which is the position of the last
	''' item: a list of 4 becomes 5 items, and the call returns 4.
	''' </summary>
	Public Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView) As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList.Add

		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

  ''' <summary>
  ''' This Shadows the base AddNew and only casts its result to the item interface. Creating and
  ''' adding the item are left to the base class.
  ''' </summary>
  Public Shadows Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView Implements CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList.AddNew
		Return DirectCast(MyBase.AddNew(), CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView)
	End Function

  Public Shadows Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView Implements CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList.CreateNew
		' The base creates an instance of the resolved item type.
		Dim NewObj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
		' The object is flagged as new. Unlike AddNew, nothing in this method puts the object into
		' the list, so a caller who wants it listed must call Add.
		NewObj.IsNewObjectFlag = True
		Return DirectCast(NewObj, CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView)
	End Function

	''' <summary>
	''' Removal goes straight to the base class; this typed overload exists to meet the list
	''' interface.
	''' </summary>
	Public Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList.Remove
		MyBase.Remove(Item)
	End Sub


	''' <summary>
	''' This builds the one schema for the view: one property-info entry per column, and two entries
	''' for values the view does not store. The entries are added in the order written, and the
	''' finished schema is registered at the end.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim Schema As CALNENIX.API.Core.ISchema

		' Each of these variables is reused for several entries. Every block begins with New, so
		' an entry already added to the schema is not changed; dropping one New would overwrite
		' the previous entry's settings.
		Dim pStringvaluepropertyinfo As CALNENIX.API.Core.StringValuePropertyInfo
		Dim pCodepropertyinfo As CALNENIX.API.Core.CodePropertyInfo
		Dim pDatevaluepropertyinfo As CALNENIX.API.Core.DateValuePropertyInfo
		Dim pBooleanvaluepropertyinfo As CALNENIX.API.Core.BooleanValuePropertyInfo
		Dim pLongvaluepropertyinfo As CALNENIX.API.Core.LongValuePropertyInfo
		Dim pDecimalvaluepropertyinfo As CALNENIX.API.Core.DecimalValuePropertyInfo

		' ****************************
		' Schema Definition
		' ****************************
		Schema = New CALNENIX.API.Core.Schema

		' The schema takes the list interface's full name, which is why InitializeClass must have
		' set _ListInterface first.
		Schema.Name = Me._ListInterface.FullName
		Schema.ItemCaption = "Advertising Product Quantity By Issue View"
		Schema.TableName = "ADV_PRODUCT_QTY_BY_ISSUE_VW"
		' The schema is marked as a database view rather than a table, read through TableName.
		Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View


		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdvertisingProductId"
			.ColumnName = "ADV_PRODUCT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Advertising Product Id"
			.Description = "This value property displays the Advertising Product ID."
			.IsValueType = True
			' Key position 1. Together with IssueSeq (2) and SupplementSeq (3), this forms the
			' three-part key that Fill filters on.
			.KeyPosition = 1
			' Plain varchar text columns in this schema use 8000 as their maximum length; named
			' types such as PRODUCT_CODE get tighter limits.
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "MediaDescription"
			.ColumnName = "MEDIA_DESCRIPTION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Media Description"
			.Description = "This value property displays a description of the advertising media."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "ProductCode"
			.ColumnName = "PRODUCT_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Product Code"
			.Description = "This value property displays the product code."
			.IsValueType = True
			' Product code is required and capped at 24 characters under the PRODUCT_CODE type,
			' unlike the open varchar columns above.
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "PRODUCT_CODE"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdTypeCode"
			.ColumnName = "AD_TYPE_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Ad Type Code"
			.Description = "This value property displays the Ad Type code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdTypeDescription"
			.ColumnName = "AD_TYPE_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Ad Type Description"
			.Description = "This value property displays a description of the Ad Type."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdSizeCode"
			.ColumnName = "AD_SIZE_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Ad Size Code"
			.Description = "This value property displays the Ad Size code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdSizeDescription"
			.ColumnName = "AD_SIZE_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Ad Size Description"
			.Description = "This value property displays a description of the Ad Size."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdColorWebmediaCode"
			.ColumnName = "AD_COLOR_WEBMEDIA_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Ad Color Webmedia Code"
			.Description = "This value property displays the Ad Color/Webmedia code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdColorWebmediaDescription"
			.ColumnName = "AD_COLOR_WEBMEDIA_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Ad Color Webmedia Description"
			.Description = "This value property displays a description of the Ad Color/Webmedia code."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pBooleanvaluepropertyinfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With pBooleanvaluepropertyinfo
			.Name = "IsAPremiumPositionProductFlag"
			' The three Is...Flag columns that follow are Boolean properties mapped to the YES_NO
			' type reference. None of them sets a DefaultValue.
			.ColumnName = "IS_A_PREMIUM_POSITION_PRODUCT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Is A Premium Position Product Flag"
			.Description = "This value property allows for the setting of the Premium Position Product flag."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pBooleanvaluepropertyinfo)

		pBooleanvaluepropertyinfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With pBooleanvaluepropertyinfo
			.Name = "IsARestrictedSaleProductFlag"
			.ColumnName = "IS_A_RESTRICTED_SALE_PRODUCT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Is A Restricted Sale Product Flag"
			.Description = "This value property allows for the setting of the Restricted Sale Product flag."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pBooleanvaluepropertyinfo)

		pBooleanvaluepropertyinfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With pBooleanvaluepropertyinfo
			.Name = "IsASurchargeProductFlag"
			.ColumnName = "IS_A_SURCHARGE_PRODUCT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Is A Surcharge Product Flag"
			.Description = "This value property allows for the setting of the Surcharge Product flag."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pBooleanvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "ShortName"
			.ColumnName = "SHORT_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Short Name"
			.Description = "This value property displays the short name of the advertising product."
			.IsValueType = True
			.IsRequired = True
			' Short and long names are required, with limits of 500 and 1000 characters under
			' their own named types.
			.MaxLength = 500
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "LongName"
			.ColumnName = "LONG_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Long Name"
			.Description = "This value property displays the long name of the advertising product."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 1000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "PRODUCT_LONG_DESCRIPTION"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pDatevaluepropertyinfo = New CALNENIX.API.Core.DateValuePropertyInfo
		With pDatevaluepropertyinfo
			.Name = "AvailableDate"
			.ColumnName = "AVAILABLE_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Available Date"
			.Description = "This value property displays the first date the advertising product is available for sale."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pDatevaluepropertyinfo)

		pDatevaluepropertyinfo = New CALNENIX.API.Core.DateValuePropertyInfo
		With pDatevaluepropertyinfo
			.Name = "ExpirationDate"
			.ColumnName = "EXPIRATION_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Expiration Date"
			.Description = "This value property displays the date the advertising product is no longer available."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pDatevaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "ProductStatusDescription"
			.ColumnName = "PRODUCT_STATUS_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Product Status Description"
			.Description = "This value property displays a description of the product's status."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pBooleanvaluepropertyinfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With pBooleanvaluepropertyinfo
			.Name = "ValidFlag"
			.ColumnName = "VALID_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Valid Flag"
			.Description = "This value property allows for the setting of the Valid flag."
			.IsValueType = True
			' Valid flag defaults to False, while the master product flag below defaults to True.
			.DefaultValue = False
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pBooleanvaluepropertyinfo)

		pBooleanvaluepropertyinfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With pBooleanvaluepropertyinfo
			.Name = "MasterProductFlag"
			.ColumnName = "MASTER_PRODUCT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Master Product Flag"
			.Description = "This value property allows for the setting of the Master Product flag."
			.IsValueType = True
			.DefaultValue = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pBooleanvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "ProductTypeDescription"
			.ColumnName = "PRODUCT_TYPE_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Product Type Description"
			.Description = "This value property displays a description of the product type."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "ProductClassDescription"
			.ColumnName = "PRODUCT_CLASS_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Product Class Description"
			.Description = "This value property displays a description of the product class."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "SubProductId"
			.ColumnName = "SUB_PRODUCT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Sub Product Id"
			.Description = "This value property displays the sub product ID."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pLongvaluepropertyinfo = New CALNENIX.API.Core.LongValuePropertyInfo
		With pLongvaluepropertyinfo
			.Name = "IssueSeq"
			.ColumnName = "ISSUE_SEQ"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Issue Seq"
			.Description = "This value property displays the subscription issue sequence."
			.IsValueType = True
			' Key position 2. The issue sequence cannot be negative: its range is 0 to
			' 999999999999.
			.KeyPosition = 2
			.MinValue = 0
			' 999999999999 (twelve nines) is larger than the Integer range, which is why these
			' sequence properties are Long.
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pLongvaluepropertyinfo)

		pLongvaluepropertyinfo = New CALNENIX.API.Core.LongValuePropertyInfo
		With pLongvaluepropertyinfo
			.Name = "SupplementSeq"
			.ColumnName = "SUPPLEMENT_SEQ"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Supplement Seq"
			.Description = "This value property displays the subscription supplement sequence."
			.IsValueType = True
			' Key position 3. Unlike IssueSeq, the supplement sequence may be negative, from
			' -999999999999 to 999999999999.
			.KeyPosition = 3
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pLongvaluepropertyinfo)

		pDatevaluepropertyinfo = New CALNENIX.API.Core.DateValuePropertyInfo
		With pDatevaluepropertyinfo
			.Name = "IssueDate"
			.ColumnName = "ISSUE_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Issue Date"
			.Description = "This value property displays the issue date."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pDatevaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "Description"
			.ColumnName = "DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Description"
			.Description = "This value property displays a description of the issue."
			.IsValueType = True
			.IsRequired = True
			' The issue description is required and limited to 50 characters under
			' MEDIUM_DESCRIPTION.
			.MaxLength = 50
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pDecimalvaluepropertyinfo = New CALNENIX.API.Core.DecimalValuePropertyInfo
		With pDecimalvaluepropertyinfo
			.Name = "Volume"
			.ColumnName = "VOLUME"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Volume"
			.Description = "This value property displays the volume of the issue."
			.IsValueType = True
			.IsRequired = True
			' Volume is a required Decimal kept between -99999 and 99999 inclusive.
			.MinValue = -99999
			.MaxValue = 99999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "numeric"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pDecimalvaluepropertyinfo)

		pDatevaluepropertyinfo = New CALNENIX.API.Core.DateValuePropertyInfo
		With pDatevaluepropertyinfo
			.Name = "FulfillDate"
			.ColumnName = "FULFILL_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Fulfill Date"
			.Description = "This value property displays the fulfill date of the issue."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pDatevaluepropertyinfo)

		pBooleanvaluepropertyinfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With pBooleanvaluepropertyinfo
			.Name = "IsFulfilledFlag"
			.ColumnName = "IS_FULFILLED_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Is Fulfilled Flag"
			.Description = "This value property displays the Fulfilled flag. When checked, indicates that the issue has been fulfilled."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pBooleanvaluepropertyinfo)

		pLongvaluepropertyinfo = New CALNENIX.API.Core.LongValuePropertyInfo
		With pLongvaluepropertyinfo
			.Name = "RestrictedSaleQuantity"
			.ColumnName = "RESTRICTED_SALE_QTY"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Restricted Sale Quantity"
			.Description = "This value property displays the Restricted Sales Quantity."
			.IsValueType = True
			.IsRequired = True
			' Both restricted quantities default to 0 and allow -9999999999 to 9999999999. These
			' ten-digit bounds are past the Integer range, so they need Long.
			.DefaultValue = 0
			.MinValue = -9999999999
			.MaxValue = 9999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pLongvaluepropertyinfo)

		pLongvaluepropertyinfo = New CALNENIX.API.Core.LongValuePropertyInfo
		With pLongvaluepropertyinfo
			.Name = "RestrictedSoldQuantity"
			.ColumnName = "RESTRICTED_SOLD_QTY"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Restricted Sold Quantity"
			.Description = "This value property displays the Restricted Sold Quantity."
			.IsValueType = True
			.IsRequired = True
			.DefaultValue = 0
			.MinValue = -9999999999
			.MaxValue = 9999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pLongvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdPremiumPositionCode"
			.ColumnName = "AD_PREMIUM_POSITION_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Premium Position"
			.Description = "This value property displays the Ad Premium Position code."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		pStringvaluepropertyinfo = New CALNENIX.API.Core.StringValuePropertyInfo
		With pStringvaluepropertyinfo
			.Name = "AdPremiumPositionDescription"
			.ColumnName = "AD_PREMIUM_POSITION_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Premium Position"
			.Description = "This value property displays a description of the Ad Premium Position."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			' This description column uses the SHORT_DESCRIPTION type reference while keeping the
			' 8000-character varchar limit.
			.TypeRef = "SHORT_DESCRIPTION"
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pStringvaluepropertyinfo)

		' Code properties differ from value properties: their type is AppCode, their property type
		' is CodeProperty, and Parameters constrain the code lookup; here the single Type
		' parameter is "MEDIA".
		pCodepropertyinfo = New CALNENIX.API.Core.CodePropertyInfo
		With pCodepropertyinfo
			.Name = "MediaCode"
			.ColumnName = "MEDIA_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Media Code"
			.Description = "This code property displays the media codes."
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "MEDIA", False))
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pCodepropertyinfo)

		pCodepropertyinfo = New CALNENIX.API.Core.CodePropertyInfo
		With pCodepropertyinfo
			.Name = "ProductStatusCode"
			.ColumnName = "PRODUCT_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Product Status Code"
			.Description = "This code property displays the Product Status codes."
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			' Product status codes take two parameters, Type and Subsystem. Product type and class
			' below pair their own Type values with Subsystem "ADV".
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRODUCT_STATUS", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pCodepropertyinfo)

		pCodepropertyinfo = New CALNENIX.API.Core.CodePropertyInfo
		With pCodepropertyinfo
			.Name = "ProductTypeCode"
			.ColumnName = "PRODUCT_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Product Type Code"
			.Description = "This code property displays the Product Type codes."
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRODUCT_TYPE", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ADV", False))
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pCodepropertyinfo)

		pCodepropertyinfo = New CALNENIX.API.Core.CodePropertyInfo
		With pCodepropertyinfo
			.Name = "ProductClassCode"
			.ColumnName = "PRODUCT_CLASS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Product Class Code"
			.Description = "This code property displays the Product Class codes."
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRODUCT_CLASS", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ADV", False))
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pCodepropertyinfo)

		pLongvaluepropertyinfo = New CALNENIX.API.Core.LongValuePropertyInfo
		With pLongvaluepropertyinfo
			' This entry and the next set no ColumnName, and they are the only entries in the
			' schema without one, so neither is mapped to a view column; nothing in this file
			' supplies their values.
			.Name = "RestrictedRemainingForSaleQuantity"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Available For Sale"
			.Description = "This transient property displays the number of restricted advertisements remaining for sale."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pLongvaluepropertyinfo)

		pBooleanvaluepropertyinfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
		With pBooleanvaluepropertyinfo
			' This Boolean entry is also a value property with no column and no DefaultValue.
			.Name = "HasQuantityAvailableForSale"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Available for Sale"
			.Description = "This transient property displays whether the advertisement is still available for sale."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
		End With
		DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(pBooleanvaluepropertyinfo)


		' None of the entries built above take effect until the schema is added to Me.Schemas.
		Me.Schemas.Add(Schema)

	End Sub

	''' <summary>
	''' This shared function returns the property descriptors of the resolved item type, so it works
	''' without a list instance. It first looks for a public static PropertyDescriptors method on
	''' that type, inherited ones included because of FlattenHierarchy, and otherwise falls back to
	''' TypeDescriptor.GetProperties.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
	Dim DescriptorType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView))
	' GetMethod looks the method up by name alone, so it raises AmbiguousMatchException if the
	' item type exposes more than one public static PropertyDescriptors overload.
	Dim DescriptorMethod As System.Reflection.MethodInfo = DescriptorType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
	If DescriptorMethod Is Nothing Then
		' When no such method exists, the standard component-model reflection supplies the
		' descriptors from the type's public properties.
		Return System.ComponentModel.TypeDescriptor.GetProperties(DescriptorType)
	Else
		' The method is invoked with no target object because it is static, and with no arguments,
		' so it must take no parameters. DirectCast raises InvalidCastException if it returns
		' anything other than a PropertyDescriptorCollection.
		Return DirectCast(DescriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
	End If
End Function

End Class
End Namespace
