' A typed collection of membership count records that maps to the MBR_COUNT table and builds on
' the core business-object collection, whose constructors it passes through unchanged.
' InitializeClass names the collection and resolves the concrete list and item types from their
' interfaces through App, and InitializeSchema then describes every column, key and validation
' range that an item carries. Fill(ProductId, CountDate) replaces the shared Filter with those two
' key values and then runs the parameterless Fill, so any earlier criteria are gone. Add, AddNew,
' CreateNew and Remove wrap the base members and cast to IMembershipCount, and the shared
' PropertyDescriptors reflects on the resolved item type.
Option Strict On
Imports CALNENIX.API.Core

Namespace MembershipInfo
	'----------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' A collection of MembershipCount objects.
	''' </summary>
	<System.Serializable> _
	<System.ComponentModel.Bindable(True)> _
	<System.ComponentModel.Description("A collection of MembershipCount objects.")> _
	<System.ComponentModel.ListBindable(true)> _
	Public Class MembershipCounts
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.MembershipInfo.IMembershipCounts

#Region " Constructors "

		'--------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Default constructor
		''' </summary>
		Public Sub New()
			' Adds nothing to the base default constructor; the name, namespace and types are set
			' later by InitializeClass.
			MyBase.New()
		End Sub
		'
		'--------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Construct a collection by specifying both the Organization and the Organization Unit
		''' </summary>
		''' <param name="OrgId">The three letter unique identifier for the Organization</param>
		''' <param name="OrgUnitId">The five letter unique identifier for the Organizational Unit</param>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' The organization and unit identifiers go to the base unchanged; this class does no
			' checking of their length or case.
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		'
		'--------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Construct a collection by specifying the name and parent object
		''' </summary>
		''' <param name="Name">The name of the tool being constructed</param>
		''' <param name="ParentObject">The parent object that owns the new object being constructed</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			' Name and ParentObject are handed to the base as is; because InitializeClass only
			' defaults the name when it is empty, a non-empty Name given here survives.
			MyBase.New(Name, ParentObject)
		End Sub
		'
		'--------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Construct a collection by deserializing the object for Web Services
		''' </summary>
		''' <param name="info">The serialization information object</param>
		''' <param name="context">The streaming context object</param>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Gives the serialization machinery a way to rebuild this type from SerializationInfo,
			' with all stored state read by the base constructor.
			MyBase.New(info, context)
		End Sub
		'
#End Region

#Region " Public Sub InitializeClass "

		'--------------------------------------------------------------------------------------------------------------
		'
		Protected Overrides Sub InitializeClass()
			' An empty Name falls back to "MembershipCounts", and any non-empty name already set
			' is kept.
			If Me.Name.Length = 0 Then
				Me.Name = "MembershipCounts"
			End If
			' Tags the collection with the MembershipInfo namespace value from the shared
			' enumeration.
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MembershipInfo
			' _ListInterface must be assigned before the next line reads it, and InitializeSchema
			' also uses its FullName as the schema name.
			Me._ListInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipCounts)
			' The concrete list type is looked up from the interface at run time rather than fixed
			' here, so it is whatever App maps IMembershipCounts to.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipCount)
			' Same lookup for single items; this resolved _ItemType is also what
			' PropertyDescriptors finds independently through the same App call.
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub
		'
#End Region

#Region " Default Item property "

		''' <summary>
		''' An index outside 0 to Count - 1 yields Nothing instead of an exception; for example,
		''' with 3 items, indexes -1 and 3 both return Nothing while 0 to 2 return items.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipCount
			Get
				If nIndex >= 0 And nIndex < Items.Count Then
					' The stored item is cast with CType, so an element that does not implement
					' IMembershipCount would raise InvalidCastException here.
					Return CType(MyBase.Item(nIndex), CALNENIX.API.MembershipInfo.IMembershipCount)
				End If
				Return Nothing
			End Get
		End Property

#End Region

#Region " Public Functions Fill "

		'--------------------------------------------------------------------------------------------------------------
		'
		''' <summary>
		''' Populate this collection with the MembershipCount objects for the given product and count date.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ProductId As Long, _
		                                      ByVal CountDate As DateTime)
			' Reset clears any criteria from an earlier call, so two consecutive Fill calls never
			' combine their product and date conditions.
			Me.Filter.Reset()
			' The filter names match the schema properties at KeyPosition 1 and 2, so the two
			' values together select on the full composite key.
			Me.Filter.Add("ProductId", CStr(ProductId))
			' CStr on a DateTime follows the current culture and leaves out the time when it is
			' midnight, so the filter text for the same date can differ between machines.
			Me.Filter.Add("CountDate", CStr(CountDate))
			' Runs the parameterless Fill only after the filter holds exactly these two values.
			Fill()
		End Sub
		'
