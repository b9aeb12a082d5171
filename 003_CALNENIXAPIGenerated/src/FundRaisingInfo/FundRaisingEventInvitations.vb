' Holds the invitation records of a fund raising event and describes how each one maps to the
' FND_EVENT_INVITATION table. The constructors defer to the base collection. InitializeClass looks
' up the concrete list and item types from their interfaces, and InitializeSchema sets out each
' column with its limits, plus a reference to the event master list. Fill(id) resets the shared
' Filter to a single key match and then hands loading to the base Fill. The typed members cast
' base results to the invitation interface, and the shared PropertyDescriptors finds the item type
' at run time and asks it for its descriptors.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Constants
Imports CALNENIX

Namespace FundRaisingInfo

	''' <summary>
	''' Serializable goes with the serialization constructor below, and Bindable and ListBindable
	''' mark the class and its list for data binding.
	''' </summary>
	<Serializable(), Bindable(True), ListBindable(True), ComponentModel.Description("A collection of Fund Raising Event Invitation objects")> Public Class FundRaisingEventInvitations
		Inherits BusinessObjectCollection
		Implements IFundRaisingEventInvitations

#Region " Construction "

		Public Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Passes the organization and organization unit ids straight to the base collection.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' Gives the collection a name and a parent object. InitializeClass only sets the default
		''' name when Name is empty, so a name already set is kept.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		''' <summary>
		''' Needed because the class is marked Serializable, and the base collection is rebuilt from
		''' the same info and context.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets the default name, the namespace and the list and item types. The concrete types are
		''' not named here; they come from GetAPITypeForInterface, keyed by the two interfaces.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventInvitations"
			Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
			Me._ListInterface = GetType(IFundRaisingEventInvitations)
			Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IFundRaisingEventInvitation)
			Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

#End Region

		''' <summary>
		''' Returns Nothing for an out-of-range index instead of raising. With 3 items, index 0 to 2
		''' return items, while -1 and 3 both return Nothing.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventInvitation Implements IFundRaisingEventInvitations.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), IFundRaisingEventInvitation)
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Loads the single invitation with the given key. The filter is reset first, so conditions
		''' from an earlier query do not narrow this one.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal FundRaisingEventInvitationId As Long)

			Me.Filter.Reset()
			' The id is added as text, so 42 becomes "42".
			Filter.Add("FundRaisingEventInvitationId", FundRaisingEventInvitationId.ToString)
			Me.Fill()

		End Sub

		'See BusinessObjectCollection
		Public Shadows Function Add(ByVal Item As IFundRaisingEventInvitation) As Integer Implements IFundRaisingEventInvitations.Add
			MyBase.Add(Item)
			' The result is Count - 1 after the add, so adding to a list of 2 items returns 2.
			Return Me.Count - 1
		End Function

		' See BusinessObjectCollection
		Public Shadows Function AddNew() As IFundRaisingEventInvitation Implements IFundRaisingEventInvitations.AddNew
			Return CType(MyBase.AddNew(), IFundRaisingEventInvitation)
		End Function

		''' <summary>
		''' Builds the item through BaseCreateNew rather than the base AddNew. It marks the item as
		''' new through IsNewObjectFlag before returning it cast to the invitation interface.
		''' </summary>
		Public Shadows Function CreateNew() As IFundRaisingEventInvitation Implements IFundRaisingEventInvitations.CreateNew
			Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
			NewObject.IsNewObjectFlag = True
			Return CType(NewObject, IFundRaisingEventInvitation)
		End Function

		Public Shadows Sub Remove(ByVal Item As IFundRaisingEventInvitation) Implements IFundRaisingEventInvitations.Remove
			MyBase.Remove(Item)
		End Sub


#Region " Schema "

		''' <summary>
		''' Builds one Schema for the FND_EVENT_INVITATION table. One property info is added per
		''' field, in the order shown, and the schema is registered in Schemas at the end.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim Schema As ISchema = New Schema
			Schema.Name = Me._ListInterface.FullName
			Schema.ItemCaption = "Fund Raising Event Invitation"
			Schema.TableName = "FND_EVENT_INVITATION"
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			Dim p As ValuePropertyInfo
			Dim lp As ListPropertyInfo

			With Schema

				' KeyPosition 1 makes this the first key column. It is auto-numbered with the
				' number generated upfront, and it is limited to 0 through 999999999999.
				p = New LongValuePropertyInfo()
				With p
					.Name = "FundRaisingEventInvitationId"
					.ColumnName = "FND_EVENT_INVITATION_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Fund Raising Event Invitation Id"
					.Description = "Fund Raising Event Invitation Id"
					.IsValueType = True
					.IsAutoNumbered = True
					.IsNumberGeneratedUpfront = True
					.IsRequired = True
					.KeyPosition = 1
					DirectCast(p, LongValuePropertyInfo).MinValue = 0
					DirectCast(p, LongValuePropertyInfo).MaxValue = 999999999999
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "BIGINT"
				End With
				.Add(p)

				' Unlike the key, the detail id allows negative values, from -999999999999 up to
				' 999999999999.
				p = New LongValuePropertyInfo()
				With p
					.Name = "FundRaisingEventDetailId"
					.ColumnName = "FND_EVENT_DETAIL_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Fund Raising Event Detail Id"
					.Description = "Fund Raising Event Detail Id"
					.IsValueType = True
					DirectCast(p, LongValuePropertyInfo).MinValue = -999999999999
					DirectCast(p, LongValuePropertyInfo).MaxValue = 999999999999
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "BIGINT"
				End With
				.Add(p)

				' The maximum length comes from the runtime CustomerIDLength parameter and is not
				' fixed here. The value is set to upper case and left-padded with the character
				' "0", with no prefix.
				p = New StringValuePropertyInfo()
				With p
					.Name = "MasterCustomerId"
					.ColumnName = "MASTER_CUSTOMER_ID"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Master Customer Id"
					.Description = "Master Customer Id"
					.IsValueType = True
					DirectCast(p, StringValuePropertyInfo).MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
					DirectCast(p, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
					DirectCast(p, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.LeftPadding
					DirectCast(p, StringValuePropertyInfo).PaddingCharacter = ChrW(AscW("0"))
					DirectCast(p, StringValuePropertyInfo).PaddingPrefix = ""
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "CUSTOMER_ID"
				End With
				.Add(p)

				' The sub customer id is limited to -999 through 999.
				p = New IntegerValuePropertyInfo()
				With p
					.Name = "SubCustomerId"
					.ColumnName = "SUB_CUSTOMER_ID"
					.Type = GetType(Int32)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Sub Customer Id"
					.Description = "Sub Customer Id"
					.IsValueType = True
					DirectCast(p, IntegerValuePropertyInfo).MinValue = -999
					DirectCast(p, IntegerValuePropertyInfo).MaxValue = 999
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "SUB_SEQUENCE"
				End With
				.Add(p)

				' Label text is capped at 50 characters.
				p = New StringValuePropertyInfo()
				With p
					.Name = "LabelName"
					.ColumnName = "LABEL_NAME"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Label Name"
					.Description = "Label Name"
					.IsValueType = True
					DirectCast(p, StringValuePropertyInfo).MaxLength = 50
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "MEDIUM_DESCRIPTION"
				End With
				.Add(p)

				p = New DateValuePropertyInfo()
				With p
					.Name = "AttendanceDate"
					.ColumnName = "ATTENDANCE_DATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Attendance Date"
					.Description = "Attendance Date"
					.IsValueType = True
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(p)

				' Comments are capped at 2000 characters.
				p = New StringValuePropertyInfo()
				With p
					.Name = "Comments"
					.ColumnName = "COMMENTS"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Comments"
					.Description = "Comments"
					.IsValueType = True
					DirectCast(p, StringValuePropertyInfo).MaxLength = 2000
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "COMMENTS_LONG"
				End With
				.Add(p)

				' InvitationFlag, RsvpFlag and AttendedFlag are all set up the same way, as YES_NO
				' booleans that default to False.
				p = New BooleanValuePropertyInfo()
				With p
					.Name = "InvitationFlag"
					.ColumnName = "INVITATION_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Invitation Flag"
					.Description = "Invitation Flag"
					.IsValueType = True
					DirectCast(p, BooleanValuePropertyInfo).DefaultValue = False
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "YES_NO"
				End With
				.Add(p)

				' The invitation, RSVP and attendance dates carry no range or default and are not
				' required.
				p = New DateValuePropertyInfo()
				With p
					.Name = "InvitationDate"
					.ColumnName = "INVITATION_DATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Invitation Date"
					.Description = "Invitation Date"
					.IsValueType = True
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(p)

				p = New BooleanValuePropertyInfo()
				With p
					.Name = "RsvpFlag"
					.ColumnName = "RSVP_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Rsvp Flag"
					.Description = "Rsvp Flag"
					.IsValueType = True
					DirectCast(p, BooleanValuePropertyInfo).DefaultValue = False
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "YES_NO"
				End With
				.Add(p)

				p = New DateValuePropertyInfo()
				With p
					.Name = "RsvpDate"
					.ColumnName = "RSVP_DATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Rsvp Date"
					.Description = "Rsvp Date"
					.IsValueType = True
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(p)

				p = New BooleanValuePropertyInfo()
				With p
					.Name = "AttendedFlag"
					.ColumnName = "ATTENDED_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Attended Flag"
					.Description = "Attended Flag"
					.IsValueType = True
					DirectCast(p, BooleanValuePropertyInfo).DefaultValue = False
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "YES_NO"
				End With
				.Add(p)

				' The added-by user and added-on date are required. The changed-by and changed-on
				' pair below are not.
				p = New StringValuePropertyInfo()
				With p
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Added By"
					.Description = "Added By"
					.IsValueType = True
					.IsRequired = True
					' User ids are capped at 20 characters and set to upper case, both here and
					' for ChangedBy.
					DirectCast(p, StringValuePropertyInfo).MaxLength = 20
					DirectCast(p, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "USER_ID"
				End With
				.Add(p)

				p = New DateValuePropertyInfo()
				With p
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Added On"
					.Description = "Added On"
					.IsValueType = True
					.IsRequired = True
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(p)

				p = New StringValuePropertyInfo()
				With p
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Changed By"
					.Description = "Changed By"
					.IsValueType = True
					DirectCast(p, StringValuePropertyInfo).MaxLength = 20
					DirectCast(p, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "USER_ID"
				End With
				.Add(p)

				p = New DateValuePropertyInfo()
				With p
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Changed On"
					.Description = "Changed On"
					.IsValueType = True
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(p)

				' The concurrency id is required and allows -999999999999 through 999999999999.
				p = New LongValuePropertyInfo()
				With p
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Concurrency Id"
					.Description = "Concurrency Id"
					.IsValueType = True
					.IsRequired = True
					DirectCast(p, LongValuePropertyInfo).MinValue = -999999999999
					DirectCast(p, LongValuePropertyInfo).MaxValue = 999999999999
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "CONCURRENCY_ID"
				End With
				.Add(p)

				' This column is the value the FundRaisingFunctionInfo reference below matches on.
				' It is limited to 0 through 999999999999.
				p = New LongValuePropertyInfo()
				With p
					.Name = "FundRaisingEventMasterId"
					.ColumnName = "FND_EVENT_MASTER_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Event Master Id"
					.Description = "Event Master Id"
					.IsValueType = True
					DirectCast(p, LongValuePropertyInfo).MinValue = 0
					DirectCast(p, LongValuePropertyInfo).MaxValue = 999999999999
					.AccessModifier = AccessModifiers.Public
					.TypeRef = "NUMERIC_ID"
				End With
				.Add(p)

				' This is a reference to an event master rather than a column, so no ColumnName is
				' given. MinOccurs 0 and MaxOccurs 1 allow no match or exactly one.
				lp = New ListPropertyInfo()
				With lp
					.Name = "FundRaisingFunctionInfo"
					.Type = GetType(IFundRaisingEventMaster)
					.PropertyType = PropertyTypeEnum.Reference
					.Caption = "FundRaising Function Info"
					.Description = "FundRaising Function Info"
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(IFundRaisingEventMasters)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					' Matches FundRaisingEventMasterId on this item to the same-named field on the
					' master. It is flagged with MonitorChangesOnParentFlag.
					.Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, Enumerations.ValuePropogationFlags.MonitorChangesOnParentFlag))
					' The reference is marked as a composition.
					.Relationship.RelationshipType = RelationshipTypeEnum.Composition
					.AccessModifier = AccessModifiers.Public
				End With
				.Add(lp)

				' SelectInvitee is the only value property in this schema without a ColumnName, so
				' it is not mapped to a table column here. It defaults to False.
				p = New BooleanValuePropertyInfo()
				With p
					.Name = "SelectInvitee"
					.Type = GetType(Boolean)
					.PropertyType = PropertyTypeEnum.Attribute
					.Caption = "Select"
					.Description = "Select"
					.IsValueType = True
					.AccessModifier = AccessModifiers.Public
					DirectCast(p, BooleanValuePropertyInfo).DefaultValue = False
				End With
				.Add(p)

				' Registers the finished schema. Every property above has to be added to it before
				' this line.
				Schemas.Add(Schema)
			End With

		End Sub
#End Region

#Region " PropertyDescriptors "
		''' <summary>
		''' Shared and shadowing the base version, so callers get the invitation item's descriptors
		''' without an instance. The item type is resolved the same way InitializeClass does it.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim ItemType As System.Type = [Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventInvitation))
			' FlattenHierarchy lets the search find a public static PropertyDescriptors declared
			' on a base class of the item type.
			Dim pdi As System.Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
			' If the item type has no such method, this falls back to the standard TypeDescriptor
			' properties of the item type.
			If pdi Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
			' Invoked with no instance and no arguments, since the method found is static and
			' takes no parameters.
			Return CType(pdi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function
#End Region

	End Class

End Namespace
