' Defines a typed collection of meeting schedule parameter business objects on top of
' BusinessObjectCollection, and describes how each item maps to the MTG_SCHEDULE_PARAMETER table.
' InitializeClass sets the collection name, its namespace and the list and item types, which it
' resolves from interfaces through App.GetAPITypeForInterface rather than naming concrete classes.
' InitializeSchema reads _ListInterface, so InitializeClass must have run before it. Fill by id
' replaces the shared Filter with a single key condition and then hands off to the inherited
' parameterless Fill. The remaining members narrow base collection calls to
' IMeetingScheduleParameter through casts.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.Enumerations

Namespace MeetingInfo
	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below so the collection
	''' can be serialized, and the binding attributes let data-binding components treat it as a
	''' bindable list.
	''' </summary>
	<DescriptionAttribute("A collection of Meeting Schedule Parameter objects"), Serializable(), ListBindable(True), Bindable(True)> _
	Public Class MeetingScheduleParameters
		Inherits BusinessObjectCollection
		Implements IMeetingScheduleParameters

#Region "	Constructors"

		''' <summary>
		''' Does nothing beyond the base constructor; this class only adds its own setup through the
		''' InitializeClass and InitializeSchema overrides.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' The organisation identifiers are passed on to the base unchanged, with no checks in this
		''' class.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' InitializeClass applies the default name only when Name is empty, so a non-empty name
		''' given here is kept if it is already set when that routine runs.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Used when the collection is rebuilt from serialized data; it passes the stored info and
		''' context straight to the base.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

		''' <summary>
		''' The property that controls the InitializeClass() routine
		''' </summary>
		''' <remarks>
		''' We use a separte routine that is called by the runtime here 
		''' so that we can control the order of initialization.
		''' </remarks>
		Protected Overrides Sub InitializeClass()

			' Name must not be Nothing here, because its Length is read directly; only an empty
			' name is replaced with the default.
			If Me.Name.Length = 0 Then Me.Name = "MeetingScheduleParameters"

			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MeetingInfo

			' The list type is looked up from its interface, so the concrete class behind
			' IMeetingScheduleParameters is decided by the App mapping and not by this file.
			_ListInterface = GetType(IMeetingScheduleParameters)
			_ListType = App.GetAPITypeForInterface(_ListInterface)

			' The item type is resolved the same way; PropertyDescriptors does its own lookup for
			' this interface rather than reading _ItemType.
			_ItemInterface = GetType(IMeetingScheduleParameter)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)

		End Sub

		''' <summary>
		''' Shadows hides the base indexer, so only callers typed as this class or the interface get
		''' a typed item; indexes outside 0 to Count-1 return Nothing instead of throwing. With
		''' three items, 2 returns the last one, and both 3 and -1 return Nothing.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IMeetingScheduleParameter Implements IMeetingScheduleParameters.Item
			Get
				If nIndex >= 0 And nIndex < Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), IMeetingScheduleParameter)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Calling Reset first removes conditions from earlier queries, so the load is limited to
		''' the single key. The filter name must match the key property Name in InitializeSchema.
		''' The id is passed as text, so 42 becomes "42". The filter still holds this condition
		''' after the call.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal MeetingScheduleParameterId As Long) Implements IMeetingScheduleParameters.Fill

			Filter.Reset()
			Filter.Add("MeetingScheduleParameterId", CStr(MeetingScheduleParameterId))
			Fill()

		End Sub

		''' <summary>
		''' The returned index assumes the base Add appends at the end. For example, adding to a
		''' list of two items makes Count 3, so the method returns 2.
		''' </summary>
		Public Function Add(ByVal Item As IMeetingScheduleParameter) As Integer Implements IMeetingScheduleParameters.Add
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function

		''' <summary>
		''' The base result is cast directly, so it throws if the base creates an object that does
		''' not implement IMeetingScheduleParameter.
		''' </summary>
		Public Shadows Function AddNew() As IMeetingScheduleParameter Implements IMeetingScheduleParameters.AddNew
			Return DirectCast(MyBase.AddNew(), IMeetingScheduleParameter)
		End Function

		''' <summary>
		''' BaseCreateNew builds the object, and this method only flags it as new and casts it;
		''' whether it also joins the list depends on BaseCreateNew.
		''' </summary>
		Public Function CreateNew() As IMeetingScheduleParameter Implements IMeetingScheduleParameters.CreateNew
			Dim oMeetingScheduleParameter As IBusinessObject = BaseCreateNew()
            oMeetingScheduleParameter.IsNewObjectFlag = True            
			Return DirectCast(oMeetingScheduleParameter, IMeetingScheduleParameter)
		End Function

		''' <summary>
		''' Forwards to the base Remove with no extra checks.
		''' </summary>
		Public Sub Remove(ByVal Item As IMeetingScheduleParameter) Implements IMeetingScheduleParameters.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Builds one schema that maps each item property to a column of MTG_SCHEDULE_PARAMETER,
		''' with its type, caption, range and rules, and then registers it in Schemas.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim oSchema As ISchema = New Schema()

			' Fails if _ListInterface has not yet been set by InitializeClass.
			oSchema.Name = _ListInterface.FullName ' assign the list inteface name to the schema
			oSchema.ItemCaption = "Meeting Schedule Parameter"
			oSchema.TableName = "MTG_SCHEDULE_PARAMETER"
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' These variables are reused for several properties, but each is given a New instance
			' before its With block, so no two schema entries share one object.
			Dim svp As StringValuePropertyInfo
			Dim bvp As BooleanValuePropertyInfo
			Dim dvp As DateValuePropertyInfo
			Dim lvp As LongValuePropertyInfo
			Dim ivp As IntegerValuePropertyInfo
			Dim cp As CodePropertyInfo = Nothing
			Dim lp As ListPropertyInfo = Nothing

			' This is the only property with a KeyPosition, so it alone forms the key that
			' Fill(MeetingScheduleParameterId) filters on.
			lvp = New LongValuePropertyInfo
			With lvp
				.Name = "MeetingScheduleParameterId"
				.ColumnName = "MTG_SCHEDULE_PARAMETER_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Meeting Schedule"
				.Description = "This value property displays the meeting schedule."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				' The bounds allow up to twelve digits either way, from -999999999999 to
				' 999999999999, well within the range of Long.
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(lvp)

			' ReservationId is required like the key, but it has no KeyPosition, so it does not
			' take part in identifying a row.
			lvp = New LongValuePropertyInfo
			With lvp
				.Name = "ReservationId"
				.ColumnName = "RESERVATION_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Reservation Number"
				.Description = "This value property displays the reservation ID."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(lvp)

			' This and the following integer properties are optional and limited to five digits,
			' from -99999 to 99999.
			ivp = New IntegerValuePropertyInfo
			With ivp
				.Name = "DailyRecurEvery"
				.ColumnName = "DAILY_RECUR_EVERY"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Daily Recur Every"
				.Description = "This value property displays the time every day the meeting will occur."
				.IsValueType = True
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "COUNT_SMALL"
			End With
			oSchema.Add(ivp)

			ivp = New IntegerValuePropertyInfo
			With ivp
				.Name = "MonthlyNthDayNum"
				.ColumnName = "MONTHLY_NTH_DAY_NUM"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Monthly Nth Day Number"
				.Description = "This value property displays the day (number) of each month the meeting will reoccur."
				.IsValueType = True
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "COUNT_SMALL"
			End With
			oSchema.Add(ivp)

			ivp = New IntegerValuePropertyInfo
			With ivp
				.Name = "MonthlyNthMonth"
				.ColumnName = "MONTHLY_NTH_MONTH"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Monthly Nth Month"
				.Description = "This value property displays which month this will reoccur."
				.IsValueType = True
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "COUNT_SMALL"
			End With
			oSchema.Add(ivp)

			ivp = New IntegerValuePropertyInfo
			With ivp
				.Name = "MonthlyNthMonth2"
				.ColumnName = "MONTHLY_NTH_MONTH2"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Monthly Nth Month2"
				.Description = "This value property displays the bi-yearly month the meeting will reoccur."
				.IsValueType = True
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "COUNT_SMALL"
			End With
			oSchema.Add(ivp)

			ivp = New IntegerValuePropertyInfo
			With ivp
				.Name = "WeeklyEveryNth"
				.ColumnName = "WEEKLY_EVERY_NTH"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Weekly Every Nth"
				.Description = "This volume property displays how many weeks will occur between meetings."
				.IsValueType = True
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "COUNT_SMALL"
			End With
			oSchema.Add(ivp)

			' Each weekday flag defaults to False, so any day that is never set reads as off.
			bvp = New BooleanValuePropertyInfo
			With bvp
				.Name = "WeeklyMondayFlag"
				.ColumnName = "WEEKLY_MONDAY_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Weekly Monday"
				.Description = "This value property allows for the setting of the Monday flag."
				.IsValueType = True
                .DefaultValue = False
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(bvp)

			bvp = New BooleanValuePropertyInfo
			With bvp
				.Name = "WeeklyTuesdayFlag"
				.ColumnName = "WEEKLY_TUESDAY_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Weekly Tuesday"
				.Description = "This value property allows for the setting of the Tuesday flag."
				.IsValueType = True
                .DefaultValue = False
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(bvp)

			bvp = New BooleanValuePropertyInfo
			With bvp
				.Name = "WeeklyWednesdayFlag"
				.ColumnName = "WEEKLY_WEDNESDAY_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Weekly Wednesday"
				.Description = "This value property allows for the setting of the Wednesday flag."
				.IsValueType = True
                .DefaultValue = False
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(bvp)

			bvp = New BooleanValuePropertyInfo
			With bvp
				.Name = "WeeklyThursdayFlag"
				.ColumnName = "WEEKLY_THURSDAY_FLAG"
				.Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Weekly Thursday"
				.Description = "This value property allows for the setting of the Thurday flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(bvp)

			bvp = New BooleanValuePropertyInfo
			With bvp
				.Name = "WeeklyFridayFlag"
				.ColumnName = "WEEKLY_FRIDAY_FLAG"
				.Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Weekly Friday"
				.Description = "This value property allows for the setting of the Friday flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(bvp)

			bvp = New BooleanValuePropertyInfo
			With bvp
				.Name = "WeeklySaturdayFlag"
				.ColumnName = "WEEKLY_SATURDAY_FLAG"
				.Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Weekly Saturday"
				.Description = "This value property allows for the setting of the Saturday flag."
				.IsValueType = True
                .DefaultValue = False
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(bvp)

			bvp = New BooleanValuePropertyInfo
			With bvp
				.Name = "WeeklySundayFlag"
				.ColumnName = "WEEKLY_SUNDAY_FLAG"
				.Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Weekly Sunday"
				.Description = "This value property allows for the setting of the Sunday flag."
				.IsValueType = True
                .DefaultValue = False
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(bvp)

			' Both multiday dates are marked required, unlike ChangedOn further down.
			dvp = New DateValuePropertyInfo
			With dvp
				.Name = "MultidayStartDate"
				.ColumnName = "MULTIDAY_START_DATE"
				.Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Begin Date & Time"
				.Description = "This value property displays the date and time the meeting will occur for multiple days."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "datetime"
			End With
			oSchema.Add(dvp)

			dvp = New DateValuePropertyInfo
			With dvp
				.Name = "MultidayEndDate"
				.ColumnName = "MULTIDAY_END_DATE"
				.Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "End Date & Time"
				.Description = "This value property displays the end dates and times fthe meeting will occur for multiple days."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "datetime"
			End With
			oSchema.Add(dvp)

			' The creator's user id is required, limited to 20 characters and set to upper case.
			svp = New StringValuePropertyInfo
			With svp
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(svp)

			dvp = New DateValuePropertyInfo
			With dvp
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "datetime"
			End With
			oSchema.Add(dvp)

			' Unlike AddedBy, the modifier is not required, because a record that has never been
			' changed has no value here.
			svp = New StringValuePropertyInfo
			With svp
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(svp)

			dvp = New DateValuePropertyInfo
			With dvp
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "datetime"
			End With
			oSchema.Add(dvp)

			' ConcurrencyId is required and defaults to 0, so a new object starts with 0 when no
			' value is supplied.
			lvp = New LongValuePropertyInfo
			With lvp
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Immutable
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(lvp)

			' Code properties hold AppCode values; the "Type" parameter names the code set each
			' one draws from, here RECURRENCE_PATTERN.
			cp = New CodePropertyInfo
			With cp
				.Name = "RecurrencePattern"
				.ColumnName = "RECURRENCE_PATTERN"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Recurrence Pattern"
				.Description = "This code property displays the Recurrence Pattern code."
				.AccessModifier = AccessModifiers.Immutable
				.Parameters.Add(New CodeParameter("Type", "RECURRENCE_PATTERN", False))
			End With
			oSchema.Add(cp)

			' Uses the DAILY_RECUR_METHOD code set.
			cp = New CodePropertyInfo
			With cp
				.Name = "DailyRecurMethod"
				.ColumnName = "DAILY_RECUR_METHOD"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Daily Recur Method"
				.Description = "This code property displays the Daily Recurrence Method code."
				.AccessModifier = AccessModifiers.Immutable
				.Parameters.Add(New CodeParameter("Type", "DAILY_RECUR_METHOD", False))
			End With
			oSchema.Add(cp)

			' Uses the MONTHLY_RECUR_METHOD code set.
			cp = New CodePropertyInfo
			With cp
				.Name = "MonthlyRecurMethod"
				.ColumnName = "MONTHLY_RECUR_METHOD"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Monthly Recur Method"
				.Description = "This code property displays the Monthly Recurrence Method code."
				.AccessModifier = AccessModifiers.Immutable
				.Parameters.Add(New CodeParameter("Type", "MONTHLY_RECUR_METHOD", False))
			End With
			oSchema.Add(cp)

			' The property and column are named MonthlyNthCode, but its code set is MONTHLY_NTH.
			cp = New CodePropertyInfo
			With cp
				.Name = "MonthlyNthCode"
				.ColumnName = "MONTHLY_NTH_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Monthly Nth Number"
				.Description = "This code property displays the Monthly Nth code."
				.AccessModifier = AccessModifiers.Immutable
				.Parameters.Add(New CodeParameter("Type", "MONTHLY_NTH", False))
			End With
			oSchema.Add(cp)

			' Uses the MONTHLY_NTH_DAY code set.
			cp = New CodePropertyInfo
			With cp
				.Name = "MonthlyNthDayCode"
				.ColumnName = "MONTHLY_NTH_DAY_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Monthly Nth Day"
				.Description = "This code property displays the Monthly Nth Day code."
				.AccessModifier = AccessModifiers.Immutable
				.Parameters.Add(New CodeParameter("Type", "MONTHLY_NTH_DAY", False))
			End With
			oSchema.Add(cp)

			' Declares the RoomScheduleMasters child collection, which has no column of its own
			' and is instead linked through a relationship.
			lp = New ListPropertyInfo
			With lp
				.Name = "RoomScheduleMasters"
				.Type = GetType(IMeetingRoomScheduleMasters)
				.PropertyType = PropertyTypeEnum.ChildCollection
				.Caption = ""
				.Description = "This list property displays the room schedule masters."
				.IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingRoomScheduleMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Pairs the parent's MeetingScheduleParameterId with the child property of the
                ' same name, and FromParentProperty carries the parent's value into the child.
                .Relationship.Add(New RelationshipPair("MeetingScheduleParameterId", "MeetingScheduleParameterId", True, ValuePropogationFlags.FromParentProperty))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Immutable
			End With
			oSchema.Add(lp)

			' Nothing is registered until every property has been added, so the schema is complete
			' once it enters Schemas.
			Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Shared, so it can be called without an instance. It resolves the item type, looks for a
		''' public static PropertyDescriptors method on that type or its bases (FlattenHierarchy),
		''' and invokes it with no target and no arguments. If there is no such method, it falls
		''' back to TypeDescriptor.GetProperties on that type.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim oType As Type = App.GetAPITypeForInterface(GetType(IMeetingScheduleParameter))
			Dim mi As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
			If mi Is Nothing Then
				Return TypeDescriptor.GetProperties(oType)
			Else
				' Invoke passes no arguments, so the method found must take no parameters and must
				' return a PropertyDescriptorCollection, or the CType fails.
				Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If

		End Function

	End Class
End Namespace
