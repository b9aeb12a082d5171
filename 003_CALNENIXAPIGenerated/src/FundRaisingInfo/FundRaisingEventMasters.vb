' Defines a typed collection of fund raising event master records on top of
' BusinessObjectCollection, together with the schema that maps them to the FND_EVENT_MASTER table.
' InitializeClass sets the collection name and namespace, and stores the list and item interfaces
' along with the concrete types that App.GetAPITypeForInterface resolves for them.
' InitializeSchema reads _ListInterface, so InitializeClass must have run before it. It builds one
' schema of column properties, non-column computed properties, code properties and relationship
' lists, then registers it in Schemas. The typed members (indexer, Fill by id, Add, AddNew,
' CreateNew, Remove) cast between IFundRaisingEventMaster and IBusinessObject and hand the work to
' the base collection.
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

	''' <summary>
	''' Bindable and ListBindable expose the collection to data binding, and Serializable goes with
	''' the serialization constructor below, so instances can be bound to list controls and
	''' serialized.
	''' </summary>
	<Serializable(), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Fund Raising Event Master objects"), ComponentModel.ListBindable(True)> _
	Public Class FundRaisingEventMasters
		Inherits BusinessObjectCollection
        Implements IFundRaisingEventMasters

#Region "Constructors"

		''' <summary>
		''' Creates an empty collection with no organization or parent; all setup is left to the
		''' base constructor.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub

		''' <summary>
		''' Scopes the collection to an organization and organization unit by passing both ids to
		''' the base constructor; these are the same kind of values as the OrganizationId and
		''' OrganizationUnitId properties in the schema.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the collection as a named child of ParentObject. Because InitializeClass only
		''' fills in a default name when Name is empty, a name set through this path is not
		''' overwritten.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Rebuilds the collection during deserialization by forwarding the serialization info and
		''' context unchanged to the base constructor; without it the Serializable attribute could
		''' not restore an instance.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region "IAPIObject methods"

		''' <summary>
		''' Sets the identity that the rest of the class depends on. The name is defaulted only when
		''' empty, and the list and item interface/type pairs set here are what InitializeSchema and
		''' the typed members rely on.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventMasters"
			Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
			' Set up the interface and name of the list object
			_ListInterface = GetType(IFundRaisingEventMasters)
			' The list type comes from the application's interface-to-type mapping rather than
			' from GetType(Me), so the registered concrete class for IFundRaisingEventMasters may
			' differ from this class.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			' Set up the interface and name of the item object
			_ItemInterface = GetType(IFundRaisingEventMaster)
			' The item type is resolved the same way; objects that the base creates for this
			' collection are expected to implement IFundRaisingEventMaster, which the casts in
			' AddNew and CreateNew rely on.
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region "Indexers"

		''' <summary>
		''' Returns Nothing for an out-of-range index instead of throwing. With three items, indexes
		''' 0 to 2 return items, while 3 or -1 return Nothing, so callers must check for Nothing.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventMaster
			Get
				If nIndex >= 0 And nIndex < Items.Count Then
                    ' The cast throws InvalidCastException if an entry in Items does not implement
                    ' IFundRaisingEventMaster, for example if one was added through an untyped
                    ' base member.
                    Return CType(Items(nIndex), IFundRaisingEventMaster)
				Else
					Return Nothing
				End If
			End Get
		End Property

#End Region

#Region "IFundRaisingEventMasters methods"

		''' <summary>
		''' Loads the masters matching one primary key. It replaces whatever filter was active with
		''' a single condition on FundRaisingEventMasterId, then runs the base fill.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal FundRaisingEventMasterId As Long) Implements IFundRaisingEventMasters.Fill
			' The reset must come first; otherwise the id condition would be combined with
			' criteria left over from an earlier fill and could return fewer rows or none.
			Filter.Reset()
			' The filter takes the property name from the schema, not the column name, and the id
			' as text: an id of 42 becomes the string "42".
			Filter.Add("FundRaisingEventMasterId", CStr(FundRaisingEventMasterId))
			' Calls the parameterless Fill, which runs with the filter just built.
			Fill()
		End Sub

        ''' <summary>
        ''' Appends an existing master and returns Count - 1 read after the call. With two items
        ''' present, adding a third returns 2, which is its index when the base appends at the end.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IFundRaisingEventMaster) As Integer Implements IFundRaisingEventMasters.Add
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function

		Public Overloads Function AddNew() As IFundRaisingEventMaster Implements IFundRaisingEventMasters.AddNew
            ' Delegates creation to the base AddNew and exposes the result through the item
            ' interface; the cast fails if the base returns an object of another type.
            Return CType(MyBase.AddNew(), IFundRaisingEventMaster)
		End Function

		' Create New in a disconnected state for the purpose of searching
		Public Function CreateNew() As IFundRaisingEventMaster Implements IFundRaisingEventMasters.CreateNew
            ' Uses BaseCreateNew rather than AddNew, then marks the object as new through
            ' IsNewObjectFlag before handing it back typed as IFundRaisingEventMaster.
            Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
            Obj.IsNewObjectFlag = True
            Return CType(Obj, IFundRaisingEventMaster)
		End Function

		''' <summary>
		''' Casts to IBusinessObject so the base removal logic receives the same reference type that
		''' Add stored.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As IFundRaisingEventMaster) Implements IFundRaisingEventMasters.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

