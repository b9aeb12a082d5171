' Exposes a typed, bindable collection of staff assignments to call submission types, and
' describes how each assignment maps onto the ABS_CALL_SUBMISSION_TYPE_STAFF table.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' Global.App. InitializeSchema then builds one schema from those settings, covering columns, key,
' lengths, casing, padding, the staff role code lookup, the link to the customer record and a
' seven-property unique constraint. InitializeSchema reads _ListInterface, so InitializeClass has
' to have run before it. The typed Item, Fill, Add, AddNew, CreateNew and Remove members wrap base
' collection calls and convert between IBusinessObject and IAbstractCallSubmissionTypeStaff. The
' shared PropertyDescriptors function describes the item type by reflection for binding.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core.StringExtensions
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo

	''' <summary>
	''' Serializable pairs with the SerializationInfo constructor below, and the two binding
	''' attributes let the collection and its items be used as data-binding sources.
	''' </summary>
	<Serializable(),
	ComponentModel.Bindable(True),
	ComponentModel.ListBindable(True),
	ComponentModel.Description("A collection of Abstract Call Submission Type Staff objects")>
	Public Class AbstractCallSubmissionTypeStaffs
		Inherits BusinessObjectCollection
		Implements IAbstractCallSubmissionTypeStaffs

#Region "Support code for Collection generation"

		''' <summary>
		''' Each constructor only forwards its arguments to BusinessObjectCollection and adds no
		''' setup of its own.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization comes through here, and the stored info and context go unchanged to the
		''' base constructor.
		''' </summary>
		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Name is set only when it is empty, so a name already given is kept. Name must not be
		''' Nothing here, because .Length would throw.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then
				Me.Name = "AbstractCallSubmissionTypeStaffs"
			End If

			Me.CALNENIXNamespace = NamespaceEnum.AbstractInfo
			Me._ListInterface = GetType(IAbstractCallSubmissionTypeStaffs)
			' The list and item types are looked up from their interfaces through the application
			' object rather than named directly, so the concrete types come from whatever is
			' registered for each interface.
			Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IAbstractCallSubmissionTypeStaff)
			Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		''' <summary>
		''' An index outside the range returns Nothing instead of throwing. With three items,
		''' indexes 0 to 2 return items, and -1 or 3 return Nothing. The non-short-circuit And
		''' evaluates both comparisons, which is harmless here.
		''' </summary>
		Public ReadOnly Property Item(ByVal nIndex As Integer) As IAbstractCallSubmissionTypeStaff Implements IAbstractCallSubmissionTypeStaffs.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return Me.Items.Item(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Any earlier filter criteria are reset first, so the only criterion is the id, which is
		''' the schema's key property (KeyPosition 1). The parameterless Fill then loads using that
		''' filter.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeStaffId As Long) Implements IAbstractCallSubmissionTypeStaffs.Fill
			Me.Filter.Reset()
			Me.Filter.Add("AbstractCallSubmissionTypeStaffId", AbstractCallSubmissionTypeStaffId)
			Me.Fill()
		End Sub

		''' <summary>
		''' The returned index is Count - 1 after the base Add. With two items already present,
		''' Count becomes 3 and 2 is returned. This index is only right if the base Add appends at
		''' the end.
		''' </summary>
		Public Overloads Function Add(ByVal Item As IAbstractCallSubmissionTypeStaff) As Integer Implements IAbstractCallSubmissionTypeStaffs.Add
			MyBase.Add(Item)

			Return Me.Count - 1
		End Function

		''' <summary>
		''' The base result is returned as the item interface, narrowed implicitly on return.
		''' </summary>
		Public Overloads Function AddNew() As IAbstractCallSubmissionTypeStaff Implements IAbstractCallSubmissionTypeStaffs.AddNew

			Return MyBase.AddNew()

		End Function

		''' <summary>
		''' The object comes from BaseCreateNew and is flagged as new before it is handed back, so
		''' later processing can tell it apart from loaded records.
		''' </summary>
		Public Overloads Function CreateNew() As IAbstractCallSubmissionTypeStaff Implements IAbstractCallSubmissionTypeStaffs.CreateNew

			Dim item As IBusinessObject = MyBase.BaseCreateNew()
			item.IsNewObjectFlag = True
			Return CType(item, IAbstractCallSubmissionTypeStaff)

		End Function

		''' <summary>
		''' The cast to IBusinessObject selects the base Remove overload rather than calling this
		''' typed overload again.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As IAbstractCallSubmissionTypeStaff) Implements IAbstractCallSubmissionTypeStaffs.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

#End Region

