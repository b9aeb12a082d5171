' Defines the typed collection of customer certification records, together with the table schema
' that maps each field to a CUS_CERTIFICATION column. InitializeClass resolves the list and item
' types from their interfaces, and InitializeSchema then uses the list interface name to build the
' schema, so it depends on that earlier setup. Fill loads records by the five key values through
' the shared Filter before it calls the base Fill. The Add, AddNew, CreateNew and Remove methods
' wrap the base collection methods with ICustomerCertification types. PropertyDescriptors hands
' descriptor lookup to the resolved item type.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo

<Serializable(), _
 ListBindable(True), _
 Bindable(True), _
 Description("A collection of CustomerCertification objects.")> _
Public Class CustomerCertifications
	Inherits BusinessObjectCollection
	Implements ICustomerCertifications

#Region " Factory Methods "

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Class Initialization "

	''' <summary>
	''' Keeps any name already set and only falls back to "CustomerCertifications" when the name is
	''' empty.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		If Me.Name.Length = 0 Then Me.Name = "CustomerCertifications"
		Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
		Me._ListInterface = GetType(ICustomerCertifications)
		' The concrete list and item types come from the App interface-to-type lookup, so a
		' different registered implementation changes what this collection creates.
		Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(ICustomerCertification)
		Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
	End Sub

#End Region

#Region " Default Item Property "

	''' <summary>
	''' An index outside 0 to Count-1 returns Nothing instead of throwing, so callers must check for
	''' Nothing. For example, with 3 items, both index 3 and index -1 give Nothing.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerCertification _
	 Implements ICustomerCertifications.Item
		Get
			If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
				Return CType(MyBase.Item(nIndex), ICustomerCertification)
			Else
				Return Nothing
			End If
		End Get
	End Property

#End Region

