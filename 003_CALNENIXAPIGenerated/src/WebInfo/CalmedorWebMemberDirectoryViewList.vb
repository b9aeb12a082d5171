' Holds member directory rows read from the CALMEDOR_WEB_MEMBER_DIRECTORY_VW view as a typed,
' list-bindable collection built on BusinessObjectCollection. InitializeClass records the list and
' item interfaces and resolves their concrete types through App. InitializeSchema then describes
' the view's columns, its three-part key and two child list relationships. Fill loads rows by
' putting the three key values into the shared Filter before calling the base Fill. The typed
' members (Item, Add, AddNew, CreateNew, Remove) forward to the base collection and cast results
' to ICalmedorWebMemberDirectoryView.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo

Namespace WebInfo

''' <summary>
''' Collection of member directory entries read from the CALMEDOR_WEB_MEMBER_DIRECTORY_VW view,
''' bindable as a list.
''' </summary>
<Serializable()> _
<DescriptionAttribute("A collection of Calmedor Web Member Directory View objects"), ListBindableAttribute(True), BindableAttribute(True)> _
Public Class CalmedorWebMemberDirectoryViewList 
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryViewList


#Region " Construction "

    ''' <summary>
    ''' Parameterless constructor, leaving all setup to the base class.
    ''' </summary>
    Public Sub New()
		MyBase.New
	End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

	''' <summary>
	''' Creates the list under a name and parent business object, both handled by the base class.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject) 
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor that goes with the Serializable attribute; the base class
	''' restores state from info and context.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) 
		MyBase.New(info, context)
	End Sub

    ''' <summary>
    ''' Sets the type metadata that InitializeSchema and the typed members rely on; InitializeSchema
    ''' reads _ListInterface.FullName, so this must have run first or that line throws.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Assigns a default name only when Name is empty, so a name already set is kept.
        If Name.Length = 0 Then Name = "CalmedorWebMemberDirectoryViewList"
		CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo
        _ListInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryViewList)
		' Concrete list and item types come from App's interface-to-type lookup rather than from
		' GetType(Me), so they follow whatever that mapping returns.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Typed indexer that checks bounds against Items.Count before reading MyBase.Item.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryViewList.Item
		Get
            ' Out-of-range indexes return Nothing instead of throwing; with 3 items, indexes 0 to
            ' 2 return entries while -1 and 3 both return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shadows the base Fill so callers supply the three key values the schema marks as KeyPosition
    ''' 1 to 3.
    ''' </summary>
    Public Overridable Shadows Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal MemberGroup As String) Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryViewList.Fill
        ' Resetting first clears any values from an earlier Fill, so repeated calls filter only on
        ' the latest arguments.
        Filter.Reset()
        Filter.Add("MasterCustomerId", MasterCustomerId)
        Filter.Add("SubCustomerId", SubCustomerId)
        Filter.Add("MemberGroup", MemberGroup)
        ' The base Fill runs the query with the filter built above.
        MyBase.Fill()
    End Sub

    ''' <summary>
    ''' Count - 1 is read after the base Add, so it is the index of the last item; it is the new
    ''' item's position when the base appends at the end.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView) As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryViewList.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    ''' <summary>
    ''' Casts the base AddNew result to the item interface; a result of another type makes CType
    ''' throw InvalidCastException.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryViewList.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this sets IsNewObjectFlag on the object from BaseCreateNew before returning
    ''' it as the item interface.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryViewList.CreateNew
        Dim newObj As IBusinessObject = BaseCreateNew()
        newObj.IsNewObjectFlag = True
        Return CType(newObj, CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView)
    End Function

    ''' <summary>
    ''' Removal is delegated to the base collection.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView) Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryViewList.Remove
        MyBase.Remove(Item)
    End Sub


#End Region


#Region " Schema "

    ''' <summary>
    ''' Builds one schema for the list and registers it at the end; each property info sets name,
    ''' column, type, caption and limits, and the schema is named after the list interface.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
		
		Dim oSchema As ISchema
		Dim LvpropInfo As ListPropertyInfo

		oSchema = New Schema
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Calmedor Web Member Directory View"
		' The schema targets a database view, marked through DatabaseObjectType.
		oSchema.TableName = "CALMEDOR_WEB_MEMBER_DIRECTORY_VW"
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View


		Dim pMasterCustomerId As New StringValuePropertyInfo
		With pMasterCustomerId
			.Name = "MasterCustomerId"
			.ColumnName = "master_customer_id"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Master Customer Id"
			.Description = "Master Customer Id"
			.IsValueType = True
			.IsRequired = True
			' The key is MasterCustomerId (1), SubCustomerId (2) and MemberGroup (3), the same
			' three fields Fill filters on.
			.KeyPosition = 1
			' Maximum length is read from App.ApplicationRuntimeParameters when the schema is
			' built, not fixed here; values are uppercased and padded on the left with "0".
			.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.PaddingDirection = StringPaddingDirectionEnum.left
			.PaddingCharacter = "0"
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "CUSTOMER_ID"
		End With
		oSchema.Add(pMasterCustomerId)


		Dim pSubCustomerId As New IntegerValuePropertyInfo
		With pSubCustomerId
			.Name = "SubCustomerId"
			.ColumnName = "sub_customer_id"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Sub Customer Id"
			.Description = "Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			' SubCustomerId is limited to the range -999 through 999.
			.MinValue = -999 
			.MaxValue = 999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
		End With
		oSchema.Add(pSubCustomerId)


		Dim pFirstName As New StringValuePropertyInfo
		With pFirstName
			.Name = "FirstName"
			.ColumnName = "first_name"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "First Name"
			.Description = "First Name"
			.IsValueType = True
			' The varchar TypeRef fields here use a MaxLength of 8000, while typed fields like
			' LastName use smaller limits such as 60.
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pFirstName)


		Dim pLastName As New StringValuePropertyInfo
		With pLastName
			.Name = "LastName"
			.ColumnName = "last_name"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Last Name"
			.Description = "Last Name"
			.IsValueType = True
			.MaxLength = 60
			.Capitalization = CapitalizationRuleEnum.Propercase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "LAST_NAME"
		End With
		oSchema.Add(pLastName)


		Dim pMiddleName As New StringValuePropertyInfo
		With pMiddleName
			.Name = "MiddleName"
			.ColumnName = "middle_name"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Middle Name"
			.Description = "Middle Name"
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pMiddleName)


		Dim pPrimaryJobTitle As New StringValuePropertyInfo
		With pPrimaryJobTitle
			.Name = "PrimaryJobTitle"
			.ColumnName = "primary_job_title"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Primary Job Title"
			.Description = "Primary Job Title"
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "ADDRESS_LINE"
		End With
		oSchema.Add(pPrimaryJobTitle)


		Dim pPrimaryPhone As New StringValuePropertyInfo
		With pPrimaryPhone
			.Name = "PrimaryPhone"
			.ColumnName = "primary_phone"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Primary Phone"
			.Description = "Primary Phone"
			.IsValueType = True
			.MaxLength = 100
			.ValidationExpression = ""
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pPrimaryPhone)


		Dim pPrimaryFax As New StringValuePropertyInfo
		With pPrimaryFax
			.Name = "PrimaryFax"
			.ColumnName = "primary_fax"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Primary Fax"
			.Description = "Primary Fax"
			.IsValueType = True
			.MaxLength = 100
			.ValidationExpression = ""
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pPrimaryFax)


		Dim pPrimaryEmailAddress As New StringValuePropertyInfo
		With pPrimaryEmailAddress
			.Name = "PrimaryEmailAddress"
			.ColumnName = "primary_email_address"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Primary Email Address"
			.Description = "Primary Email Address"
			.IsValueType = True
			.MaxLength = 100
			.ValidationExpression = "^.+@[\w-]+\.\w+"
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "EMAIL_ADDRESS"
		End With
		oSchema.Add(pPrimaryEmailAddress)


		Dim pPrimaryUrl As New StringValuePropertyInfo
		With pPrimaryUrl
			.Name = "PrimaryUrl"
			.ColumnName = "primary_url"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Primary Url"
			.Description = "Primary Url"
			.IsValueType = True
			.MaxLength = 100
			.ValidationExpression = ""
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pPrimaryUrl)


		Dim pCity As New StringValuePropertyInfo
		With pCity
			.Name = "City"
			.ColumnName = "city"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "City"
			.Description = "City"
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CapitalizationRuleEnum.Propercase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "ADDRESS_CITY"
		End With
		oSchema.Add(pCity)


		Dim pState As New StringValuePropertyInfo
		With pState
			.Name = "State"
			.ColumnName = "state"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "State"
			.Description = "State"
			.IsValueType = True
			.MaxLength = 40
			.Capitalization = CapitalizationRuleEnum.Propercase
			.AccessModifier = AccessModifiers.Public
			' State uses the same TypeRef, MaxLength of 40 and proper-case rule as City.
			.TypeRef = "ADDRESS_CITY"
		End With
		oSchema.Add(pState)


		Dim pPostalCode As New StringValuePropertyInfo
		With pPostalCode
			.Name = "PostalCode"
			.ColumnName = "postal_code"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Postal Code"
			.Description = "Postal Code"
			.IsValueType = True
			.MaxLength = 15
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "POSTAL_CODE"
		End With
		oSchema.Add(pPostalCode)


		Dim pAddressLabel As New StringValuePropertyInfo
		With pAddressLabel
			.Name = "AddressLabel"
			.ColumnName = "address_label"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Address Label"
			.Description = "Address Label"
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pAddressLabel)


		Dim pMemberGroup As New StringValuePropertyInfo
		With pMemberGroup
			.Name = "MemberGroup"
			.ColumnName = "member_group"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Member Group"
			.Description = "Member Group"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pMemberGroup)


		Dim pDescription As New StringValuePropertyInfo
		With pDescription
			.Name = "Description"
			.ColumnName = "descr"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Description"
			.Description = "Description"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pDescription)


		Dim pPostalCodeTrim As New StringValuePropertyInfo
		With pPostalCodeTrim
			.Name = "PostalCodeTrim"
			' Maps to an uppercase column name and sets no MaxLength, unlike PostalCode's 15.
			.ColumnName = "POSTALCODETRIM"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Postal code Trim"
			.Description = ""
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "POSTAL_CODE"
		End With
		oSchema.Add(pPostalCodeTrim)


		' Decimal column with no range or length limits set.
		Dim pDistance As New DecimalValuePropertyInfo
		With pDistance
			.Name = "Distance"
			.ColumnName = "Distance"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Distance"
			.Description = "Distance"
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "POSTAL_CODE"
		End With
		oSchema.Add(pDistance)


		Dim pCompanyName As New StringValuePropertyInfo
		With pCompanyName
			.Name = "CompanyName"
			.ColumnName = "COMPANY_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataValue
			.Caption = "Company Name"
			.Description = "Company Name"
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		oSchema.Add(pCompanyName)


		' A code-valued property: PropertyType is CodeValue and the CountryCode type is bound to
		' the COUNTRY_CODE column under the property name "Country".
		Dim pCountryCode As New CodePropertyInfo
		With pCountryCode
			.Name = "Country"
			.ColumnName = "COUNTRY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeValue
			.Type = GetType(CountryCode)
			.Caption = "Country"
			.Description = "Country"
			.AccessModifier = AccessModifiers.Public
		End With
		oSchema.Add(pCountryCode)


		' Child list of customers linked by MasterCustomerId and SubCustomerId; both pairs use
		' ParentToChild propagation, and MinOccurs and MaxOccurs are both set to zero.
		LvpropInfo = New ListPropertyInfo
		With LvpropInfo
			.Name = "CustomerInfo"
			.Type = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			.PropertyType = PropertyTypeEnum.ListObject
			.Caption = "Customers"
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.Child
			.AccessModifier = AccessModifiers.Public
		End With
		oSchema.Add(LvpropInfo)


		' A fresh ListPropertyInfo is created for the second relationship instead of editing the
		' one already added to the schema.
		LvpropInfo = New ListPropertyInfo
		With LvpropInfo
			.Name = "MembershipGroupInfo"
			.Type = GetType(CALNENIX.API.MembershipInfo.IMembershipGroups)
			.PropertyType = PropertyTypeEnum.ListObject
			.Caption = "Membership Groups"
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipGroups)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Membership groups are linked on MemberGroup alone, with ParentToChild propagation.
			.Relationship.Add(New RelationshipPair("MemberGroup", "MemberGroup", True, ValuePropogationFlags.ParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.Child
			.AccessModifier = AccessModifiers.Public
		End With
		oSchema.Add(LvpropInfo)

        ' Registers the finished schema in the collection's Schemas.
        Schemas.Add(oSchema)

	End Sub

#End Region

#Region "Property Descriptors"

	''' <summary>
	''' Shared lookup of property descriptors for the item type, so binding code can get columns
	''' without an instance of the list.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim methodInfo As System.Reflection.MethodInfo
		Dim interfaceType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView))
		' Searches the concrete item type for a public static PropertyDescriptors method, with
		' FlattenHierarchy so one inherited from a base class is found too.
		methodInfo = interfaceType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
		If methodInfo Is Nothing Then
			' With no such method, falls back to the standard TypeDescriptor properties of the
			' concrete item type.
			Return TypeDescriptor.GetProperties(interfaceType)
		Else
			' Invoked with no target and no arguments because the method is static and takes no
			' parameters; the result is cast to PropertyDescriptorCollection.
			Return CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
	End Function			


#End Region

End Class

End Namespace