#Region "Schema Definition"

		''' <summary>
		''' Every property follows the same pattern: build its info object, set its rules, add it to
		''' the schema and reset pi. The schema name is the list interface's full name, so this
		''' relies on InitializeClass having set _ListInterface.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim _Schema As ISchema = New CALNENIX.API.Core.Schema()
			Dim pi As IPropertyInfo
			pi = Nothing
			_Schema.Name = Me._ListInterface.FullName
			_Schema.ItemCaption = "Abstract Call Submission Type Staff"
			_Schema.TableName = "ABS_CALL_SUBMISSION_TYPE_STAFF"
			_Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region "Property Initialization"

' The id is auto-numbered with its number generated upfront, and it is the first key position. It
' is read-only on update but not on insert, and its range is 0 to 999999999999.
pi = New LongValuePropertyInfo() With { _
			.Name = "AbstractCallSubmissionTypeStaffId", _
			.ColumnName = "ABS_CALL_SUBMISSION_TYPE_STAFF_ID", _
			.Type = GetType(System.Int64), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Abstract Call Submission Type Staff Id", _
			.Description = "This value property displays the system generated unique Abstract Call Submission Type Staff ID.", _
			.IsValueType = True _
		}
DirectCast(pi, ValuePropertyInfo).IsAutoNumbered = True
DirectCast(pi, ValuePropertyInfo).IsNumberGeneratedUpfront = True
			pi.IsRequired = True

			pi.IsReadOnly.OnUpdate = True
