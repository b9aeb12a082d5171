' Defines the collection of order VAT tax master items and the schema that maps them to the
' ORD_VAT_TAX_MASTER table. InitializeClass fixes the collection's name and resolves the concrete
' list and item types from their interfaces. InitializeSchema describes each column with its
' limits and key, plus a child list of OrderVATTaxes joined on five shared fields. Typed wrappers
' over the base collection cast results to IOrderVATTaxMaster, and a keyed Fill sets a filter
' before loading. The shared PropertyDescriptors method hands off to the item type's own method
' when that type has one.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces.Attributes
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.CatalogInfo

Namespace OrderInfo

<Serializable(),
 ListBindable(True),
 Bindable(True),
 Description("A collection of Order VAT Tax Master objects")>
		Public Class OrderVATTaxMasters
			Inherits BusinessObjectCollection
			Implements IOrderVATTaxMasters

#Region " Constructors "
			Sub New()
				MyBase.New()
			End Sub

			Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
				MyBase.New(OrgId, OrgUnitId)
			End Sub
			Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
				MyBase.New(Name, ParentObject)
			End Sub
			Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
			context As System.Runtime.Serialization.StreamingContext)
				MyBase.New(info, context)
			End Sub
#End Region

#Region " Initialization of Class "
			''' <summary>
			''' Keeps any non-empty Name and applies the default name only when Name is empty. The
			''' list and item types come from GetAPITypeForInterface, so both interfaces must
			''' resolve to concrete types there.
			''' </summary>
			Protected Overrides Sub InitializeClass()
				If Me.Name.Length = 0 Then
					Me.Name = "OrderVATTaxMasters"
				End If
				CALNENIXNamespace = NamespaceEnum.OrderInfo
				_ListInterface = GetType(IOrderVATTaxMasters)
				_ListType = GetAPITypeForInterface(_ListInterface)
				_ItemInterface = GetType(IOrderVATTaxMaster)
				_ItemType = GetAPITypeForInterface(_ItemInterface)
			End Sub
#End Region

#Region " Overridable Methods "
#Region " Indexed Item Access "
			''' <summary>
			''' Returns Nothing for an index outside 0 to Count-1 instead of throwing. With three
			''' items, index 3 or -1 gives Nothing, so callers must check the result.
			''' </summary>
			Public ReadOnly Property Item(ByVal nIndex As Integer) As IOrderVATTaxMaster Implements IOrderVATTaxMasters.Item
				Get
					If nIndex >= 0 And nIndex < Me.Items.Count Then
						Return CType(MyBase.Item(nIndex), IOrderVATTaxMaster)
					End If
					Return Nothing
				End Get
			End Property
#End Region

#Region " Fill by Key Fields "
			''' <summary>
			''' Loads by key. The filter is reset first so that conditions left from an earlier fill
			''' are not combined with the id, and the id is passed in string form, so 42 becomes
			''' "42".
			''' </summary>
			Public Overridable Overloads Sub Fill(ByVal OrderVATTaxMasterId As Long)
				Me.Filter.Reset()
				Me.Filter.Add("OrderVATTaxMasterId", CStr(OrderVATTaxMasterId))
				Me.Fill()
			End Sub
#End Region

#Region " Add Method "
			''' <summary>
			''' The returned index is computed as Count - 1 after the add, so with two items already
			''' present the result is 2.
			''' </summary>
			Public Overloads Function Add(ByVal Item As IOrderVATTaxMaster) As Integer Implements IOrderVATTaxMasters.Add
				MyBase.Add(Item)
				Return Me.Count - 1
			End Function
#End Region

#Region " AddNew Method "
			Public Overloads Function AddNew() As IOrderVATTaxMaster Implements IOrderVATTaxMasters.AddNew
				Return CType(MyBase.AddNew, IOrderVATTaxMaster)
			End Function
#End Region

#Region " CreateNew Method "
			''' <summary>
			''' Takes the object from BaseCreateNew rather than AddNew and sets IsNewObjectFlag
			''' explicitly before returning it.
			''' </summary>
			Public Overloads Function CreateNew() As IOrderVATTaxMaster Implements IOrderVATTaxMasters.CreateNew
				Dim Result As IBusinessObject = MyBase.BaseCreateNew
				Result.IsNewObjectFlag = True
				Return CType(Result, IOrderVATTaxMaster)
			End Function
#End Region

#Region " Remove Method "
			Public Overloads Sub Remove(ByVal Item As IOrderVATTaxMaster) Implements IOrderVATTaxMasters.Remove
				MyBase.Remove(Item)
			End Sub
#End Region

