' Holds abstract submission requirement objects and describes how they map to the
' ABS_SUBMISSION_REQUIREMENT table. InitializeClass records the collection name, namespace and
' list and item interfaces, and resolves their concrete types through Global.App. InitializeSchema
' then builds the column and constraint metadata, and because it reads _ListInterface it relies on
' InitializeClass having run first. The typed members Item, Add, AddNew, CreateNew and Remove wrap
' the base collection and cast to IAbstractSubmissionRequirement. Fill loads the collection by key
' through the base filter, and PropertyDescriptors hands off to the item type when that type
' supplies its own.
Option Strict On
Option Explicit On 

Imports CALNENIX.API.Core
Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Namespace AbstractInfo
<Serializable(),
 Description("A collection of Abstract Submission Requirement objects"),
 ListBindable(True), Bindable(True)> _
Public Class AbstractSubmissionRequirements
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirements

#Region " Constructors "
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Used to build a collection that belongs to a parent object; if Name is empty,
	''' InitializeClass later replaces it with the default.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

#Region " Initialize Class "

	Protected Overrides Sub InitializeClass()

		' Only an empty name is replaced, so a name supplied by the caller is kept.
		If Name.Length = 0 Then
			Name = "AbstractSubmissionRequirements"
		End If

		CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
		_ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirements)
		' The concrete classes come from the application's interface-to-type mapping rather than
		' being named here, which is why each interface is assigned before it is resolved.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement)
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

	End Sub
#End Region

#Region " Properties "
	Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement
		Get
			' An index outside the range returns Nothing instead of throwing; for example, with 3
			' items both 3 and -1 give Nothing.
			If (nIndex >= 0 And nIndex < Items.Count) Then
				Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement)
			End If
			Return Nothing
		End Get
	End Property
#End Region

#Region " Methods "
	''' Fills the collection with the data from the database
	Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionRequirementId As Long)
		' Reset clears any earlier criteria so only this key applies; the id is sent as text, so
		' 42 becomes "42", and it is matched against the schema property of the same name.
		Filter.Reset()
		Filter.Add("AbstractSubmissionRequirementId", CStr(AbstractSubmissionRequirementId))
		Fill()
	End Sub
#End Region

#Region " Supported Object Methods "
	Public Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement) As Integer
		MyBase.Add(Item)
		' Returns the last position, which is the new item's index when the base Add appends it;
		' adding to a 2-item collection returns 2.
		Return Count - 1
	End Function

	Public Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement
		Return DirectCast(MyBase.AddNew(), CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement)
	End Function

	Public Overloads Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement
		Dim NewItem As IBusinessObject = BaseCreateNew()
		' The flag is set here before the object is returned, whereas AddNew returns whatever the
		' base AddNew produces without touching it.
		NewItem.IsNewObjectFlag = True
		Return DirectCast(NewItem, CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement)
	End Function

	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement)
		MyBase.Remove(Item)
	End Sub

#End Region

#Region " Increment Last Id "
#End Region

