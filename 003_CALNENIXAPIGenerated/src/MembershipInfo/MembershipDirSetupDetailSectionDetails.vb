' Holds a list of MembershipDirSetupDetailSectionDetail items and defines the database schema they
' map to. InitializeClass records the list name, the namespace and the interface and concrete
' types for both list and item. InitializeSchema then uses _ListInterface to name a schema that
' maps each property to a column with type, range, length and default rules. InitializeSchema
' reads a field that InitializeClass sets, so InitializeClass must run first. The typed members
' wrap base operations: Item, Add, AddNew, CreateNew and Remove, plus a Fill overload that loads
' by id through the Filter. PropertyDescriptors reuses the item type's own descriptor method
' through reflection.
Option Strict On
Option Explicit On
Option Infer Off

#Region "Imports"
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports System.Reflection

#End Region
Namespace MembershipInfo
<System.ComponentModel.Bindable(True)> <System.ComponentModel.Description("A collection of Membership Dir Setup Detail Section Detail objects")>
<System.ComponentModel.ListBindable(True)>
<Serializable> _
Public Class MembershipDirSetupDetailSectionDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails

#Region "Constructors"
    'Creates a new list
    Public Sub New()
        MyBase.New()
    End Sub

    'Creates a list for the given organization and organization unit
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    'Creates a list of sub-members from its parent
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    'Used for deserialization
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                   ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region ' Constructors

    Protected Overrides Sub InitializeClass()
        ' A name passed to the (Name, ParentObject) constructor is kept. Only an empty name is
        ' replaced with the default.
        If Name.Length = 0 Then Name = "MembershipDirSetupDetailSectionDetails"
        CALNENIXNamespace = NamespaceEnum.MembershipInfo
        _ListInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails)
        ' The concrete list and item types are whatever App maps to each interface, so they are
        ' not necessarily these classes.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region "List-Specific Functionality"
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails.Item
        Get
            ' An index outside 0 to Count-1 returns Nothing instead of throwing. For example,
            ' index 3 on a 3-item list returns Nothing, so callers must check the result.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail)
            End If
            Return Nothing
        End Get
    End Property
    Public Overridable Overloads Sub Fill(ByVal MembershipDirSetupDetailSectionDetailId As Int64)
        ' Reset clears any earlier conditions, so the fill matches only this id.
        Filter.Reset()
        ' The id is passed as text, so 42 becomes "42".
        Filter.Add("MembershipDirSetupDetailSectionDetailId", CStr(MembershipDirSetupDetailSectionDetailId))
        ' Calls the parameterless Fill, which loads using the filter just set.
        Fill()
    End Sub
    Public Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail) As Integer Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails.Add
        MyBase.Add(CType(Item, IBusinessObject))
        ' Returns Count - 1, the last index. That equals the added item's index only when the base
        ' Add appends it at the end.
        Return Count - 1
    End Function
    ''' <summary>
    ''' Shadows hides the base AddNew so callers get the item interface instead of the base type.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail)
    End Function
    Public Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails.CreateNew
        Dim newItem As IBusinessObject = MyBase.BaseCreateNew()
        ' Sets IsNewObjectFlag on the object from BaseCreateNew before it is returned as the item
        ' interface.
        newItem.IsNewObjectFlag = True
        Return CType(newItem, CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail)
    End Function
    'Removes the selected item from the list
    Public Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail) Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region 'List-Specific Functionality
