' Holds a list of customer chapter history records and declares, in code, the table they load
' from. InitializeClass names the list, sets its namespace and resolves the list and item types
' from their interfaces through App. InitializeSchema then builds a single schema for
' CUS_CHAPTER_HISTORY; it reads _ListInterface, so it depends on InitializeClass having run first.
' Fill by id narrows the base filter to one key value before loading. Add, AddNew, CreateNew,
' Remove and Item wrap the base collection using the item interface type. Every column in the
' schema is marked read-only and loaded at high priority.
#Region " Imports "

Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

#End Region


Namespace CustomerInfo


<Global.System.Serializable(), System.ComponentModel.Description("A collection of Customer Chapter History objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class [CustomerChapterHistories]
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.CustomerInfo.ICustomerChapterHistories
	
	Public Sub New()
		MyBase.new
	End Sub
	''' <summary>
	''' Organization and organization unit ids are handed straight to the base constructor.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.new(OrgId, OrgUnitId)
	End Sub
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.new(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor required by the Serializable attribute; restoring state is left
	''' to the base.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub


#Region " Initialization "


	Protected Overrides Sub InitializeClass()
		' Only an empty Name is replaced, so a name supplied through the Name/ParentObject
		' constructor or set earlier is kept.
		If Me.Name.Length = 0 Then
			Me.Name = "CustomerChapterHistories"
		End If

		Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo

		_ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerChapterHistories)
		' The concrete list and item types are looked up from the interfaces rather than named
		' here, so they follow whatever App maps each interface to.
		_ListType = Global.App.GetApiTypeForInterface(Me._ListInterface)
		_ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerChapterHistory)
		_ItemType = Global.App.GetApiTypeForInterface(Me._ItemInterface)

	End Sub

#End Region


#Region " Public Instance Properties"


    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerChapterHistory Implements CALNENIX.API.CustomerInfo.ICustomerChapterHistories.Item
		Get
			' Out-of-range indexes return Nothing instead of throwing. With 3 items, index 3 or -1
			' gives Nothing, while 0 through 2 return items. And evaluates both comparisons, which
			' is harmless for these two integer tests.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerChapterHistory)
			End If

			Return Nothing
		End Get
	End Property


#End Region


#Region " Public Instance Methods"


	Public Overridable Overloads Sub Fill(ByVal CustomerChapterHistoryId As Long)
		' Reset runs before the id is added so the filter is rebuilt around this one key. For
		' example, Fill(42) adds CustomerChapterHistoryId with the string "42".
		Me.Filter.Reset()
		Me.Filter.Add("CustomerChapterHistoryId", CStr(CustomerChapterHistoryId))
		' Calls the parameterless base Fill, which runs with the filter just built.
		Fill()
	End Sub


    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the new item's position when it is appended
    ''' at the end. For example, adding to a list of 2 returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerChapterHistory) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerChapterHistories.Add
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

    ''' <summary>
    ''' Shadows the base AddNew only to return the item interface type; the work is done by the base
    ''' call.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerChapterHistory Implements CALNENIX.API.CustomerInfo.ICustomerChapterHistories.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerChapterHistory)
	End Function

    ''' <summary>
    ''' Gets an item from BaseCreateNew and sets IsNewObjectFlag on it. This method itself makes no
    ''' Add call, unlike AddNew.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerChapterHistory Implements CALNENIX.API.CustomerInfo.ICustomerChapterHistories.CreateNew
        Dim businessObject As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
        businessObject.IsNewObjectFlag = True
        Return CType(businessObject, CALNENIX.API.CustomerInfo.ICustomerChapterHistory)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerChapterHistory) Implements CALNENIX.API.CustomerInfo.ICustomerChapterHistories.Remove
		MyBase.Remove(Item)
	End Sub


#End Region


