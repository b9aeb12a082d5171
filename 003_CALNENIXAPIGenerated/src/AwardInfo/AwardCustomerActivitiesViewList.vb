' Holds and loads lists of Award Customer Activities View rows read from the AWD_CUS_ACTIVITIES_VW
' view. InitializeClass resolves the list and item types registered for the interfaces.
' InitializeSchema maps four properties: the key pair MasterCustomerId and SubCustomerId, and two
' yes/no flags. The typed Fill filters on that key pair, and the typed Item, Add, AddNew,
' CreateNew and Remove wrap the base collection's untyped members. PropertyDescriptors defers to
' the item type's own method when present.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports Enumerations = CALNENIX.Enumerations
Namespace AwardInfo
<Serializable()>
<Description("A collection of Award Customer Activities View objects")>
<ListBindable(True)>
<Bindable(True)>
Public Class AwardCustomerActivitiesViewList
	Inherits BusinessObjectCollection
	Implements IAwardCustomerActivitiesViewList
	Public Sub New()

	End Sub
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	Public Sub New(Name As String, ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context)
	End Sub
	Protected Overrides Sub InitializeClass()
		' The class name becomes the Name only when no Name was supplied through a constructor.
		If Name.Length = 0 Then Name = "AwardCustomerActivitiesViewList"
		Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AwardInfo
		_ListInterface = GetType(IAwardCustomerActivitiesViewList)
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IAwardCustomerActivitiesView)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	Default Public Shadows ReadOnly Property Item(nIndex As Integer) As IAwardCustomerActivitiesView
		Get
			' Any index outside 0 to Items.Count - 1 yields Nothing rather than an exception.
			If nIndex >= 0 And nIndex < Items.Count Then
				Return CType(MyBase.Item(nIndex), IAwardCustomerActivitiesView)
			Else
				Return Nothing
			End If
		End Get
	End Property
	Public Overridable Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer)
		Filter.Reset()
		Filter.Add("MasterCustomerId", MasterCustomerId)
		' SubCustomerId is passed as text, so 5 becomes "5" and -1 becomes "-1".
		Filter.Add("SubCustomerId", CStr(SubCustomerId))
		Fill()
	End Sub

	Public Overloads Function Add(Item As IAwardCustomerActivitiesView) As Integer
		MyBase.Add(CType(Item, IBusinessObject))
		' Count - 1 is the last index, so it is the new item's position when the base Add appends.
		Return Count - 1
	End Function
	Public Overloads Function AddNew() As IAwardCustomerActivitiesView
		Return CType(MyBase.AddNew, IAwardCustomerActivitiesView)
	End Function

	Public Overloads Function CreateNew() As IAwardCustomerActivitiesView
		Dim NewObject As IBusinessObject
		NewObject = MyBase.BaseCreateNew()
		' The object is flagged as new, but this method does not add it to the list.
		NewObject.IsNewObjectFlag = True
		Return CType(NewObject, IAwardCustomerActivitiesView)
	End Function
	Public Overloads Sub Remove(Item As IAwardCustomerActivitiesView)
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

	Protected Overrides Sub InitializeSchema()
		Dim CurrentSchema As ISchema =   New Schema
		CurrentSchema.Name = _ListInterface.FullName
		CurrentSchema.ItemCaption = "Award Customer Activities View"
		CurrentSchema.TableName = "AWD_CUS_ACTIVITIES_VW"
		' The string "False" converts to False. ArcPurgeSequences does not set this property at
		' all.
		CurrentSchema.UsePrimarySearchGroup = CType("False",Boolean)
		' View marks the source as a database view, unlike the table used by ArcPurgeSequences.
		CurrentSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

		Dim propMasterCustomerId As StringValuePropertyInfo  = New StringValuePropertyInfo 
		With propMasterCustomerId
			.Name  = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Master Customer Id"
			.Description = "Master Customer Id"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 1
			' MaxLength comes from a runtime parameter rather than a literal, so its value is
			' fixed only when InitializeSchema runs.
			.MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength,Integer)
			.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
			' The id is set to be left-padded with '0' and an empty prefix. For example, if
			' CustomerIDLength were 8, an id of 123 padded to that length would read 00000123.
			.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
			.PaddingCharacter = CType("0",Char)
			.PaddingPrefix  = ""
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "CUSTOMER_ID"

		End With
		CurrentSchema.Add(CType(propMasterCustomerId,IPropertyInfo))

		Dim propSubCustomerId As IntegerValuePropertyInfo  = New IntegerValuePropertyInfo 
		With propSubCustomerId
			.Name  = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Sub Customer Id"
			.Description = "Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			' SubCustomerId is limited to -999 through 999, three digits on either side of zero.
			.MinValue = CType("-999",Integer)
			.MaxValue = CType("999",Integer)
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "SUB_SEQUENCE"

		End With
		CurrentSchema.Add(CType(propSubCustomerId,IPropertyInfo))

		Dim propHasNominations As BooleanValuePropertyInfo  = New BooleanValuePropertyInfo 
		With propHasNominations
			' Neither flag is required, a key, or a Fill criterion, and both use the YES_NO type
			' reference.
			.Name  = "HasNominations"
			.ColumnName = "HAS_NOMINATIONS"
			.Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Has Nominations"
			.Description = "Has Nominations"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "YES_NO"

		End With
		CurrentSchema.Add(CType(propHasNominations,IPropertyInfo))

		Dim propHasAssignedReviews As BooleanValuePropertyInfo  = New BooleanValuePropertyInfo 
		With propHasAssignedReviews
			.Name  = "HasAssignedReviews"
			.ColumnName = "HAS_ASSIGNED_REVIEWS"
			.Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Has Assigned Reviews"
			.Description = "Has Assigned Reviews"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "YES_NO"

		End With
		CurrentSchema.Add(CType(propHasAssignedReviews,IPropertyInfo))

		' The schema is registered only after all four properties have been added.
		Me.Schemas.Add(CurrentSchema)
	End Sub

	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim APIType As Type = App.GetAPITypeForInterface(GetType(IAwardCustomerActivitiesView))

		' If the registered item type has a public Shared PropertyDescriptors, including an
		' inherited one, its result is returned. Otherwise TypeDescriptor lists every property of
		' that type.
		Dim method As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

		If method Is Nothing Then
			Return TypeDescriptor.GetProperties(APIType)
		Else
			Return method.Invoke(Nothing, Nothing)
		End If
	End Function

End Class
End Namespace
