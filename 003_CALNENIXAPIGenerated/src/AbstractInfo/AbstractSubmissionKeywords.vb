' Holds and loads the keywords of abstract submissions. InitializeClass names the collection and
' resolves the list and item types from their interfaces. InitializeSchema reads _ListInterface
' and so depends on that setup having run first; it maps each item property to a column of
' ABS_SUBMISSION_KEYWORD, with AbstractSubmissionId and then Keyword as the key. Fill loads rows
' matching both key values through the inherited filter. Add, AddNew, CreateNew and Remove narrow
' the base operations to the keyword interface, and PropertyDescriptors hands data binding the
' item type's own ordered descriptors.
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core

Namespace AbstractInfo
	<Serializable()> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Description("A collection of Abstract Submission Keyword objects")> _
	<System.ComponentModel.Bindable(True)> _
	Partial Public Class AbstractSubmissionKeywords
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords

#Region "Class Constructors"

		' default constructor
		Public Sub New()
			MyBase.New()
		End Sub

		' constructor
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitID As String)
			MyBase.New(OrgId, OrgUnitID)
		End Sub

		' parent object and/or name constructor
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		' deserialization constructor
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		' class initialization
		Protected Overrides Sub InitializeClass()
			' Keeps any non-empty Name already set and assigns the default only when its length is
			' zero; reading Length requires Name to be non-Nothing here.
			If Me.Name.Length = 0 Then Me.Name = "AbstractSubmissionKeywords"
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
			_ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords)
			' The concrete list and item types come from App.GetAPITypeForInterface, so the
			' collection works against whatever type is mapped to each interface rather than
			' naming a class directly.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region "Class Properties"

		Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword
			Get
				' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0
				' to 2 return items, while -1 or 3 return Nothing. And evaluates both comparisons,
				' which makes no difference here because neither has side effects.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword)
				Else
					Return Nothing
				End If
			End Get
		End Property

#End Region