#End Region

#Region " Public Properties Add, AddNew, CreateNew, Remove, Indexof "

		'--------------------------------------------------------------------------------------------------------------
		' Public Add a database source object to the collection
		'
		Public Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipCount) As Integer Implements CALNENIX.API.MembershipInfo.IMembershipCounts.Add
			' Delegates storage to the base collection without checking for duplicates.
			MyBase.Add(Item)
			' Assumes the base appends at the end: with 2 items already present, Count becomes 3
			' after the add and 2 is returned as the new item's index.
			Return Count - 1
		End Function
		'
		'--------------------------------------------------------------------------------------------------------------
		' Public AddNew to create a new one, set the status to ensure the save process treats it as an insert,
		' and then add it to the collection.  New items are always added at the End of the collection
		'
		Public Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipCount Implements CALNENIX.API.MembershipInfo.IMembershipCounts.AddNew
			' The base AddNew creates and appends the item; this overload only narrows the
			' returned type to IMembershipCount.
			Return CType(MyBase.AddNew, CALNENIX.API.MembershipInfo.IMembershipCount)
		End Function
		'
		'--------------------------------------------------------------------------------------------------------------
		' Public CreateNew to create a new one, set the status to ensure the save process treats it as an insert,
		' but do not add it to the collection
		'
		Public Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipCount Implements CALNENIX.API.MembershipInfo.IMembershipCounts.CreateNew
			Dim newMemberships As CALNENIX.API.Core.IBusinessObject
			' BaseCreateNew builds an item of the collection's item type that is not placed in the
			' collection; the caller must Add it for it to be held here.
			newMemberships = MyBase.BaseCreateNew()
			' Marks the detached item as new so a later save treats it as an insert.
			newMemberships.IsNewObjectFlag = True
			Return CType(newMemberships, CALNENIX.API.MembershipInfo.IMembershipCount)
		End Function
		'
		'--------------------------------------------------------------------------------------------------------------
		' Remove
		' Removes an MembershipCount object
		'
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipCount) Implements CALNENIX.API.MembershipInfo.IMembershipCounts.Remove
			' simply call the base class' Remove
			MyBase.Remove(Item)
		End Sub
		'
#End Region

