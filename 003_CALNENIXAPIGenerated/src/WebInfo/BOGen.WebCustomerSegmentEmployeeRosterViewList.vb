' Holds a typed, data-bindable list of employee roster rows for a customer segment, read from the
' WEB_CUS_SEGMENT_EMPLOYEE_ROSTER_VW table. When the base collection sets itself up,
' InitializeClass resolves the concrete list and item types through the application's
' interface-to-type lookup, and InitializeSchema describes every column. The typed Fill overload
' loads rows by setting a seven-part filter and then calling the base Fill. The Add, AddNew,
' CreateNew, Remove and Item members cast between the roster interface and IBusinessObject so that
' callers only see the interface. PropertyDescriptors lets list binding discover the item's
' columns without needing an instance.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace WebInfo
''' <summary>
''' The attributes mark the collection as serializable and as a bindable list source for
''' component-model data binding.
''' </summary>
<Serializable()> _
<Description("A collection of Web Customer Segment Employee Roster View objects")> _
<Bindable(True)> _
<ComponentModel.ListBindable(True)> _
Public Class WebCustomerSegmentEmployeeRosterViewList
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterViewList

#Region " Constructors "
	'Default Constructor
	Public Sub New()
		' No setup is done here; naming, types and schema come from the overridden InitializeClass
		' and InitializeSchema.
		MyBase.New()
	End Sub

	'Constructor with parent Organization
	Public Sub New( ByVal OrgId As String, ByVal OrgUnitId As String)
		' Passes the organization and organization unit to the base collection to scope the list
		' to one organization.
		MyBase.new(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Creates the list as a named child of another business object, with both values handed to the
	''' base unchanged.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.new(Name, ParentObject)
	End Sub

	'Serialization Constructor
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' Needed for serialization to rebuild the list from SerializationInfo; all of the work is
		' in the base constructor.
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Interface "

	'Class Code
	Protected Overrides Sub InitializeClass()
		' Only defaults the name when none was given, so a name passed through the (Name,
		' ParentObject) constructor is kept.
		If Me.Name.Length = 0 Then Me.Name = "WebCustomerSegmentEmployeeRosterViewList"
		Me.CALNENIXNamespace = 28
		' The list and item interfaces are fixed, but the concrete types come from the
		' application's lookup, so the implementing classes can be swapped without changing this
		' list.
		Me._ListInterface = GetType(API.WebInfo.IWebCustomerSegmentEmployeeRosterViewList)
		Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(API.WebInfo.IWebCustomerSegmentEmployeeRosterView)
		Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
	End Sub

	''' <summary>
	''' Shadows the base indexer so callers get the roster interface instead of a plain object.
	''' </summary>
	Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebCustomerSegmentEmployeeRosterView Implements API.WebInfo.IWebCustomerSegmentEmployeeRosterViewList.Item
	 Get
	  ' An index outside 0 to Count-1 returns Nothing instead of throwing. With three items, index
	  ' 3 or -1 yields Nothing, so callers must check the result for Nothing.
	  If nIndex >= 0 And nIndex < Me.Items.Count Then
	   Return CType(Me.Items(nIndex), API.WebInfo.IWebCustomerSegmentEmployeeRosterView)
	  Else
	   Return Nothing
	  End If
	 End Get
	End Property

	''' <summary>
	''' Loads the list for one employee within one employer, segment and organization unit. The
	''' filter names match the Name of the seven key columns in InitializeSchema, positions 1 to 7.
	''' </summary>
	Public Overridable Overloads Sub Fill(CustomerSegmentID As Long, OrganizationId As String, OrganizationUnitId As String, EmployerMasterCustomerId As String, EmployerSubCustomerId As Integer, MasterCustomerId As String, SubCustomerId As Integer) Implements API.WebInfo.IWebCustomerSegmentEmployeeRosterViewList.Fill
		' Clears any criteria left from an earlier fill, so each call filters only on the values
		' passed in.
		Me.Filter.Reset()
		Me.Filter.Add("EmployerMasterCustomerId", EmployerMasterCustomerId)
		' Integer and Long keys are added as text; for example, EmployerSubCustomerId 0 becomes
		' the string "0".
		Me.Filter.Add("EmployerSubCustomerId", CStr(EmployerSubCustomerId))
		Me.Filter.Add("MasterCustomerId", MasterCustomerId)
		Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
		Me.Filter.Add("CustomerSegmentID", CStr(CustomerSegmentID))
		Me.Filter.Add("OrganizationId", OrganizationId)
		Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
		' Calls the parameterless base Fill, which runs the query using the filter built above.
		Me.Fill()
	End Sub

	''' <summary>
	''' Returns the position of the added item, worked out after the base add. Adding to a list of
	''' two items makes Count 3 and returns 2.
	''' </summary>
	Public Function Add(ByVal Item As API.WebInfo.IWebCustomerSegmentEmployeeRosterView) As Integer Implements API.WebInfo.IWebCustomerSegmentEmployeeRosterViewList.Add
	 MyBase.Add(CType(Item, IBusinessObject))
	 Return (Me.Count - 1)
	End Function

	''' <summary>
	''' Shadows the base AddNew only to cast the created item to the roster interface.
	''' </summary>
	Public Shadows Function AddNew() As API.WebInfo.IWebCustomerSegmentEmployeeRosterView Implements API.WebInfo.IWebCustomerSegmentEmployeeRosterViewList.AddNew
	 Return CType(MyBase.AddNew(), API.WebInfo.IWebCustomerSegmentEmployeeRosterView)
	End Function

	''' <summary>
	''' Builds an item through the base factory and flags it as new before handing it back. Unlike
	''' AddNew, it does not go through the base AddNew.
	''' </summary>
	Public Function CreateNew() As API.WebInfo.IWebCustomerSegmentEmployeeRosterView Implements API.WebInfo.IWebCustomerSegmentEmployeeRosterViewList.CreateNew
		Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
		' Marks the object as not yet persisted, so later save logic can tell it apart from rows
		' loaded by Fill.
		oItem.IsNewObjectFlag = True
		Return CType(oItem, API.WebInfo.IWebCustomerSegmentEmployeeRosterView)
	End Function

	''' <summary>
	''' Casts back to IBusinessObject so that the base collection's Remove is the one called.
	''' </summary>
	Public Sub Remove(ByVal Item As API.WebInfo.IWebCustomerSegmentEmployeeRosterView) Implements API.WebInfo.IWebCustomerSegmentEmployeeRosterViewList.Remove
	 MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

#End Region

#Region " API "

	''' <summary>
    ''' Shared method for generating list property descriptors
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Shared, so binding code can get column descriptors from the type alone, before any list
		' exists.
		Dim collection As PropertyDescriptorCollection
		' Resolves the same concrete item type that InitializeClass uses, so the descriptors match
		' the objects the list holds.
		Dim itemtype As System.Type = [Global].App.GetAPITypeForInterface(GetType(API.WebInfo.IWebCustomerSegmentEmployeeRosterView))
		' Looks for a public static PropertyDescriptors method on the item type, including one
		' inherited from a base class through FlattenHierarchy.
		Dim smethod As System.Reflection.MethodInfo = itemtype.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
		' When the item type has no such method, the component model's normal reflection over its
		' public properties is used instead.
		If smethod Is Nothing Then
			collection = ComponentModel.TypeDescriptor.GetProperties(itemtype)
		Else
			' The method is static, so it is invoked with no target instance and no arguments, and
			' its result is cast to the descriptor collection.
			collection = CType(smethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
		Return collection
	End Function

#End Region

#Region " Schema "

	''' <summary>
	''' Method for generation of the schema
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' One schema is built per call and registered at the end, so every column must be added
		' before Schemas.Add runs.
		Dim oSchema As ISchema = New Schema
		Dim oProperty As IPropertyInfo

		'Class Schema
		oSchema.Name = Me._ListInterface.FullName
		oSchema.ItemCaption = "Web Customer Segment Employee Roster View"
		oSchema.TableName = "WEB_CUS_SEGMENT_EMPLOYEE_ROSTER_VW"
		' CBool("False") evaluates to False, so primary-search grouping is off for this list.
		oSchema.UsePrimarySearchGroup = CBool("False")
		oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

		' EmployerMasterCustomerId
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "EmployerMasterCustomerId"
			.ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Employer Master Customer Id"
			.Description = "Employer Master Customer Id"
			.IsValueType = True
			' KeyPosition values 1 to 7 set the order of the composite key: segment, organization,
			' organization unit, employer master id, employer sub id, master id, sub id.
			.KeyPosition = 4
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' EmployerSubCustomerId
		'
		oProperty = New IntegerValuePropertyInfo()
		With CType(oProperty, IntegerValuePropertyInfo)
			.Name = "EmployerSubCustomerId"
			.ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Employer Sub Customer Id"
			.Description = "Employer Sub Customer Id"
			.IsValueType = True
			' Employer sub customer id is an Integer key at position 5 and is added to the Fill
			' filter as text.
			.KeyPosition = 5
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' MasterCustomerId
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Master Customer Id"
			.Description = "Master Customer Id"
			.IsValueType = True
			' MasterCustomerId and SubCustomerId are the only two columns marked as required.
			.IsRequired = True
			.KeyPosition = 6
			' The maximum length is not fixed in code. It is read at run time from the
			' application's customer ID length parameter and converted to Integer.
			.MaxLength = CType([Global].App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
			' The capitalization and padding rules set here ask for upper case and left padding
			' with the character "0", with no prefix.
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.All_Upper_Case
			.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Pad_Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "CUSTOMER_ID"
		End With
		oSchema.Add(oProperty)

		' SubCustomerId
		'
		oProperty = New IntegerValuePropertyInfo()
		With CType(oProperty, IntegerValuePropertyInfo)
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Sub Customer Id"
			.Description = "Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			' SubCustomerId is the last of the seven key parts, at position 7.
			.KeyPosition = 7
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "SUB_SEQUENCE"
		End With
		oSchema.Add(oProperty)

		' LastName
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "LastName"
			.ColumnName = "LAST_NAME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Last Name"
			.Description = "Last Name"
			.IsValueType = True
			.MaxLength = 60
			' Last names use a first-letter-upper capitalization rule, while first names set no
			' capitalization rule.
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.First_Upper_Case
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "LAST_NAME"
		End With
		oSchema.Add(oProperty)

		' FirstName
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "FirstName"
			.ColumnName = "FIRST_NAME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "First Name"
			.Description = "First Name"
			.IsValueType = True
			.MaxLength = 40
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' Name
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "Name"
			.ColumnName = "NAME"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Name"
			.Description = "Name"
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' PrimaryEmailAddress
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "PrimaryEmailAddress"
			.ColumnName = "PRIMARY_EMAIL_ADDRESS"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Primary Email Address"
			.Description = "Primary Email Address"
			.IsValueType = True
			.MaxLength = 100
			.ValidationExpression = "^.+@[\w-]+\.\w+"
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "EMAIL_ADDRESS"
		End With
		oSchema.Add(oProperty)

		' PrimaryPhone
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "PrimaryPhone"
			.ColumnName = "PRIMARY_PHONE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Primary Phone"
			.Description = "Primary Phone"
			.IsValueType = True
			.MaxLength = 100
			' Primary phone sets a validation expression with no pattern in it.
			.ValidationExpression = ""
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' PrimaryJobTitle
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "PrimaryJobTitle"
			.ColumnName = "PRIMARY_JOB_TITLE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Primary Job Title"
			.Description = "Primary Job Title"
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "ADDRESS_LINE"
		End With
		oSchema.Add(oProperty)

		' City
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "City"
			.ColumnName = "CITY"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "City"
			.Description = "City"
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.First_Upper_Case
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "ADDRESS_CITY"
		End With
		oSchema.Add(oProperty)

		' State
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "State"
			.ColumnName = "STATE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "State"
			.Description = "State"
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.All_Upper_Case
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "STATE_CODE"
		End With
		oSchema.Add(oProperty)

		' PostalCode
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "PostalCode"
			.ColumnName = "POSTAL_CODE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			' Postal code uses the shorter caption "Postal" for both Caption and Description, with
			' a 15-character limit.
			.Caption = "Postal"
			.Description = "Postal"
			.IsValueType = True
			.MaxLength = 15
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "POSTAL_CODE"
		End With
		oSchema.Add(oProperty)

		' FormattedAddress
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "FormattedAddress"
			.ColumnName = "FORMATTED_ADDRESS"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Formatted Address"
			.Description = "Formatted Address"
			.IsValueType = True
			.MaxLength = 400
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' Status
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "Status"
			.ColumnName = "STATUS"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Status"
			' Status and RelationshipCode have descriptions that say what they hold, not copies of
			' their captions.
			.Description = "Current Membership Status of the Employee"
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' RelationshipCode
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "RelationshipCode"
			.ColumnName = "RELATIONSHIP_CODE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Relationship Code"
			.Description = "Role of the employee in the Company"
			.IsValueType = True
			.MaxLength = 24
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' CountryCode
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "CountryCode"
			.ColumnName = "COUNTRY_CODE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Country Code"
			.Description = "Country Code"
			.IsValueType = True
			' Country code allows up to 5 characters, and its description is stored separately in
			' COUNTRY_DESCR.
			.MaxLength = 5
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' CountryDescription
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "CountryDescription"
			.ColumnName = "COUNTRY_DESCR"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Country Description"
			.Description = "Country Description"
			.IsValueType = True
			.MaxLength = 40
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' CustomerSegmentID
		'
		oProperty = New LongValuePropertyInfo()
		With CType(oProperty, LongValuePropertyInfo)
			.Name = "CustomerSegmentID"
			.ColumnName = "CUS_SEGMENT_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Customer Segment ID"
			.Description = "Customer Segment ID"
			.IsValueType = True
			.KeyPosition = 1
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(oProperty)

		' OrganizationId
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "OrganizationId"
			' Organization columns use lower-case column names, unlike the upper-case names used
			' elsewhere in this schema.
			.ColumnName = "org_id"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Organization Id"
			.Description = "Organization Id"
			.IsValueType = True
			' OrganizationId and OrganizationUnitId are key positions 2 and 3, the same pair the
			' (OrgId, OrgUnitId) constructor passes to the base.
			.KeyPosition = 2
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' OrganizationUnitId
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			.Name = "OrganizationUnitId"
			.ColumnName = "org_unit_id"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Organization Unit Id"
			.Description = "Organization Unit Id"
			.IsValueType = True
			.KeyPosition = 3
			.MaxLength = 8000
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "varchar"
		End With
		oSchema.Add(oProperty)

		' SegmentLinkId1
		'
		oProperty = New StringValuePropertyInfo()
		With CType(oProperty, StringValuePropertyInfo)
			' SegmentLinkId1 sets no MaxLength and no KeyPosition, so it is a plain data column.
			.Name = "SegmentLinkId1"
			.ColumnName = "SEGMENT_LINK_ID1"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
			.Caption = "Segment Link Id1"
			.Description = "Segment_Link_Id1"
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Normal
			.TypeRef = "SHORT_DESCRIPTION"
		End With
		oSchema.Add(oProperty)

		' Registers the finished schema with the collection; the columns exist only after this
		' call.
		Me.Schemas.Add(oSchema)
	End Sub

#End Region

End Class

End Namespace
