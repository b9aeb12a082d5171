' Defines a bindable, serializable collection of abstract reviewer term objects and the metadata
' that maps each term property to a column of the ABS_REVIEWER_TERM table. InitializeClass records
' the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema reads the list interface stored there to build one
' schema of value, code and list properties plus a unique constraint, then registers it with the
' base class, so it depends on InitializeClass having run first. The public members are typed
' wrappers that cast between IAbstractReviewerTerm and IBusinessObject and defer storage,
' filtering and loading to BusinessObjectCollection. The shared PropertyDescriptors function gets
' its descriptors from the concrete item type rather than from this collection.
#Region "Imports statements"

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

#End Region

Namespace AbstractInfo

''' -----------------------------------------------------------------------------
''' <summary>
''' A collection of Abstract Reviewer Term objects
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable(), _
 System.ComponentModel.Description("A collection of Abstract Reviewer Term objects"), _
 System.ComponentModel.ListBindable(True), _
 System.ComponentModel.Bindable(True)> _
Public Class AbstractReviewerTerms
    Inherits BusinessObjectCollection
                                   Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerms

#Region "Constructors"
	
    ''' <summary>
    ''' Parameterless constructor; any setup, including the InitializeClass and InitializeSchema
    ''' overrides below, happens only as far as the base constructor triggers it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base class, which
    ''' decides how they are stored and used.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a name and an owning business object to the base class. InitializeClass keeps any
    ''' non-empty Name and only fills in the default when Name is still empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that hands the SerializationInfo and StreamingContext to the
    ''' base class, so restoring a serialized collection follows the base's own logic.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Protected/Private Methods"

    ''' <summary>
    ''' Sets the identity of the collection: its default name, the namespace enum, and the
    ''' interface/concrete type pairs for the list and for its items.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeClass()

        If Me.Name.Length = 0 Then Me.Name = "AbstractReviewerTerms"
        Me.CALNENIXNamespace = NamespaceEnum.AbstractInfo
        Me._ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerTerms)
        ' The concrete list type comes from App's interface-to-type mapping, so it can be a
        ' different class from this one if the mapping says so.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerTerm)
        ' Same lookup for the item type; PropertyDescriptors at the bottom of the class resolves
        ' the item type the same way.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Builds the schema describing every property of a reviewer term, including its column, type,
    ''' limits, read-only rules and defaults, and stores it in MyBase.Schemas.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeSchema()

        Dim objSchema As ISchema = New Schema

        ' Uses the list interface's full name as the schema name, so _ListInterface must already
        ' be set by InitializeClass or this line fails.
        objSchema.Name = _ListInterface.FullName
        objSchema.ItemCaption = "Abstract Reviewer Term"
        objSchema.TableName = "ABS_REVIEWER_TERM"
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' Primary key: key position 1, auto-numbered with the number generated upfront, required,
        ' and read-only on update. The range 0 to 999999999999 allows up to twelve digits.
        Dim objLongValuePropertyInfo0 As New LongValuePropertyInfo
        With objLongValuePropertyInfo0
            .Name = "AbstractReviewerTermId"
            .ColumnName = "ABS_REVIEWER_TERM_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Abstract Reviewer Term Id"
            .Description = "This value property displays the system generated unique Abstract Reviewer Term ID."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLongValuePropertyInfo0)
        ' Organization and unit (next block) are read-only on both insert and update, so they are
        ' not meant to be edited through the property. Each is at most 8 characters and
        ' uppercased.
        Dim objStringValuePropertyInfo2 As New StringValuePropertyInfo
        With objStringValuePropertyInfo2
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization Id"
            .Description = "This value property identifies the organization for which the reviewer’s term is being created.  "
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "ORG"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objStringValuePropertyInfo2)
        Dim objStringValuePropertyInfo3 As New StringValuePropertyInfo
        With objStringValuePropertyInfo3
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization Unit Id"
            .Description = "This value property identifies the organization unit for which the reviewer’s term is being created.  "
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "ORG"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objStringValuePropertyInfo3)
        ' Reviewer customer identifier. It is fixed once saved (read-only on update) but editable
        ' on insert.
        Dim objStringValuePropertyInfo0 As New StringValuePropertyInfo
        With objStringValuePropertyInfo0
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Master Customer Id"
            .Description = "This value property identifies the reviewer for whom a reviewer term record is being created.  "
            .IsValueType = True
            .IsRequired = True
				.IsReadOnly.OnUpdate = True
            ' The maximum length comes from a runtime parameter, not a constant. Together with the
            ' padding settings below it describes left-padding with '0' to that length; with a
            ' length of 8, a value of 123 described this way reads 00000123.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objStringValuePropertyInfo0)
        ' Sub-customer number in the range 0 to 999, defaulting to 0. With MasterCustomerId it
        ' identifies the reviewer and forms the join key of the CustomerInfo relationship further
        ' down.
        Dim objIntegerValuePropertyInfo0 As New IntegerValuePropertyInfo
        With objIntegerValuePropertyInfo0
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Sub Customer Id"
            .Description = "This value property identifies the reviewer for whom a reviewer term record is being created. "
            .IsValueType = True
            .IsRequired = True
				.IsReadOnly.OnUpdate = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "SUB_SEQUENCE"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objIntegerValuePropertyInfo0)
        ' Required begin date. Its default is the server date taken when this schema is built, not
        ' when an item is created, so a schema kept across midnight would still carry the earlier
        ' date.
        Dim objDateValuePropertyInfo3 As New DateValuePropertyInfo
        With objDateValuePropertyInfo3
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Begin Date"
            .Description = "This value property identifies the begin date of the reviewer’s term"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objDateValuePropertyInfo3)
        ' End date is optional, so a term can be left open-ended. It still takes part in the
        ' unique constraint below.
        Dim objDateValuePropertyInfo0 As New DateValuePropertyInfo
        With objDateValuePropertyInfo0
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "End Date"
            .Description = "This value property identifies the end date of the reviewer’s term.  "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objDateValuePropertyInfo0)
        ' Availability defaults to True, so new terms start available unless set otherwise.
        Dim objBooleanValuePropertyInfo0 As New BooleanValuePropertyInfo
        With objBooleanValuePropertyInfo0
            .Name = "AvailableFlag"
            .ColumnName = "AVAILABLE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Available"
            .Description = "This value property provides a way for a reviewer to be marked temporarily as unavailable without having to end the reviewer’s term.  "
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objBooleanValuePropertyInfo0)
        ' Free-text comments, optional, limited to 255 characters.
        Dim objStringValuePropertyInfo1 As New StringValuePropertyInfo
        With objStringValuePropertyInfo1
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Comments"
            .Description = "This value property allows you to enter comments about the review term."
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        objSchema.Add(objStringValuePropertyInfo1)
        ' Creation audit fields: AddedOn and AddedBy (next block) are both required, while the
        ' ChangedOn/ChangedBy pair further down is optional.
        Dim objDateValuePropertyInfo1 As New DateValuePropertyInfo
        With objDateValuePropertyInfo1
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created. "
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        objSchema.Add(objDateValuePropertyInfo1)
        ' User IDs in the audit fields are at most 20 characters and uppercased.
        Dim objStringValuePropertyInfo6 As New StringValuePropertyInfo
        With objStringValuePropertyInfo6
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "This value property displays the user ID of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objStringValuePropertyInfo6)
        ' Modification audit fields carry no IsRequired flag, so a record that has never been
        ' changed may leave them empty.
        Dim objDateValuePropertyInfo2 As New DateValuePropertyInfo
        With objDateValuePropertyInfo2
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        objSchema.Add(objDateValuePropertyInfo2)
        Dim objStringValuePropertyInfo4 As New StringValuePropertyInfo
        With objStringValuePropertyInfo4
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "This value property displays the user ID of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objStringValuePropertyInfo4)
        ' Required concurrency value with the same twelve-digit range as the key. Unlike the key,
        ' it is not marked read-only on update.
        Dim objLongValuePropertyInfo1 As New LongValuePropertyInfo
        With objLongValuePropertyInfo1
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
				.MinValue = 0
				.MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(objLongValuePropertyInfo1)
        ' ActiveFlag has neither a default nor a required flag in this schema.
        Dim objBooleanValuePropertyInfo1 As New BooleanValuePropertyInfo
        With objBooleanValuePropertyInfo1
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Active"
            .Description = "A system field that is kept up-to-date by the database.  "
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objBooleanValuePropertyInfo1)
        ' Each of the three code properties is typed as AppCode, required, and narrowed by a
        ' Subsystem parameter of "ABS" and a Type parameter naming its code list. Here the list is
        ' REVIEWER_APPROVED_FOR.
        Dim objCodePropertyInfo1 As New CodePropertyInfo
        With objCodePropertyInfo1
            .Name = "ReviewerApprovedForCode"
            .ColumnName = "REVIEWER_APPROVED_FOR_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Approved for"
            .Description = "This code property identifies the type of calls for which the reviewer is approved.  "
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
            .Parameters.Add(New CodeParameter("Type", "REVIEWER_APPROVED_FOR", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With
        objSchema.Add(objCodePropertyInfo1)
        ' Appointment status codes come from the REVIEWER_APPOINTMENT list. The parameter order
        ' differs from the block above, but each pair is named.
        Dim objCodePropertyInfo0 As New CodePropertyInfo
        With objCodePropertyInfo0
            .Name = "ReviewerAppointmentCode"
            .ColumnName = "REVIEWER_APPOINTMENT_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Appointment Status"
            .Description = "This code property identifies whether the reviewer has been appointed.  "
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            .Parameters.Add(New CodeParameter("Type", "REVIEWER_APPOINTMENT", False))
        End With
        objSchema.Add(objCodePropertyInfo0)
        ' Reviewer role codes come from the REVIEWER_ROLE list under the same ABS subsystem.
        Dim objCodePropertyInfo2 As New CodePropertyInfo
        With objCodePropertyInfo2
            .Name = "ReviewerRoleCode"
            .ColumnName = "REVIEWER_ROLE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Reviewer Role"
            .Description = "This code property identifies the role of the reviewer.  "
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            .Parameters.Add(New CodeParameter("Type", "REVIEWER_ROLE", False))
        End With
        objSchema.Add(objCodePropertyInfo2)
        ' Relationship to the customer collection, with no column of its own. Each term links to
        ' zero or one customer, matched on both MasterCustomerId and SubCustomerId against the
        ' same-named customer properties, and the relationship type is compositional.
        Dim objListPropertyInfo0 As New ListPropertyInfo
        With objListPropertyInfo0
            .Name = "CustomerInfo"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Customer"
            .Description = "Customer Info"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Compositional
            .AccessModifier = AccessModifiers.Internal
        End With
        objSchema.Add(objListPropertyInfo0)
        ' IsCurrent and CustomerLastFirstName (next block) have no ColumnName, so this schema maps
        ' neither of them to a column of ABS_REVIEWER_TERM.
        Dim objBooleanValuePropertyInfo2 As New BooleanValuePropertyInfo
        With objBooleanValuePropertyInfo2
            .Name = "IsCurrent"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "New Object"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
        End With
        objSchema.Add(objBooleanValuePropertyInfo2)
        Dim objStringValuePropertyInfo7 As New StringValuePropertyInfo
        With objStringValuePropertyInfo7
            .Name = "CustomerLastFirstName"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Name"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
        End With
        objSchema.Add(objStringValuePropertyInfo7)

        ' Appends an empty property list to the schema's unique constraints, then fills it through
        ' index Count - 1, which is the list just appended. Using Count - 1 keeps this correct
        ' even if earlier constraints existed.
        objSchema.UniqueConstraints.Add(New PropertyInfoList)
        With objSchema.UniqueConstraints.Item(objSchema.UniqueConstraints.Count - 1)
            ' The constraint spans seven properties: organization, unit, reviewer (master and sub
            ' ID), approval code, begin date and end date. Two terms for the same reviewer and
            ' approval type must differ in at least one date. Each name must match a Name set
            ' above, since the items are looked up by name.
            .Add(objSchema.Item("OrganizationId"))
            .Add(objSchema.Item("OrganizationUnitId"))
            .Add(objSchema.Item("MasterCustomerId"))
            .Add(objSchema.Item("SubCustomerId"))
            .Add(objSchema.Item("ReviewerApprovedForCode"))
            .Add(objSchema.Item("BeginDate"))
            .Add(objSchema.Item("EndDate"))
        End With

        ' Registers the finished schema with the base collection.
        MyBase.Schemas.Add(objSchema)

    End Sub

#End Region

#Region "Public Properties"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Provides strong-typed access to each of the objects in the collection.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractReviewerTerm
        Get
            ' An out-of-range index returns Nothing instead of raising an exception. With 3 items,
            ' indexes 0 to 2 return terms, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractReviewerTerm)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Public Overridable Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the collection with Abstract Reviewer Term objects
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal AbstractReviewerTermId As Long)

        ' Clears earlier criteria first so the key filter is not combined with leftover conditions
        ' from a previous fill.
        Me.Filter.Reset()

        ' The filter takes string values, so the key is converted with CStr; for example, 42
        ' becomes "42".
        Me.Filter.Add("AbstractReviewerTermId", CStr(AbstractReviewerTermId))

        ' Loading is delegated to the parameterless Fill, which runs against the filter just set
        ' and can return at most the one row matching the key.
        Me.Fill()

    End Sub

#End Region

#Region "Public Methods"

	''' <summary>
	''' Adds the term through the base collection and returns Count - 1 as read after the add, which
	''' is the last position in the collection.
	''' </summary>
	Public Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewerTerm) As Integer
		MyBase.Add(CType(Item, IBusinessObject))
		Return Count - 1
	End Function

	''' <summary>
	''' Uses the base AddNew and casts its result to the term interface.
	''' </summary>
	Public Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractReviewerTerm
		Return CType(MyBase.AddNew(), CALNENIX.API.AbstractInfo.IAbstractReviewerTerm)
	End Function

	''' <summary>
	''' Creates an item through BaseCreateNew and explicitly sets IsNewObjectFlag before returning
	''' it cast to the term interface; AddNew above does not set this flag here.
	''' </summary>
	Public Overloads Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractReviewerTerm
		Dim objNew As IBusinessObject = MyBase.BaseCreateNew()
		objNew.IsNewObjectFlag = True
		Return CType(objNew, CALNENIX.API.AbstractInfo.IAbstractReviewerTerm)
	End Function

	''' <summary>
	''' Removes the term through the base collection after casting it to IBusinessObject.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewerTerm)
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

#End Region

	#Region "Shared Methods"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Descriptors for the business object(s)
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Descriptors come from the concrete item type resolved through App, the same mapping
		' InitializeClass uses for _ItemType.
		Dim objType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerTerm))
		Dim PDC As System.ComponentModel.PropertyDescriptorCollection
		' Looks for a public static PropertyDescriptors method, including one inherited from a
		' base type (FlattenHierarchy). GetMethod without parameter types raises an ambiguity
		' exception if the type has more than one public static overload of that name.
		Dim m As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		If Not m Is Nothing Then
			' The method is static and takes no parameters, so it is invoked with Nothing for both
			' the target and the argument list.
			PDC = DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		Else
			' Without such a method, the descriptors fall back to the standard component model
			' view of the item type's properties.
			PDC = System.ComponentModel.TypeDescriptor.GetProperties(objType)
		End If
		Return PDC
	End Function

#End Region

End Class

End Namespace
