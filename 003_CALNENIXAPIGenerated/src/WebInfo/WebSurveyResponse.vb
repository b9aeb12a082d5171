' Defines a data-bound collection and item pair for rows of the WEB_SURVEY_RESPONSE table, built
' on the framework's BusinessObjectCollection and BusinessObject bases. The collection's
' InitializeClass resolves its concrete list and item types from their interfaces, and
' InitializeSchema describes every column's key position, limits and access before registering it
' in Schemas. Fill narrows loading to one composite key by resetting the shared Filter before
' calling the base Fill. Item properties read and write values by name through Getter and Setter,
' so those names must match the schema entries. Both classes expose PropertyDescriptors for data
' binding, and the collection's version forwards to the item type's own static method.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.API.WebInfo

Namespace WebInfo
	''' <summary>
	''' Typed collection of IWebSurveyResponse items; the attributes mark it serializable and
	''' bindable as a list.
	''' </summary>
	<Serializable> _
	<ListBindable(True)> _
	<Bindable(True)> _
	<Description("A collection of WebSurveyResponse objects.")> _
	Public Class WebSurveyResponses
		Inherits BusinessObjectCollection
		Implements IWebSurveyResponses

#Region "Constructor(s)"
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the two organisation identifiers straight to the base collection.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the collection under a given name and parent object; if the name is empty,
		''' InitializeClass supplies the default.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor; all stored state is restored by the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region "Custom Initialization"
		Protected Overrides Sub InitializeClass()
			' Sets the default name only when none was given, so a caller-supplied name is kept.
			If Name.Length = 0 Then Name = "WebSurveyResponses"
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo
			' The concrete list and item types are not fixed here but resolved at run time from
			' the interfaces through App.GetAPITypeForInterface.
			MyBase._ListInterface = GetType(IWebSurveyResponses)
			MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
			MyBase._ItemInterface = GetType(IWebSurveyResponse)
			MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)

		End Sub
#End Region

#Region "Default Item Property"
		Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IWebSurveyResponse Implements IWebSurveyResponses.Item
			Get
				' An out-of-range index returns Nothing instead of throwing; with three items,
				' both -1 and 3 give Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(Me.Items(nIndex), IWebSurveyResponse)
				End If
				Return Nothing
			End Get
		End Property
#End Region

#Region "Fill"
		''' <summary>
		''' Loads the responses matching one composite key, e.g. Fill(42, 3) filters on
		''' WebSurveyQuestionId 42 and ResponseId 3.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal WebSurveyQuestionId As Long, ByVal ResponseId As Integer)

			' Clearing the filter first stops conditions from an earlier Fill from being combined
			' with the new ones.
			Filter.Reset()
			Filter.Add("WebSurveyQuestionId", WebSurveyQuestionId)
			Filter.Add("ResponseId", ResponseId)
			Fill()

		End Sub
#End Region

#Region "Add/AddNew/Remove"
		''' <summary>
		''' Returns Count - 1 after the base Add as the new item's index; if Count becomes 3, it
		''' returns 2.
		''' </summary>
		Public Function Add(ByVal Item As IWebSurveyResponse) As Integer Implements IWebSurveyResponses.Add
			MyBase.Add(Item)
			Return Count - 1
		End Function

		Public Function AddNew() As IWebSurveyResponse Implements IWebSurveyResponses.AddNew
			Return CType(MyBase.AddNew(), IWebSurveyResponse)
		End Function

		''' <summary>
		''' Obtains an item from BaseCreateNew and sets IsNewObjectFlag before returning it cast to
		''' the interface.
		''' </summary>
		Public Function CreateNew() As IWebSurveyResponse Implements IWebSurveyResponses.CreateNew
			Dim Item As IBusinessObject = MyBase.BaseCreateNew()
			Item.IsNewObjectFlag = True
			Return CType(Item, IWebSurveyResponse)
		End Function

		Public Sub Remove(ByVal Item As IWebSurveyResponse) Implements IWebSurveyResponses.Remove
			MyBase.Remove(Item)
		End Sub
#End Region