#Region " Schema"


	''' <summary>
	''' Builds the column map for CUS_CHAPTER_HISTORY as twelve properties added in this order. Each
	''' block creates a fresh info object before filling it, so no two properties share one
	''' instance.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim schema As CALNENIX.API.Core.ISchema
		Dim ValueProperty As CALNENIX.API.Core.DateValuePropertyInfo
		Dim IValueProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
		Dim LValueProperty As CALNENIX.API.Core.LongValuePropertyInfo
		Dim SValueProperty As CALNENIX.API.Core.StringValuePropertyInfo

		schema = New CALNENIX.API.Core.Schema
		' Uses _ListInterface set in InitializeClass; if that has not run, FullName is read from
		' Nothing and throws.
		schema.Name = Me._ListInterface.FullName
		schema.ItemCaption = "Customer Chapter History"
		schema.TableName = "CUS_CHAPTER_HISTORY"
		schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		LValueProperty = New CALNENIX.API.Core.LongValuePropertyInfo
		With LValueProperty
			.Name = "CustomerChapterHistoryId"
			.ColumnName = "CUS_CHAPTER_HISTORY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Customer Chapter History Id"
			.Description = "This value property displays the  Customer Chapter History Id."
			.IsValueType = True
			.IsRequired = True
			' The only property given a KeyPosition, making this id the sole key column of the
			' schema.
			.KeyPosition = 1
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			' The range is twelve nines either way, well inside Long. For example, 999999999999
			' equals MaxValue, while 1000000000000 lies beyond it.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "BIGINT"
		End With
		schema.Add(LValueProperty)

		SValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
		With SValueProperty
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Master Customer Id"
			.Description = "This value property displays the customer ID. "
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			' The maximum length is read from the runtime CustomerIDLength parameter instead of a
			' fixed number, and CInt converts it to Integer.
			.MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
			' Together these settings describe ids as upper case, padded on the left with '0' and
			' given no prefix.
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = String.Empty
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "CUSTOMER_ID"
		End With
		schema.Add(SValueProperty)

		IValueProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
		With IValueProperty
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Sub Customer Id"
			.Description = "This value property displays the sub ID. "
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			' Sub ids are limited to -999 through 999.
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "SUB_SEQUENCE"
		End With
		schema.Add(IValueProperty)

		SValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
		With SValueProperty
			.Name = "OldPostalCode"
			.ColumnName = "OLD_POSTAL_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Old Postal Code"
			.Description = "This value property displays the Old Postal Code."
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			' Both postal code columns share the POSTAL_CODE type and a 15-character limit.
			.MaxLength = 15
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "POSTAL_CODE"
		End With
		schema.Add(SValueProperty)

		SValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
		With SValueProperty
			.Name = "NewPostalCode"
			.ColumnName = "NEW_POSTAL_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "New Postal Code"
			.Description = "This value property displays the New Postal Code."
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			.MaxLength = 15
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "POSTAL_CODE"
		End With
		schema.Add(SValueProperty)

		SValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
		With SValueProperty
			.Name = "OldPrimarySearchGroup"
			.ColumnName = "OLD_PRIMARY_SEARCH_GROUP"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Old Primary Search Group"
			.Description = "This value property displays the Old Primary Search Group."
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			' Both search group columns use the 8000-character varchar limit.
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "varchar"
		End With
		schema.Add(SValueProperty)

		SValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
		With SValueProperty
			.Name = "NewPrimarySearchGroup"
			.ColumnName = "NEW_PRIMARY_SEARCH_GROUP"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "New Primary Search Group"
			.Description = "This value property displays the New Primary Search Group."
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "varchar"
		End With
		schema.Add(SValueProperty)

		SValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
		With SValueProperty
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			.MaxLength = 20
			' User id columns are capped at 20 characters and marked upper case.
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "USER_ID"
		End With
		schema.Add(SValueProperty)

		ValueProperty = New CALNENIX.API.Core.DateValuePropertyInfo
		' The With targets the ValuePropertyInfo view of the date info, so only members visible on
		' that type are set. The date blocks set no range or length.
		With CType(ValueProperty, CALNENIX.API.Core.ValuePropertyInfo)
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Added On"
			.Description = "This value property displays the date the record was added. "
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		schema.Add(ValueProperty)

		SValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
		With SValueProperty
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Changed By"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			' ChangedBy and ChangedOn omit IsRequired = True, making them the only two columns
			' here not marked required.
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "USER_ID"
		End With
		schema.Add(SValueProperty)

		ValueProperty = New CALNENIX.API.Core.DateValuePropertyInfo
		With CType(ValueProperty, CALNENIX.API.Core.ValuePropertyInfo)
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Changed On"
			.Description = "This value property displays the date that the record was last modified."
			.IsValueType = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		schema.Add(ValueProperty)

		LValueProperty = New CALNENIX.API.Core.LongValuePropertyInfo
		With LValueProperty
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Assigned
			.Caption = "Concurrency Id"
			.Description = "This value property displays the ID of the selected currency."
			.IsValueType = True
			.IsRequired = True
			.DataBaseFillPriority = DatabasePropertyLoadPriority.High
			' Same twelve-nine range as the key column.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "CONCURRENCY_ID"
		End With
		schema.Add(LValueProperty)

		' The schema joins Schemas only once all twelve properties are in it.
		Me.Schemas.Add(schema)
	End Sub


#End Region


#Region " Public Shared Methods "

    ''' <summary>
    ''' Delegates to the item type's own PropertyDescriptors when one exists, so the list is
    ''' described by its item type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim propertyInfo As Reflection.MethodInfo
        Dim type As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerChapterHistory))

        ' Searches only public static methods, including ones inherited from a base class via
        ' FlattenHierarchy. More than one public static overload of this name would make GetMethod
        ' throw AmbiguousMatchException.
        propertyInfo = type.GetMethod("PropertyDescriptors",
                                      Reflection.BindingFlags.Static Or
                                      Reflection.BindingFlags.Public Or
                                      Reflection.BindingFlags.FlattenHierarchy)

        If propertyInfo Is Nothing Then
            ' When the item type has no such method, falls back to TypeDescriptor's full property
            ' list, without any filtering or ordering such a method might apply.
            Return System.ComponentModel.TypeDescriptor.GetProperties(type)
        End If

        ' Invoking with a Nothing target and no arguments calls the static method, and its result
        ' is cast to a descriptor collection.
        Return CType(propertyInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function


#End Region

End Class


End Namespace
