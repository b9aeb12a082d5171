Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo
Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace ProductInfo

''' <summary>
''' Contains the business logic and indexing information for retrieving and saving T*RACS product social usage records.
''' </summary>
'''
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<DescriptionAttribute("A collection of product social control usage objects")> _
Public Class ProductSocialUsages
		Inherits BusinessObjectCollection
		Implements IProductSocialUsages

	Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Scopes the collection to an organization and organization unit.
	''' </summary>
	Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.new(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Creates the collection with the given name under a parent object. InitializeClass keeps that
	''' name.
	''' </summary>
	Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#Region "Required Initialization Routine"
	'This sub provides a location for initialization code
	'Used by all constructors
	Protected Overrides Sub InitializeClass()
		' The default name is applied only when no name was given, so a name passed in through a
		' constructor survives.
		If Me.Name.Length = 0 Then
			Me.Name = "ProductSocialUsages"
		End If

		'Constructs the schema
		Me.CALNENIXNamespace = NamespaceEnum.ProductInfo

		'Constructs and caches the current type
		'   The following three lines of code are REQUIRED to be in every override of InitializeClass
		_ListInterface = GetType(IProductSocialUsages)
		' The list and item types are resolved from their interfaces, so a registered substitute
		' type is used in place of the generated one.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IProductSocialUsage)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)

	End Sub
#End Region

	' Define routine to make Item return IProductSocialUsage
	Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IProductSocialUsage Implements IProductSocialUsages.Item
		Get
			' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes 0
			' to 2 return items, while -1 and 3 return Nothing. And evaluates both comparisons.
			If nIndex >= 0 And nIndex < Items.Count Then
				' Assigning to Item sets the return value of the getter.
				Item = CType(MyBase.Item(nIndex), IProductSocialUsage)
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public Overridable Overloads Sub Fill(ByVal ProductSocialUsageId As Long)
		' Clears earlier criteria so the fill matches only this id. Without the reset, the old
		' filters would be combined with the new one.
		Filter.Reset()
		' The id is passed to the filter as text, so 42 becomes "42".
		Filter.Add("ProductSocialUsageId", CStr(ProductSocialUsageId))
		Fill()
	End Sub

#Region "Add and Create New Methods"
	Public Shadows Function Add(ByVal Item As IProductSocialUsage) As Integer Implements IProductSocialUsages.Add
		MyBase.Add(Item)
		' Returns Count - 1, the last position. This is the new item's index when the base Add
		' appends; with 3 items already present it returns 3.
		Add = Me.Count - 1
	End Function

	Public Function AddNew() As IProductSocialUsage Implements IProductSocialUsages.AddNew
		Return CType(MyBase.AddNew(), IProductSocialUsage)
	End Function

	Public Function CreateNew() As IProductSocialUsage Implements IProductSocialUsages.CreateNew
		CreateNew = CType(BaseCreateNew(), IProductSocialUsage)
		' The created object is flagged as new, so it is treated as a record that does not yet
		' exist.
		CreateNew.IsNewObjectFlag = True
	End Function

	'You must add a corresponding simple type remove method
	Public Shadows Sub Remove(ByVal Item As IProductSocialUsage)
		MyBase.Remove(Item)
	End Sub
#End Region

	'Build the schema
	Protected Overrides Sub InitializeSchema()
		' create the database schema
		Dim dbsSchema As ISchema = New Schema
		' The schema is named after the list interface's full name, not after the table.
		dbsSchema.Name = _ListInterface.FullName()
		dbsSchema.ItemCaption = ""
		dbsSchema.TableName = "PRODUCT_SOCIAL_CONTROL_USAGE"
		' set default search method
		dbsSchema.UsePrimarySearchGroup = CBool("False")

		dbsSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


		' create the product_social_control_usage_id ValuePropertyInfo object
		Dim vpiProductSocialUsageId As New LongValuePropertyInfo With
			{
				.Name = "ProductSocialUsageId",
				.ColumnName = "PRODUCT_SOCIAL_CONTROL_USAGE_ID",
				.Type = GetType(Long),
				.PropertyType = PropertyTypeEnum.ValueProperty,
				.Caption = "Product Social Control Usage ID",
				.Description = "This value property represents the primary key of Product_Social_Control_Usage table",
				.IsValueType = True,
				.IsAutoNumbered = True,
				.IsNumberGeneratedUpfront = True,
				.IsRequired = True,
				.KeyPosition = 1,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HighestPriority,
				.MinValue = CLng(0),
				.MaxValue = CLng(999999999),
				.AccessModifier = AccessModifiers.FriendAccess,
				.TypeRef = "NUMERIC_ID"
			}
		' This is the only key column (KeyPosition 1). Because it is auto-numbered and generated
		' upfront, the id exists before the row is saved. Its range allows up to 9 digits, 0
		' through 999999999.
		dbsSchema.Add(vpiProductSocialUsageId)

		' create the ProductId ValuePropertyInfo object
		Dim vpiProductId As New LongValuePropertyInfo With
			{
				.Name = "ProductId",
				.ColumnName = "PRODUCT_ID",
				.Type = GetType(Long),
				.PropertyType = PropertyTypeEnum.ValueProperty,
				.Caption = "Product Id",
				.Description = "This value property represents the product id",
				.IsValueType = True,
				.IsRequired = True,
				.MinValue = CLng(0),
				.MaxValue = CLng(999999),
				.AccessModifier = AccessModifiers.FriendAccess,
				.TypeRef = "NUMERIC_ID"
			}
		' Although stored as Long, the allowed range is 0 through 999999, which is at most 6
		' digits.
		dbsSchema.Add(vpiProductId)

		' create the master_customer_id ValuePropertyInfo object
		Dim vpiMasterCustomerId As New StringValuePropertyInfo With
			{
				.Name = "MasterCustomerId",
				.ColumnName = "MASTER_CUSTOMER_ID",
				.Type = GetType(String),
				.PropertyType = PropertyTypeEnum.ValueProperty,
				.Caption = "Customer ID",
				.Description = "This value property represents the customer ID",
				.IsValueType = True,
				.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength),
				.Capitalization = CapitalizationRuleEnum.UpperCase,
				.PaddingDirection = StringPaddingDirectionEnum.Prefix,
				.PaddingCharacter = "0"c,
				.PaddingPrefix = "",
				.AccessModifier = AccessModifiers.FriendAccess,
				.TypeRef = "CUSTOMER_ID"
			}
		' The maximum length comes from runtime parameters, so it can differ between
		' installations. Values are upper-cased and padded on the left with "0".
		dbsSchema.Add(vpiMasterCustomerId)

		' create the sub_customer_id ValuePropertyInfo object
		Dim vpiSubCustomerId As New IntegerValuePropertyInfo With
			{
				.Name = "SubCustomerId",
				.ColumnName = "SUB_CUSTOMER_ID",
				.Type = GetType(Integer),
				.PropertyType = PropertyTypeEnum.ValueProperty,
				.Caption = "Sub Customer ID",
				.Description = "This value property represents sub customer id",
				.IsValueType = True,
				.MinValue = 0,
				.MaxValue = 999,
				.AccessModifier = AccessModifiers.FriendAccess,
				.TypeRef = "SUB_SEQUENCE"
			}
		' The range is 0 through 999 and the column is not marked required, unlike ProductId and
		' the social control type.
		dbsSchema.Add(vpiSubCustomerId)

		' create the added_by ValuePropertyInfo object
		Dim vpiAddedBy As New StringValuePropertyInfo With
			{
				.Name = "AddedBy",
				.ColumnName = "ADDOPER",
				.Type = GetType(String),
				.PropertyType = PropertyTypeEnum.ValueProperty,
				.Caption = "Added By",
				.Description = "This value property represents the user inserting a record",
				.IsValueType = True,
				.MaxLength = 20,
				.Capitalization = CapitalizationRuleEnum.UpperCase,
				.AccessModifier = AccessModifiers.FriendAccess,
				.TypeRef = "USER_ID"
			}
		' Upper-cased and limited to 20 characters.
		dbsSchema.Add(vpiAddedBy)

		' create the added_on ValuePropertyInfo object
		Dim vpiAddedOn As New DateValuePropertyInfo With
			{
				.Name = "AddedOn",
				.ColumnName = "ADDDATE",
				.Type = GetType(Date),
				.PropertyType = PropertyTypeEnum.ValueProperty,
				.Caption = "Add Date",
				.Description = "This value property represents the date when a record is inserted",
				.IsValueType = True,
				.AccessModifier = AccessModifiers.FriendAccess,
				.TypeRef = "datetime"
			}
		dbsSchema.Add(vpiAddedOn)

		' create the social_control_type CodePropertyInfo object
		Dim cpiSocialControlType As New CodePropertyInfo With
			{
				.Name = "SocialControlType",
				.ColumnName = "Social_Control",
				.IsValueType = True,
				.PropertyType = PropertyTypeEnum.CodeProperty,
				.Type = GetType(AppCode),
				.Caption = "Social Control Type",
				.Description = "This code property represents social control type",
				.IsRequired = True,
				.AccessModifier = AccessModifiers.FriendAccess
			}
		' Social control values are drawn from the APP subsystem's PRODUCT_SOCIAL_SHARE code list.
		cpiSocialControlType.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
		' SocialControlTypeString resolves strings through this same list. A value outside it
		' cannot be set through the string property.
		cpiSocialControlType.Parameters.Add(New CodeParameter("Type", "PRODUCT_SOCIAL_SHARE", False))

		' add the code property to the schema
		dbsSchema.Add(cpiSocialControlType)

		' add the schema to the collection
		Schemas.Add(dbsSchema)
	End Sub

#Region "Shared PropertyDescriptors method for the purpose of strong type global UI binding"
	''' <summary>
	''' Provides a shared PropertyDescriptors mehtod for the purpose of strong type global UI binding.
	''' </summary>
	''' <value>PropertyDescriptorCollection</value>
	''' <returns>Returns a PropertyDescriptorCollection used to strongly type data bindings.</returns>
	''' <remarks>This method is used to provide a strong-type binding suitable for the Visual Studio integrated development environment</remarks>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Resolves the current item type from the interface, so a registered subclass can supply
		' its own descriptors.
		Dim TypeIWant As Type = App.GetAPITypeForInterface(GetType(IProductSocialUsage))
		Dim SharedMethodIWant As System.Reflection.MethodInfo
		'get the shared method defined by the subclass (if defined)
		SharedMethodIWant = TypeIWant.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		' The fallback applies only when no such shared method exists on the type or its bases.
		' ProductSocialUsage declares one, so it is used for that type and for types derived from
		' it.
		If SharedMethodIWant Is Nothing Then
			'Despite many attempts to make shared method polymorphism work, requiring this next line
			'to select the proper property collection increases the odds of failure in overridden PropertyDescriptors methods.
			'It is the responsibility of the developer to ensure that properties exist on behalf of this method
			'and its GUI users.  What might be missing from the properties returned by the following line is an extra property
			'residing in the ORM mappings.  If so, then that extra property should be defined/implemented.
			'In any other case, the class and ORM should be in alignment and this final default return is safe and sufficient.
			Return TypeDescriptor.GetProperties(TypeIWant)
		Else
			' The method is invoked as shared and with no arguments, so it must be parameterless.
			' Its result must also be a PropertyDescriptorCollection, or CType throws.
			Return CType(SharedMethodIWant.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function
#End Region
End Class

''' <summary>
''' Defines the public prperties and methods that are used by automatically generated code to support the ORM mapping of the 
''' PRODUCT_SOCIAL_CONTROL_USAGE table to the CALNENIX.API.Generated.ProductInfo.ProductSocialUsage class.
''' </summary>
<Serializable()> _
<DescriptionAttribute("Product Social Usage")> _
Public Class ProductSocialUsage
	Inherits BusinessObject
	Implements IProductSocialUsage
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	'Object Version Schema based constructors
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Links this object to ProductSocialUsages. It must match the collection whose schema defines
	''' these columns.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(ProductSocialUsages)
		End Get
	End Property

	''' <summary>
	''' Gets or sets the value for the ProductSocialUsageId property
	''' </summary>
	''' <value>Long</value>
	''' <returns>Long</returns>
	''' <remarks>This value property represents the primary key for the Product Social Usage object underlying table</remarks>
	Public Overridable Property ProductSocialUsageId() As Long Implements IProductSocialUsage.ProductSocialUsageId
		Get
			' Getter names used in this class must match the Name values in the
			' ProductSocialUsages schema, not the column names.
			Return CLng(Getter("ProductSocialUsageId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ProductSocialUsageId", Value)
		End Set
	End Property

	''' <summary>
	''' Gets or sets the value for the ProductId property
	''' </summary>
	''' <value>Long</value>
	''' <returns>Long</returns>
	''' <remarks>This value property represents product id</remarks>
	Public Overridable Property ProductId() As Long Implements IProductSocialUsage.ProductId
		Get
			Return CLng(Getter("ProductId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ProductId", Value)
		End Set
	End Property

	''' <summary>
	''' Gets or sets the value for the MasterCustomerId property
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>
	''' <remarks>This value property represents the master customer ID</remarks>
	Public Overridable Property MasterCustomerId() As String Implements IProductSocialUsage.MasterCustomerId
		Get
			Return CStr(Getter("MasterCustomerId"))
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' Gets or sets the value for the SubCustomerId property
	''' </summary>
	''' <value>Integer</value>
	''' <returns>Integer</returns>
	''' <remarks>This value property represents sub customer id</remarks>
	Public Overridable Property SubCustomerId() As Integer Implements IProductSocialUsage.SubCustomerId
		Get
			' CInt turns Nothing into 0, which is also a valid sub customer id, so an unset value
			' cannot be told apart from zero.
			Return CInt(Getter("SubCustomerId"))
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' Gets or sets the value for the SocialControlType property
	''' </summary>
	''' <value>ICode</value>
	''' <returns>ICode</returns>
	''' <remarks>This code property represents social control type</remarks>
	Public Overridable Property SocialControlType() As ICode Implements IProductSocialUsage.SocialControlType
		Get
			Return CType(Getter("SocialControlType"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("SocialControlType", Value)
		End Set
	End Property

	''' <summary>
	''' Gets or sets the value for the SocialControlTypeString property
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>
	''' <remarks>This code property represents social control type</remarks>
	Public Property SocialControlTypeString() As String
		Get
			Return CStr(Getter("SocialControlType", True))
		End Get
		Set(ByVal Value As String)
			' SocialControlType must already hold a code object, because its list, the
			' PRODUCT_SOCIAL_SHARE codes, is used to resolve the string.
			SocialControlType = SocialControlType.List(Value).ToCodeObject()
		End Set
	End Property

	''' <summary>
	''' Gets or sets the value for the AddedBy property
	''' </summary>
	''' <value>String</value>
	''' <returns>String</returns>
	''' <remarks>This value property represents the user inserting a record</remarks>
	Public Overridable Property AddedBy() As String Implements IProductSocialUsage.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
		Set(ByVal Value As String)
			' Writable here, unlike AddedOn, so the inserting user can be assigned by application
			' code.
			Setter("AddedBy", Value)
		End Set
	End Property

	''' <summary>
	''' Gets the value for the AddedOn property. 
	''' </summary>
	''' <value>Date</value>
	''' <returns>Returns value of AddedOn</returns>
	''' <remarks>This value property represents the date when a record is inserted</remarks>
	Public Overridable ReadOnly Property AddedOn() As Date Implements IProductSocialUsage.AddedOn
		Get
			' There is no setter, so the insert date cannot be set through this object.
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

#Region "Shared PropertyDescriptors method for the purpose of strong type global UI binding"
	''' <summary>
	''' Provides a shared PropertyDescriptors mehtod for the purpose of strong type global UI binding.
	''' </summary>
	''' <value>PropertyDescriptorCollection</value>
	''' <returns>Returns a PropertyDescriptorCollection used to strongly type data bindings.</returns>
	''' <remarks>This method is used to provide a strong-type binding suitable for the Visual Studio integrated development environment</remarks>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Sort(6) holds 7 names, indexes 0 through 6, one for each mapped property. A new mapped
		' property needs a larger bound.
		Dim Sort(6) As String
		Dim Attr(0) As System.Attribute
		Sort(0) = "ProductSocialUsageId"
		Sort(1) = "ProductId"
		Sort(2) = "MasterCustomerId"
		Sort(3) = "SubCustomerId"
		Sort(4) = "SocialControlType"
		Sort(5) = "AddedBy"
		Sort(6) = "AddedOn"
		Attr(0) = New System.ComponentModel.BindableAttribute(True)
		Dim Cols As PropertyDescriptorCollection

		' Only properties marked Bindable(True) on the resolved type are returned. Listed names
		' without that attribute do not appear.
		Cols = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductSocialUsage)), Attr)

		'sort
		Return Cols.Sort(Sort)
	End Function
#End Region
End Class

End Namespace
