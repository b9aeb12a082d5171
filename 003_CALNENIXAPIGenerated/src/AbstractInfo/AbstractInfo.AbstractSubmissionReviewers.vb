' Defines a data-bindable, serializable collection of abstract submission reviewer records stored
' in the ABS_SUBMISSION_REVIEWER table. InitializeClass names the collection and resolves the list
' and item interfaces to concrete API types. InitializeSchema then reads _ListInterface to name a
' schema that maps every property to its column, key, range, default, code list or link to related
' submissions, review boards, reviewers, customers, evaluations and scorings. Callers load rows by
' reviewer id through Fill, read items by index through a bounds-checked Item, and create items
' with AddNew or CreateNew; the shared PropertyDescriptors reports the resolved item type's
' properties.
Imports System.Runtime.Serialization

Namespace AbstractInfo
''' <summary>
'''  A collection of Abstract Submission Reviewer objects
''' </summary>
<System.ComponentModel.Bindable(true)> _
<System.ComponentModel.ListBindable(true)> _
<Serializable()> _
<System.ComponentModel.Description("A collection of Abstract Submission Reviewer objects")> _
Public Class AbstractSubmissionReviewers
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers

#Region " Constructor "

	''' <summary>
	''' The constructors only forward their arguments to the base collection and set nothing
	''' themselves, so the collection name, the interface and type fields and the schema all come
	''' from the InitializeClass and InitializeSchema overrides below.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes the organization and organization unit identifiers to the base unchanged; no
	''' validation or defaulting happens at this level.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' A name given here survives InitializeClass, which fills in the default
	''' "AbstractSubmissionReviewers" only when Name is still empty, so a collection created under a
	''' parent can carry its own name.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Has the constructor signature the runtime's serialization uses to rebuild an instance of a
	''' type marked Serializable; the stored info and context go to the base untouched.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region
#Region " Class Initializer "

	#Region " InitializeClass "
	''' <summary>
	''' Sets the shared fields the rest of the class depends on: the collection name, the API
	''' namespace, and the interface and concrete type for both the list and its items.
	''' InitializeSchema reads _ListInterface for the schema name, so this setup has to run before
	''' it.
	''' </summary>
	Protected Overrides Sub InitializeClass()

		if Me.Name.Length = 0 Then Me.Name = "AbstractSubmissionReviewers"
		Me.CALNENIXNamespace  = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
		_ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers)
		' The concrete list and item types are not fixed here; they are looked up from the
		' interfaces at runtime through the application object, so whatever type it maps each
		' interface to is what the collection holds.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer)
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

	End Sub
	#End Region

#End Region
#Region " Collection Properties "

	''' <summary>
	''' Typed indexer for the reviewer interface. An index outside the list returns Nothing instead
	''' of raising an exception, so callers must check the result for Nothing.
	''' </summary>
	Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers.Item
		Get
			' Both bounds are tested: with three items, indexes 0, 1 and 2 return items, while -1
			' and 3 both fall to the Nothing branch.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return CType(Me.Items(nIndex), CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer)
			Else
				Return Nothing
			End If
		End Get
	End Property

#End Region
#Region " Methods "

	''' <summary>
	''' Loads reviewers matching one reviewer id by setting a single filter condition and then
	''' calling the parameterless Fill, which does the actual loading from the filter.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionReviewerId As Long)

		' Reset runs before the add so the filter holds just the id condition, not that condition
		' on top of whatever an earlier Fill or caller left in it.
		Me.Filter.Reset()
		Me.Filter.Add("AbstractSubmissionReviewerId", AbstractSubmissionReviewerId)
		Me.Fill()

	End Sub

''' <summary>
''' Typed add that reports a position: the value is Count - 1 taken after the base add, so a list of
''' three items that grows to four returns 3.
''' </summary>
Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer) As Integer
	MyBase.Add(Item)
	Return Me.Count - 1