#Region " Public Sub InitializeSchema "

		'--------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Initialize the schema for the MembershipCount object.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			' One schema describes every item; its name is the list interface's full name, so
			' InitializeClass must have set _ListInterface first.
			Dim schemaMembershipCount As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			schemaMembershipCount.Name = _ListInterface.FullName
			schemaMembershipCount.ItemCaption = "Membership Count"
			' Every column below with a ColumnName maps to a field of this table.
			schemaMembershipCount.TableName = "MBR_COUNT"
			schemaMembershipCount.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' ProductId and CountDate, at KeyPosition 1 and 2, form the two-part key that Fill
			' filters on.
			Dim propProductId As New CALNENIX.API.Core.LongValuePropertyInfo
			With propProductId
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				' Twelve nines, so the product ID is limited to 0 through 999999999999.
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"


			End With
			schemaMembershipCount.Add(propProductId)

			Dim propCountDate As New CALNENIX.API.Core.DateValuePropertyInfo
			With propCountDate
				.Name = "CountDate"
				.ColumnName = "COUNT_DATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Count Date"
				.Description = "This value property displays the count date."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"


			End With
			schemaMembershipCount.Add(propCountDate)

			' Organization and unit IDs are both required, at most 8 characters, upper-cased, and
			' share the ORG type reference.
			Dim propOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
			With propOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
				.IsAvailableforAdvancedSearch = True


			End With
			schemaMembershipCount.Add(propOrganizationId)

			Dim propOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
			With propOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
				.IsAvailableforAdvancedSearch = True


			End With
			schemaMembershipCount.Add(propOrganizationUnitId)

			' Optional, since IsRequired is not set, unlike the organization fields.
			Dim propSubgroupMasterCustomer As New CALNENIX.API.Core.StringValuePropertyInfo
			With propSubgroupMasterCustomer
				.Name = "SubgroupMasterCustomer"
				.ColumnName = "SUBGROUP_MAST_CUST"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Sub-Group ID"
				.Description = "This value property displays the Sub-Group customer ID."
				.IsValueType = True
				' The maximum length comes from the runtime parameter CustomerIDLength at the
				' moment the schema is built, not a fixed number, and CInt converts it to an
				' Integer.
				.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				' Values are padded on the left with the character "0" and an empty prefix, the
				' padding settings this schema gives only to this customer ID field.
				.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"

			End With
			schemaMembershipCount.Add(propSubgroupMasterCustomer)

			Dim propSubgroupSubCustomer As New CALNENIX.API.Core.IntegerValuePropertyInfo
			With propSubgroupSubCustomer
				.Name = "SubgroupSubCustomer"
				.ColumnName = "SUBGROUP_SUB_CUST"
				.Type = GetType(Integer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Sub ID"
				.Description = "This value property displays the Sub-Group subcustomer ID."
				.IsValueType = True
				' The sub-customer sequence is an Integer limited to -999 through 999.
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"


			End With
			schemaMembershipCount.Add(propSubgroupSubCustomer)

			' Level1, Level2 and Level3 share the same shape: optional, at most 12 characters, no
			' capitalization rule, and TypeRef MBR_LEVEL.
			Dim propLevel1 As New CALNENIX.API.Core.StringValuePropertyInfo
			With propLevel1
				.Name = "Level1"
				.ColumnName = "LEVEL1"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Level 1"
				.Description = "This value property displays the Level 1."
				.IsValueType = True
				.MaxLength = 12
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "MBR_LEVEL"


			End With
			schemaMembershipCount.Add(propLevel1)

			Dim propLevel2 As New CALNENIX.API.Core.StringValuePropertyInfo
			With propLevel2
				.Name = "Level2"
				.ColumnName = "LEVEL2"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Level 2"
				.Description = "This value property displays the Level 2."
				.IsValueType = True
				.MaxLength = 12
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "MBR_LEVEL"


			End With
			schemaMembershipCount.Add(propLevel2)

			Dim propLevel3 As New CALNENIX.API.Core.StringValuePropertyInfo
			With propLevel3
				.Name = "Level3"
				.ColumnName = "LEVEL3"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Level 3"
				.Description = "This value property displays the Level 3."
				.IsValueType = True
				.MaxLength = 12
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "MBR_LEVEL"


			End With
			schemaMembershipCount.Add(propLevel3)

			' Description is optional, capped at 50 characters, and can be used in advanced
			' search.
			Dim propDescription As New CALNENIX.API.Core.StringValuePropertyInfo
			With propDescription
				.Name = "Description"
				.ColumnName = "DESCR"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Description"
				.Description = "This value property displays the description."
				.IsValueType = True
				.MaxLength = 50
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "MEDIUM_DESCRIPTION"
				.IsAvailableforAdvancedSearch = True


			End With
			schemaMembershipCount.Add(propDescription)

			' ParentProduct and ProductCode are both required strings of up to 24 characters that
			' share the PRODUCT_CODE type reference.
			Dim propParentProduct As New CALNENIX.API.Core.StringValuePropertyInfo
			With propParentProduct
				.Name = "ParentProduct"
				.ColumnName = "PARENT_PRODUCT"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Parent Product"
				.Description = "This value property displays the parent product."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 24
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"


			End With
			schemaMembershipCount.Add(propParentProduct)

			Dim propProductCode As New CALNENIX.API.Core.StringValuePropertyInfo
			With propProductCode
				.Name = "ProductCode"
				.ColumnName = "PRODUCT_CODE"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Product Code"
				.Description = "This value property displays the product code."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 24
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"


			End With
			schemaMembershipCount.Add(propProductCode)

			' ProformaCount, ActiveCount, NewCount, RenewedCount, CancelledCount and
			' ContinuingCount are optional Long counts ranging from -9999999999 to 9999999999.
			Dim propProformaCount As New CALNENIX.API.Core.LongValuePropertyInfo
			With propProformaCount
				.Name = "ProformaCount"
				.ColumnName = "PROFORMA_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Proforma Count"
				.Description = "This value property displays the proforma count."
				.IsValueType = True
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COUNT_LARGE"


			End With
			schemaMembershipCount.Add(propProformaCount)

			Dim propActiveCount As New CALNENIX.API.Core.LongValuePropertyInfo
			With propActiveCount
				.Name = "ActiveCount"
				.ColumnName = "ACTIVE_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Active Count"
				.Description = "This value property displays the active count."
				.IsValueType = True
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COUNT_LARGE"


			End With
			schemaMembershipCount.Add(propActiveCount)

			Dim propNewCount As New CALNENIX.API.Core.LongValuePropertyInfo
			With propNewCount
				.Name = "NewCount"
				.ColumnName = "NEW_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "New Count"
				.Description = "This value property displays the new count."
				.IsValueType = True
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COUNT_LARGE"


			End With
			schemaMembershipCount.Add(propNewCount)

			Dim propRenewedCount As New CALNENIX.API.Core.LongValuePropertyInfo
			With propRenewedCount
				.Name = "RenewedCount"
				.ColumnName = "RENEWED_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Renewed Count"
				.Description = "This value property displays the renewed count."
				.IsValueType = True
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COUNT_LARGE"


			End With
			schemaMembershipCount.Add(propRenewedCount)

			Dim propCancelledCount As New CALNENIX.API.Core.LongValuePropertyInfo
			With propCancelledCount
				.Name = "CancelledCount"
				.ColumnName = "CANCELLED_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Cancelled Count"
				.Description = "This value property displays the cancelled count."
				.IsValueType = True
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COUNT_LARGE"


			End With
			schemaMembershipCount.Add(propCancelledCount)

			' AddedBy is required while ChangedBy is not; both are upper-cased and at most 20
			' characters.
			Dim propAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
			With propAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"


			End With
			schemaMembershipCount.Add(propAddedBy)

			' AddedOn and ChangedOn carry no IsRequired flag and no range.
			Dim propAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
			With propAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"

			End With
			schemaMembershipCount.Add(propAddedOn)

			Dim propContinuingCount As New CALNENIX.API.Core.LongValuePropertyInfo
			With propContinuingCount
				.Name = "ContinuingCount"
				.ColumnName = "CONTINUING_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Continuing Count"
				.Description = "This value property displays the continuing count."
				.IsValueType = True
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COUNT_LARGE"


			End With
			schemaMembershipCount.Add(propContinuingCount)

			Dim propChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
			With propChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"


			End With
			schemaMembershipCount.Add(propChangedBy)

			Dim propChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
			With propChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"


			End With
			schemaMembershipCount.Add(propChangedOn)

			' Limited to 0 through 999999999999, like ProductId.
			Dim propConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
			With propConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"


			End With
			schemaMembershipCount.Add(propConcurrencyId)

			Dim propTransferredInCount As New CALNENIX.API.Core.LongValuePropertyInfo
			With propTransferredInCount
				.Name = "TransferredInCount"
				.ColumnName = "TRANSFERRED_IN_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Transferred In Count"
				.Description = "This property counts the number of the transferred memberships"
				.IsValueType = True
				' Although it shares TypeRef COUNT_LARGE with the other counts, this field is
				' limited to -9999999 through 9999999.
				.MinValue = -9999999
				.MaxValue = 9999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COUNT_LARGE"


			End With
			schemaMembershipCount.Add(propTransferredInCount)

			Dim propTransferredOutCount As New CALNENIX.API.Core.LongValuePropertyInfo
			With propTransferredOutCount
				.Name = "TransferredOutCount"
				.ColumnName = "TRANSFERRED_OUT_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Transferred Out Count"
				.Description = "This property counts the number of transfer to memberships"
				.IsValueType = True
				' Narrower still: -999999 through 999999.
				.MinValue = -999999
				.MaxValue = 999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COUNT_LARGE"


			End With
			schemaMembershipCount.Add(propTransferredOutCount)

			' A lookup property: its Type is MemberGroupLookup and PropertyType is Lookup, with no
			' MaxLength or TypeRef set.
			Dim propMemberGroup As New CALNENIX.API.Core.CodePropertyInfo
			With propMemberGroup
				.Name = "MemberGroup"
				.ColumnName = "MEMBER_GROUP"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Lookup
				.Type = GetType(CALNENIX.API.Core.MemberGroupLookup)
				.Caption = "Member Group"
				.Description = "This code property displays the Member Group code."
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

			End With
			schemaMembershipCount.Add(propMemberGroup)

			' The only property here with no ColumnName, so TotalCount is not bound to a table
			' column; it is an Integer even though the counts its description refers to are Long.
			Dim propTotalCount As New CALNENIX.API.Core.IntegerValuePropertyInfo
			With propTotalCount
				.Name = "TotalCount"
				.Type = GetType(Integer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Total Count"
				.Description = "This transient property displays the total Active and proforma counts."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public


			End With
			schemaMembershipCount.Add(propTotalCount)


			' The schema is registered only after all properties are added, so anything reading
			' Schemas sees the full set.
			Schemas.Add(schemaMembershipCount)

		End Sub
		'
#End Region

		''' <summary>
		''' Shared, so callers can get item property descriptors without an instance, for example to
		''' set up bindings before the collection is filled.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			' Resolves the concrete item type through the same App mapping InitializeClass uses.
			Dim _Type As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipCount))
			' Searches public static methods named PropertyDescriptors, including static members
			' inherited from base classes, which FlattenHierarchy allows.
			Dim tMethodInfo As Reflection.MethodInfo = _Type.GetMethod("PropertyDescriptors", _
				Reflection.BindingFlags.Static Or _
				Reflection.BindingFlags.Public Or _
				Reflection.BindingFlags.FlattenHierarchy)
			' Without such a method, the standard TypeDescriptor property list of the item type is
			' returned.
			If tMethodInfo Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(_Type)
			Else
				' Invoked with no target because the method is static and with no arguments; its
				' result is cast to PropertyDescriptorCollection.
				Return CType(tMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If

		End Function

	End Class
End Namespace