#Region " Public Methods "

	''' <summary>
	''' The five arguments are the schema's key fields, KeyPosition 1 to 5, so a call selects by the
	''' full key.
	''' </summary>
	Public Overridable Overloads Sub Fill( _
	 ByVal MasterCustomerId As String, _
	 ByVal SubCustomerId As Integer, _
	 ByVal CertificationCode As String, _
	 ByVal CertificationDate As Date, _
	 ByVal OrganizationId As String _
	 )

		' Reset clears the conditions from any earlier Fill, so they do not add to the new ones.
		Filter.Reset()
		Filter.Add("MasterCustomerId", MasterCustomerId)
		' The filter takes string values, so the integer is converted to text; for example,
		' SubCustomerId 0 becomes "0".
		Filter.Add("SubCustomerId", CStr(SubCustomerId))
		Filter.Add("CertificationCode", CertificationCode)
		' CStr on a Date uses the current culture's format and drops the time part when it is
		' midnight, so the filter text depends on the culture settings.
		Filter.Add("CertificationDate", CStr(CertificationDate))
		Filter.Add("OrganizationId", OrganizationId)
		' The parameterless base Fill is called last, after the filter is fully built.
		Fill()
	End Sub

	''' <summary>
	''' The index is computed as Count - 1 after the base Add runs; adding to an empty collection
	''' returns 0.
	''' </summary>
	Public Shadows Function Add(ByVal Item As ICustomerCertification) As Integer _
	 Implements ICustomerCertifications.Add
		MyBase.Add(CType(Item, IBusinessObject))
		Return MyBase.Count - 1
	End Function

	Public Shadows Function AddNew() As ICustomerCertification _
	 Implements ICustomerCertifications.AddNew
		Return CType(MyBase.AddNew, ICustomerCertification)
	End Function

	''' <summary>
	''' Unlike AddNew, this builds the item through BaseCreateNew and marks it new itself.
	''' </summary>
	Public Overloads Function CreateNew() As ICustomerCertification _
	 Implements ICustomerCertifications.CreateNew
		Dim item As IBusinessObject = MyBase.BaseCreateNew()
		' Sets the item's IsNewObjectFlag before it is returned, so the object is marked as new.
		item.IsNewObjectFlag = True
		Return CType(item, ICustomerCertification)
	End Function

	Public Shadows Sub Remove(ByVal Item As ICustomerCertification) _
	 Implements ICustomerCertifications.Remove
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

#End Region

#Region " Schema "

	''' <summary>
	''' Builds one schema holding every field definition and registers it in Schemas at the end. The
	''' Add order does not set key order; KeyPosition does.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim sp As StringValuePropertyInfo
		Dim dp As DateValuePropertyInfo
		Dim cp As CodePropertyInfo
		Dim schema As ISchema = New Schema()
		' Uses _ListInterface, which InitializeClass must already have set; if it were Nothing,
		' reading FullName would throw.
		schema.Name = _ListInterface.FullName
		schema.ItemCaption = "Customer Certification"
		schema.TableName = "CUS_CERTIFICATION"
		schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim p As StringValuePropertyInfo
		Dim d As DateValuePropertyInfo
		Dim i As IntegerValuePropertyInfo
		Dim l As LongValuePropertyInfo

		' Key field 1. Its maximum length comes from the runtime CustomerIDLength parameter, not a
		' fixed number, and it is declared as upper case and left-padded with "0".
		p = New StringValuePropertyInfo
		With p
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Customer ID"
			.Description = "This value property displays the customer ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 1
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "CUSTOMER_ID"
		End With
		schema.Add(p)

		' Key field 2, declared with a range of 0 to 999 and a default of 0.
		i = New IntegerValuePropertyInfo
		With i
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Sub ID"
			.Description = "This value property displays the sub ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "SUB_SEQUENCE"
		End With
		schema.Add(i)
		
		' Key field 4; the CertificationCode code property below is key field 3.
		d = New DateValuePropertyInfo
		With d
			.Name = "CertificationDate"
			.ColumnName = "CERTIFICATION_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Certification Date"
			.Description = "This value property displays the certification date."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 4
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "datetime"
		End With
		schema.Add(d)
		
		' Key field 5, limited to 8 characters and declared as upper case.
		p = New StringValuePropertyInfo
		With p
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Organization"
			.Description = "This value property displays the organization names."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 5
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "ORG"
		End With
		schema.Add(p)
		
		' RecordedDate and Comments are optional, since they do not set IsRequired and have no key
		' position.
		d = New DateValuePropertyInfo
		With d
			.Name = "RecordedDate"
			.ColumnName = "RECORDED_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Recorded"
			.Description = "This value property displays the recorded date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "datetime"
		End With
		schema.Add(d)
		
		p = New StringValuePropertyInfo
		With p
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Comments"
			.Description = "This value property displays any comments."
			.IsValueType = True
			.MaxLength = 120
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "varchar"
		End With
		schema.Add(p)
		
		sp = New StringValuePropertyInfo
		With sp
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True 
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "USER_ID"
		End With
		schema.Add(sp)
		
		dp = New DateValuePropertyInfo
		With dp
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True 
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "datetime"
		End With
		schema.Add(dp)
		
		sp = New StringValuePropertyInfo
		With sp
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True 
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "USER_ID"
		End With
		schema.Add(sp)
		
		dp = New DateValuePropertyInfo
		With dp
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True 
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "datetime"
		End With
		schema.Add(dp)
		
		' MaxValue 999999999999 has 12 digits and fits within a Long.
		l = New LongValuePropertyInfo
		With l
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.AllowAll
			.TypeRef = "CONCURRENCY_ID"
		End With
		schema.Add(l)

		' Key field 3, typed as AppCode. The Subsystem "CUS" and Type "CERTIFICATION" parameters
		' select which code list is used.
		cp = New CodePropertyInfo
		With cp
			.Name = "CertificationCode"
			.ColumnName = "CERTIFICATION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
			.Type = GetType(AppCode)
			.Caption = "Certification"
			.Description = "This code property displays the Certification code."
			.KeyPosition = 3
			.IsRequired = True
			.AccessModifier = AccessModifiers.AllowAll
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "CERTIFICATION", False))
		End With
		schema.Add(cp)

		' Required but not part of the key, and it reads from the "BOARD_TYPE" code list in the
		' same subsystem.
		cp = New CodePropertyInfo
		With cp
			.Name = "BoardTypeCode"
			.ColumnName = "BOARD_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
			.Type = GetType(AppCode)
			.Caption = "Board Type"
			.Description = "This code property displays the Board Type code."
			.IsRequired = True
			.AccessModifier = AccessModifiers.AllowAll
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "BOARD_TYPE", False))
		End With
		schema.Add(cp)
		
		' The schema is added only after all fields are defined, so it is registered complete.
		Me.Schemas.Add(schema)
	End Sub

#End Region

#Region " Property Descriptors "

	''' <summary>
	''' Shared and Shadows, so it hides the base's shared method. It works without an instance by
	''' asking the item type for its descriptors.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

		Dim t As Type = App.GetAPITypeForInterface(GetType(ICustomerCertification))
		' FlattenHierarchy with Public and Static also finds a public shared PropertyDescriptors
		' declared on a base class of the item type.
		Dim mi As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)
		' When the item type has no such method, this falls back to TypeDescriptor, which applies
		' no Bindable filter and no custom order.
		If mi Is Nothing Then
			Return TypeDescriptor.GetProperties(t)
		Else
			' Invoked with no target and no arguments because the method is shared and takes no
			' parameters.
			Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If

	End Function

#End Region

End Class

End Namespace