#Region "Class Methods"

		''' <summary>
		''' Loads the rows selected by both key columns, AbstractSubmissionId and Keyword.
		''' </summary>
		Public Overridable Sub Fill(AbstractSubmissionId As long,Keyword As String) Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords.Fill
			' Clearing the filter first stops conditions left from an earlier Fill from being
			' combined with these two.
			MyBase.Filter.Reset()
			MyBase.Filter.Add("AbstractSubmissionId", AbstractSubmissionId)
			MyBase.Filter.Add("Keyword", Keyword)
			' Runs the inherited Fill with the filter just built.
			MyBase.Fill()
		End Sub


		Public Shadows Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords.Add
			MyBase.Add(Item)
			' Reports the new item's index as Count - 1, the last slot; for example, it returns 3
			' after adding to a collection of 3 items, which holds as long as the base Add appends
			' at the end.
			Return Me.Count - 1
		End Function


		Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords.AddNew
			' Creation is left to the base AddNew; this only casts the result to the keyword
			' interface.
			Return CType(MyBase.AddNew(), CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword)
		End Function


		Public Overloads Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords.CreateNew
			' BaseCreateNew makes the item; unlike AddNew, this method calls no add itself, and it
			' sets IsNewObjectFlag so the object is marked as new.
			Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			Item.IsNewObjectFlag = True
			Return CType(Item, CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword)
		End Function


		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword) Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords.Remove
			' Narrows the base Remove to keyword items; the base performs the removal.
			MyBase.Remove(Item)
		End Sub
#End Region

#Region "Schema Definition"

		''' <summary>
		''' Defines the characteristics of the class, and all of its properties.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			' create a schema definition
			Dim targetSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()

			' class info
			targetSchema.Name = _ListInterface.FullName
			' The schema name set above comes from _ListInterface, which InitializeClass assigns,
			' so that method must have run before this one.
			targetSchema.ItemCaption = "Abstract Submission Keyword"
			' Every ColumnName set below names a column of this table; the list property
			' AbstractSubmissionInfo sets none.
			targetSchema.TableName = "ABS_SUBMISSION_KEYWORD"
			targetSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' ======================== AbstractSubmissionId
			Dim propAbstractSubmissionId As New LongValuePropertyInfo
			With propAbstractSubmissionId
				.Name = "AbstractSubmissionId"
				.ColumnName = "ABS_SUBMISSION_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Abstract Submission Id"
				.Description = "This value property displays the ID of the submission for which a keyword is being defined."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				' Key position 1, with Keyword at position 2, forms the composite key that Fill
				' filters on; the same name also links AbstractSubmissionInfo to its submission.
				.KeyPosition = 1
				.MinValue = CType(0, Long)
				' The range 0 to 999999999999 allows up to twelve digits, the same bounds
				' ConcurrencyId uses.
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			targetSchema.Add(propAbstractSubmissionId)

			' ======================== AddedOn
			Dim propAddedOn As New DateValuePropertyInfo
			With propAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added On"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				' AddedOn and AddedBy are required, while ChangedOn and ChangedBy are not; the
				' item class exposes all four as read-only.
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			targetSchema.Add(propAddedOn)

			' ======================== AddedBy
			Dim propAddedBy As New StringValuePropertyInfo
			With propAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added By"
				.Description = "This value property displays the user ID of the person who created the record."
				.IsValueType = True
				.IsRequired = True
				' AddedBy and ChangedBy both allow at most 20 characters and keep the case as
				' entered.
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AsEntered
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			targetSchema.Add(propAddedBy)

			' ======================== ChangedOn
			Dim propChangedOn As New DateValuePropertyInfo
			With propChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			targetSchema.Add(propChangedOn)

			' ======================== ChangedBy
			Dim propChangedBy As New StringValuePropertyInfo
			With propChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed By"
				.Description = "This value property displays the user ID of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AsEntered
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			targetSchema.Add(propChangedBy)

			' ======================== ConcurrencyId
			Dim propConcurrencyId As New LongValuePropertyInfo
			With propConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.MinValue = CType(0, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			targetSchema.Add(propConcurrencyId)

			' ======================== Keyword
			Dim propKeyword As New StringValuePropertyInfo
			With propKeyword
				.Name = "Keyword"
				.ColumnName = "KEYWORD"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Keyword"
				.Description = "This value property displays the keyword selected by the author to represent his/her submission."
				.IsValueType = True
				.IsRequired = True
				' Read-only on update but not on insert, so as key part 2 the keyword is given
				' when the row is created and is not changed through this schema afterwards; its
				' length is capped at 24.
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 2
				.MaxLength = 24
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			targetSchema.Add(propKeyword)

			' ======================== KeywordCode
			Dim propKeywordCode As New CodePropertyInfo
			With propKeywordCode
				.Name = "KeywordCode"
				.ColumnName = "KEYWORD_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
				' The schema type is the concrete KeywordCode class, while the item property is
				' declared as ICode.
				.Type = GetType(CALNENIX.API.Core.KeywordCode)
				.Caption = "Keyword Code"
				.Description = "This code property provides a list of Keyword for the author to choose from in associating a keyword with his/her submission."
				' Like Keyword, the code is read-only on update.
				.IsReadOnly.OnUpdate = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("AbstractCallCode", "AbstractCallCode"))
				.Parameters.Add(New CodeParameter("SubmissionTypeCode", "SubmissionTypeCode"))
				.Parameters.Add(New CodeParameter("ValidateControlCode", "ValidateControlCode"))
				.Parameters.Add(New CodeParameter("ValidationCode", "ValidationCode"))
			End With
			targetSchema.Add(propKeywordCode)

			' ======================== AbstractSubmissionInfo
			Dim propAbstractSubmissionInfo As New ListPropertyInfo
			With propAbstractSubmissionInfo
				.Name = "AbstractSubmissionInfo"
				.Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmission)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays information about the submission."
				.IsValueType = False
				' MinOccurs 0 and MaxOccurs 1 allow either no related submission or exactly one,
				' matched by AbstractSubmissionId on both sides of the pair added below.
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			targetSchema.Add(propAbstractSubmissionInfo)

			' Registers the schema only after all nine property definitions have been added to it.
			Schemas.Add(targetSchema)
		End Sub

#End Region

#Region "Static Methods"
		' list of item properties visible to data binder
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Asks the concrete item type for its own static PropertyDescriptors, so binding uses
			' the item's ordered list; FlattenHierarchy also lets a public static method declared
			' on a base type be found.
			Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword))
			Dim m As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
			If m Is Nothing Then
				' Without such a method, TypeDescriptor.GetProperties returns all of the type's
				' properties, with no Bindable filter and no custom order.
				Return System.ComponentModel.TypeDescriptor.GetProperties(t)
			Else
				' Invoke gets Nothing as the target because the method is static, and Nothing as
				' the arguments because it takes none.
				Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function
#End Region

	End Class
End Namespace
