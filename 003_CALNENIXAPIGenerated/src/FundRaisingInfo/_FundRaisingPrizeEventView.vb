' Read-only business objects that load and expose rows of the FND_PRIZE_EVENT_VW database view: a
' list class that declares the view's schema and fills itself, and an item class whose properties
' read one row. The list's constructors lead to InitializeClass, which records the list and item
' interfaces and resolves their concrete types through App; InitializeSchema then maps each
' property name to a view column. Fill(FundRaisingEventPrizeId) narrows the load to one prize.
' Each item property reads its value by name through Getter. Option Strict Off is what lets these
' getters and Item return base-class values without explicit CType conversions.
Option Strict Off

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports [Global]

Namespace FundRaisingInfo

#Region " FundRaisingPrizeEventViewList "

	''' <summary>
	''' Bindable list of prize/event rows; it only wraps base collection members with
	''' interface-typed signatures and supplies the schema.
	''' </summary>
	<Serializable(), ListBindable(True), Bindable(True)>
	<Description("A collection of Fund Raising Prize Event View objects")>
	Public Class FundRaisingPrizeEventViewList
		Inherits BusinessObjectCollection
		Implements IFundRaisingPrizeEventViewList

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#Region " Class Initialization "

		Protected Overrides Sub InitializeClass()

			' Keeps a name already passed to the (Name, ParentObject) constructor and falls back
			' to the class name only when it is empty.
			If Me.Name.Length = 0 Then Me.Name = "FundRaisingPrizeEventViewList"
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
			Me._ListInterface = GetType(IFundRaisingPrizeEventViewList)
			' Concrete list and item types come from App's interface lookup, so whatever App maps
			' to these interfaces is what gets created.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IFundRaisingPrizeEventView)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

#End Region

#Region " Item Access "

		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingPrizeEventView Implements IFundRaisingPrizeEventViewList.Item
			Get
				' An out-of-range index returns Nothing instead of throwing: with 3 items, indexes
				' 3 and -1 both yield Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return MyBase.Item(nIndex)
				End If
				Return Nothing

			End Get
		End Property

#End Region

#Region " Data Access "

		''' <summary>
		''' Loads only the rows for one prize, matched on the FND_EVENT_PRIZE_ID key column.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal FundRaisingEventPrizeId As Long)

			' Clears earlier filter conditions first, so the prize id is not combined with
			' criteria left over from a previous Fill.
			Filter.Reset()
			Filter.Add("FundRaisingEventPrizeId", FundRaisingEventPrizeId)
			Fill()

		End Sub

#End Region

#Region " Container Interface "

		Public Shadows Function Add(ByVal Item As IFundRaisingPrizeEventView) As Integer Implements IFundRaisingPrizeEventViewList.Add

			MyBase.Add(CType(Item, IBusinessObject))
			' The returned index is Count - 1, which is correct only if the base Add appends the
			' item at the end.
			Return Me.Count - 1

		End Function

		Public Shadows Function AddNew() As IFundRaisingPrizeEventView Implements IFundRaisingPrizeEventViewList.AddNew

			' Returns the base AddNew result cast to the item interface; the cast fails if App
			' maps the interface to a type that does not implement it.
			Return CType(MyBase.AddNew, IFundRaisingPrizeEventView)

		End Function

		Public Shadows Function CreateNew() As IFundRaisingPrizeEventView Implements IFundRaisingPrizeEventViewList.CreateNew

			' Unlike AddNew, the object from BaseCreateNew is explicitly flagged as new before
			' being returned.
			Dim obj As IBusinessObject = BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return CType(obj, IFundRaisingPrizeEventView)

		End Function

		Public Shadows Sub Remove(ByVal Item As IFundRaisingPrizeEventView) Implements IFundRaisingPrizeEventViewList.Remove

			MyBase.Remove(CType(Item, IBusinessObject))

		End Sub

#End Region

