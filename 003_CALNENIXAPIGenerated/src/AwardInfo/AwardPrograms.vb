' Provides a data-bound, serializable collection of award program records on top of
' BusinessObjectCollection and exposes it through the IAwardPrograms interface. The constructors
' only forward to the base class. InitializeClass resolves the concrete list and item types from
' their interfaces. InitializeSchema then uses those results to build a schema that maps each
' property to a column of the AWD_PROGRAM table, with its length, range, default, code lookup or
' relationship to a child collection or related object. The typed members wrap base calls with
' casts to IAwardProgram, and Fill(AwardId) loads the list by setting one filter before running
' the base Fill.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.StringFormatterFactory

Namespace AwardInfo
	''' <summary>
	''' The binding attributes let designers and grids treat the class as a bindable list. The
	''' Serializable attribute, together with the constructor that takes SerializationInfo, lets
	''' instances pass through runtime serialization.
	''' </summary>
	<Serializable(), _
	ListBindable(True), _
	Bindable(True), _
	Description("A collection of Award Program objects")> _
	Public Class AwardPrograms
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.AwardInfo.IAwardPrograms



#Region " Public Constructors "

		''' <summary>
		''' Parameterless constructor for cases where no organization or parent is known yet. All
		''' setup is left to the base constructor, including whatever calls InitializeClass and
		''' InitializeSchema.
		''' </summary>
		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' Scopes the collection to one organization and unit. The base class receives these
		''' values, which correspond to the OrganizationId and OrganizationUnitId properties that
		''' the schema marks as required.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Builds the collection as a named member of a parent business object. A non-empty Name
		''' given here is kept, because InitializeClass only supplies a default name when Name is
		''' empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		''' <summary>
		''' Deserialization constructor. It must keep this exact signature so the serialization
		''' runtime can find it, and it hands all stored state to the base class.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Protected Methods "

		''' <summary>
		''' Sets the identity fields the base collection works from. InitializeSchema reads
		''' _ListInterface.FullName, so it depends on this method having already run.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Only an empty name is replaced, so a name supplied by the caller survives. For
			' example, New("Programs", parent) keeps "Programs", while New() ends up named
			' "AwardPrograms".
			If Me.Name.Length = 0 Then Me.Name = "AwardPrograms"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AwardInfo
			_ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardPrograms)
			' The concrete list and item types come from App.GetAPITypeForInterface rather than
			' being fixed here, so that lookup decides which class is bound to each interface.
			' PropertyDescriptors below uses the same lookup for the item type.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgram)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Typed default indexer that shadows the base one, so callers get IAwardProgram without
		''' casting. Through a variable of the base type, the base indexer is used instead.
		''' </summary>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgram Implements CALNENIX.API.AwardInfo.IAwardPrograms.Item
			Get
				' The range check makes the indexer return Nothing instead of throwing for a bad
				' index. With three items, indexes 0 to 2 return items and -1 or 3 return Nothing,
				' so callers must test the result before using it.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardProgram)
				End If
				Return Nothing

			End Get
		End Property

		''' <summary>
		''' Loads the programs of one award by turning the award id into a filter and then running
		''' the general Fill. It is Overridable, so a derived layer can change how loading by award
		''' works.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal AwardId As Long) Implements CALNENIX.API.AwardInfo.IAwardPrograms.Fill
			' The filter is reset before the criterion is added, so criteria left from an earlier
			' fill are not combined with the new AwardId condition.
			Filter.Reset()
			' The id is passed as text. For example, AwardId 42 becomes the filter value "42" on
			' the AwardId property, which the schema maps to the AWARD_ID column.
			Filter.Add("AwardId", CStr(AwardId))
			' The parameterless Fill performs the load using the filter prepared above, so the
			' reset and the add must both happen before this call.
			Fill()

		End Sub


		''' <summary>
		''' Adds an item through the base Add and returns an index instead of nothing, as
		''' index-returning list callers expect.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgram) As Integer Implements CALNENIX.API.AwardInfo.IAwardPrograms.Add
			MyBase.Add(Item)
			' The index is computed as Count - 1, which is the new item's position when the base
			' Add appends at the end. Adding to an empty list gives Count 1 and returns 0.
			Return Count - 1
		End Function


		''' <summary>
		''' Adds a new blank item through the binding list's own add-new path and returns it typed
		''' as IAwardProgram.
		''' </summary>
		Public Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgram Implements CALNENIX.API.AwardInfo.IAwardPrograms.AddNew

			' Me is cast to BindingList(Of IBusinessObject) so that the BindingList AddNew is
			' called. Calling AddNew on Me would bind to this same overload again and recurse.
			' BindingList.AddNew creates the item through AddNewCore and adds it to the list.
			Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew, CALNENIX.API.AwardInfo.IAwardProgram)

		End Function

		''' <summary>
		''' Produces a new item through BaseCreateNew and returns it typed. Unlike AddNew, it sets
		''' the new-object flag itself before handing the object back.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgram Implements CALNENIX.API.AwardInfo.IAwardPrograms.CreateNew
			Dim bo As IBusinessObject = BaseCreateNew()
			' The flag is set here, before the object is returned, so it is already in place for
			' any code that reads IsNewObjectFlag afterwards.
			bo.IsNewObjectFlag = True
			Return CType(bo, CALNENIX.API.AwardInfo.IAwardProgram)
		End Function


		''' <summary>
		''' Typed removal that passes the item straight to the base Remove. It accepts IAwardProgram
		''' so callers need no cast, and it satisfies the interface member.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgram) Implements CALNENIX.API.AwardInfo.IAwardPrograms.Remove
			MyBase.Remove(Item)
		End Sub


		Public Overridable Sub CopyAward(ByVal SourceProgram As CALNENIX.API.AwardInfo.IAwardProgram, ByVal TargetProgram As CALNENIX.API.AwardInfo.IAwardProgram, ByVal args As NameValueCollection) Implements CALNENIX.API.AwardInfo.IAwardPrograms.CopyAward
			Throw New NotImplementedException(" CopyAward is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		Public Overridable Sub CopyAward(ByVal SourceProgram As CALNENIX.API.AwardInfo.IAwardProgram, ByVal TargetProgram As CALNENIX.API.AwardInfo.IAwardProgram, ByVal args As NameValueCollection, ByVal TargetProgramId As Long) Implements CALNENIX.API.AwardInfo.IAwardPrograms.CopyAward
			Throw New NotImplementedException(" CopyAward is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Builds the metadata for award program items. Each property info gives the property's
		''' name, its AWD_PROGRAM column, its .NET type and its checks, and is added to a single
		''' schema in order. The finished schema is registered in Schemas at the very end, so a
		''' property belongs to this schema only if it is added in this method.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			' One schema instance collects every entry below. Each local variable is reused for
			' every property of its kind, so each New must come before its With block; otherwise
			' the With would change an entry that was already added.
			Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			Dim oStringProperty As CALNENIX.API.Core.StringValuePropertyInfo
			Dim oLongProperty As CALNENIX.API.Core.LongValuePropertyInfo
			Dim oIntegerProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
			Dim oBooleanProperty As CALNENIX.API.Core.BooleanValuePropertyInfo
			Dim oDateProperty As CALNENIX.API.Core.DateValuePropertyInfo
			Dim oObjectProperty As CALNENIX.API.Core.ObjectValuePropertyInfo
			Dim oCodeProperty As CALNENIX.API.Core.CodePropertyInfo
			Dim oListProperty As CALNENIX.API.Core.ListPropertyInfo

			'Set our collection level Schema properties
			oSchema.Name = _ListInterface.FullName
			' ItemCaption and TableName describe a single record. The schema name set just above
			' comes from _ListInterface, which InitializeClass assigns.
			oSchema.ItemCaption = "Award Program"
			oSchema.TableName = "AWD_PROGRAM"
			oSchema.DatabaseObjectType = ON_Schema

			'--------------------------------------------------------
			'BEGIN PROPERTIES
			'--------------------------------------------------------

			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			' OrganizationId and OrganizationUnitId both allow up to 8 characters, are required,
			' and are stored without case conversion. They are two of the three values that most
			' child relationships below pair on.
			With oStringProperty
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Organization Id"
				.Description = "This value property displays the name of the organization."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.NO_CONVERSION
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			oSchema.Add(oStringProperty)

			' The unit id mirrors the organization id in length, requirement and capitalization.
			' The Conditions, Questions and similar relationships match it against the child's
			' OrganizationUnitId.
			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Organization Unit Id"
				.Description = "This value property displays the Organization Unit."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.NO_CONVERSION
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			oSchema.Add(oStringProperty)

			' AwardId is the record key, with KeyPosition 1, and is auto-numbered. Every
			' ParentChild relationship below pairs on AwardId, which is why this value links a
			' program to its children.
			oLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
			With oLongProperty
				.Name = "AwardId"
				.ColumnName = "AWARD_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PROP_ID
				.Caption = "Award Id"
				.Description = "This value property displays the Award Id."
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				' AwardId is flagged read-only on update, and so is AwardCode below. These are the
				' two identifying fields that are protected after the record is first saved.
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = Long.Parse("0")
				' Long.Parse on these literals yields 0 and 999999999999. That is a twelve-digit
				' range, well inside Int64, so any generated number above it fails the range
				' check.
				.MaxValue = Long.Parse("999999999999")
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLongProperty)

			' AwardCode is required, allows up to 24 characters and is kept without case
			' conversion. It is the short identifier, while AwardName below holds the longer
			' readable title.
			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "AwardCode"
				.ColumnName = "AWARD_CODE"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Award Code"
				.Description = "This value property displays the Award Code."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.NO_CONVERSION
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CODE_CODE"
				' IsAvailableforAdvancedSearch marks the fields offered to advanced search. In
				' this schema, those are AwardCode, AwardName, AwardYear, ActiveFlag and
				' AwardCategoryCode.
				.IsAvailableforAdvancedSearch = True
			End With
			oSchema.Add(oStringProperty)

			' AwardName is required and allows up to 255 characters. It sets no Capitalization
			' rule, unlike the id fields above.
			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "AwardName"
				.ColumnName = "AWARD_NAME"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Award Name"
				.Description = "This value property displays the Award Name."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 255
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "LONG_DESCRIPTION"
				.IsAvailableforAdvancedSearch = True
			End With
			oSchema.Add(oStringProperty)

			' AwardDescription and AwardComments further down are optional texts limited to 4000
			' characters each.
			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "AwardDescription"
				.ColumnName = "AWARD_DESCRIPTION"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Award Description"
				.Description = "This value property displays the Award Description."
				.IsValueType = True
				.MaxLength = 4000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "LONG_MESSAGE_TEXT"
			End With
			oSchema.Add(oStringProperty)

			' AwardYear is a required Int32 checked against the range set below.
			oIntegerProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With oIntegerProperty
				.Name = "AwardYear"
				.ColumnName = "AWARD_YEAR"
				.Type = GetType(System.Int32)
				.PropertyType = PROP_ID
				.Caption = "Award Year"
				.Description = "This value property displays the Award Year."
				.IsValueType = True
				.IsRequired = True
				' The default of 1900 equals the minimum, so a new record starts with a year that
				' passes the 1900 to 9999 check without any input.
				.DefaultValue = 1900
				.MinValue = 1900
				.MaxValue = 9999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "int"
				.IsAvailableforAdvancedSearch = True
			End With
			oSchema.Add(oIntegerProperty)

			' ActiveFlag defaults to True, so a new program starts out active unless the value is
			' changed.
			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Active"
				.Description = "This value property displays the Active Flag."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
				.IsAvailableforAdvancedSearch = True
			End With
			oSchema.Add(oBooleanProperty)

			' OversightCommitteeId is optional, and its maximum length is read from the runtime
			' parameter CustomerIDLength. The limit therefore follows configuration rather than a
			' number in this code. Together with OversightCommitteeSubId, it forms the pair that
			' the OversightCommittee relationship matches.
			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "OversightCommitteeId"
				.ColumnName = "OVERSIGHT_COMMITTEE_ID"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Oversight Committee Id"
				.Description = "This value property displays the Oversight Committee Customer Id."
				.IsValueType = True
				.MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = CapitalizationRuleEnum.NO_CONVERSION
				' Padding goes on the left with the character "0" and an empty prefix, so a padded
				' value gains leading zeros rather than trailing ones.
				.PaddingDirection = StringPaddingDirectionEnum.LEFT
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			oSchema.Add(oStringProperty)

			' OversightCommitteeSubId is required even though the committee id is optional, so the
			' default of 0 is what satisfies it when no committee is set.
			oIntegerProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With oIntegerProperty
				.Name = "OversightCommitteeSubId"
				.ColumnName = "OVERSIGHT_COMMITTEE_SUB_ID"
				.Type = GetType(System.Int32)
				.PropertyType = PROP_ID
				.Caption = "Oversight Committee Sub Id"
				.Description = "This value property displays the Oversight Committee Sub Customer Id."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				' The range -999 to 999 accepts negative sub ids as well as positive ones, with 0
				' in the middle as the default.
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			oSchema.Add(oIntegerProperty)

			' StaffContactId allows up to 20 characters, like AddedBy and ChangedBy, which share
			' the USER_ID TypeRef. The StaffContact relationship matches it against UserId.
			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "StaffContactId"
				.ColumnName = "STAFF_CONTACT_ID"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Staff Contact Id"
				.Description = "This value property displays the Staff Contact Id."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.NO_CONVERSION
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oStringProperty)


			' NominationRequiredFlag defaults to True. Of the yes/no flags declared after it, only
			' WebEnabledFlag also defaults to True; the rest default to False.
			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "NominationRequiredFlag"
				.ColumnName = "NOMINATION_REQUIRED_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Nomination Required"
				.Description = "This value property displays the Nomination Required."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBooleanProperty)

			' CanSelfNominateFlag defaults to False, so self-nomination is off for a new program
			' until it is enabled.
			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "CanSelfNominateFlag"
				.ColumnName = "CAN_SELF_NOMINATE_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Allow Self-Nomination"
				.Description = "This value property displays the Can Self Nominate Flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBooleanProperty)

			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "SponsoredAwardFlag"
				.ColumnName = "SPONSORED_AWARD_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Sponsored Award"
				.Description = "This value property displays the Sponsored Award Flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBooleanProperty)

			' NominationBeginDate is the only required date apart from AddedOn. It is typed as a
			' plain date, not a datetime.
			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "NominationBeginDate"
				.ColumnName = "NOMINATION_BEGIN_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Nomination Begin Date"
				.Description = "This value property displays the Nomination Begin Date."
				.IsValueType = True
				.IsRequired = True
				' The default is App.ServerDateTime.Date, the server's date with the time at
				' midnight. It is evaluated once, when InitializeSchema runs, so every record
				' built from this schema instance gets that same date rather than the date of its
				' own creation.
				.DefaultValue = App.ServerDateTime.Date
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "date"
			End With
			oSchema.Add(oDateProperty)

			' NominationEndDate is optional and has no default, so a new record leaves it empty
			' until it is set.
			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "NominationEndDate"
				.ColumnName = "NOMINATION_END_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Nomination End Date"
				.Description = "This value property displays the Nomination End Date."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "date"
			End With
			oSchema.Add(oDateProperty)

			' WebEnabledFlag defaults to True. The two web display dates that follow are optional
			' plain dates with no defaults.
			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "WebEnabledFlag"
				.ColumnName = "WEB_ENABLED_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Web Enabled"
				.Description = "This value property displays the Web Enabled Flag."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBooleanProperty)

			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "WebDisplayBeginDate"
				.ColumnName = "WEB_DISPLAY_BEGIN_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Display on Web From"
				.Description = "This value property displays the Web Display Begin Date."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "date"
			End With
			oSchema.Add(oDateProperty)

			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "WebDisplayEndDate"
				.ColumnName = "WEB_DISPLAY_END_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Display on Web Thru"
				.Description = "This value property displays the Web Display End Date."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "date"
			End With
			oSchema.Add(oDateProperty)

			' DecisionDate uses the date TypeRef. InterimDecisionDate and AwardDate further down
			' use datetime, so those two can carry a time of day.
			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "DecisionDate"
				.ColumnName = "DECISION_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Final Decision Date"
				.Description = "This value property displays the Decision Date."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "date"
			End With
			oSchema.Add(oDateProperty)

			' MaximumNominees is optional, with default 0.
			oIntegerProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With oIntegerProperty
				.Name = "MaximumNominees"
				.ColumnName = "MAXIMUM_NOMINEES"
				.Type = GetType(System.Int32)
				.PropertyType = PROP_ID
				.Caption = "Max Nominations"
				.Description = "This value property displays the Maximum Nominations."
				.IsValueType = True
				.DefaultValue = 0
				' The range runs from 0 to 99999, so negative limits are rejected, and the default
				' of 0 sits on the lower bound.
				.MinValue = 0
				.MaxValue = 99999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "int"
			End With
			oSchema.Add(oIntegerProperty)

			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "AwardComments"
				.ColumnName = "AWARD_COMMENTS"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Award Comments"
				.Description = "This value property displays the Award Comments."
				.IsValueType = True
				.MaxLength = 4000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "LONG_MESSAGE_TEXT"
			End With
			oSchema.Add(oStringProperty)

			' AddedBy and AddedOn are both required. ChangedBy and ChangedOn below are optional,
			' so a record that has never been modified can leave them empty.
			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who added this record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.NO_CONVERSION
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oStringProperty)

			' AddedOn uses the datetime TypeRef, so it keeps the time of day, unlike the
			' nomination dates.
			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Added On"
				.Description = "This value property displays the date when the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDateProperty)

			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Changed By"
				.Description = "This value property displays the name of the user that last modified this record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.NO_CONVERSION
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oStringProperty)

			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Changed On"
				.Description = "This value property displays the date when this record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDateProperty)

			' ConcurrencyId is required with default 0. Its range is symmetric, from -999999999999
			' to 999999999999, whereas AwardId cannot go below 0.
			oLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
			With oLongProperty
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PROP_ID
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = Long.Parse("-999999999999")
				.MaxValue = Long.Parse("999999999999")
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(oLongProperty)

			' AwardProgramId is a required long. The AwardProgramMaster relationship pairs on it
			' with Forward propagation.
			oLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
			With oLongProperty
				.Name = "AwardProgramId"
				.ColumnName = "AWD_PROGRAM_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PROP_ID
				.Caption = "Award Program Id"
				.Description = ""
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLongProperty)

			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "AwardDate"
				.ColumnName = "AWARD_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Award Date"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDateProperty)

			' NomineeMustBeMemberFlag defaults to False, so membership is not required of nominees
			' unless enabled.
			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "NomineeMustBeMemberFlag"
				.ColumnName = "NOMINEE_MUST_BE_MEMBER_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Nominee Must be a Member"
				.Description = ""
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBooleanProperty)

			oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "InterimDecisionDate"
				.ColumnName = "INTERIM_DECISION_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PROP_ID
				.Caption = "Interim Decision Date"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDateProperty)

			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "NomineeValidationStoredProcedure"
				.ColumnName = "NOMINEE_VALIDATION_STORED_PROCEDURE"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Nominee Validation Stored Procedure"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "FILE_PATH"
			End With
			oSchema.Add(oStringProperty)

			' PaymentRequiredFlag defaults to False. ProductId below, through the
			' NominationFeeProductInfo relationship, identifies the related product.
			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "PaymentRequiredFlag"
				.ColumnName = "PAYMENT_REQUIRED_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Payment Required "
				.Description = ""
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBooleanProperty)

			' ProductId is optional and matched to the product's ProductId. Its relationship is
			' the only one in this schema that uses Backward propagation.
			oLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
			With oLongProperty
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PROP_ID
				.Caption = ""
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLongProperty)

			' UsePointOfContactFlag defaults to False like most of the other yes/no flags.
			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "UsePointOfContactFlag"
				.ColumnName = "USE_POINT_OF_CONTACT_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Use Point of Contact"
				.Description = ""
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBooleanProperty)

			' NominatorInstructions, NominatorDraftInstructions and ReviewerInstructions are
			' optional texts of up to 2000 characters each. ConditionHeader is limited to 100.
			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "NominatorInstructions"
				.ColumnName = "NOMINATOR_INSTRUCTIONS"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Nominator Instructions"
				.Description = ""
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_LONG"
			End With
			oSchema.Add(oStringProperty)

			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "NominatorDraftInstructions"
				.ColumnName = "NOMINATOR_DRAFT_INSTRUCTIONS"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Nominator Draft Instructions"
				.Description = ""
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_LONG"
			End With
			oSchema.Add(oStringProperty)

			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "ReviewerInstructions"
				.ColumnName = "REVIEWER_INSTRUCTIONS"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Reviewer Instructions"
				.Description = ""
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_LONG"
			End With
			oSchema.Add(oStringProperty)

			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				.Name = "ConditionHeader"
				.ColumnName = "CONDITION_HEADER"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "Condition Header"
				.Description = ""
				.IsValueType = True
				.MaxLength = 100
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_SHORT"
			End With
			oSchema.Add(oStringProperty)

			' NomineeCanBePreviousWinnerFlag defaults to False, so earlier winners are excluded by
			' default wherever the flag is honoured.
			oBooleanProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oBooleanProperty
				.Name = "NomineeCanBePreviousWinnerFlag"
				.ColumnName = "NOMINEE_CAN_BE_PREVIOUS_WINNER_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PROP_ID
				.Caption = "Nominee Can Be a Previous Winner"
				.Description = ""
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBooleanProperty)

			' Code properties use PROP_CODE and hold AppCode values rather than plain strings.
			' Their CodeParameter entries choose the lookup list, here subsystem AWD and type
			' AWARD_CATEGORY.
			oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
			With oCodeProperty
				.Name = "AwardCategoryCode"
				.ColumnName = "AWARD_CATEGORY_CODE"
				.IsValueType = True
				.PropertyType = PROP_CODE
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Award Category"
				.Description = "This code property displays the Award Category Code."
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "AWD", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "AWARD_CATEGORY", False))
			End With
			oSchema.Add(oCodeProperty)

			' AwardCategorySubCode holds an AppSubcode. It repeats the subsystem and type of the
			' category code, then adds a parameter that ties it to the category.
			oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
			With oCodeProperty
				.Name = "AwardCategorySubCode"
				.ColumnName = "AWARD_CATEGORY_SUBCODE"
				.IsValueType = True
				.PropertyType = PROP_CODE
				.Type = GetType(CALNENIX.API.Core.AppSubcode)
				.Caption = "Award Sub-Category"
				.Description = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "AWD", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "AWARD_CATEGORY", False))
				' This parameter names the AWARD_CATEGORY_CODE column of AwardCategoryCode above.
				' It is the only CodeParameter in this schema passed True, which links the subcode
				' lookup to the chosen category rather than to a fixed value.
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Code", "AWARD_CATEGORY_CODE", True))
			End With
			oSchema.Add(oCodeProperty)

			' AwardWinnerTypeCode reads its values from type AWARD_WINNER_TYPE in subsystem AWD.
			' It sets no advanced-search flag.
			oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
			With oCodeProperty
				.Name = "AwardWinnerTypeCode"
				.ColumnName = "AWARD_WINNER_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PROP_CODE
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Winner Type"
				.Description = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "AWD", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "AWARD_WINNER_TYPE", False))
			End With
			oSchema.Add(oCodeProperty)

			'------List Properties-----

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			' Each ListPropertyInfo names the related interface both as its Type and as the
			' relationship target. In each RelationshipPair, the first name is this program's
			' property and the second is the target's property.
			With oListProperty
				.Name = "Conditions"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramConditions)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Conditions"
				.Description = "This list property displays the condition details for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramConditions)

				' The child collections set both MinOccurs and MaxOccurs to 0. The single-object
				' extensions further down set MaxOccurs to 1 instead.
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' These three pairs match a condition to its program on organization, unit and
				' award id. Each pair is passed True and Forward, so the values flow from the
				' program toward the child.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				' ParentChild marks these rows as owned by the program. The lookups further down,
				' such as StaffContact and OversightCommittee, use ExtensionObject instead.
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			' Questions follows the same three-key ParentChild pattern as Conditions, targeting
			' IAwardProgramQuestions.
			With oListProperty
				.Name = "Questions"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramQuestions)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Questions"
				.Description = "This list property displays the question for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramQuestions)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				.Name = "Documents"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramDocuments)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Documents"
				.Description = "This list property displays the attachments for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramDocuments)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			' Reviewers, like Documents above, uses the same organization, unit and award pairs as
			' Conditions.
			With oListProperty
				.Name = "Reviewers"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramReviewers)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Reviewers"
				.Description = "This list property displays the reviewers for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramReviewers)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				.Name = "Recognitions"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramRecognitions)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Recognitions"
				.Description = "This list property displays the recognitions for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramRecognitions)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				.Name = "Sponsors"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramSponsors)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Sponsors"
				.Description = "This list property displays the sponsors details for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramSponsors)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			' NomineeNominationViewList and Nominees below are both ParentChild lists keyed on the
			' same three values as Conditions.
			With oListProperty
				.Name = "NomineeNominationViewList"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Nominee Nomination View List"
				.Description = "This list property displays the nominee nomination details for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				.Name = "Nominees"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardNominees)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Nominees"
				.Description = "This list property displays the nominee details for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominees)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			' StaffContact declares a single IPersonaSecurityUser as its Type while targeting the
			' IPersonaSecurityUsers collection, and allows at most one match.
			With oListProperty
				.Name = "StaffContact"
				.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Staff Contact"
				.Description = "This list property displays the staff contact details for an staff contact."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' StaffContactId is matched to the user's UserId with propagation None, unlike the
				' Forward pairs of the child lists.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("StaffContactId", "UserId", True, ValuePropogationFlags.None))
				.Relationship.RelationshipType = RelationshipTypeEnum.ExtensionObject
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				' OversightCommittee resolves to at most one ICustomer from the ICustomers
				' collection. It matches on two values rather than one.
				.Name = "OversightCommittee"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Oversight Committee"
				.Description = "This list property displays the details for an Oversight Committee."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' Together, the committee id and sub id are compared against MasterCustomerId and
				' SubCustomerId. Both pairs must match, and both use propagation None.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OversightCommitteeId", "MasterCustomerId", True, ValuePropogationFlags.None))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OversightCommitteeSubId", "SubCustomerId", True, ValuePropogationFlags.None))
				.Relationship.RelationshipType = RelationshipTypeEnum.ExtensionObject
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				' AwardProgramMaster is an extension with at most one match, reached through
				' AwardProgramId rather than AwardId.
				.Name = "AwardProgramMaster"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramMaster)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Award Program Master"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramMasters)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardProgramId", "AwardProgramId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ExtensionObject
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				' NominationFeeProductInfo resolves to at most one IProduct from IProducts,
				' matched on ProductId.
				.Name = "NominationFeeProductInfo"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Nomination Fee Product"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' Backward propagation here is the reverse direction from the Forward pairs used
				' elsewhere, and this pair is the only one that uses it.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Backward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ExtensionObject
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				' ReviewProcessList is a ParentChild list whose pairs are declared in a different
				' order and with different flags from the others.
				.Name = "ReviewProcessList"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcessList)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Review Process List"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcessList)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				' Only AwardId is passed True here; the organization and unit pairs are passed
				' False. This is the only relationship that mixes the two values.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", False, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", False, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				' NomineeRecognitions pairs on the same three values as the child lists and keeps
				' MaxOccurs 0, but it is typed ExtensionObject rather than ParentChild.
				.Name = "NomineeRecognitions"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardNomineeRecognitions)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "NomineeRecognitions"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeRecognitions)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ExtensionObject
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				' AwardScoringQuestions uses the full three-key ParentChild pattern, the same as
				' Conditions.
				.Name = "AwardScoringQuestions"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Award Scoring Questions"
				.Description = "Award Scoring Questions to be answered by the reviewers"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Forward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				' Files pairs on AwardId alone, without the organization or unit ids.
				.Name = "Files"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramFiles)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Files"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramFiles)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oListProperty = New CALNENIX.API.Core.ListPropertyInfo
			With oListProperty
				' Links, like Files, is a ParentChild list matched only on AwardId.
				.Name = "Links"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramLinks)
				.PropertyType = PROP_COLLECTION  ' 0=simple,1=holds a code,2=holds a business object,3=holds a collection of BOs
				.Caption = "Links"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramLinks)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Forward))
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oListProperty)

			oIntegerProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With oIntegerProperty
				' NominationsReceived and the properties after it set no ColumnName, so none of
				' them is tied to an AWD_PROGRAM column. This one defaults to 0.
				.Name = "NominationsReceived"
				.Type = GetType(System.Int32)
				.PropertyType = PROP_ID
				.Caption = "Total Nominations"
				.Description = "This transient property returns Submitted Nominations Received  for an award program."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.DefaultValue = 0
			End With
			oSchema.Add(oIntegerProperty)

			oObjectProperty = New CALNENIX.API.Core.ObjectValuePropertyInfo
			With oObjectProperty
				' CustomersCollection holds a whole ICustomers collection as an object value,
				' without a column.
				.Name = "CustomersCollection"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.PropertyType = PROP_ID
				.Caption = "CustomersCollection"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			oSchema.Add(oObjectProperty)

			oStringProperty = New CALNENIX.API.Core.StringValuePropertyInfo
			With oStringProperty
				' NewCustomerMasterCustomerId and NewCustomerSubCustomerId form a
				' string-and-integer pair with the same shape as the MasterCustomerId and
				' SubCustomerId pair. Neither sets a length or range.
				.Name = "NewCustomerMasterCustomerId"
				.Type = GetType(System.String)
				.PropertyType = PROP_ID
				.Caption = "NewCustomerMasterCustomerId"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

			End With
			oSchema.Add(oStringProperty)

			oIntegerProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With oIntegerProperty
				.Name = "NewCustomerSubCustomerId"
				.Type = GetType(System.Int32)
				.PropertyType = PROP_ID
				.Caption = "NewCustomerSubCustomerId"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

			End With
			oSchema.Add(oIntegerProperty)

			oObjectProperty = New CALNENIX.API.Core.ObjectValuePropertyInfo
			With oObjectProperty
				' ReviewerType holds a single ICode object, with no code parameters and no column.
				.Name = "ReviewerType"
				.Type = GetType(CALNENIX.API.Core.ICode)
				.PropertyType = PROP_ID
				.Caption = "Reviewer Type"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

			End With
			oSchema.Add(oObjectProperty)

			oIntegerProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With oIntegerProperty
				' TotalNominees is another integer without a column, defaulting to 0 like
				' NominationsReceived.
				.Name = "TotalNominees"
				.Type = GetType(System.Int32)
				.PropertyType = PROP_ID
				.Caption = "Total Nominees"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.DefaultValue = 0
			End With
			oSchema.Add(oIntegerProperty)

			oObjectProperty = New CALNENIX.API.Core.ObjectValuePropertyInfo
			With oObjectProperty
				' ReviewStageCodeListForIndividual holds an ICodeList object, without a column.
				.Name = "ReviewStageCodeListForIndividual"
				.Type = GetType(CALNENIX.API.Core.ICodeList)
				.PropertyType = PROP_ID
				.Caption = "Review Stage Code For Individual"
				.Description = "Review Stage transient property to return all review stages with reviewer type as Individual for this award"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

			End With
			' This is the last property added. The schema is registered in Schemas right after it,
			' so any property added later would not be part of this schema.
			oSchema.Add(oObjectProperty)

			'--------------------------------------------------------
			'END PROPERTIES
			'--------------------------------------------------------

			Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Shared Shadows hides any base PropertyDescriptors, so calls through this class get
		''' descriptors for the resolved item type rather than the base class's result.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			' Attempts to call a Shared method on the subclass named PropertyDescriptors.
			' If one is present, then its results will be returned.
			Dim objType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgram))
			Dim propdesc As Reflection.MethodInfo
			' Public, Static and FlattenHierarchy together find a public shared
			' PropertyDescriptors declared on the item type or inherited from its base classes.
			' Instance methods with that name are not included.
			propdesc = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or _
			System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
			' When the item type has no such method, TypeDescriptor.GetProperties(objType)
			' supplies the component model's descriptors for that type instead.
			If propdesc Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
			Else
				' Invoke(Nothing, Nothing) calls the shared method with no target and no
				' arguments, so the method found must take no parameters. Its result is cast to
				' PropertyDescriptorCollection.
				Return CType(propdesc.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class
End Namespace