#Region "Schema"
    Protected Overrides Sub InitializeSchema()
		' A new Schema is built on each call and registered in Schemas at the end.
		Dim Schema As ISchema = New CALNENIX.API.Core.Schema
        ' Reads _ListInterface, which is set in InitializeClass. Running this first would fail on
        ' a null reference.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Membership Dir Setup Detail Section Detail"
        Schema.TableName = "MBR_DIR_SETUP_DETAIL_SECTION_DETAIL"
        ' Converts the string "False" to the Boolean False.
        Schema.UsePrimarySearchGroup = CType("False", Boolean)
        Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
        ' prop is reused for the three Int64 id fields. Each gets a new instance before its With
        ' block, so no settings carry over between fields.
        Dim prop As LongValuePropertyInfo
        Dim iprop As IntegerValuePropertyInfo
		' **************************	Property: MembershipDirSetupDetailSectionDetailId	**************************
		prop = New LongValuePropertyInfo
		With prop
			.Name = "MembershipDirSetupDetailSectionDetailId"
			.ColumnName = "MBR_DIR_SETUP_DETAIL_SECTION_DETAIL_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Membership Dir Setup Detail Section Detail Id"
			.Description = "Membership Dir Setup Detail Section Detail Id"
			.IsValueType = True
			' The id is auto-numbered and generated before the insert. Together with
			' IsReadOnly.OnUpdate it cannot change once saved.
			.IsAutoNumbered = True
			.IsNumberGeneratedUpFront = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 1
			.MinValue = 0
			' The range is 0 to 999999999999, twelve nines, well inside Int64. The getter and
			' setter types match this Long.
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(prop)
		' **************************	Property: MembershipDirSetupId	**************************
		prop = New LongValuePropertyInfo
		With prop
			.Name = "MembershipDirSetupId"
			.ColumnName = "MBR_DIR_SETUP_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Membership Dir Setup Id"
			.Description = "Membership Dir Setup Id"
			.IsValueType = True
			' The two parent ids are required but not auto-numbered, so the caller must supply
			' them.
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(prop)
		' **************************	Property: MembershipDirSetupDetailSectionId	**************************
		prop = New LongValuePropertyInfo
		With prop
			.Name = "MembershipDirSetupDetailSectionId"
			.ColumnName = "MBR_DIR_SETUP_DETAIL_SECTION_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Membership Dir Setup Detail Section Id"
			.Description = "Membership Dir Setup Detail Section Id"
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(prop)
		' **************************	Property: ColumnName	**************************
		Dim predefProp As New StringValuePropertyInfo
		With predefProp
			.Name = "ColumnName"
			.ColumnName = "COLUMN_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Column Name"
			.Description = "Column Name"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 60
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "META_COLUMN_NAME"
		End With
		Schema.Add(predefProp)
		' **************************	Property: DisplayFlag	**************************
		Dim BoolProp As New BooleanValuePropertyInfo
		With BoolProp
			.Name = "DisplayFlag"
			' The column name differs from the property name, so renaming the property must keep
			' this mapping.
			.ColumnName = "DISPLAY_IN_RESULTS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Display in Results"
			.Description = "Display in Results"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		Schema.Add(BoolProp)
		' **************************	Property: CaptionText	**************************
		predefProp = New StringValuePropertyInfo
		With predefProp
			.Name = "CaptionText"
			.ColumnName = "CAPTION_TEXT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Caption Text"
			.Description = "Caption Text"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		Schema.Add(predefProp)
		' **************************	Property: AddedBy	**************************
		predefProp = New StringValuePropertyInfo
		With predefProp
			.Name = "AddedBy"
			' Audit columns map to ADDOPER/ADDDATE and MODOPER/MODDATE. Only the Added pair is
			' required and has defaults.
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.DefaultValue = "user_name"
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Name
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		Schema.Add(predefProp)
		' **************************	Property: AddedOn	**************************
		Dim dProp As New DateValuePropertyInfo
		With dProp
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
			' Date.Today is evaluated when InitializeSchema runs, not when a row is created. Today
			' already has a zero time part.
			.DefaultValue = Date.Today.Date
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		Schema.Add(dProp)
		' **************************	Property: ChangedBy	**************************
		predefProp = New StringValuePropertyInfo
		With predefProp
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Name
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		Schema.Add(predefProp)
		' **************************	Property: ChangedOn	**************************
		dProp = New DateValuePropertyInfo
		' ChangedOn and ChangedBy are optional and have no default, so they stay empty until set
		' elsewhere.
		With dProp
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		Schema.Add(dProp)
		' **************************	Property: ConcurrencyId	**************************
		predefProp = New StringValuePropertyInfo
		With predefProp
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id"
			.IsValueType = True
			.IsRequired = True
			' The default is the string "0", not a number, matching the 9-character string type of
			' the column.
			.DefaultValue = "0"
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		Schema.Add(predefProp)
		' **************************	Property: SortOrder	**************************
		iprop = New IntegerValuePropertyInfo
		With iprop
			.Name = "SortOrder"
			.ColumnName = "SORT_ORDER"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Sort Order"
			' SortOrder has an empty Description, unlike the other fields, whose Description
			' equals the Caption.
			.Description = ""
			.IsValueType = True
			.DefaultValue = 0
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "SORT_ORDER"
		End With
		Schema.Add(iprop)
		' **************************	Property: AppearsInPageHeaderFlag	**************************
		BoolProp = New BooleanValuePropertyInfo
		With BoolProp
			.Name = "AppearsInPageHeaderFlag"
			.ColumnName = "APPEARS_IN_PAGE_HEADER_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Appears in Page Header"
			.Description = "Appears in Page Header"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "YES_NO"
		End With
		Schema.Add(BoolProp)

        ' Registers the finished schema with the collection.
        Schemas.Add(Schema)
    End Sub
#End Region

	''' <summary>
	''' Looks up a public static PropertyDescriptors method on the concrete item type.
	''' FlattenHierarchy also finds one declared on a base class.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim TypeToFetchFrom As Type
		Dim getListPropertyDescriptor As MethodInfo

		TypeToFetchFrom = App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail))
		getListPropertyDescriptor = TypeToFetchFrom.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)
		If getListPropertyDescriptor Is Nothing Then
			' With no such method, falls back to every property of the type, with no Bindable
			' filter and no fixed order.
			Return TypeDescriptor.GetProperties(TypeToFetchFrom)
		Else
			' Invokes the static method with no target and no arguments. For the item class shown,
			' this returns the sorted Bindable list.
			Return CType(getListPropertyDescriptor.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function

End Class
End Namespace