End Function

	''' <summary>
	''' Shadows the base AddNew only to narrow its return type to the reviewer interface; the base
	''' result is converted implicitly on return and the flag CreateNew sets is not touched here.
	''' </summary>
	Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer
		Return MyBase.AddNew
	End Function

	''' <summary>
	''' Builds an item through BaseCreateNew and marks it as a new object before returning it, so
	''' later code sees it as an unsaved record.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer

		Dim oItem As Core.IBusinessObject = Me.BaseCreateNew
		' The flag is set on the base business-object interface before the implicit conversion to
		' the reviewer interface on return.
		oItem.IsNewObjectFlag = True
		Return oItem

	End Function

	''' <summary>
	''' Typed overload so callers can pass the reviewer interface directly; the removal itself is
	''' done entirely by the base Remove.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer)
		MyBase.Remove(Item)
	End Sub

#End Region
#Region " Schema Definition "

	''' <summary>
	''' Describes every property of a reviewer record: its column, .NET type, caption, required and
	''' read-only rules, numeric or length limits, defaults, code lists and relationships. All
	''' property infos go into one schema that is registered at the end.
	''' </summary>
	Protected Overrides Sub InitializeSchema()

		Dim oSchema As Core.ISchema
		oSchema = New Core.Schema

		' The schema is keyed by the list interface's full name, so _ListInterface must already be
		' set by InitializeClass or this line fails on Nothing.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Abstract Submission Reviewer"
		oSchema.TableName = "ABS_SUBMISSION_REVIEWER"
		oSchema.DatabaseObjectType  = Core.DatabaseObjectTypeEnum.Table

		With oSchema.PropertyInfoList

		Dim _oPropertyInfo As Core.LongValuePropertyInfo

			'AbstractSubmissionReviewerId
			_oPropertyInfo = New Core.LongValuePropertyInfo
			With _oPropertyInfo
				.Name = "AbstractSubmissionReviewerId"
				.ColumnName = "ABS_SUBMISSION_REVIEWER_ID"
				.Type = GetType(System.Int64)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Abstract Submission Reviewer Id"
				.Description = "Abstract Submission Reviewer Id"
				.IsValueType = True
				' The id is the only key column (KeyPosition 1), it is numbered automatically and
				' it is read-only on update, so a saved record keeps its id.
				.IsAutoNumbered = True
				' IsNumberGeneratedUpfront is reached through a cast to the ValuePropertyInfo base
				' type rather than through the With block, but it still targets the same property
				' info object.
				DirectCast(_oPropertyInfo, CALNENIX.API.Core.ValuePropertyInfo).IsNumberGeneratedUpfront = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0
				' The numeric id columns here all share the range 0 to 999999999999, twelve nines,
				' which fits in the Int64 type declared for them.
				.MaxValue = 999999999999
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(_oPropertyInfo)

			'AbstractSubmissionId
			_oPropertyInfo = New Core.LongValuePropertyInfo
			With _oPropertyInfo
				.Name = "AbstractSubmissionId"
				.ColumnName = "ABS_SUBMISSION_ID"
				.Type = GetType(System.Int64)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Abstract Submission Id"
				.Description = "Abstract Submission Id"
				.IsValueType = True
				.IsRequired = True
				' Unlike most fields in this schema, which are locked only on update, the
				' submission id is read-only on insert as well as on update.
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(_oPropertyInfo)

			'AbstractCallSubmissionTypeReviewerId
			_oPropertyInfo = New Core.LongValuePropertyInfo
			With _oPropertyInfo
				.Name = "AbstractCallSubmissionTypeReviewerId"
				.ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEWER_ID"
				.Type = GetType(System.Int64)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Abstract Call Submission Type Reviewer Id"
				.Description = "Abstract Call Submission Type Reviewer Id"
				.IsValueType = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(_oPropertyInfo)

			'AbstractCallSubmissionTypeReviewBoardId
			_oPropertyInfo = New Core.LongValuePropertyInfo
			With _oPropertyInfo
				.Name = "AbstractCallSubmissionTypeReviewBoardId"
				.ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD_ID"
				.Type = GetType(System.Int64)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Abstract Call Submission Type Review Board Id"
				.Description = "Abstract Call Submission Type Review Board Id"
				.IsValueType = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(_oPropertyInfo)

			Dim _oStringValuePropertyInfo As Core.StringValuePropertyInfo

			'MasterCustomerId
			_oStringValuePropertyInfo = New Core.StringValuePropertyInfo
			With _oStringValuePropertyInfo
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				' The maximum length is read from the runtime parameters each time the schema is
				' built, so the customer id limit follows the configured length rather than a
				' fixed number.
				.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength()
				.Capitalization  = CALNENIX.Enumerations.CapitalizationRuleEnum.NumericsAndUpperCase
				' Customer ids are uppercased, and padding is set to prefix direction with the
				' character "0" and an empty padding prefix.
				.PaddingDirection  = CALNENIX.Enumerations.StringPaddingDirectionEnum.Prefix
				.PaddingCharacter  = CType("0", Char)
				.PaddingPrefix  = ""
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			.Add(_oStringValuePropertyInfo)

			Dim _oIntegerValuePropertyInfo As Core.IntegerValuePropertyInfo

			'SubCustomerId
			_oIntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
			With _oIntegerValuePropertyInfo
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(System.Int32)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				' Sub customer id defaults to 0 and is limited to 0 through 999, three digits.
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			.Add(_oIntegerValuePropertyInfo)

			Dim _oDateValuePropertyInfo As Core.DateValuePropertyInfo

			'AssignmentDate
			_oDateValuePropertyInfo = New Core.DateValuePropertyInfo
			With _oDateValuePropertyInfo
				.Name = "AssignmentDate"
				.ColumnName = "ASSIGNMENT_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Assignment Date"
				.Description = "Assignment Date"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				' The default is the server's date with the time removed, evaluated once while the
				' schema is built, so every item relying on this schema shares that one date
				' rather than the date each item is created.
				.DefaultValue = [Global].App.ServerDateTime.Date
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			.Add(_oDateValuePropertyInfo)

			'AssignmentStatusDate
			_oDateValuePropertyInfo = New Core.DateValuePropertyInfo
			With _oDateValuePropertyInfo
				.Name = "AssignmentStatusDate"
				.ColumnName = "ASSIGNMENT_STATUS_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Assignment Status Date"
				.Description = "Assignment Status Date"
				.IsValueType = True
				.IsRequired = True
				' Status date is read-only on both insert and update yet required, so its value is
				' expected to come from the default set just below rather than from callers.
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DefaultValue = [Global].App.ServerDateTime.Date
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			.Add(_oDateValuePropertyInfo)

			'Comments
			_oStringValuePropertyInfo = New Core.StringValuePropertyInfo
			With _oStringValuePropertyInfo
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(System.String)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Comments"
				.Description = "Comments"
				.IsValueType = True
				' The comment columns here, this one and the two reviewer comment columns, are all
				' capped at 255 characters.
				.MaxLength = 255
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			.Add(_oStringValuePropertyInfo)

			'AddedOn
			_oDateValuePropertyInfo = New Core.DateValuePropertyInfo
			With _oDateValuePropertyInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				' Added-on and added-by are required, while the changed-on and changed-by pair
				' further down are optional; the user id columns are capped at 20 characters and
				' uppercased.
				.IsRequired = True
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			.Add(_oDateValuePropertyInfo)

			'AddedBy
			_oStringValuePropertyInfo = New Core.StringValuePropertyInfo
			With _oStringValuePropertyInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization  = CALNENIX.Enumerations.CapitalizationRuleEnum.NumericsAndUpperCase
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			.Add(_oStringValuePropertyInfo)

			'ChangedOn
			_oDateValuePropertyInfo = New Core.DateValuePropertyInfo
			With _oDateValuePropertyInfo
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			.Add(_oDateValuePropertyInfo)

			'ChangedBy
			_oStringValuePropertyInfo = New Core.StringValuePropertyInfo
			With _oStringValuePropertyInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization  = CALNENIX.Enumerations.CapitalizationRuleEnum.NumericsAndUpperCase
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			.Add(_oStringValuePropertyInfo)

		Dim _oLongValuePropertyInfo As Core.LongValuePropertyInfo

			'ConcurrencyId
			_oLongValuePropertyInfo = New Core.LongValuePropertyInfo
			With _oLongValuePropertyInfo
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				' The concurrency id is required and has the same 0 to 999999999999 range as the
				' record ids.
				.IsRequired = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			.Add(_oLongValuePropertyInfo)

			Dim _oBooleanValuePropertyInfo As Core.BooleanValuePropertyInfo

			'LeadReviewerFlag
			_oBooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo
			With _oBooleanValuePropertyInfo
				.Name = "LeadReviewerFlag"
				.ColumnName = "LEAD_REVIEWER_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Lead Reviewer Flag"
				.Description = "Lead Reviewer Flag"
				.IsValueType = True
				' The lead reviewer flag is optional and starts as False when no value is given.
				.DefaultValue = False
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			.Add(_oBooleanValuePropertyInfo)

			'ReviewCycle
			_oIntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
			With _oIntegerValuePropertyInfo
				.Name = "ReviewCycle"
				.ColumnName = "REVIEW_CYCLE"
				.Type = GetType(System.Int32)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Review Cycle"
				.Description = "Review Cycle"
				.IsValueType = True
				.IsRequired = True
				' The review cycle is required and limited to 0 through 999.
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "tinyint"
			End With
			.Add(_oIntegerValuePropertyInfo)

			'ReviewDueDate
			_oDateValuePropertyInfo = New Core.DateValuePropertyInfo
			With _oDateValuePropertyInfo
				.Name = "ReviewDueDate"
				.ColumnName = "REVIEW_DUE_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Review Due Date"
				.Description = "Review Due Date"
				.IsValueType = True
				' The due date is required but has no default, so it has to be supplied before a
				' record meets its required rules; the received date below is optional.
				.IsRequired = True
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			.Add(_oDateValuePropertyInfo)

			'ReviewReceivedDate
			_oDateValuePropertyInfo = New Core.DateValuePropertyInfo
			With _oDateValuePropertyInfo
				.Name = "ReviewReceivedDate"
				.ColumnName = "REVIEW_RECEIVED_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Review Received Date"
				.Description = "Review Received Date"
				.IsValueType = True
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			.Add(_oDateValuePropertyInfo)

			'CommentsFromReviewer
			_oStringValuePropertyInfo = New Core.StringValuePropertyInfo
			With _oStringValuePropertyInfo
				.Name = "CommentsFromReviewer"
				.ColumnName = "COMMENTS_FROM_REVIEWER"
				.Type = GetType(System.String)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Comments From Reviewer"
				.Description = "Comments From Reviewer"
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			.Add(_oStringValuePropertyInfo)

			'CommentsToReviewer
			_oStringValuePropertyInfo = New Core.StringValuePropertyInfo
			With _oStringValuePropertyInfo
				.Name = "CommentsToReviewer"
				.ColumnName = "COMMENTS_TO_REVIEWER"
				.Type = GetType(System.String)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Comments To Reviewer"
				.Description = "Comments To Reviewer"
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			.Add(_oStringValuePropertyInfo)

		Dim _oDecimalValuePropertyInfo As Core.DecimalValuePropertyInfo

			'ReviewerAverageScore
			_oDecimalValuePropertyInfo = New Core.DecimalValuePropertyInfo
			With _oDecimalValuePropertyInfo
				.Name = "ReviewerAverageScore"
				.ColumnName = "REVIEWER_AVERAGE_SCORE"
				.Type = GetType(System.Decimal)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Reviewer Average Score"
				.Description = ""
				.IsValueType = True
				' The average score is the one property given a high database fill priority, again
				' set through a cast to the ValuePropertyInfo base type.
				DirectCast(_oDecimalValuePropertyInfo, CALNENIX.API.Core.ValuePropertyInfo).DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.HighPriority
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PERCENTAGE"
			End With
			.Add(_oDecimalValuePropertyInfo)

			'EmployerMasterCustomerId
			_oStringValuePropertyInfo = New Core.StringValuePropertyInfo
			With _oStringValuePropertyInfo
				.Name = "EmployerMasterCustomerId"
				.ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Employer Master Customer Id"
				.Description = "This value property displays the primary employer's master customer id"
				.IsValueType = True
				.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength()
				.Capitalization  = CALNENIX.Enumerations.CapitalizationRuleEnum.NumericsAndUpperCase
				.PaddingDirection  = CALNENIX.Enumerations.StringPaddingDirectionEnum.Prefix
				.PaddingCharacter  = CType("0", Char)
				.PaddingPrefix  = ""
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			.Add(_oStringValuePropertyInfo)

			'EmployerSubCustomerId
			_oIntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
			With _oIntegerValuePropertyInfo
				.Name = "EmployerSubCustomerId"
				.ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
				.Type = GetType(System.Int32)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Employer Sub Customer Id"
				.Description = "This value property displays the primary employer's sub customer id"
				.IsValueType = True
				' The employer sub customer id has only an upper bound of 999, no minimum, no
				' default and is not required, unlike the reviewer's own sub customer id.
				.MaxValue = 999
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			.Add(_oIntegerValuePropertyInfo)

		Dim _oCodePropertyInfo As Core.CodePropertyInfo

			'AssignmentStatusCode
			_oCodePropertyInfo = New Core.CodePropertyInfo
			With _oCodePropertyInfo
				.Name = "AssignmentStatusCode"
				.ColumnName = "ASSIGNMENT_STATUS_CODE"
				.IsValueType = True
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Assignment Status Code"
				.Description = "Assignment Status Code"
				.IsRequired = True
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				' Code properties hold AppCode values; the Type and Subsystem parameters select
				' which code list applies, here the ASSIGNMENT_STATUS list in subsystem ABS.
				' Status and role codes are required, the reason code is not.
				.Parameters.Add(New Core.CodeParameter("Type", "ASSIGNMENT_STATUS", False))
				.Parameters.Add(New Core.CodeParameter("Subsystem", "ABS", False))
			End With
			.Add(_oCodePropertyInfo)

			'AssignmentStatusReasonCode
			_oCodePropertyInfo = New Core.CodePropertyInfo
			With _oCodePropertyInfo
				.Name = "AssignmentStatusReasonCode"
				.ColumnName = "ASSIGNMENT_STATUS_REASON_CODE"
				.IsValueType = True
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Assignment Status Reason Code"
				.Description = "Assignment Status Reason Code"
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				' The reason code uses the same subsystem, ABS, with its own code type and is left
				' optional.
				.Parameters.Add(New Core.CodeParameter("Type", "ASSIGNMENT_STATUS_REASON", False))
				.Parameters.Add(New Core.CodeParameter("Subsystem", "ABS", False))
			End With
			.Add(_oCodePropertyInfo)

			'ReviewerRoleCode
			_oCodePropertyInfo = New Core.CodePropertyInfo
			With _oCodePropertyInfo
				.Name = "ReviewerRoleCode"
				.ColumnName = "REVIEWER_ROLE_CODE"
				.IsValueType = True
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Reviewer Role Code"
				.Description = "Reviewer Role Code"
				.IsRequired = True
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New Core.CodeParameter("Type", "REVIEWER_ROLE", False))
				.Parameters.Add(New Core.CodeParameter("Subsystem", "ABS", False))
			End With
			.Add(_oCodePropertyInfo)

		Dim _oListPropertyInfo As Core.ListPropertyInfo

			'AbstractSubmissionInfo
			_oListPropertyInfo = New Core.ListPropertyInfo
			With _oListPropertyInfo
				.Name = "AbstractSubmissionInfo"
				.Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmission)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' Each parent link pairs one or more same-named properties and allows zero or one
				' related object, so a reviewer has at most one submission, board, reviewer
				' definition, customer and board member.
				.Relationship.Add(New Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType  = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			.Add(_oListPropertyInfo)

			'AbstractCallSubmissionTypeReviewBoardInfo
			_oListPropertyInfo = New Core.ListPropertyInfo
			With _oListPropertyInfo
				.Name = "AbstractCallSubmissionTypeReviewBoardInfo"
				.Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New Core.RelationshipPair("AbstractCallSubmissionTypeReviewBoardId", "AbstractCallSubmissionTypeReviewBoardId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType  = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			.Add(_oListPropertyInfo)

			'AbstractCallSubmissionTypeReviewerInfo
			_oListPropertyInfo = New Core.ListPropertyInfo
			With _oListPropertyInfo
				.Name = "AbstractCallSubmissionTypeReviewerInfo"
				.Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New Core.RelationshipPair("AbstractCallSubmissionTypeReviewerId", "AbstractCallSubmissionTypeReviewerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType  = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			.Add(_oListPropertyInfo)

			'CustomerInfo
			_oListPropertyInfo = New Core.ListPropertyInfo
			With _oListPropertyInfo
				.Name = "CustomerInfo"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' The customer link matches on both parts of the customer key, master id and sub
				' id, so a customer is found only when both values agree.
				.Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType  = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			.Add(_oListPropertyInfo)

			'AbstractCallSubmissionTypeReviewBoardMemberInfo
			_oListPropertyInfo = New Core.ListPropertyInfo
			With _oListPropertyInfo
				.Name = "AbstractCallSubmissionTypeReviewBoardMemberInfo"
				.Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMembers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' The board member link needs three matching values: the board id plus both
				' customer id parts.
				.Relationship.Add(New Core.RelationshipPair("AbstractCallSubmissionTypeReviewBoardId", "AbstractCallSubmissionTypeReviewBoardId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType  = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			.Add(_oListPropertyInfo)

			'AbstractSubmissionReviewerEvaluations
			_oListPropertyInfo = New Core.ListPropertyInfo
			With _oListPropertyInfo
				.Name = "AbstractSubmissionReviewerEvaluations"
				.Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluations)
				.Relationship.MinOccurs = 0
				' MaxOccurs is 0 for the evaluation and scoring links, unlike the parent links
				' above whose MaxOccurs is 1, and each of these pairs uses the Up propagation flag
				' instead of None.
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New Core.RelationshipPair("AbstractSubmissionReviewerId", "AbstractSubmissionReviewerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Up))
				.Relationship.Add(New Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, CALNENIX.Enumerations.ValuePropogationFlags.Up))
				' Pairs list this record's property first: MasterCustomerId is defined in this
				' schema while ReviewerMasterCustomerId is not, so the customer columns match
				' differently named properties on the evaluation side.
				.Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "ReviewerMasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Up))
				.Relationship.Add(New Core.RelationshipPair("SubCustomerId", "ReviewerSubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Up))
				' This link and the scoring link are independent associations, while the links
				' above are parent-child relationships.
				.Relationship.RelationshipType  = CALNENIX.Enumerations.RelationshipTypeEnum.IndependentAssociation
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			.Add(_oListPropertyInfo)

			'AbstractSubmissionScorings
			_oListPropertyInfo = New Core.ListPropertyInfo
			With _oListPropertyInfo
				.Name = "AbstractSubmissionScorings"
				.Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionScorings)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionScorings)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' Scorings are matched on the reviewer id and the submission id only, without the
				' customer pair that evaluations also use.
				.Relationship.Add(New Core.RelationshipPair("AbstractSubmissionReviewerId", "AbstractSubmissionReviewerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Up))
				.Relationship.Add(New Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, CALNENIX.Enumerations.ValuePropogationFlags.Up))
				.Relationship.RelationshipType  = CALNENIX.Enumerations.RelationshipTypeEnum.IndependentAssociation
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			.Add(_oListPropertyInfo)

			'EventStatusCode
			_oStringValuePropertyInfo = New Core.StringValuePropertyInfo
			' Event status code is the one value property with no ColumnName, so it has no mapped
			' table column, unlike every other value property here.
			With _oStringValuePropertyInfo
				.Name = "EventStatusCode"
				.Type = GetType(System.String)
				.PropertyType  = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Event Status Code"
				.Description = ""
				.IsValueType = True
				.AccessModifier  = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			.Add(_oStringValuePropertyInfo)

		End With

		' The schema is registered only after every property info has been added, so the
		' registered schema already holds the full list.
		Me.Schemas.Add(oSchema)

	End Sub
#End Region
#Region " Shared PropertyDescriptors "

	''' <summary>
	''' Returns property descriptors for the concrete reviewer item type. If that type exposes a
	''' public shared PropertyDescriptors method, its result is used; otherwise the standard
	''' TypeDescriptor reflection over the type is used.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

		Dim minfo As System.Reflection.MethodInfo
		Dim oPropDescriptors As System.ComponentModel.PropertyDescriptorCollection

		Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewer))
		' FlattenHierarchy lets the lookup find a public shared PropertyDescriptors method
		' declared on a base class of the item type, not only on the type itself.
		minfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

		' When no such method exists, GetMethod returns Nothing and the descriptors come from
		' TypeDescriptor.GetProperties on the resolved type.
		If minfo Is Nothing Then
			oPropDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(t)
		Else
			' The method is shared, so it is invoked with no target instance and no arguments; its
			' object result is converted implicitly to the descriptor collection on assignment.
			oPropDescriptors = minfo.Invoke(Nothing, Nothing)
		End If

		Return oPropDescriptors

	End Function
#End Region

End Class
End Namespace