#Region " Schema "

		''' <summary>
		''' Builds one schema describing the view's nine columns; each entry's Name must match the
		''' strings used by the item getters and PropertyDescriptors.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim oAmountRequiredFlag As BooleanValuePropertyInfo
			Dim oEventName As StringValuePropertyInfo
			Dim oFundRaisingEventDetailId As LongValuePropertyInfo
			Dim oFundRaisingEventPrizeId As LongValuePropertyInfo
			Dim oNotificationPercent As DecimalValuePropertyInfo
			Dim oSchema As ISchema = New Schema()

			' Depends on _ListInterface already being set by InitializeClass; if it were still
			' Nothing, FullName would throw.
			oSchema.Name = Me._ListInterface.FullName
			oSchema.ItemCaption = "Fund Raising Prize Event View"
			oSchema.TableName = "FND_PRIZE_EVENT_VW"
			' Marked as a view rather than a table, and every column below is ReadOnly, so the
			' objects only carry data read from the view.
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			oFundRaisingEventPrizeId = New LongValuePropertyInfo()
			Dim oPrizeDescription As StringValuePropertyInfo
			Dim oPrizeLevelAmount As DecimalValuePropertyInfo
			Dim oValidFromDate As DateValuePropertyInfo
			Dim oValidToDate As DateValuePropertyInfo

			With oFundRaisingEventPrizeId
				.Name = "FundRaisingEventPrizeId"
				.ColumnName = "FND_EVENT_PRIZE_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Fund Raising Prize Id"
				.Description = "Fund Raising Prize Id"
				.IsValueType = True
				.IsRequired = True
				' The only column with a KeyPosition, so the prize id alone identifies a row.
				.KeyPosition = 1
				' Prize ids are limited to 0 through 999999999999, while the detail id below also
				' allows negatives down to -999999999999.
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "BIGINT"
			End With
			oSchema.Add(oFundRaisingEventPrizeId)

			oPrizeDescription = New StringValuePropertyInfo()
			With oPrizeDescription
				.Name = "PrizeDescription"
				.ColumnName = "PRIZE_DESCRIPTION"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Prize Description"
				.Description = "Prize Description"
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "LONG_DESCRIPTION"
			End With
			oSchema.Add(oPrizeDescription)

			oAmountRequiredFlag = New BooleanValuePropertyInfo()
			With oAmountRequiredFlag
				.Name = "AmountRequiredFlag"
				.ColumnName = "AMOUNT_REQUIRED_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Amount Required Flag"
				.Description = "Amount Required Flag"
				.IsValueType = True
				' Without a stored value, the flag reads as False.
				.DefaultValue = False
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oAmountRequiredFlag)

			oNotificationPercent = New DecimalValuePropertyInfo()
			With oNotificationPercent
				.Name = "NotificationPercent"
				.ColumnName = "NOTIFICATION_PCT"
				.Type = GetType(Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Notification Percent"
				.Description = "Notification Percent"
				.IsValueType = True
				' Percentages allow three decimals within plus or minus 999.999, so 12.5 would be
				' stored as 12.500.
				.MinValue = -999.999D
				.MaxValue = 999.999D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "PERCENTAGE"
			End With
			oSchema.Add(oNotificationPercent)

			oFundRaisingEventDetailId = New LongValuePropertyInfo()
			With oFundRaisingEventDetailId
				.Name = "FundRaisingEventDetailId"
				.ColumnName = "FND_EVENT_DETAIL_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Fund Raising Event Detail Id"
				.Description = "Fund Raising Event Detail Id"
				.IsValueType = True
				.MinValue = -999999999999L
				.MaxValue = 999999999999L
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "BIGINT"
			End With
			oSchema.Add(oFundRaisingEventDetailId)

			oEventName = New StringValuePropertyInfo()
			With oEventName
				.Name = "EventName"
				.ColumnName = "EVENT_NAME"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Event Name"
				.Description = "Event Name"
				.IsValueType = True
				' EventName and the prize id are the only columns marked required.
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			oSchema.Add(oEventName)

			oPrizeLevelAmount = New DecimalValuePropertyInfo()
			With oPrizeLevelAmount
				.Name = "PrizeLevelAmount"
				.ColumnName = "PRIZE_LEVEL_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Amount"
				.Description = "Prize Level Amount"
				.IsValueType = True
				' Amounts allow two decimals within plus or minus 9999999999999.99.
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "AMOUNT"
			End With
			oSchema.Add(oPrizeLevelAmount)

			oValidToDate = New DateValuePropertyInfo()
			With oValidToDate
				.Name = "ValidToDate"
				.ColumnName = "VALID_TO_DATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Valid To"
				.Description = "Valid To"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "datetime"
			End With
			oSchema.Add(oValidToDate)

			oValidFromDate = New DateValuePropertyInfo()
			With oValidFromDate
				.Name = "ValidFromDate"
				.ColumnName = "VALID_FROM_DATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Valid From"
				.Description = "Valid From Date of the Prize"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
				.TypeRef = "datetime"
			End With
			oSchema.Add(oValidFromDate)

			' The schema takes effect only once it is added to the list's Schemas collection.
			Me.Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Finds a public static PropertyDescriptors method on the concrete item type, including
		''' inherited statics through FlattenHierarchy, and invokes it with no instance or
		''' arguments. If none exists, it falls back to TypeDescriptor.GetProperties on that type,
		''' which does not apply the Bindable filter or ordering.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			Dim mi As System.Reflection.MethodInfo
			Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(IFundRaisingPrizeEventView))
			mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				Return TypeDescriptor.GetProperties(itemType)
			End If
			Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

		End Function

