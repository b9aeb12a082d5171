Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API
Imports CALNENIX.API.ReportingInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Namespace ReportingInfo

<Serializable(), _
	ListBindable(True), _
	Bindable(True), _
	Description("A collection of Reporting Job Parameter View objects")> _
Public Class ReportingJobParameterViewList
	Inherits BusinessObjectCollection
	Implements IReportingJobParameterViewList

#Region "Events"

#End Region

#Region "Private Declarations"

#End Region

#Region "Constructors"
	Public Sub New() 
		' Invokes the base new method, then InitializeClass
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String) 
		' Invokes the base new method, then InitializeClass
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject) 
		MyBase.New(Name, ParentObject)
		' This version of the constructor is used to create sub-collections
		'	of related child objects 
	End Sub

	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region	

	Protected Overrides Sub InitializeClass()
		' The default name is applied only when none was given, so a name passed to the
		' sub-collection constructor is kept.
		If Me.Name.Length = 0 Then
			Me.Name = "ReportingJobParameterViewList"
		End If
		CALNENIXNamespace = NamespaceEnum.ReportingInfo
		_ListInterface = GetType(IReportingJobParameterViewList)
		' List and item types are resolved through App from their interfaces, so whatever type is
		' registered for each interface is the one used.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IReportingJobParameterView)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

#Region "BindingList Implementation"
	''' <summary>
	''' Overrides Default ReadOnly <c>Item</c> Property
	''' </summary>
	''' <value>An instance of IReportingJobParameterView</value>
    ''' <remarks>This is the strongly typed ReadOnly <c>Item</c> Property for the <c>ReportingJobParameterViewList</c> class.  
	''' <br/>ReportingJobParameterViewList extends the private item collection of the BusinessObjectCollection base class, which contains objects that
	''' implement the IBusinessObject interface.  This property overrides the default property (Item) and 
	''' casts the internal object as an IReportingJobParameterView. </remarks>
	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IReportingJobParameterView Implements IReportingJobParameterViewList.Item
		Get
			' Out-of-range indexes return Nothing rather than throwing, so callers must check the
			' result for Nothing.
			If nIndex >= 0 And nIndex < Items.Count Then
				Return CType(MyBase.Item(nIndex), IReportingJobParameterView)
			Else
				Return Nothing
			End If
		End Get
	End Property

	Public Overridable Overloads Sub Fill(ByVal ReportingJobId As Long,ByVal DisplayOrder As Integer,ByVal ParameterName As String)
		' Reset first so criteria from an earlier Fill do not carry over into this query.
		Filter.Reset()
		' Filter values are passed as text, so the numeric arguments are converted with CStr.
		Filter.Add("ReportingJobId",CStr(ReportingJobId))
		Filter.Add("ParameterName",ParameterName)
		Filter.Add("DisplayOrder",CStr(DisplayOrder))
		Fill()
	End Sub