#End Region

#Region "Initialize Schema"

		''' <summary>
		''' Describes every property of a fund raising event master in one schema. The order of the
		''' oSchema.Add calls is the order in which the properties are registered. Properties with a
		''' ColumnName map to FND_EVENT_MASTER columns, those without one (ApprovalTitle onward)
		''' have no column, and the ListPropertyInfo entries define links to other collections
		''' through RelationshipPair mappings.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			' Create the schema
            Dim oSchema As ISchema = New Schema
            With oSchema
                ' Logical schema
                .Name = _ListInterface.FullName
                ' ItemCaption is the display name for a single record, as opposed to the
                ' collection.
                .ItemCaption = "Fund Raising Event Master"

                ' Physical schema
                .TableName = "FND_EVENT_MASTER"
                ' CType("True", Boolean) converts the text to True, so the primary search group is
                ' switched on; it goes with the PrimarySearchGroup property defined later (column
                ' PRIMARY_SEARCH_GROUP, 12 characters).
                .UsePrimarySearchGroup = CType("True", Boolean)
				' Marks the physical source as a table rather than another database object type,
				' which fits the TableName set above.
				.DatabaseObjectType = DatabaseObjectTypeEnum.Table

                ' The variables declared here are reused for many properties. Each block assigns a
                ' New instance before configuring it; reusing a variable without New would change
                ' a property info that was already added to the schema.
                Dim oLVP As LongValuePropertyInfo
                Dim oSVP As StringValuePropertyInfo
                Dim oDVP As DateValuePropertyInfo
                Dim oBVP As BooleanValuePropertyInfo
                Dim oOVP As ObjectValuePropertyInfo
                Dim oLPI As ListPropertyInfo
                Dim oSLPI As ListPropertyInfo
                Dim oIVP As IntegerValuePropertyInfo
                Dim oCPI As CodePropertyInfo

                ' Primary keys
                ' FundRaisingEventMasterId 
                oLVP = New LongValuePropertyInfo
                ' The only key in the schema (KeyPosition 1). It is auto-numbered with the number
                ' generated up front, required, read-only on update, and limited to 0 through
                ' 999999999999, which fits in Int64. Fill(Long) filters on this property name.
                With oLVP
                    .Name = "FundRaisingEventMasterId"
                    .ColumnName = "FND_EVENT_MASTER_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Fund Raising Event Master Id"
                    .Description = "Fund Raising Event Master Id"
                    .IsValueType = True
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "BIGINT"
                End With
                ' Every property info is added right after its With block, so each one is complete
                ' when the schema receives it.
                oSchema.Add(oLVP)

                ' Organization Id
                oSVP = New StringValuePropertyInfo
                ' Required organization id of at most 8 characters, stored in upper case; for
                ' example "abc" is held as "ABC". The unit id that follows uses the same rules and
                ' the same ORG type reference.
                With oSVP
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Organization Id"
                    .Description = "Organization Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "ORG"
                End With
                oSchema.Add(oSVP)

                ' Organization Unit Id
                oSVP = New StringValuePropertyInfo
                ' Organization unit id with the same required, 8-character, upper-case rules as
                ' OrganizationId.
                With oSVP
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Organization Unit Id"
                    .Description = "Organization Unit Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "ORG"
                End With
                oSchema.Add(oSVP)

                ' Function Name
                oSVP = New StringValuePropertyInfo
                ' FunctionName is required, limited to 50 characters, and offered in advanced
                ' search; it is one of the three column properties flagged
                ' IsAvailableforAdvancedSearch, along with ShortDescription and ApprovedFlag.
                With oSVP
                    .Name = "FunctionName"
                    .ColumnName = "FUNCTION_NAME"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Function Name"
                    .Description = "Function Name"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 50
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "MEDIUM_DESCRIPTION"
                    .IsAvailableforAdvancedSearch = True
                End With
                oSchema.Add(oSVP)

                ' Long Description
                oSVP = New StringValuePropertyInfo
                ' Optional free text up to 255 characters; no capitalization rule is set, so the
                ' case is left as entered.
                With oSVP
                    .Name = "LongDescription"
                    .ColumnName = "LONG_DESCRIPTION"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Long Description"
                    .Description = "Long Description"
                    .IsValueType = True
                    .MaxLength = 255
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "LONG_DESCRIPTION"
                End With
                oSchema.Add(oSVP)

                ' Short Description
                oSVP = New StringValuePropertyInfo
                ' ShortDescription allows only 24 characters, much less than LongDescription, and
                ' is searchable in advanced search.
                With oSVP
                    .Name = "ShortDescription"
                    .ColumnName = "SHORT_DESCRIPTION"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Short Description"
                    .Description = "Short Description"
                    .IsValueType = True
                    .MaxLength = 24
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "SHORT_DESCRIPTION"
                    .IsAvailableforAdvancedSearch = True
                End With
                oSchema.Add(oSVP)

                ' Location Master Customer Id
                oSVP = New StringValuePropertyInfo
                ' The maximum length is not fixed here but comes from the runtime CustomerIDLength
                ' parameter, converted with CInt, so it follows the application's configured
                ' customer id size. Values are upper-cased and padded on the left with "0" and no
                ' prefix, so a short id such as "123" is filled out with leading zeros.
                With oSVP
                    .Name = "LocationMasterCustomerId"
                    .ColumnName = "LOCATION_MAST_CUST_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Location Master Customer Id"
                    .Description = "Location Master Customer Id"
                    .IsValueType = True
                    .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = StringPaddingDirectionEnum.Left
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "CUSTOMER_ID"
                End With
                oSchema.Add(oSVP)

                ' Location Sub Customer Id
                oIVP = New IntegerValuePropertyInfo
                ' Second half of the location customer key: required, defaults to 0 and limited to
                ' 0 through 999. Together with LocationMasterCustomerId it is matched to
                ' MasterCustomerId and SubCustomerId in the LocationCustomer relationship.
                With oIVP
                    .Name = "LocationSubCustomerId"
                    .ColumnName = "LOCATION_SUB_CUST_ID"
                    .Type = GetType(System.Int32)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Location Sub Customer Id"
                    .Description = "Location Sub Customer Id"
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "SUB_SEQUENCE"
                End With
                oSchema.Add(oIVP)

                ' Location Name
                oSVP = New StringValuePropertyInfo
                ' Location name up to 50 characters, sharing the MEDIUM_DESCRIPTION type reference
                ' with FunctionName.
                With oSVP
                    .Name = "LocationName"
                    .ColumnName = "LOCATION_NAME"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Location Name"
                    .Description = "Location Name"
                    .IsValueType = True
                    .MaxLength = 50
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                oSchema.Add(oSVP)

                ' Chapter Master Customer Id
                oSVP = New StringValuePropertyInfo
                ' The chapter customer id follows exactly the rules of LocationMasterCustomerId:
                ' configured length, upper case, left zero padding.
                With oSVP
                    .Name = "ChapterMasterCustomerId"
                    .ColumnName = "CHAPTER_MAST_CUST_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Chapter Master Customer Id"
                    .Description = "Chapter Master Customer Id"
                    .IsValueType = True
                    .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = StringPaddingDirectionEnum.Left
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "CUSTOMER_ID"
                End With
                oSchema.Add(oSVP)

                ' Chapter Sub Customer Id
                oIVP = New IntegerValuePropertyInfo
                ' The chapter sub id mirrors LocationSubCustomerId (required, default 0, range 0
                ' to 999) and pairs with ChapterMasterCustomerId in the ChapterCustomerInfo
                ' relationship.
                With oIVP
                    .Name = "ChapterSubCustomerId"
                    .ColumnName = "CHAPTER_SUB_CUST_ID"
                    .Type = GetType(System.Int32)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Chapter Sub Customer Id"
                    .Description = "Chapter Sub Customer Id"
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "SUB_SEQUENCE"
                End With
                oSchema.Add(oIVP)

                ' Start Date
                oDVP = New DateValuePropertyInfo
                ' Start and end dates are both optional, and the schema sets no rule that EndDate
                ' must fall on or after StartDate.
                With oDVP
                    .Name = "StartDate"
                    .ColumnName = "START_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Start Date"
                    .Description = "Start Date"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "datetime"
                End With
                oSchema.Add(oDVP)

                ' End Date
                oDVP = New DateValuePropertyInfo
                With oDVP
                    .Name = "EndDate"
                    .ColumnName = "END_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "End Date"
                    .Description = "End Date"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "datetime"
                End With
                oSchema.Add(oDVP)

                ' Active Flag
                oBVP = New BooleanValuePropertyInfo
                ' New records default to active; the YES_NO type reference maps the boolean to the
                ' database flag.
                With oBVP
                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Active"
                    .Description = "Active Flag"
                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "YES_NO"
                End With
                oSchema.Add(oBVP)

                ' Approved Flag
                oBVP = New BooleanValuePropertyInfo
                ' Approval defaults to False, so a new master starts unapproved. The column name
                ' is written in mixed case as Approved_Flag, and the flag can be used in advanced
                ' search.
                With oBVP
                    .Name = "ApprovedFlag"
                    .ColumnName = "Approved_Flag"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Approved"
                    .Description = "Approved Flag"
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "YES_NO"
                    .IsAvailableforAdvancedSearch = True
                End With
                oSchema.Add(oBVP)

                ' Added By Trail
                oSVP = New StringValuePropertyInfo
                ' Audit trail: AddedBy (up to 20 characters, upper case) and AddedOn are required,
                ' while ChangedBy and ChangedOn below are optional, since a record that has never
                ' changed has no modifier.
                With oSVP
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Added By"
                    .Description = "Added By"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "USER_ID"
                End With
                oSchema.Add(oSVP)

                ' Added On Trail
                oDVP = New DateValuePropertyInfo
                ' Required creation timestamp stored in ADDDATE.
                With oDVP
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Added On"
                    .Description = "Added On"
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "datetime"
                End With
                oSchema.Add(oDVP)

                ' Changed By Trail
                oSVP = New StringValuePropertyInfo
                ' Optional modifier id, with the same 20-character upper-case rule as AddedBy.
                With oSVP
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Changed By"
                    .Description = "Changed By"
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "USER_ID"
                End With
                oSchema.Add(oSVP)

                ' Changed On Trail
                oDVP = New DateValuePropertyInfo
                ' Optional modification timestamp stored in MODDATE.
                With oDVP
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Changed On"
                    .Description = "Changed On"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "datetime"
                End With
                oSchema.Add(oDVP)

                ' Concurrency Id
                oLVP = New LongValuePropertyInfo
                ' Required concurrency value. Unlike the key, its range is symmetric, from
                ' -999999999999 to 999999999999, so negative values are accepted.
                With oLVP
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Concurrency Id"
                    .Description = "Concurrency Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "CONCURRENCY_ID"
                End With
                oSchema.Add(oLVP)

                ' Primary Search Key
                oSVP = New StringValuePropertyInfo
                With oSVP
                    ' The column behind UsePrimarySearchGroup; its caption shows as "Group" and it
                    ' holds up to 12 characters.
                    .Name = "PrimarySearchGroup"
                    .ColumnName = "PRIMARY_SEARCH_GROUP"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Group"
                    .Description = "Primary Search Group"
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "varchar"
                End With
                oSchema.Add(oSVP)

                ' Location City
                oSVP = New StringValuePropertyInfo
                ' The city uses Proper capitalization while LocationState uses Uppercase; both
                ' allow 40 characters.
                With oSVP
                    .Name = "LocationCity"
                    .ColumnName = "LOCATION_CITY"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Location City"
                    .Description = "Location City"
                    .IsValueType = True
                    .MaxLength = 40
                    .Capitalization = CapitalizationRuleEnum.Proper
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "ADDRESS_CITY"
                End With
                oSchema.Add(oSVP)

                ' Location State
                oSVP = New StringValuePropertyInfo
                ' The state code is upper-cased and allowed up to 40 characters, under the
                ' STATE_CODE type reference.
                With oSVP
                    .Name = "LocationState"
                    .ColumnName = "LOCATION_STATE"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Location State"
                    .Description = "Location State"
                    .IsValueType = True
                    .MaxLength = 40
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "STATE_CODE"
                End With
                oSchema.Add(oSVP)

                ' Function Theme
                oSVP = New StringValuePropertyInfo
                ' Optional theme text up to 80 characters with a plain varchar type reference.
                With oSVP
                    .Name = "FunctionTheme"
                    .ColumnName = "FUNCTION_THEME"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Function Theme"
                    .Description = "Function Theme"
                    .IsValueType = True
                    .MaxLength = 80
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "varchar"
                End With
                oSchema.Add(oSVP)

                ' Image URL
                oSVP = New StringValuePropertyInfo
                ' Image address text of up to 150 characters; nothing here checks its format.
                With oSVP
                    .Name = "ImageUrl"
                    .ColumnName = "IMAGE_URL"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Image URL"
                    .Description = "Image URL"
                    .IsValueType = True
                    .MaxLength = 150
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "URL"
                End With
                oSchema.Add(oSVP)

                ' Web Enabled Flag
                oBVP = New BooleanValuePropertyInfo
                ' WebEnabledFlag is the only property in this schema that sets
                ' DatabaseFillPriority, and it sets it to NotSet. It defaults to False, and its
                ' column name is written in mixed case.
                With oBVP
                    .Name = "WebEnabledFlag"
                    .ColumnName = "Web_Enabled_Flag"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Web Enabled"
                    .Description = "Web Enabled"
                    .IsValueType = True
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.NotSet
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "YES_NO"
                End With
                oSchema.Add(oBVP)

                ' Previous Fund Raising Event Master Id
                oLVP = New LongValuePropertyInfo
                ' Points to another master record by id, with the same 0 to 999999999999 range and
                ' BIGINT type reference as the key, but it is neither a key nor required.
                With oLVP
                    .Name = "PreviousFundRaisingEventMasterId"
                    .ColumnName = "PREVIOUS_FND_EVENT_MASTER_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Previous Fund Raising Event Master Id"
                    .Description = "Previous Fund Raising Event Master Id"
                    .IsValueType = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "BIGINT"
                End With
                oSchema.Add(oLVP)

                ' Location Country Code
                oSVP = New StringValuePropertyInfo
                ' Country code up to 5 characters, upper-cased.
                With oSVP
                    .Name = "LocationCountryCode"
                    .ColumnName = "LOCATION_COUNTRY_CODE"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Location Country Code"
                    .Description = "Location Country"
                    .IsValueType = True
                    .MaxLength = 5
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .TypeRef = "COUNTRY_CODE"
                End With
                oSchema.Add(oSVP)

                ' Event Type Code (Enum)
                oCPI = New CodePropertyInfo
                ' A code property backed by AppCode whose allowed values are chosen by the
                ' parameters Type EVENT_TYPE and Subsystem FND. It is required and read-only on
                ' update like the key, and it is the second mapped pair of the Details
                ' relationship.
                With oCPI
                    .Name = "EventTypeCode"
                    .ColumnName = "EVENT_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Function Type"
                    .Description = "Event Type Code"
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    ' Each CodeParameter passes a name, a value and a boolean; both parameters of
                    ' this property use False for that boolean.
                    .Parameters.Add(New CodeParameter("Type", "EVENT_TYPE", False))
                    .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                End With
                oSchema.Add(oCPI)

                ' FiscalYearCode (Enum)
                oCPI = New CodePropertyInfo
                ' The fiscal year code uses the same AppCode mechanism with type FND_FISCAL_YEAR
                ' in subsystem FND, but unlike EventTypeCode it is neither required nor locked on
                ' update.
                With oCPI
                    .Name = "FiscalYearCode"
                    .ColumnName = "FISCAL_YEAR_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Fiscal Year"
                    .Description = "Fiscal Year Code"
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .Parameters.Add(New CodeParameter("Type", "FND_FISCAL_YEAR", False))
                    .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                End With
                oSchema.Add(oCPI)

                ' Details List
                oLPI = New ListPropertyInfo
                ' Details links to IFundRaisingEventDetails as one-to-many through two mapped
                ' pairs: FundRaisingEventMasterId and EventTypeCode to the same-named properties
                ' on the detail side. The third RelationshipPair argument is True for the id pair
                ' and False for the type code pair.
                With oLPI
                    .Name = "Details"
                    .Type = GetType(IFundRaisingEventDetails)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventDetails)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    With .Relationship
                        ' The propagation flags are combined with a bitwise Or, so each pair
                        ' carries both CheckToPropogate and BuildFilter.
                        .Add(New RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                        .Add(New RelationshipPair("EventTypeCode", "EventTypeCode", False, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                        .RelationshipType = RelationshipTypeEnum.OneToMany
                    End With
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oLPI)

                ' LocationCustomer
                oSLPI = New ListPropertyInfo
                ' Links the location customer as one-to-one with at most one occurrence. The
                ' property type is the single ICustomer while the target collection is ICustomers,
                ' and both location id parts must map for the pairing to be complete.
                With oSLPI
                    .Name = "LocationCustomer"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Location Customer"
                    .Description = "The List Porperty to show the Location Customer Details"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    With .Relationship
                        ' The location master id maps to the customer's MasterCustomerId and the
                        ' location sub id to SubCustomerId; these are the two halves of the
                        ' customer key defined earlier.
                        .Add(New RelationshipPair("LocationMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                        .Add(New RelationshipPair("LocationSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                        .RelationshipType = RelationshipTypeEnum.OneToOne
                    End With
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSLPI)

                ' ChapterCustomerInfo
                oSLPI = New ListPropertyInfo
                ' The chapter link is built the same way as LocationCustomer but uses the chapter
                ' id pair, so the two links can point to different customer records.
                With oSLPI
                    .Name = "ChapterCustomerInfo"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Chapter Customer Info"
                    .Description = "Linked Chapter Customer Info"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    With .Relationship
                        .Add(New RelationshipPair("ChapterMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                        .Add(New RelationshipPair("ChapterSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                        .RelationshipType = RelationshipTypeEnum.OneToOne
                    End With
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSLPI)

                ' WalkDetailInfo
                oLPI = New ListPropertyInfo
                ' Walk detail view rows are linked one-to-many by the master id alone, unlike
                ' Details, which also maps EventTypeCode.
                With oLPI
                    .Name = "WalkDetailInfo"
                    .Type = GetType(IFundRaisingEventDetailViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Walk Detail Info"
                    .Description = "Walk Detail Info"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventDetailViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oLPI)

                ' Completed Tasks
                oLPI = New ListPropertyInfo
                ' CompletedTasks, IncompleteTasks and UnAssignedTasks use the same target type,
                ' the same single pair mapping FundRaisingEventMasterId to EventId, and the same
                ' flags. Only their names and captions differ in this schema, so nothing here
                ' tells the three lists apart.
                With oLPI
                    .Name = "CompletedTasks"
                    .Type = GetType(IFundRaisingEventTasksViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Completed Tasks"
                    .Description = "Completed Tasks"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventTasksViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    ' On the task view the master id is called EventId, so the pair maps across
                    ' different property names.
                    .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "EventId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oLPI)

                ' Incomplete Tasks
                oLPI = New ListPropertyInfo
                ' Same definition as CompletedTasks apart from its name and caption.
                With oLPI
                    .Name = "IncompleteTasks"
                    .Type = GetType(IFundRaisingEventTasksViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Incomplete Tasks"
                    .Description = "Incomplete Tasks"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventTasksViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "EventId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oLPI)

                ' UnAssigned Tasks
                oLPI = New ListPropertyInfo
                ' Same definition as CompletedTasks apart from its name and caption.
                With oLPI
                    .Name = "UnAssignedTasks"
                    .Type = GetType(IFundRaisingEventTasksViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "UnAssigned Tasks"
                    .Description = "UnAssigned Tasks"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventTasksViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "EventId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oLPI)

                ' AuctionItems
                oLPI = New ListPropertyInfo
                ' Auction items are linked by the master id to the same-named property on
                ' IFundRaisingAuctionItems, declared one-to-one with MaxOccurs 0 like the task
                ' lists.
                With oLPI
                    .Name = "AuctionItems"
                    .Type = GetType(IFundRaisingAuctionItems)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Auction Items"
                    .Description = "Auction Items"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IFundRaisingAuctionItems)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, ValuePropogationFlags.CheckToPropogate Or ValuePropogationFlags.BuildFilter))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oLPI)

                ' FundRaisingWalkDetail
                oOVP = New ObjectValuePropertyInfo
                ' Holds a single IFundRaisingEventDetail object as a data property. It has no
                ' ColumnName, so it is not read from or written to a table column through this
                ' schema.
                With oOVP
                    .Name = "FundRaisingWalkDetail"
                    .Type = GetType(IFundRaisingEventDetail)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Fnd Event Detail"
                    .Description = "Fund Raising Walk Detail"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oOVP)

                ' ApprovalTitle
                oSVP = New StringValuePropertyInfo
                ' From here on the data properties have no ColumnName, so they are values held on
                ' the object and not mapped to FND_EVENT_MASTER columns. ApprovalTitle is a string
                ' even though its caption reads "Is Approved".
                With oSVP
                    .Name = "ApprovalTitle"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Is Approved"
                    .Description = "Is Approved"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSVP)

                ' Copy Event Name
                oSVP = New StringValuePropertyInfo
                ' The Copy properties (event name, dates, fiscal year, TBD flag, demographics)
                ' form a group of column-less values alongside the stored fields.
                With oSVP
                    .Name = "CopyEventName"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Copy Event Name"
                    .Description = "Copy Event Name"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSVP)

                ' Copy Event Date
                oDVP = New DateValuePropertyInfo
                ' Column-less date that goes with CopyEventName; unlike the Formatted properties
                ' it is typed DateTime rather than string.
                With oDVP
                    .Name = "CopyEventDate"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Copy Event Date"
                    .Description = "Copy Event Date"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oDVP)

                ' Copy Fiscalyear List
                oOVP = New ObjectValuePropertyInfo
                ' Holds an ICodeList object, while CopyFiscalyear below holds a single value as a
                ' plain string.
                With oOVP
                    .Name = "CopyFiscalyearList"
                    .Type = GetType(ICodeList)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Copy Fiscal year List"
                    .Description = "Copy Fiscal year"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oOVP)

                ' Copy Fiscalyear
                oSVP = New StringValuePropertyInfo
                ' Column-less string paired with CopyFiscalyearList above.
                With oSVP
                    .Name = "CopyFiscalyear"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Copy Fiscal year"
                    .Description = "Copy Fiscal year"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSVP)

                ' Copy Event End Date
                oDVP = New DateValuePropertyInfo
                ' Column-less end date in the Copy group, typed DateTime like CopyEventDate.
                With oDVP
                    .Name = "CopyEventEndDate"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Copy Event End Date"
                    .Description = "Copy Event End Date"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oDVP)

                ' Copy TBDFlag
                oBVP = New BooleanValuePropertyInfo
                ' Defaults to True, unlike CopyDemographics, which sets no default value in this
                ' schema.
                With oBVP
                    .Name = "CopyTBDFlag"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "TBD"
                    .Description = "TBD"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                    .DefaultValue = True
                End With
                oSchema.Add(oBVP)

                ' Formatted Start Date
                oSVP = New StringValuePropertyInfo
                ' The four Formatted properties are strings with no column, separate from the
                ' DateTime StartDate and EndDate columns; nothing in this schema fills them from
                ' those dates.
                With oSVP
                    .Name = "FormattedStartDate"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Formatted Start Date"
                    .Description = "Formatted Start Date"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSVP)

                ' Formatted Start Time
                oSVP = New StringValuePropertyInfo
                ' Column-less string holding the start time separately from FormattedStartDate.
                With oSVP
                    .Name = "FormattedStartTime"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Formatted Start Time"
                    .Description = "Formatted Start Time"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSVP)

                ' Formatted End Date
                oSVP = New StringValuePropertyInfo
                ' Column-less string for the end date, the counterpart of FormattedStartDate.
                With oSVP
                    .Name = "FormattedEndDate"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Formatted End Date"
                    .Description = "Formatted End Date"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSVP)

                ' Formatted End Time
                oSVP = New StringValuePropertyInfo
                ' Column-less string for the end time, the counterpart of FormattedStartTime.
                With oSVP
                    .Name = "FormattedEndTime"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Formatted End Time"
                    .Description = "Formatted End Time"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSVP)

                ' Primary Search Group Label Name
                oSVP = New StringValuePropertyInfo
                ' A column-less label string that sits alongside the PrimarySearchGroup column.
                With oSVP
                    .Name = "PrimarySearchGroupLabelName"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Primary Search Group Label Name"
                    .Description = "Primary Search Group Label Name"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oSVP)

                ' Copy Demographics
                oBVP = New BooleanValuePropertyInfo
                ' Column-less boolean in the Copy group; no DefaultValue is set for it here.
                With oBVP
                    .Name = "CopyDemographics"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Copy Demographics"
                    .Description = "Copy Demographics"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oBVP)

                ' HasAuctionEvents
                oBVP = New BooleanValuePropertyInfo
                ' HasAuctionEvents and HasAuctionItems are column-less booleans with no default
                ' value set; the AuctionItems relationship above is configured independently of
                ' them.
                With oBVP
                    .Name = "HasAuctionEvents"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Has Auction Events"
                    .Description = "Has Auction Events"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oBVP)

                ' HasAuctionItems
                oBVP = New BooleanValuePropertyInfo
                ' Column-less boolean with no default, defined the same way as HasAuctionEvents.
                With oBVP
                    .Name = "HasAuctionItems"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Has Auction Items"
                    .Description = "Has Auction Items"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ProtectedFriend
                End With
                oSchema.Add(oBVP)
            End With
            ' The schema is registered only after every property has been added, so Schemas never
            ' holds a partly built definition from this method.
            Schemas.Add(oSchema)
        End Sub

#End Region

#Region "Shared methods"

		''' <summary>
		''' Returns property descriptors for the concrete item type. If that type declares or
		''' inherits a public shared PropertyDescriptors method, it is called; otherwise the
		''' standard TypeDescriptor result for the type is returned.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Uses reflection to look for the shared method defined in the child class to overshadow this one.
			Dim oType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventMaster))
			' FlattenHierarchy together with Static lets GetMethod find a public shared method
			' inherited from a base of the item type, not only one declared on it. If more than
			' one overload has that name, GetMethod throws AmbiguousMatchException.
			Dim oMethod As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

			If oMethod Is Nothing Then
				' Without a custom method, TypeDescriptor.GetProperties reflects over the resolved
				' item type and returns its public properties.
				Return TypeDescriptor.GetProperties(oType)
			Else
				' Invoke is called with no target, as the method is shared, and with no arguments,
				' so the method found must take no parameters. Its return value is then cast to
				' PropertyDescriptorCollection.
				Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class

End Namespace