#Region " Schema "

	Protected Overrides Sub InitializeSchema()

		Dim Schema As ISchema = New Schema
		' Names the schema after the list interface's full name, which throws if InitializeClass
		' has not set _ListInterface yet.
		Schema.Name = _ListInterface.FullName
		Schema.ItemCaption = "Abstract Submission Requirement"
		Schema.TableName = "ABS_SUBMISSION_REQUIREMENT"
		Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		' Load the Table's PropertyInfo Objects
		Dim AbstractSubmissionRequirementId As New LongValuePropertyInfo
		With AbstractSubmissionRequirementId
			.Name = "AbstractSubmissionRequirementId"
			.ColumnName = "ABS_SUBMISSION_REQUIREMENT_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Abstract Submission Requirement Id"
			.Description = "This value property displays the system generated, unique Abstract Submission Requirement ID." 
			.IsValueType = True 
			' The primary key, at key position 1, is numbered automatically before insert and
			' cannot be changed on update.
			.IsAutoNumbered = True
			.IsNumberGeneratedUpfront = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 1
			.MinValue = CLng(0)
			' Ids may range from 0 to 999999999999; Quantity below allows only up to 9999999999.
			.MaxValue = CLng(999999999999)
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(AbstractSubmissionRequirementId)

        Dim AbstractSubmissionId As New LongValuePropertyInfo
		With AbstractSubmissionId
			.Name = "AbstractSubmissionId"
			.ColumnName = "ABS_SUBMISSION_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Abstract Submission Id"
			.Description = "Abstract Submission Id" 
			.IsValueType = True 
			.IsRequired = True
			' The parent submission id is read-only on insert as well as on update, whereas the
			' requirement id is read-only only on update.
			.IsReadOnly.OnInsert = True
			.IsReadOnly.OnUpdate = True
			.MinValue = CLng(0)
			.MaxValue = CLng(999999999999)
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(AbstractSubmissionId)

        Dim Quantity As New LongValuePropertyInfo
		With Quantity
			.Name = "Quantity"
			.ColumnName = "QUANTITY"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Quantity"
			.Description = "Quantity" 
			.IsValueType = True 
			.IsRequired = True
			' A new requirement starts with a quantity of 1 and must always have a value.
			.DefaultValue = 1
			.MinValue = CLng(0)
			.MaxValue = CLng(9999999999)
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "QUANTITY"
		End With
		Schema.Add(Quantity)

        Dim Comments As New StringValuePropertyInfo
		With Comments
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Comments"
			.Description = "Comments" 
			.IsValueType = True 
			.MaxLength = 2000 
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "COMMENTS_LONG"
		End With
		Schema.Add(Comments)

        Dim AddedOn As New DateValuePropertyInfo
		With AddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Added On"
			.Description = "Added On" 
			.IsValueType = True 
			.IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "datetime"
		End With
		Schema.Add(AddedOn)

        Dim AddedBy As New StringValuePropertyInfo
		With AddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Added By"
			.Description = "Added By" 
			.IsValueType = True 
			.IsRequired = True
			.MaxLength = 20 
			' User ids in AddedBy and ChangedBy are upper-cased and limited to 20 characters.
			.Capitalization = Enumerations.CapitalizationRuleEnum.AlwaysToUpper
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "USER_ID"
		End With
		Schema.Add(AddedBy)

        Dim ChangedOn As New DateValuePropertyInfo
		With ChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Changed On"
			.Description = "Changed On" 
			.IsValueType = True 
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "datetime"
		End With
		Schema.Add(ChangedOn)

        Dim ChangedBy As New StringValuePropertyInfo
		With ChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Changed By"
			.Description = "Changed By" 
			.IsValueType = True 
			.MaxLength = 20 
			.Capitalization = Enumerations.CapitalizationRuleEnum.AlwaysToUpper
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "USER_ID"
		End With
		Schema.Add(ChangedBy)

        Dim ConcurrencyId As New LongValuePropertyInfo
		With ConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id" 
			.IsValueType = True 
			.IsRequired = True
			.MinValue = CLng(0)
			.MaxValue = CLng(999999999999)
            .AccessModifier = Enumerations.AccessModifiers.Exposed
			.TypeRef = "CONCURRENCY_ID"
		End With
		Schema.Add(ConcurrencyId)

        Dim RequirementCode As New CodePropertyInfo
		With RequirementCode
			.Name = "RequirementCode"
			.ColumnName = "REQUIREMENT_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(API.Core.AppCode)
			.Caption = "Requirement Code"
			.Description = "Requirement Code" 
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.Exposed
			' The code is looked up with the fixed parameters Subsystem MTG and Type REQUIREMENT.
			.Parameters.Add( New CodeParameter( "Subsystem", "MTG", False ) )
			.Parameters.Add( New CodeParameter( "Type", "REQUIREMENT", False ) )
		End With
		Schema.Add(RequirementCode)

        Dim RequirementSubcode As New CodePropertyInfo
		With RequirementSubcode
			.Name = "RequirementSubcode"
			.ColumnName = "REQUIREMENT_SUBCODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(API.Core.AppSubcode)
			.Caption = "Requirement Subcode"
			.Description = "Requirement Subcode" 
			.AccessModifier = Enumerations.AccessModifiers.Exposed
			.Parameters.Add( New CodeParameter( "Subsystem", "MTG", False ) )
			.Parameters.Add( New CodeParameter( "Type", "REQUIREMENT", False ) )
			' The subcode uses the same two fixed parameters, plus a Code parameter that names the
			' REQUIREMENT_CODE column. It passes True as the third argument, where every literal
			' parameter passes False.
			.Parameters.Add( New CodeParameter( "Code", "REQUIREMENT_CODE", True ) )
		End With
		Schema.Add(RequirementSubcode)

		' Adds an empty constraint list and then fills the last one, so the constraint being built
		' is the one just added. Its properties are looked up by name, so those three columns must
		' already be in Schema. Together they stop one submission from holding the same code and
		' subcode pair twice.
		Schema.UniqueConstraints.Add(New PropertyInfoList)
		With Schema.UniqueConstraints(Schema.UniqueConstraints.Count - 1)
			.Add(Schema("AbstractSubmissionId"))
			.Add(Schema("RequirementCode"))
			.Add(Schema("RequirementSubcode"))
		End With

		' The schema is registered only after all columns and the constraint have been added.
		Schemas.Add(Schema)

	End Sub
#End Region


#Region " PropertyDescriptors "

	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		Dim objType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement))
		' FlattenHierarchy together with Static also finds a public static PropertyDescriptors
		' that the item type inherits, such as the one the item classes define.
		Dim mi As MethodInfo = objType.GetMethod("PropertyDescriptors", _
			BindingFlags.FlattenHierarchy Or _
			BindingFlags.Public Or _
			BindingFlags.Static)

		If mi Is Nothing Then
			' If no such method exists, this falls back to every property of the item type, with
			' no Bindable filter and no fixed order.
			Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
		End If

		' The method is static and takes no arguments, so it is invoked with no target and no
		' arguments and its result is cast back.
		Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

	End Function
#End Region

End Class


End Namespace