#End Region

	End Class

#End Region

#Region " FundRaisingPrizeEventView Object "

	''' <summary>
	''' One row of the view; all its data access goes through Getter with the property name.
	''' </summary>
	<Serializable(), Description("Fund Raising Prize Event View")>
	Public Class FundRaisingPrizeEventView
		Inherits BusinessObject
		Implements IFundRaisingPrizeEventView

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Links each item back to FundRaisingPrizeEventViewList as its container type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(FundRaisingPrizeEventViewList)
			End Get
		End Property

		''' <summary>
		''' Each getter passes its own name to Getter; renaming a property without changing the
		''' string and the schema entry breaks the lookup.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingEventPrizeId() As Long Implements IFundRaisingPrizeEventView.FundRaisingEventPrizeId
			Get
				Return Getter("FundRaisingEventPrizeId")
			End Get
		End Property

		Public Overridable ReadOnly Property PrizeDescription() As String Implements IFundRaisingPrizeEventView.PrizeDescription
			Get
				Return Getter("PrizeDescription")
			End Get
		End Property

		Public Overridable ReadOnly Property AmountRequiredFlag() As Boolean Implements IFundRaisingPrizeEventView.AmountRequiredFlag
			Get
				Return Getter("AmountRequiredFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property NotificationPercent() As Decimal Implements IFundRaisingPrizeEventView.NotificationPercent
			Get
				Return Getter("NotificationPercent")
			End Get
		End Property

		Public Overridable ReadOnly Property FundRaisingEventDetailId() As Long Implements IFundRaisingPrizeEventView.FundRaisingEventDetailId
			Get
				Return Getter("FundRaisingEventDetailId")
			End Get
		End Property

		Public Overridable ReadOnly Property EventName() As String Implements IFundRaisingPrizeEventView.EventName
			Get
				Return Getter("EventName")
			End Get
		End Property

		Public Overridable ReadOnly Property PrizeLevelAmount() As Decimal Implements IFundRaisingPrizeEventView.PrizeLevelAmount
			Get
				Return Getter("PrizeLevelAmount")
			End Get
		End Property

		Public Overridable ReadOnly Property ValidToDate() As Date Implements IFundRaisingPrizeEventView.ValidToDate
			Get
				Return Getter("ValidToDate")
			End Get
		End Property

		Public Overridable ReadOnly Property ValidFromDate() As Date Implements IFundRaisingPrizeEventView.ValidFromDate
			Get
				Return Getter("ValidFromDate")
			End Get
		End Property

		''' <summary>
		''' Returns only properties marked Bindable(True), ordered as in propList.
		''' PropertyDescriptorCollection.Sort places the listed names first in the array order and
		''' puts any remaining bindable properties after them alphabetically.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			Dim attrList(0) As Attribute
			Dim pdc As PropertyDescriptorCollection
			' Bounds 0 to 8 give nine slots, one per schema column.
			Dim propList(8) As String

			propList(0) = "FundRaisingEventPrizeId"
			propList(1) = "PrizeDescription"
			propList(2) = "AmountRequiredFlag"
			propList(3) = "NotificationPercent"
			propList(4) = "FundRaisingEventDetailId"
			propList(5) = "EventName"
			propList(6) = "PrizeLevelAmount"
			propList(7) = "ValidToDate"
			propList(8) = "ValidFromDate"

			attrList(0) = New BindableAttribute(True)
			' The descriptors come from the concrete type App maps to the item interface, not
			' necessarily this class.
			pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingPrizeEventView)), attrList)
			Return pdc.Sort(propList)

		End Function

	End Class

#End Region

End Namespace