#End Region	

	Public Function Add(ByVal Item As IReportingJobParameterView) As Integer Implements IReportingJobParameterViewList.Add
		MyBase.Add(CType(Item, IBusinessObject))
		' Returns the index of the last item; for example, adding to a list of 3 items returns 3.
		Return Me.Count - 1
	End Function

	Public Function AddNew() As IReportingJobParameterView Implements IReportingJobParameterViewList.AddNew
		Return CType(MyBase.AddNew, IReportingJobParameterView)
	End Function

	Public Function CreateNew() As IReportingJobParameterView Implements IReportingJobParameterViewList.CreateNew
		Dim val As IBusinessObject = MyBase.BaseCreateNew
		' Marks the created item as new before handing it back.
		val.IsNewObjectFlag = True
		Return CType(val, IReportingJobParameterView)
	End Function

	Public Sub Remove(ByVal Item As IReportingJobParameterView) Implements IReportingJobParameterViewList.Remove
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub


	#Region "Schema and PropertyDescriptor"
	Protected Overrides Sub InitializeSchema()
		' Set the schema local variable to a new Schema object.
		Dim oSchema As ISchema = New Schema
		' Set the schema Table and Caption properties.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Reporting Job Parameter View"
		oSchema.TableName = "TRS_JOB_PARAMETER_VW"
		' The table is a database view, and the item class exposes every column as a read-only
		' property.
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

	Dim oReportingJobId as LongValuePropertyInfo = New LongValuePropertyInfo
	With oReportingJobId
			.Name = "ReportingJobId"
			.ColumnName = "TRS_JOB_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Reporting Job Id"
			.Description = "Reporting Job Id"
			.IsValueType = True
			.IsRequired = True
			' Key positions 1, 2 and 3 make ReportingJobId, DisplayOrder and ParameterName
			' together identify a row, and the sequence numbers follow the same order.
			.KeyPosition = 1
			.PropertySequenceNumber = 1
			' The range allows up to twelve digits either side of zero, from -999999999999 to
			' 999999999999.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(oReportingJobId)
	' ParameterName 
	Dim oParameterName as StringValuePropertyInfo = New StringValuePropertyInfo
	With oParameterName
			.Name = "ParameterName"
			.ColumnName = "PARAMETER_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Parameter Name"
			.Description = "Parameter Name"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.PropertySequenceNumber = 3
			.MaxLength = 30 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "TABLE_VIEW_NAME"
		End With
		oSchema.Add(oParameterName)
	' ParameterValue 
	Dim oParameterValue as StringValuePropertyInfo = New StringValuePropertyInfo
	With oParameterValue
			.Name = "ParameterValue"
			.ColumnName = "PARAMETER_VALUE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Parameter Value"
			.Description = "Parameter Value"
			.IsValueType = True
			' ParameterValue is the only column not marked required, and it holds up to 2000
			' characters.
			.MaxLength = 2000 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		oSchema.Add(oParameterValue)
	Dim oAddedBy as StringValuePropertyInfo = New StringValuePropertyInfo
	With oAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20 
			' AddedBy is kept in all capitals and limited to 20 characters.
			.Capitalization = CapitalizationRuleEnum.AllCapitalization 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oAddedBy)
	Dim oAddedOn as DateValuePropertyInfo = New DateValuePropertyInfo
	With oAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
			' Date.Today is read once, when the schema is built, so this default stays the date of
			' that moment for as long as the schema lives.
			.DefaultValue = Date.Today.Date
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(oAddedOn)
	' DisplayOrder 
	Dim oDisplayOrder as IntegerValuePropertyInfo = New IntegerValuePropertyInfo
	With oDisplayOrder
			.Name = "DisplayOrder"
			.ColumnName = "DISPLAY_ORDER"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.DatabaseField
			.Caption = "Display Order"
			.Description = "Display Order"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.PropertySequenceNumber = 2
			' DisplayOrder is limited to three digits either side of zero, from -999 to 999.
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SORT_ORDER"
		End With
		oSchema.Add(oDisplayOrder)

		Schemas.Add(oSchema)
	End Sub

	''' <summary>
	''' Shared function to expose property info list for this object.
	''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim GetPropertiesMethod As System.Reflection.MethodInfo
        Dim itemType As Type = App.GetAPITypeForInterface(GetType(IReportingJobParameterView))
        ' FlattenHierarchy lets a public shared PropertyDescriptors inherited by the item type be
        ' found as well as one it declares.
        GetPropertiesMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If GetPropertiesMethod Is Nothing Then
            ' When the item type has no such method, the descriptors come from the standard
            ' TypeDescriptor lookup.
            Return TypeDescriptor.GetProperties(itemType)
        End If
        ' The method is shared and takes no arguments, so it is invoked with no target and no
        ' parameters.
        Return CType(GetPropertiesMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
	#End Region
End Class

<Serializable(), _
	Description("Reporting Job Parameter View")> _
Public Class ReportingJobParameterView
	Inherits BusinessObject
	Implements IReportingJobParameterView

#Region "Constructors"
	Public Sub New()
		MyBase.New()

	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Nothing is cast to DataRow so the call picks the base constructor overload that takes a
		' DataRow.
		MyBase.New(Container, CType(Nothing, DataRow))
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub
	''' <summary>
	''' Public Special Constructor providing support for Serialization and Cloning
	''' </summary>
	''' <remarks>Required to support cloning and serialization</remarks>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region "Events"

#End Region

#Region "Private Methods"

#End Region

#Region "Public Properties"
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Ties each item to this list type as its container.
			Return GetType(ReportingJobParameterViewList)
		End Get
	End Property
	''' <summary>
	''' Gets the Reporting Job Id 
	''' </summary>
	''' <remarks></remarks>
	Public Overridable ReadOnly Property ReportingJobId() As Long Implements IReportingJobParameterView.ReportingJobId
		Get
			Return CLng(Getter("ReportingJobId"))
		End Get
	End Property
	''' <summary>
	''' Gets the Parameter Name 
	''' </summary>
	''' <remarks></remarks>
	Public Overridable ReadOnly Property ParameterName() As String Implements IReportingJobParameterView.ParameterName
		Get
			Return CStr(Getter("ParameterName"))
		End Get
	End Property
	''' <summary>
	''' Gets the Parameter Value 
	''' </summary>
	''' <remarks></remarks>
	Public Overridable ReadOnly Property ParameterValue() As String Implements IReportingJobParameterView.ParameterValue
		Get
			Return CStr(Getter("ParameterValue"))
		End Get
	End Property
	''' <summary>
	''' Gets the Added By 
	''' </summary>
	''' <remarks></remarks>
	Public Overridable ReadOnly Property AddedBy() As String Implements IReportingJobParameterView.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property
	''' <summary>
	''' Gets the Added On 
	''' </summary>
	''' <remarks></remarks>
	Public Overridable ReadOnly Property AddedOn() As Date Implements IReportingJobParameterView.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property
	''' <summary>
	''' Gets the Display Order 
	''' </summary>
	''' <remarks></remarks>
	Public Overridable ReadOnly Property DisplayOrder() As Integer Implements IReportingJobParameterView.DisplayOrder
		Get
			Return CInt(Getter("DisplayOrder"))
		End Get
	End Property
#End Region

#Region "Shared Methods"

#End Region

#Region "Shared Functions"
	''' <summary>
	''' Shared function to expose a property info list for this object.
	''' </summary>
	''' <remarks>
	''' This is done with a pre-defined list rather than controling the sequence of property info 
	''' display elsewhere so that the determination of which properties are exposed is encapsulated
	''' at the class level
	''' </remarks>
	Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim propertyDescriptorList As PropertyDescriptorCollection
		' An upper bound of 5 gives six slots, one for each exposed property.
		Dim sort(5) As String
		Dim attr() As Attribute
        ' attributes to use
		ReDim attr(0)
		sort(0) = "ReportingJobId"
		sort(1) = "ParameterName"
		sort(2) = "ParameterValue"
		sort(3) = "AddedBy"
		sort(4) = "AddedOn"
		sort(5) = "DisplayOrder"
		' Only properties marked Bindable(True) are returned.
		attr(0) = New BindableAttribute(True)
		' Descriptors are looked up on the type registered for the interface, then returned in the
		' order of the sort array.
		propertyDescriptorList = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IReportingJobParameterView)), attr)
		' Sort the properties in the desired order
		Return propertyDescriptorList.Sort(sort)
	End Function

#End Region
End Class
End Namespace