#Region "Schema Initialization"
		''' <summary>
		''' Builds the table description from one property-info object per column and registers it
		''' in Schemas.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim objSchema As ISchema
			Dim objWebSurveyQuestionId As LongValuePropertyInfo
			Dim objResponseId As IntegerValuePropertyInfo
			Dim objResponseLabel As StringValuePropertyInfo
			Dim objResponseData As StringValuePropertyInfo
			Dim objResponseCount As LongValuePropertyInfo
			Dim objAddedBy As StringValuePropertyInfo
			Dim objAddedOn As DateValuePropertyInfo
			Dim objChangedBy As StringValuePropertyInfo
			Dim objChangedOn As DateValuePropertyInfo
			Dim objConcurrencyId As LongValuePropertyInfo

			' The schema is named after the list interface's full name, not the concrete type.
			objSchema = New Schema
			objSchema.Name = _ListInterface.FullName
			objSchema.ItemCaption = "Web Survey Response"
			objSchema.TableName = "WEB_SURVEY_RESPONSE"
			objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Property: WebSurveyQuestionId
			objWebSurveyQuestionId = New LongValuePropertyInfo
			With objWebSurveyQuestionId
				.Name = "WebSurveyQuestionId"
				.ColumnName = "WEB_SURVEY_QUESTION_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Web Survey Question ID"
				.Description = "Web Survey Question ID"
				.IsValueType = True
				.IsRequired = True
				' KeyPosition 1 here and 2 on ResponseId form the composite key, the same pair
				' that the keyed Fill filters on.
				.KeyPosition = 1
				.DefaultValue = 0
				.MinValue = 0
				' Allows IDs from 0 up to twelve nines.
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			objSchema.Add(objWebSurveyQuestionId)

			' Property: ResponseId
			objResponseId = New IntegerValuePropertyInfo
			With objResponseId
				.Name = "ResponseId"
				.ColumnName = "RESPONSE_ID"
				.Type = GetType(Integer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Response ID"
				.Description = "Response ID"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.DefaultValue = 0
				.MinValue = 0
				' ResponseId is limited to 0 through 999.
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"
			End With
			objSchema.Add(objResponseId)

			' Property: ResponseLabel
			objResponseLabel = New StringValuePropertyInfo
			With objResponseLabel
				.Name = "ResponseLabel"
				.ColumnName = "RESPONSE_LABEL"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Response"
				.Description = "Response"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			objSchema.Add(objResponseLabel)

			' Property: ResponseData
			objResponseData = New StringValuePropertyInfo
			With objResponseData
				.Name = "ResponseData"
				.ColumnName = "RESPONSE_DATA"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Response Data"
				.Description = "Response Data"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			objSchema.Add(objResponseData)

			' Property: ResponseCount
			objResponseCount = New LongValuePropertyInfo
			' ResponseCount is not required and, unlike the IDs, allows negative values, ranging
			' from -9999999999 to 9999999999.
			With objResponseCount
				.Name = "ResponseCount"
				.ColumnName = "RESPONSE_COUNT"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Response Count"
				.Description = "Response Count"
				.IsValueType = True
				.DefaultValue = 0
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "COUNT_LARGE"
			End With
			objSchema.Add(objResponseCount)

			' Property: AddedBy
			objAddedBy = New StringValuePropertyInfo
			With objAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				' Capitalization is UpperCase for the user fields AddedBy and ChangedBy.
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(objAddedBy)

			' Property: AddedOn
			objAddedOn = New DateValuePropertyInfo
			With objAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			objSchema.Add(objAddedOn)

			' Property: ChangedBy
			objChangedBy = New StringValuePropertyInfo
			With objChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Modified By"
				.Description = "Modified By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(objChangedBy)

			' Property: ChangedOn
			objChangedOn = New DateValuePropertyInfo
			With objChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Modified On"
				.Description = "Modified On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			objSchema.Add(objChangedOn)

			' Property: ConcurrencyId
			objConcurrencyId = New LongValuePropertyInfo
			With objConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
				.Caption = "Concurrency ID"
				.Description = "Concurrency ID"
				.IsValueType = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			objSchema.Add(objConcurrencyId)

			' The schema takes effect only once it is added to Schemas.
			Schemas.Add(objSchema)
		End Sub
#End Region

#Region "PropertyDescriptors()"
		''' <summary>
		''' Looks up a public static PropertyDescriptors method on the item type resolved from
		''' IWebSurveyResponse, including inherited ones through FlattenHierarchy.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Const MethodName As String = "PropertyDescriptors"
			Dim Method As System.Reflection.MethodInfo
			Dim Type As System.Type

			Type = App.GetAPITypeForInterface(GetType(IWebSurveyResponse))
			Method = Type.GetMethod(MethodName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static)
			' When the item type has no such method, falls back to the default descriptors from
			' TypeDescriptor.GetProperties.
			If Method Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
			Else
				' Invoked with no target and no arguments because the method is static and takes
				' no parameters.
				Return CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class

	''' <summary>
	''' One response row; its values live in the base object and are reached by property name.
	''' </summary>
	<Serializable> _
	<Description("Web Survey Response")> _
	Public Class WebSurveyResponse
		Inherits BusinessObject
		Implements IWebSurveyResponse

#Region "Constructor(s)"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Creates an item attached to a collection but without a data row.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Creates an item attached to a collection and backed by the given data row.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region "DirectCast"
		''' <summary>
		''' Tells the base class which collection type holds this item.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(WebSurveyResponses)
			End Get
		End Property
#End Region

#Region "Properties"
		''' <summary>
		''' Each property passes its own name to Getter and Setter, so renaming one requires the
		''' matching schema Name to change too.
		''' </summary>
		Public Overridable Property WebSurveyQuestionId As Long Implements IWebSurveyResponse.WebSurveyQuestionId
			Get
				Return Getter("WebSurveyQuestionId")
			End Get
			Set(Value As Long)
				Setter("WebSurveyQuestionId", Value)
			End Set
		End Property

		Public Overridable Property ResponseId As Integer Implements IWebSurveyResponse.ResponseId
			Get
				Return Getter("ResponseId")
			End Get
			Set(Value As Integer)
				Setter("ResponseId", Value)
			End Set
		End Property

		Public Overridable Property ResponseLabel As String Implements IWebSurveyResponse.ResponseLabel
			Get
				Return Getter("ResponseLabel")
			End Get
			Set(Value As String)
				Setter("ResponseLabel", Value)
			End Set
		End Property

		Public Overridable Property ResponseData As String Implements IWebSurveyResponse.ResponseData
			Get
				Return Getter("ResponseData")
			End Get
			Set(Value As String)
				Setter("ResponseData", Value)
			End Set
		End Property

		Public Overridable Property ResponseCount As Long Implements IWebSurveyResponse.ResponseCount
			Get
				Return Getter("ResponseCount")
			End Get
			Set(Value As Long)
				Setter("ResponseCount", Value)
			End Set
		End Property

		''' <summary>
		''' The audit and concurrency properties have no setter, so callers cannot assign them
		''' through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements IWebSurveyResponse.AddedBy
			Get
				Return Getter("AddedBy")
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn As DateTime Implements IWebSurveyResponse.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy As String Implements IWebSurveyResponse.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn As DateTime Implements IWebSurveyResponse.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId As Long Implements IWebSurveyResponse.ConcurrencyId
			Get
				Return Getter("ConcurrencyId")
			End Get
		End Property

#End Region

#Region "PropertyDescriptors()"
		''' <summary>
		''' Returns the bindable descriptors of the resolved item type in a fixed column order.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Upper bound 9 gives ten slots, one for each property name below.
			Dim PropertyNames(9) As String
			Dim Attributes(0) As System.Attribute
			Dim Descriptors As PropertyDescriptorCollection

			PropertyNames(0) = "WebSurveyQuestionId"
			PropertyNames(1) = "ResponseId"
			PropertyNames(2) = "ResponseLabel"
			PropertyNames(3) = "ResponseData"
			PropertyNames(4) = "ResponseCount"
			PropertyNames(5) = "AddedBy"
			PropertyNames(6) = "AddedOn"
			PropertyNames(7) = "ChangedBy"
			PropertyNames(8) = "ChangedOn"
			PropertyNames(9) = "ConcurrencyId"

			' Only properties marked Bindable(True) are selected.
			Attributes(0) = New BindableAttribute(True)

			Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebSurveyResponse)), Attributes)
			' Sort reorders the descriptors to match the PropertyNames sequence, putting the key
			' columns first.
			Return Descriptors.Sort(PropertyNames)

		End Function

#End Region

	End Class

End Namespace