#Region " Schema Initialization "
			''' <summary>
			''' Builds one Schema describing the table, each column and the child list, and
			''' registers it in Schemas only after every property has been added.
			''' </summary>
			Protected Overrides Sub InitializeSchema()
				Dim rTypeInfo As New Schema
				rTypeInfo.Name = _ListInterface.FullName
				rTypeInfo.ItemCaption = "Order VAT Tax Master"
				rTypeInfo.TableName = "ORD_VAT_TAX_MASTER"
				rTypeInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table


				Dim OrderVATTaxMasterIdPropertyInfo As New LongValuePropertyInfo
				With OrderVATTaxMasterIdPropertyInfo
					.Name = "OrderVATTaxMasterId"
					.ColumnName = "ORD_VAT_TAX_MASTER_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Order VAT Tax Master Id"
					.Description = "This value property displays the order VAT tax master ID."
					.IsValueType = True
					' The key is auto-numbered and read-only on update. KeyPosition 1 makes it the
					' first key field, and it is the field that Fill(Long) filters on.
					.IsAutoNumbered = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.KeyPosition = 1
					' The bounds are twelve nines in each direction, the same limits ConcurrencyId
					' uses below.
					.MinValue = - 999999999999
					.MaxValue = 999999999999
					.AccessModifier = AccessModifiers.ReadWrite
					.TypeRef = "NUMERIC_ID"
				End With
				rTypeInfo.Add(OrderVATTaxMasterIdPropertyInfo)

				Dim OrganizationIdPropertyInfo As New StringValuePropertyInfo
				With OrganizationIdPropertyInfo
					.Name = "OrganizationId"
					.ColumnName = "ORG_ID"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Organization Id"
					.Description = "This value property displays the organization ID."
					.IsValueType = True
					.IsRequired = True
					' Limits organization values to eight characters and forces them to upper
					' case; the organization unit column follows the same rule.
					.MaxLength = 8
					.Capitalization = CapitalizationRuleEnum.Uppercase
					.AccessModifier = AccessModifiers.ReadWrite
					.TypeRef = "ORG"
				End With
				rTypeInfo.Add(OrganizationIdPropertyInfo)

				Dim OrganizationUnitIdPropertyInfo As New StringValuePropertyInfo
				With OrganizationUnitIdPropertyInfo
					.Name = "OrganizationUnitId"
					.ColumnName = "ORG_UNIT_ID"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Organization Unit Id"
					.Description = "This value property displays the organization unit ID."
					.IsValueType = True
					.IsRequired = True
					.MaxLength = 8
					.Capitalization = CapitalizationRuleEnum.Uppercase
					.AccessModifier = AccessModifiers.ReadWrite
					.TypeRef = "ORG"
				End With
				rTypeInfo.Add(OrganizationUnitIdPropertyInfo)

				Dim AddedByPropertyInfo As New StringValuePropertyInfo
				With AddedByPropertyInfo
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Added By"
					.Description = "This value property displays the name of the person who created the record."
					.IsValueType = True
					' Required here, whereas ChangedBy below is optional; both columns allow 20
					' upper-case characters.
					.IsRequired = True
					.MaxLength = 20
					.Capitalization = CapitalizationRuleEnum.Uppercase
					.AccessModifier = AccessModifiers.ReadWrite
					.TypeRef = "USER_ID"
				End With
				rTypeInfo.Add(AddedByPropertyInfo)

				Dim AddedOnPropertyInfo As New DateValuePropertyInfo
				With AddedOnPropertyInfo
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					.Type = GetType(DateTime)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Added On"
					.Description = "This value property displays the date the record was created."
					.IsValueType = True
					.AccessModifier = AccessModifiers.ReadWrite
					.TypeRef = "datetime"
				End With
				rTypeInfo.Add(AddedOnPropertyInfo)

				Dim ChangedByPropertyInfo As New StringValuePropertyInfo
				With ChangedByPropertyInfo
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Changed By"
					.Description = "This value property displays the name of the person who last modified the record."
					.IsValueType = True
					.MaxLength = 20
					.Capitalization = CapitalizationRuleEnum.Uppercase
					.AccessModifier = AccessModifiers.ReadWrite
					.TypeRef = "USER_ID"
				End With
				rTypeInfo.Add(ChangedByPropertyInfo)

				Dim ChangedOnPropertyInfo As New DateValuePropertyInfo
				With ChangedOnPropertyInfo
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(DateTime)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Changed On"
					.Description = "This value property displays the date th record was last modified."
					.IsValueType = True
					.AccessModifier = AccessModifiers.ReadWrite
					.TypeRef = "datetime"
				End With
				rTypeInfo.Add(ChangedOnPropertyInfo)

				Dim ConcurrencyIdPropertyInfo As New LongValuePropertyInfo
				With ConcurrencyIdPropertyInfo
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Concurrency Id"
					.Description = "This value property displays the concurrency ID."
					.IsValueType = True
					.IsRequired = True
					.MinValue = - 999999999999
					.MaxValue = 999999999999
					.AccessModifier = AccessModifiers.ReadWrite
					.TypeRef = "CONCURRENCY_ID"
				End With
				rTypeInfo.Add(ConcurrencyIdPropertyInfo)

				Dim CompanyNumberPropertyInfo As New CodePropertyInfo
				With CompanyNumberPropertyInfo
					.Name = "CompanyNumber"
					.ColumnName = "COMPANY_NUMBER"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
					.Type = GetType(FGLCompanyLookup)
					.Caption = "Company"
					.Description = "This code property displays the Company Number."
					.IsRequired = True
					' CompanyNumber, CountryCode and VATCategoryCode are all required and
					' read-only on update, so none of these three codes can change once the record
					' exists.
					.IsReadOnly.OnUpdate = True
					.AccessModifier = AccessModifiers.ReadWrite
					' Adds a CodeParameter naming ORG_ID for the FGLCompanyLookup code type; the
					' CountryCode property below has no parameter.
					.Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
				End With
				rTypeInfo.Add(CompanyNumberPropertyInfo)

				Dim CountryCodePropertyInfo As New CodePropertyInfo
				With CountryCodePropertyInfo
					.Name = "CountryCode"
					.ColumnName = "COUNTRY_CODE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
					.Type = GetType(CountryCode)
					.Caption = "Country"
					.Description = "This code property displays the Country Code."
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.AccessModifier = AccessModifiers.ReadWrite
				End With
				rTypeInfo.Add(CountryCodePropertyInfo)

				Dim VATCategoryCodePropertyInfo As New CodePropertyInfo
				With VATCategoryCodePropertyInfo
					.Name = "VATCategoryCode"
					.ColumnName = "VAT_CATEGORY_CODE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
					.Type = GetType(AppCode)
					.Caption = "VAT Category"
					.Description = "This code property displays the VAT Category Code."
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.AccessModifier = AccessModifiers.ReadWrite
					' Passes two fixed parameters, Subsystem ORD and TYPE VAT_CATEGORY, to AppCode
					' for this property.
					.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
					.Parameters.Add(New CodeParameter("TYPE", "VAT_CATEGORY", False))
				End With
				rTypeInfo.Add(VATCategoryCodePropertyInfo)

				Dim OrderVATTaxesPropertyInfo As New ListPropertyInfo
				With OrderVATTaxesPropertyInfo
					.Name = "OrderVATTaxes"
					.Type = GetType(IOrderVATTaxes)
					.PropertyType = PropertyTypeEnum.ItemList
					.Caption = "Order VAT Taxes"
					.Description = "This list property displays the order VAT taxes."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(IOrderVATTaxes)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					' Each pair matches a master property to the child property of the same name,
					' with propagation set to Always. The children in OrderVATTaxes are therefore
					' linked through OrganizationId, OrganizationUnitId, CompanyNumber,
					' CountryCode and VATCategoryCode, the same five properties that OrderVATTax
					' exposes.
					.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
					.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
					.Relationship.Add(New RelationshipPair("CompanyNumber", "CompanyNumber", True, ValuePropogationFlags.Always))
					.Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.Always))
					.Relationship.Add(New RelationshipPair("VATCategoryCode", "VATCategoryCode", True, ValuePropogationFlags.Always))
					.Relationship.RelationshipType = RelationshipTypeEnum.Children
					.AccessModifier = AccessModifiers.ReadWrite
				End With
				rTypeInfo.Add(OrderVATTaxesPropertyInfo)

				Schemas.Add(rTypeInfo)
			End Sub
#End Region

#Region " Interface Methods "
			''' <summary>
			''' Finds the concrete type for IOrderVATTaxMaster and looks on it for a public static
			''' PropertyDescriptors method, including inherited ones because of FlattenHierarchy. If
			''' one exists, it is invoked with no instance and no arguments and its result is
			''' returned. Otherwise the descriptors come from TypeDescriptor.GetProperties on that
			''' type.
			''' </summary>
			Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
				Dim BusinessObjectType As Type
				Dim methodInfo As System.Reflection.MethodInfo

				BusinessObjectType = GetAPITypeForInterface(GetType(IOrderVATTaxMaster))
				methodInfo = BusinessObjectType.GetMethod( _
				 "PropertyDescriptors", _
				 BindingFlags.Static Or _
				 BindingFlags.Public Or _
				 BindingFlags.FlattenHierarchy)

				If methodInfo Is Nothing Then
					Return TypeDescriptor.GetProperties(BusinessObjectType)
				Else
					Return CType(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
				End If
			End Function
#End Region


#End Region

End Class

End Namespace
