' Defines a bindable collection and item pair for web survey question records, stored in the
' WEB_SURVEY_QUESTION table. The collection builds the schema that maps each item property to a
' column, including the key, audit columns, a concurrency column and a child list of responses
' linked by WebSurveyQuestionId. Item properties hold no fields of their own: they read and write
' through the base Getter and Setter by property name, so each name string must match a schema
' Name exactly. InitializeSchema reads _ListInterface, so it depends on InitializeClass having set
' that field first.
Option Strict On
Option Explicit On

Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.WebInfo

Namespace WebInfo
	''' <summary>
	''' Typed wrapper over BusinessObjectCollection that exposes and accepts IWebSurveyQuestion
	''' items instead of untyped business objects.
	''' </summary>
	<Serializable(), System.ComponentModel.Description("A collection of WebSurveyQuestion objects.")> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.BindableAttribute(True)> _
	Public Class WebSurveyQuestions
			Inherits CALNENIX.API.Core.BusinessObjectCollection
			Implements CALNENIX.API.WebInfo.IWebSurveyQuestions

		Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' Scopes the collection to an organization and unit; the ids are passed unchanged to the
		''' base constructor.
		''' </summary>
		Sub New(OrgId As String, OrgUnitId As String)

			MyBase.New(OrgId, OrgUnitId)

		End Sub

		''' <summary>
		''' Used when the collection belongs to a parent object, as with a child list; the name
		''' given here is kept by InitializeClass because it is no longer empty.
		''' </summary>
		Sub New(Name As String, ParentObject As IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		
		''' <summary>
		''' Deserialization constructor required by Serializable; all state is restored by the base.
		''' </summary>
		Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub


		''' <summary>
		''' Sets the default name only when none was supplied. The concrete list and item types are
		''' resolved from the interfaces through App rather than hard-coded, so whichever type App
		''' maps to each interface is the one created.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			If Me.Name.Length = 0 Then Me.Name = "WebSurveyQuestions"
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
			Me._ListInterface = GetType(CALNENIX.API.WebInfo.IWebSurveyQuestions)
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.WebInfo.IWebSurveyQuestion)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)


		End Sub


		''' <summary>
		''' Returns Nothing for an index outside the list instead of throwing; with three items,
		''' indexes -1 and 3 both give Nothing and 0 to 2 return items.
		''' </summary>
		Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.IWebSurveyQuestion

			Get

				If nIndex >= 0 And nIndex < Me.Items.Count Then

					Return CType(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebSurveyQuestion)
				Else

					Return Nothing

				End If

			End Get

		End Property


		''' <summary>
		''' Loads the record or records whose key equals the given id.
		''' </summary>
		Public Overridable Overloads Sub Fill(WebSurveyQuestionId As Long)

			' Clears earlier filter conditions so they are not combined with the key condition.
			Me.Filter.Reset()
			' The filter takes string values, so an id of 42 is added as "42".
			Me.Filter.Add("WebSurveyQuestionId", CStr(WebSurveyQuestionId))

			Me.Fill()

		End Sub

		''' <summary>
		''' Reports Count - 1 after the base add, which is the new item's index when the base
		''' appends at the end; adding to an empty list returns 0.
		''' </summary>
		Function Add(Item As CALNENIX.API.WebInfo.IWebSurveyQuestion) As Integer

			MyBase.Add(Item)

			Return Me.Count - 1

		End Function

		''' <summary>
		''' Casts the base result to the item interface, so the base must create an object of the
		''' resolved item type.
		''' </summary>
		Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebSurveyQuestion

		    Return CType(MyBase.AddNew, CALNENIX.API.WebInfo.IWebSurveyQuestion)

		End Function

		''' <summary>
		''' Marks the created object as new so later saves treat it as a record not yet in the
		''' table.
		''' </summary>
		Shadows Function CreateNew() As CALNENIX.API.WebInfo.IWebSurveyQuestion

			Dim innerObj As IBusinessObject = MyBase.BaseCreateNew()
			innerObj.IsNewObjectFlag = True

            Return CType(innerObj, CALNENIX.API.WebInfo.IWebSurveyQuestion)

		End Function

		Public Overloads Sub Remove(Item As CALNENIX.API.WebInfo.IWebSurveyQuestion)

			MyBase.Remove(Item)

		End Sub


		''' <summary>
		''' Describes every persisted and list property of an item; the Getter and Setter calls in
		''' WebSurveyQuestion look up values by these Name values.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

		    Dim m_Schema As ISchema
		    m_Schema = New Schema()

			m_Schema.Name = Me._ListInterface.FullName
			m_Schema.ItemCaption = "Web Survey Question"
			m_Schema.TableName = "WEB_SURVEY_QUESTION"
			m_Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		' The primary key is at KeyPosition 1, defaults to 0 and is limited to 0 through
		' 999999999999.
		Dim newProperty As LongValuePropertyInfo
		
		newProperty = new LongValuePropertyInfo()
		With newProperty
				.Name = "WebSurveyQuestionId"
				.ColumnName = "WEB_SURVEY_QUESTION_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Web Survey Question ID"
				.Description = "Web Survey Question ID"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "NUMERIC_ID"
		End With

		m_Schema.Add(newProperty)
	
		' Description is required and limited to 50 characters.
		Dim stringProperty As StringValuePropertyInfo

			stringProperty = new StringValuePropertyInfo()
			With stringProperty

				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Description"
				.Description = "Description"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "MEDIUM_DESCRIPTION"

			End With
	
		m_Schema.Add(stringProperty)
	
		' Neither survey date is marked required, unlike the key, Description, Question and
		' AddedBy.
		Dim dateProperty As DateValuePropertyInfo

			dateProperty = new DateValuePropertyInfo()
			With dateProperty

				.Name = "SurveyStartDate"
				.ColumnName = "SURVEY_START_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Begin Date"
				.Description = "Begin Date"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"

			End With
	
		m_Schema.Add(dateProperty)
	
		Dim newProperty2 As DateValuePropertyInfo

			newProperty2 = new DateValuePropertyInfo()
			With newProperty2

				.Name = "SurveyEndDate"
				.ColumnName = "SURVEY_END_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "End Date"
				.Description = "End Date"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"

			End With
	
		m_Schema.Add(newProperty2)
	
		' Question allows up to 1024 characters and is required.
		Dim newProperty3 As StringValuePropertyInfo

			newProperty3 = new StringValuePropertyInfo()
			With newProperty3

				.Name = "Question"
				.ColumnName = "QUESTION"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Question"
				.Description = "Question"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 1024
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "varchar"

			End With
	
		m_Schema.Add(newProperty3)
	
		' AddedBy is stored in the ADDOPER column, uppercased, up to 20 characters and required;
		' ChangedBy below has the same rules but is not required.
		Dim newProperty4 As StringValuePropertyInfo

			newProperty4 = new StringValuePropertyInfo()
			With newProperty4

				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "USER_ID"

			End With
	
		m_Schema.Add(newProperty4)
	
		Dim newProperty5 As DateValuePropertyInfo

			newProperty5 = new DateValuePropertyInfo()
			With newProperty5

				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"

			End With
	
		m_Schema.Add(newProperty5)
	
		Dim newProperty6 As StringValuePropertyInfo

			newProperty6 = new StringValuePropertyInfo()
			With newProperty6

				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Modified By"
				.Description = "Modified By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "USER_ID"

			End With
	
		m_Schema.Add(newProperty6)
	
		Dim newProperty7 As DateValuePropertyInfo

			newProperty7 = new DateValuePropertyInfo()
			With newProperty7

				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Modified On"
				.Description = "Modified On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"

			End With
	
		m_Schema.Add(newProperty7)
	
		' Concurrency column with the same 0 to 999999999999 range as the key; the item exposes it
		' read-only.
		Dim newProperty8 As LongValuePropertyInfo

			newProperty8 = new LongValuePropertyInfo()
			With newProperty8

				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Concurrency ID"
				.Description = "Concurrency ID"
				.IsValueType = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "CONCURRENCY_ID"

			End With
	
		m_Schema.Add(newProperty8)
	
		' Child list of responses, not a table column, so it has no ColumnName. Its relationship
		' pairs the owner's WebSurveyQuestionId with the responses' WebSurveyQuestionId and
		' propagates the value from owner to target.
		Dim newProperty9 As ListPropertyInfo
	
			newProperty9 = new ListPropertyInfo()
			With newProperty9

				.Name = "Responses"
				.Type = GetType(CALNENIX.API.WebInfo.IWebSurveyResponses)
				.PropertyType = PropertyTypeEnum.List
				.Caption = ""
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.IWebSurveyResponses)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(new RelationshipPair("WebSurveyQuestionId", "WebSurveyQuestionId", True, CALNENIX.Enumerations.ValuePropogationFlags.OwnerToTarget))
				.AccessModifier = AccessModifiers.Private

			End With
	
		m_Schema.Add(newProperty9)
	
			' Registers the finished schema on the collection; properties added above are known
			' only through this call.
			Me.Schemas.Add(m_Schema)

		End Sub

		''' <summary>
		''' Gives binding code the item's property list without an item instance. It resolves the
		''' concrete item type and looks for a public static PropertyDescriptors, inherited ones
		''' included; when the resolved type is WebSurveyQuestion this finds its ordered list below,
		''' and otherwise it falls back to TypeDescriptor.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			Dim interfaceType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebSurveyQuestion))
			Dim method As MethodInfo = interfaceType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)

			If method Is Nothing Then

				Return System.ComponentModel.TypeDescriptor.GetProperties(interfaceType)

			Else

				' Invoked with no target and no arguments because the method found is static and
				' parameterless.
				Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

			End If

		End Function

	End Class


    ''' <summary>
    ''' Web Survey Question
    ''' </summary>
	<Serializable(), System.ComponentModel.Description("Web Survey Question")> Public Class WebSurveyQuestion
		Inherits BusinessObject
		Implements CALNENIX.API.WebInfo.IWebSurveyQuestion

		''' <summary>
		''' Constructors all defer to BusinessObject; the overloads differ only in whether a
		''' container, a data row or a schema is supplied.
		''' </summary>
		Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' Belongs to a collection but has no data row yet, so Nothing is passed for the row.
		''' </summary>
		Sub New(Container As IBusinessObjectCollection)

			MyBase.New(Container, Nothing)

		End Sub

		Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)

			MyBase.New(Container, Row)

		End Sub

		Sub New(Schema As ISchema)

			MyBase.New(Schema)

		End Sub

		
		Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub


		''' <summary>
		''' Tells the base which collection type owns this item, linking it to the schema built by
		''' WebSurveyQuestions.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type

			Get

				Return GetType(WebSurveyQuestions)

			End Get

		End Property

		
		''' <summary>
		''' DirectCast needs the stored value to be a boxed Long, not just a value that converts to
		''' one.
		''' </summary>
		Public Overridable Property WebSurveyQuestionId As Long Implements IWebSurveyQuestion.WebSurveyQuestionId

			Get

				Return DirectCast(Getter("WebSurveyQuestionId"), Long)

			End Get

			Set(Value As Long)

				Setter("WebSurveyQuestionId", Value)

			End Set

		End Property
		
		Public Overridable Property Description As String Implements IWebSurveyQuestion.Description

			Get

				Return DirectCast(Getter("Description"), String)

			End Get

			Set(Value As String)

				Setter("Description", Value)

			End Set

		End Property
		
		Public Overridable Property SurveyStartDate As DateTime Implements IWebSurveyQuestion.SurveyStartDate

			Get

				Return DirectCast(Getter("SurveyStartDate"), DateTime)

			End Get

			Set(Value As DateTime)

				Setter("SurveyStartDate", Value)

			End Set

		End Property
		
		Public Overridable Property SurveyEndDate As DateTime Implements IWebSurveyQuestion.SurveyEndDate

			Get

				Return DirectCast(Getter("SurveyEndDate"), DateTime)

			End Get

			Set(Value As DateTime)

				Setter("SurveyEndDate", Value)

			End Set

		End Property
		
		Public Overridable Property Question As String Implements IWebSurveyQuestion.Question

			Get

				Return DirectCast(Getter("Question"), String)

			End Get

			Set(Value As String)

				Setter("Question", Value)

			End Set

		End Property
		

		''' <summary>
		''' Audit values have no setter here, so callers can only read them.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements IWebSurveyQuestion.AddedBy

			Get

				Return DirectCast(Getter("AddedBy"), String)

			End Get

		End Property
		

		Public Overridable ReadOnly Property AddedOn As DateTime Implements IWebSurveyQuestion.AddedOn

			Get

				Return DirectCast(Getter("AddedOn"), DateTime)

			End Get

		End Property
		

		Public Overridable ReadOnly Property ChangedBy As String Implements IWebSurveyQuestion.ChangedBy

			Get

				Return DirectCast(Getter("ChangedBy"), String)

			End Get

		End Property
		

		Public Overridable ReadOnly Property ChangedOn As DateTime Implements IWebSurveyQuestion.ChangedOn

			Get

				Return DirectCast(Getter("ChangedOn"), DateTime)

			End Get

		End Property
		
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements IWebSurveyQuestion.ConcurrencyId

			Get

				Return DirectCast(Getter("ConcurrencyId"), Long)

			End Get

		End Property
		
		''' <summary>
		''' Read-only because callers change the responses list itself rather than replacing it.
		''' </summary>
		Public Overridable ReadOnly Property Responses As CALNENIX.API.WebInfo.IWebSurveyResponses Implements IWebSurveyQuestion.Responses

			Get

				Return DirectCast(Getter("Responses"), CALNENIX.API.WebInfo.IWebSurveyResponses)

			End Get

		End Property
		

		
		''' <summary>
		''' Builds the descriptor list that binding uses for items, in a fixed display order.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			' An upper bound of 9 gives ten slots, one for each name listed below.
			Dim propertyList(9) As String
			Dim attributeList(0) As System.Attribute

			propertyList(0) = "WebSurveyQuestionId"
			propertyList(1) = "Description"
			propertyList(2) = "SurveyStartDate"
			propertyList(3) = "SurveyEndDate"
			propertyList(4) = "Question"
			propertyList(5) = "AddedBy"
			propertyList(6) = "AddedOn"
			propertyList(7) = "ChangedBy"
			propertyList(8) = "ChangedOn"
			propertyList(9) = "ConcurrencyId"
			' Only properties carrying BindableAttribute(True) are returned.
			attributeList(0) = new System.ComponentModel.BindableAttribute(true)

			' Descriptors are read from the concrete type that App resolves for the item
			' interface, so a mapped subtype's bindable properties are included.
			Dim collection As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebSurveyQuestion)), attributeList)

			' Sort places the ten named properties first in this order and the rest, such as
			' Responses if it is returned, after them in the collection's default order.
			Return collection.Sort(propertyList)

		End Function

	End Class

End Namespace