DirectCast(pi, ValuePropertyInfo).KeyPosition = 1
DirectCast(pi, LongValuePropertyInfo).MinValue = 0
DirectCast(pi, LongValuePropertyInfo).MaxValue = 999999999999L
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "NUMERIC_ID"
			_Schema.Add(pi)
			pi = Nothing

			' The organization and organization unit ids are read-only on both insert and update,
			' so their values come from outside the property setters. Each is capped at 8
			' characters and forced to uppercase.
			pi = New StringValuePropertyInfo() With { _
			.Name = "OrganizationId", _
			.ColumnName = "ORG_ID", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Organization Id", _
			.Description = "This value property identifies  the organization that owns the call submission type to which staff is being assigned.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

			pi.IsReadOnly.OnInsert = True
			pi.IsReadOnly.OnUpdate = True
DirectCast(pi, StringValuePropertyInfo).MaxLength = 8
DirectCast(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "ORG"
			_Schema.Add(pi)
			pi = Nothing

			pi = New StringValuePropertyInfo() With { _
			.Name = "OrganizationUnitId", _
			.ColumnName = "ORG_UNIT_ID", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Organization Unit Id", _
			.Description = "This value property identifies  the organization unit that owns the call submission type to which staff is being assigned.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

			pi.IsReadOnly.OnInsert = True
			pi.IsReadOnly.OnUpdate = True
DirectCast(pi, StringValuePropertyInfo).MaxLength = 8
DirectCast(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "ORG"
			_Schema.Add(pi)
			pi = Nothing

			' The call code and submission type code are both limited to 24 characters and
			' read-only on insert and update. Unlike the organization ids, they have no
			' capitalization rule.
			pi = New StringValuePropertyInfo() With { _
			.Name = "AbstractCallCode", _
			.ColumnName = "ABS_CALL_CODE", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Abstract Call Code", _
			.Description = "This value property identifies the call for papers or call for participation related to the call submission type to which the staff person is being added.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

			pi.IsReadOnly.OnInsert = True
			pi.IsReadOnly.OnUpdate = True
DirectCast(pi, StringValuePropertyInfo).MaxLength = 24
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "PRODUCT_CODE"
			_Schema.Add(pi)
			pi = Nothing

			pi = New StringValuePropertyInfo() With { _
			.Name = "SubmissionTypeCode", _
			.ColumnName = "SUBMISSION_TYPE_CODE", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Submission Type Code", _
			.Description = "This value property identifies the call submission type to which the staff person is being added.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

			pi.IsReadOnly.OnInsert = True
			pi.IsReadOnly.OnUpdate = True
DirectCast(pi, StringValuePropertyInfo).MaxLength = 24
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "PRODUCT_CODE"
			_Schema.Add(pi)
			pi = Nothing

			' The maximum length comes from the runtime CustomerIDLength parameter rather than a
			' fixed number. The value is uppercased and padded at the front with '0' and an empty
			' prefix, and it is read-only once the record exists.
			pi = New StringValuePropertyInfo() With { _
			.Name = "MasterCustomerId", _
			.ColumnName = "MASTER_CUSTOMER_ID", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Master Customer Id", _
			.Description = "This value property identifies the customer ID of the staff person assigned to the call submission type.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

			pi.IsReadOnly.OnUpdate = True
DirectCast(pi, StringValuePropertyInfo).MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
DirectCast(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
DirectCast(pi, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Prepend
DirectCast(pi, StringValuePropertyInfo).PaddingCharacter = "0"c
DirectCast(pi, StringValuePropertyInfo).PaddingPrefix = ""
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "CUSTOMER_ID"
			_Schema.Add(pi)
			pi = Nothing

			' The sub customer id defaults to 0 and must stay between 0 and 999. Together with
			' MasterCustomerId it forms the pair that joins to CustomerInfo further down.
			pi = New IntegerValuePropertyInfo() With { _
			.Name = "SubCustomerId", _
			.ColumnName = "SUB_CUSTOMER_ID", _
			.Type = GetType(System.Int32), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Sub Customer Id", _
			.Description = "This value property identifies the customer ID of the staff person assigned to the call submission type.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

			pi.IsReadOnly.OnUpdate = True
DirectCast(pi, IntegerValuePropertyInfo).DefaultValue = 0
DirectCast(pi, IntegerValuePropertyInfo).MinValue = 0
DirectCast(pi, IntegerValuePropertyInfo).MaxValue = 999
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "SUB_SEQUENCE"
			_Schema.Add(pi)
			pi = Nothing

			' ActiveFlag is not required and defaults to True, so a new assignment starts active.
			' AdministratorFlag, just below, defaults to False.
			pi = New BooleanValuePropertyInfo() With { _
			.Name = "ActiveFlag", _
			.ColumnName = "ACTIVE_FLAG", _
			.Type = GetType(System.Boolean), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Active Flag", _
			.Description = "This value property identifies that a staff person assigned to the submission type for the call is active.  Only active staff members receive notifications.", _
			.IsValueType = True _
		}
DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = True
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "YES_NO"
			_Schema.Add(pi)
			pi = Nothing

			pi = New BooleanValuePropertyInfo() With { _
			.Name = "AdministratorFlag", _
			.ColumnName = "ADMINISTRATOR_FLAG", _
			.Type = GetType(System.Boolean), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Administrator Flag", _
			.Description = "This value property identifies whether the staff person has abstract administrator privileges.", _
			.IsValueType = True _
		}
DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = False
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "YES_NO"
			_Schema.Add(pi)
			pi = Nothing

			pi = New StringValuePropertyInfo() With { _
			.Name = "EmailAddress", _
			.ColumnName = "EMAIL_ADDRESS", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Email Address", _
			.Description = "The email address of the staff person.", _
			.IsValueType = True _
		}
DirectCast(pi, StringValuePropertyInfo).MaxLength = 100
DirectCast(pi, StringValuePropertyInfo).ValidationExpression = "^.+@[\w-]+\.\w+"
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "EMAIL_ADDRESS"
			_Schema.Add(pi)
			pi = Nothing

			pi = New StringValuePropertyInfo() With { _
			.Name = "Comments", _
			.ColumnName = "COMMENTS", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Comments", _
			.Description = "This value property allows you to enter comments about the staff person.", _
			.IsValueType = True _
		}
DirectCast(pi, StringValuePropertyInfo).MaxLength = 255
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "COMMENTS_MEDIUM"
			_Schema.Add(pi)
			pi = Nothing

			' AddedOn and AddedBy are required, but ChangedOn and ChangedBy are not, so an
			' unmodified record can leave the change fields empty. The user ids are capped at 20
			' characters and uppercased.
			pi = New DateValuePropertyInfo() With { _
			.Name = "AddedOn", _
			.ColumnName = "ADDDATE", _
			.Type = GetType(System.DateTime), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Added On", _
			.Description = "This value property displays the date the record was created.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "datetime"
			_Schema.Add(pi)
			pi = Nothing

			pi = New StringValuePropertyInfo() With { _
			.Name = "AddedBy", _
			.ColumnName = "ADDOPER", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Added By", _
			.Description = "This value property displays the user ID of the person who created the record.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

DirectCast(pi, StringValuePropertyInfo).MaxLength = 20
DirectCast(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "USER_ID"
			_Schema.Add(pi)
			pi = Nothing

			pi = New DateValuePropertyInfo() With { _
			.Name = "ChangedOn", _
			.ColumnName = "MODDATE", _
			.Type = GetType(System.DateTime), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Changed On", _
			.Description = "This value property displays the date the record was last modified.", _
			.IsValueType = True _
		}
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "datetime"
			_Schema.Add(pi)
			pi = Nothing

			pi = New StringValuePropertyInfo() With { _
			.Name = "ChangedBy", _
			.ColumnName = "MODOPER", _
			.Type = GetType(System.String), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Changed By", _
			.Description = "This value property displays the user ID of the person who last modified the record.", _
			.IsValueType = True _
		}
DirectCast(pi, StringValuePropertyInfo).MaxLength = 20
DirectCast(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "USER_ID"
			_Schema.Add(pi)
			pi = Nothing

			' The concurrency id is required and uses the same 0 to 999999999999 range as the
			' record id.
			pi = New LongValuePropertyInfo() With { _
			.Name = "ConcurrencyId", _
			.ColumnName = "CONCURRENCY_ID", _
			.Type = GetType(System.Int64), _
			.PropertyType = PropertyTypeEnum.Value, _
			.Caption = "Concurrency Id", _
			.Description = "This value property displays the concurrency ID.", _
			.IsValueType = True _
		}
			pi.IsRequired = True

DirectCast(pi, LongValuePropertyInfo).MinValue = 0
DirectCast(pi, LongValuePropertyInfo).MaxValue = 999999999999L
			pi.AccessModifier = AccessModifiers.Friend
			pi.TypeRef = "CONCURRENCY_ID"
			_Schema.Add(pi)
			pi = Nothing

			' The role is an enumerated AppCode value, and it is marked required in the
			' initializer itself. Its permitted codes are narrowed by the Type STAFF_ROLE and
			' Subsystem ABS parameters, and unlike the value properties it sets no TypeRef.
			pi = New CodePropertyInfo() With { _
			.Name = "StaffRoleCode", _
			.ColumnName = "STAFF_ROLE_CODE", _
			.IsValueType = True, _
			.PropertyType = PropertyTypeEnum.EnumeratedValue, _
			.Type = GetType(AppCode), _
			.Caption = "Staff Role Code", _
			.Description = "This code property identifies the role of the staff person.", _
			.IsRequired = True _
		}
			pi.AccessModifier = AccessModifiers.Friend
DirectCast(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "STAFF_ROLE",False))
DirectCast(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "ABS",False))
			_Schema.Add(pi)
			pi = Nothing

			' CustomerInfo has no column of its own. It is a many-to-one link to ICustomers with
			' zero or one match, joined on both MasterCustomerId and SubCustomerId with no value
			' propagation.
			pi = New ListPropertyInfo() With { _
			.Name = "CustomerInfo", _
			.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer), _
			.PropertyType = PropertyTypeEnum.ListClass, _
			.Caption = "", _
			.Description = "This list property displays information about the customer's record.", _
			.IsValueType = False _
		}
DirectCast(pi, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
DirectCast(pi, ListPropertyInfo).Relationship.MinOccurs = 0
DirectCast(pi, ListPropertyInfo).Relationship.MaxOccurs = 1
DirectCast(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("MasterCustomerId","MasterCustomerId",True,ValuePropogationFlags.None))
DirectCast(pi, ListPropertyInfo).Relationship.Add(New RelationshipPair("SubCustomerId","SubCustomerId",True,ValuePropogationFlags.None))
DirectCast(pi, ListPropertyInfo).Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
			pi.AccessModifier = AccessModifiers.Friend
			_Schema.Add(pi)
			pi = Nothing

#End Region

#Region "Schema - Unique Constraint Definition"

			' A new empty list is appended, and then the last entry is addressed through Count -
			' 1, so the With block fills the list just added. The seven properties mean one
			' customer may hold several roles on the same submission type, but not the same role
			' twice. Looking them up by name only works because each was added to the schema
			' above.
			_Schema.UniqueConstraints.Add(New PropertyInfoList())
			With _Schema.UniqueConstraints(_Schema.UniqueConstraints.Count - 1)
				.Add(_Schema.Item("OrganizationId"))
				.Add(_Schema.Item("OrganizationUnitId"))
				.Add(_Schema.Item("AbstractCallCode"))
				.Add(_Schema.Item("SubmissionTypeCode"))
				.Add(_Schema.Item("MasterCustomerId"))
				.Add(_Schema.Item("SubCustomerId"))
				.Add(_Schema.Item("StaffRoleCode"))
			End With

#End Region

			' The schema is registered only after all its properties and constraints are complete.
			Me.Schemas.Add(_Schema)

		End Sub

		''' <summary>
		''' The concrete item type is resolved from its interface. A public shared
		''' PropertyDescriptors method is looked for on that type, and FlattenHierarchy lets an
		''' inherited static method count. Adding the BindingFlags values gives the same result as
		''' Or, because each flag is a separate bit. If no such method exists,
		''' TypeDescriptor.GetProperties on the type is used instead.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim list As System.Type = [Global].App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeStaff))
			Dim info As System.Reflection.MethodInfo = list.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static + Reflection.BindingFlags.Public + Reflection.BindingFlags.FlattenHierarchy)
			If info Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(list)
			End If

			' The method is static and takes no parameters, so Nothing is passed for both the
			' target and the arguments. The returned Object is converted to
			' PropertyDescriptorCollection on return.
			Return info.Invoke(Nothing, Nothing)
		End Function

#End Region

	End Class

End Namespace
