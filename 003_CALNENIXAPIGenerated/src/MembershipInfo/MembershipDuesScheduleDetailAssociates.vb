' Keeps a typed, bindable list of membership dues schedule detail associate business objects on
' top of BusinessObjectCollection. InitializeClass sets the default name and namespace, then
' resolves the concrete list and item classes from their interfaces at run time. InitializeSchema
' describes each column, the three-part key and two related lists, mapped to table
' MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE. It reads _ListInterface, so it depends on InitializeClass
' having set that field first. The typed Item, Fill, Add, AddNew, CreateNew and Remove members
' cast between the item interface and IBusinessObject and hand the real work to the base
' collection.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace MembershipInfo

''' <summary>
''' A list of <see cref = "MembershipDuesScheduleDetailAssociate">Membership Dues Schedule Detail Associate</see> objects
''' </summary>
''' <remarks>
''' </remarks>
<Serializable(),
 Bindable(True),
 Description("A collection of Membership Dues Schedule Detail Associate objects"),
 ListBindable(True)> _
Public Class MembershipDuesScheduleDetailAssociates
	Inherits BusinessObjectCollection
	Implements IMembershipDuesScheduleDetailAssociates

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes the organization and organization unit identifiers straight to the base; this class
	''' keeps no state of its own.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Passes the collection name and owning object straight to the base constructor.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Has the (SerializationInfo, StreamingContext) signature used by .NET deserialization;
	''' restoring the contents is left entirely to the base class.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

	''' <summary>
	''' Initializes the names and types of this collection and its items.
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Sub InitializeClass()
		' A non-empty Name is kept as it is; only an empty name is replaced with the default.
		If Name.Length = 0 Then
			Name = "MembershipDuesScheduleDetailAssociates"
		End If
		CALNENIXNamespace = NamespaceEnum.MembershipInfo
		_ListInterface = GetType(IMembershipDuesScheduleDetailAssociates)
		' The list and item classes are looked up through App.GetAPITypeForInterface rather than
		' fixed here, so whatever class that call maps to the interface is the one used.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IMembershipDuesScheduleDetailAssociate)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

#Region " Public Interface "

	''' <summary>
	''' Return a reference to the Membership Dues Schedule Detail Associate item at the specified 0-based index
	''' </summary>
	''' <param name="nIndex"></param>
	''' <value></value>
	''' <returns>the Membership Dues Schedule Detail Associate object at nIndex or Nothing if the index is out of range</returns>
	''' <remarks>
	''' </remarks>
	Public Shadows Default ReadOnly Property Item(ByVal nIndex As Integer) As IMembershipDuesScheduleDetailAssociate
		Get
			' Out-of-range indexes give Nothing instead of throwing: with three items, 0 to 2
			' return an item, while -1 or 3 return Nothing.
			If nIndex >= 0 And nIndex < Items.Count Then
				Return Me.Items(nIndex)
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Fills a collection of Membership Dues Schedule Detail Associate objects and loads the Membership Dues Schedule Detail Associate object that has the specified primary key.
	''' </summary>
	''' <param name="ScheduleId"></param>
	''' <param name="BasisFrom"></param>
	''' <param name="AssociateClassCode"></param>
	''' <remarks></remarks>
	Public Overridable Overloads Sub Fill(ByVal ScheduleId As String,
								 ByVal BasisFrom As Decimal,
								 ByVal AssociateClassCode As String
								 ) Implements IMembershipDuesScheduleDetailAssociates.Fill

		' Clears criteria left from any earlier Fill, so only the three key values below restrict
		' this load.
		Filter.Reset()
		Filter.Add("ScheduleId", ScheduleId)
		' CStr formats the decimal with the current culture, so 12.5 can become "12,5" where the
		' comma is the decimal separator.
		Filter.Add("BasisFrom", CStr(BasisFrom))
		Filter.Add("AssociateClassCode", AssociateClassCode)

		' Runs the parameterless Fill after the three key criteria (ScheduleId, BasisFrom,
		' AssociateClassCode) are in place. These match key positions 1 to 3 in the schema.
		Fill()

	End Sub

	''' <summary>
	''' Adds the specified Membership Dues Schedule Detail Associate to the end of the collection.
	''' </summary>
	''' <param name="Item">the Membership Dues Schedule Detail Associate to be added to the collection.</param>
	''' <returns>Returns the index where the Membership Dues Schedule Detail Associate object was added to the collection.</returns>
	''' <remarks></remarks>
	Public Overloads Function Add(ByVal Item As IMembershipDuesScheduleDetailAssociate) As Integer Implements IMembershipDuesScheduleDetailAssociates.Add
		' The cast lets the typed item go through the base Add, which accepts IBusinessObject.
		MyBase.Add(CType(Item, IBusinessObject))
		' The returned index assumes the item was appended at the end. With four items before the
		' call, Count becomes 5 and 4 is returned.
		Return Me.Count - 1
	End Function

	''' <summary>
	''' This factory method creates a new Membership Dues Schedule Detail Associate object, adds it to the collection and returns it to the caller
	''' </summary>
	''' <returns>A reference to the newly added Membership Dues Schedule Detail Associate</returns>
	''' <remarks></remarks>
	Public Shadows Function AddNew() As IMembershipDuesScheduleDetailAssociate Implements IMembershipDuesScheduleDetailAssociates.AddNew
		' DirectCast throws rather than returning Nothing if the object from the base AddNew does
		' not implement the item interface.
		Return DirectCast(MyBase.AddNew, IMembershipDuesScheduleDetailAssociate)
	End Function

	''' <summary>
	''' This factory method creates a new Membership Dues Schedule Detail Associate object, and returns it to the caller (without adding to the collection)
	''' </summary>
	''' <returns>A reference to the newly created Membership Dues Schedule Detail Associate</returns>
	''' <remarks></remarks>
	Public Shadows Function CreateNew() As IMembershipDuesScheduleDetailAssociate Implements IMembershipDuesScheduleDetailAssociates.CreateNew
		Dim NewObject As IBusinessObject = MyBase.BaseCreateNew
		' The item is marked as new here because it is not added to the collection. AddNew in this
		' class sets no such flag.
		NewObject.IsNewObjectFlag = True
		Return DirectCast(NewObject, IMembershipDuesScheduleDetailAssociate)
	End Function

	''' <summary>
	''' Removes the specified Membership Dues Schedule Detail Associate from the collection.
	''' </summary>
	''' <param name="Item">A reference to the Membership Dues Schedule Detail Associate to be removed from the collection.</param>
	''' <remarks></remarks>
	Public Overloads Sub Remove(ByVal Item As IMembershipDuesScheduleDetailAssociate) Implements IMembershipDuesScheduleDetailAssociates.Remove
		' The cast matches the IBusinessObject signature of the base Remove.
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

#End Region

	''' <summary>
	''' This method initializes the business schema and is executed only once per type.
	''' </summary>
	''' <remarks>
	''' The Code Generator derives the code for this method from the specified Schema
	''' </remarks>
	Protected Overrides Sub InitializeSchema()
		Dim oAddedBy As StringValuePropertyInfo
		Dim oAddedOn As DateValuePropertyInfo
		Dim oAssociateClassCode As CodePropertyInfo
		Dim oAssociatesAllowed As IntegerValuePropertyInfo
		Dim oBasisFrom As DecimalValuePropertyInfo
		Dim oCACParentProduct, oCACProductCode As StringValuePropertyInfo
		Dim oCACRateStructure As CodePropertyInfo
		Dim oChangedBy As StringValuePropertyInfo
		Dim oChangedOn As DateValuePropertyInfo
		Dim oConcurrencyId As LongValuePropertyInfo
		Dim oCreateCACOrderLineFlag As BooleanValuePropertyInfo
		Dim oOrganizationId, oOrganizationUnitId As StringValuePropertyInfo

		' The schema is named after the full name of the list interface, so _ListInterface must
		' already be set by InitializeClass.
		Dim oSchema As ISchema = New Schema
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Membership Dues Schedule Detail Associate"
		oSchema.TableName = "MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE"
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim oParentDetail, oProductInfo As ListPropertyInfo

		' ScheduleId, BasisFrom and AssociateClassCode carry KeyPosition 1, 2 and 3, which
		' together form the composite key. Each is also marked read-only on update, so its value
		' is set when the record is inserted and stays fixed afterwards.
		Dim oScheduleId As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oScheduleId
			.Name = "ScheduleId"
			.ColumnName = "SCHEDULE_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Schedule Id"
			.Description = "This value property displays the Schedule ID."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 1
			.MaxLength = 12
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "varchar"
		End With
		CType(oSchema, IPropertyInfoList).Add(oScheduleId)

		oBasisFrom = New DecimalValuePropertyInfo()
		With oBasisFrom
			.Name = "BasisFrom"
			.ColumnName = "BASIS_FROM"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Basis From"
			.Description = "This value property displays the 'Basis From.'"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 2
			' The range gives 13 integer digits and 2 decimal places in either direction, from
			' -9999999999999.99 to 9999999999999.99.
			.MinValue = -9999999999999.99D
			.MaxValue = 9999999999999.99D
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "AMOUNT"
		End With
		CType(oSchema, IPropertyInfoList).Add(oBasisFrom)

		' OrganizationId and OrganizationUnitId are required, upper-cased and limited to 8
		' characters. Neither has a KeyPosition, yet both are used to match ProductInfo.
		oOrganizationId = New StringValuePropertyInfo()
		With oOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Organization Id"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "ORG"
		End With
		CType(oSchema, IPropertyInfoList).Add(oOrganizationId)

		oOrganizationUnitId = New StringValuePropertyInfo()
		With oOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Organization Unit Id"
			.Description = "This value property displays the organization unit ID."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "ORG"
		End With
		CType(oSchema, IPropertyInfoList).Add(oOrganizationUnitId)

		' Required count that defaults to 0 and is limited to the range 0 to 99999.
		oAssociatesAllowed = New IntegerValuePropertyInfo()
		With oAssociatesAllowed
			.Name = "AssociatesAllowed"
			.ColumnName = "ASSOCIATES_ALLOWED"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Number Allowed"
			.Description = "This value property displays the associates allowed."
			.IsValueType = True
			.IsRequired = True
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 99999
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "numeric"
		End With
		CType(oSchema, IPropertyInfoList).Add(oAssociatesAllowed)

		oCreateCACOrderLineFlag = New BooleanValuePropertyInfo()
		With oCreateCACOrderLineFlag
			.Name = "CreateCACOrderLineFlag"
			.ColumnName = "CREATE_CAC_ORDER_LINE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Automatically Create Associate Memberships"
			.Description = "This value property allows for the setting of the Create CAC Order Line flag."
			.IsValueType = True
			' Defaults to False when no value is given.
			.DefaultValue = False
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "YES_NO"
		End With
		CType(oSchema, IPropertyInfoList).Add(oCreateCACOrderLineFlag)

		' CACParentProduct and CACProductCode are optional and up to 24 characters.
		' CACRateStructure and ProductInfo both refer to them.
		oCACParentProduct = New StringValuePropertyInfo()
		With oCACParentProduct
			.Name = "CACParentProduct"
			.ColumnName = "CAC_PARENT_PRODUCT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Member Group"
			.Description = "This value property displays the CAC parent product."
			.IsValueType = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "PRODUCT_CODE"
		End With
		CType(oSchema, IPropertyInfoList).Add(oCACParentProduct)

		oCACProductCode = New StringValuePropertyInfo()
		With oCACProductCode
			.Name = "CACProductCode"
			.ColumnName = "CAC_PRODUCT_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Product Code"
			.Description = "This value property displays the CAC product code."
			.IsValueType = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "PRODUCT_CODE"
		End With
		CType(oSchema, IPropertyInfoList).Add(oCACProductCode)

		oAddedBy = New StringValuePropertyInfo()
		With oAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who first created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "USER_ID"
		End With
		CType(oSchema, IPropertyInfoList).Add(oAddedBy)

		' Date.Today.Date is evaluated when this line runs, so the default is the date the schema
		' was built, not the date an item is created.
		oAddedOn = New DateValuePropertyInfo()
		With oAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Added On"
			.Description = "This value property displays the date the record was created."
			.IsValueType = True
			.IsRequired = True
			' The default is a date only, with the time of day cleared to midnight.
			.DefaultValue = Date.Today.Date
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "datetime"
		End With
		CType(oSchema, IPropertyInfoList).Add(oAddedOn)

		oChangedBy = New StringValuePropertyInfo()
		With oChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "USER_ID"
		End With
		CType(oSchema, IPropertyInfoList).Add(oChangedBy)

		oChangedOn = New DateValuePropertyInfo()
		With oChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "datetime"
		End With
		CType(oSchema, IPropertyInfoList).Add(oChangedOn)

		' Required, defaults to 0, and is limited to a range of plus or minus 999999999999.
		oConcurrencyId = New LongValuePropertyInfo()
		With oConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Concurrency Id"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.IsRequired = True
			.DefaultValue = 0
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.PublicProperty
			.TypeRef = "CONCURRENCY_ID"
		End With
		CType(oSchema, IPropertyInfoList).Add(oConcurrencyId)

		' Code property whose allowed values come from an AppCode lookup. Here the parameter
		' values are literal codes ("ASSOCIATE_CLASS", "MBR") with False as the third argument.
		oAssociateClassCode = New CodePropertyInfo()
		With oAssociateClassCode
			.Name = "AssociateClassCode"
			.ColumnName = "ASSOCIATE_CLASS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Associate Class"
			.Description = "This code property displays the Associate Class code."
			.KeyPosition = 3
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.AccessModifier = AccessModifiers.PublicProperty
			.Parameters.Add(New CodeParameter("Type", "ASSOCIATE_CLASS", False))
			.Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
		End With
		CType(oSchema, IPropertyInfoList).Add(oAssociateClassCode)

		' Unlike AssociateClassCode, these parameters give column names (cac_parent_product,
		' cac_product_code) with True as the third argument. The rate structure lookup is
		' therefore tied to this row's CAC product fields.
		oCACRateStructure = New CodePropertyInfo()
		With oCACRateStructure
			.Name = "CACRateStructure"
			.ColumnName = "CAC_RATE_STRUCTURE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(MemberProductRateStructureList)
			.Caption = "Rate Structure"
			.Description = "This code property displays the CAC Rate Structure code."
			.AccessModifier = AccessModifiers.PublicProperty
			.Parameters.Add(New CodeParameter("parent_product", "cac_parent_product", True))
			.Parameters.Add(New CodeParameter("product_code", "cac_product_code", True))
		End With
		CType(oSchema, IPropertyInfoList).Add(oCACRateStructure)

		' Zero or one IProduct is linked by matching all four pairs. A row with an empty
		' CACParentProduct or CACProductCode still takes part in the same four-field match.
		oProductInfo = New ListPropertyInfo()
		With oProductInfo
			.Name = "ProductInfo"
			.Type = GetType(IProduct)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "ProductInfo"
			.Description = "This list property displays information about the membership product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("CACParentProduct", "ParentProduct"))
			.Relationship.Add(New RelationshipPair("CACProductCode", "ProductCode"))
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.PublicProperty
		End With
		CType(oSchema, IPropertyInfoList).Add(oProductInfo)

		' The link uses only the first two key parts, ScheduleId and BasisFrom. Several associate
		' rows that differ only in AssociateClassCode therefore point to the same parent detail.
		oParentDetail = New ListPropertyInfo()
		With oParentDetail
			.Name = "ParentDetail"
			.Type = GetType(IMembershipDuesScheduleDetail)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "ParentDetail"
			.Description = "This list property displays details about the parent product."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(IMembershipDuesScheduleDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId"))
			.Relationship.Add(New RelationshipPair("BasisFrom", "BasisFrom"))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.PublicProperty
		End With
		CType(oSchema, IPropertyInfoList).Add(oParentDetail)

		' The schema is registered only after every property has been added to it.
		Schemas.Add(oSchema)

	End Sub

#Region "Shared Methods"


	''' <summary>
	''' Used to retrieve the Property Descriptors for the target class.
	''' </summary>
	''' <remarks></remarks>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		Dim PropertyDescriptorMethod As MethodInfo
		' Uses the same interface-to-class lookup as InitializeClass, so the descriptors describe
		' the concrete item class.
		Dim t As Type = App.GetAPITypeForInterface(GetType(IMembershipDuesScheduleDetailAssociate))
		' FlattenHierarchy lets a public shared PropertyDescriptors method declared on a base
		' class of the item class also be found.
		PropertyDescriptorMethod = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

		If PropertyDescriptorMethod Is Nothing Then
			' When no such method exists, it falls back to the standard reflection-based
			' properties of the item class.
			Return TypeDescriptor.GetProperties(t)
		Else
			' The method is shared and takes no arguments, so both the target and the argument
			' list are Nothing. CType throws if the result is not a PropertyDescriptorCollection.
			Return CType(PropertyDescriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If

	End Function


#End Region
End Class

End Namespace
