' Holds product related role items and describes how they map to the PRODUCT_RELATED_ROLE table.
' InitializeClass names the collection and resolves the list and item interfaces to their
' registered API types. InitializeSchema builds the column metadata, with a two-part key of
' ProductId and RoleCode. Fill loads the rows for one such key by resetting the shared Filter,
' adding both key parts and then calling the base Fill. The Add, AddNew, CreateNew, Remove and
' Item members wrap the untyped base collection with IProductRelatedRole, and PropertyDescriptors
' defers to the item type so bound lists show the item's columns.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo.MetaData
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Shared.ExtensionMethods

Namespace ProductInfo
	<Serializable(), _
	ListBindable(True), _
	Bindable(True), _
    Description("A collection of Product Related Role objects")> _
	Public Class ProductRelatedRoles
		Inherits BusinessObjectCollection
		Implements IProductRelatedRoles 
#Region " Constructors "
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		' SERIALIZATION CONSTRUCTOR
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context) 'Nothing more needed here because base classes do the work
		End Sub
		Protected Overrides Sub InitializeClass()
			' A blank Name is replaced with the default collection name; a non-empty Name is kept.
			If Name.Length = 0 Then
				Name = "ProductRelatedRoles"
			End If
			CalnenixNamespace = NamespaceEnum.ProductInfo
			_ListInterface = GetType(IProductRelatedRoles)
			' The list and item types come from App.GetAPITypeForInterface rather than fixed class
			' names. Whichever concrete types are registered for these interfaces are the ones
			' this collection reports and creates.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IProductRelatedRole)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub
#End Region

#Region " Properties "
		<DlgField(HeaderText:="RoleCode", Index:=0 )>  _
		ReadOnly Property Item(ByVal nIndex As Integer) As IProductRelatedRole Implements IProductRelatedRoles.Item
			Get
				' Out-of-range indexes return Nothing instead of throwing. With three items,
				' indexes 0 to 2 return items, while -1 or 3 return Nothing.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return CType(MyBase.Item(nIndex), IProductRelatedRole)
				Else
					Return Nothing
				End If
			End Get
		End Property

#End Region
#Region " Methods "
		Public Overridable Overloads Sub Fill(ProductId As Long, RoleCode As String)
			' Filter is collection state, so it is reset first; otherwise criteria from an earlier
			' Fill would remain combined with these.
			Filter.Reset()
			' The key goes in as text: Fill(42, X) yields the criteria ProductId = 42 (as the
			' string "42") and RoleCode = X.
			Filter.Add("ProductId", CStr(ProductId))
			Filter.Add("RoleCode", RoleCode)
			Fill()
		End Sub
		Public Overloads Function Add(ByVal Item As IProductRelatedRole) As Integer Implements IProductRelatedRoles.Add
			MyBase.Add(Item)
			' This returns Count - 1 as the new item's index, which matches its position when the
			' base Add appends at the end.
			Return Me.Count - 1
		End Function

		Public Overloads Function AddNew() As IProductRelatedRole Implements IProductRelatedRoles.AddNew
			' This goes through BindingList(Of IBusinessObject).AddNew, which creates the item and
			' adds it to the list so bound views see it. The result is then cast to the item
			' interface.
			Return CType(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IProductRelatedRole)
		End Function

		Public Overloads Function CreateNew() As IProductRelatedRole
			' Unlike AddNew, this takes an item from BaseCreateNew and sets IsNewObjectFlag on it
			' before returning it as IProductRelatedRole.
			Dim Item As IBusinessObject = MyBase.BaseCreateNew()
			Item.IsNewObjectFlag = True
			Return CType(Item, IProductRelatedRole)
		End Function

		Public Overloads Sub Remove(ByVal Item As IProductRelatedRole) Implements IProductRelatedRoles.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' This builds one Schema for the table and adds it to Schemas only after all eight
		''' property infos are in place.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim _RolePropertyInfo As StringValuePropertyInfo
			Dim _AddOperPropertyInfo As StringValuePropertyInfo
			Dim _AddDatePropertyInfo As DateValuePropertyInfo
			Dim _ModOperPropertyInfo As StringValuePropertyInfo
			Dim _ModDatePropertyInfo As DateValuePropertyInfo
			Dim _ProductIdPropertyInfo As LongValuePropertyInfo
			Dim _DescriptionPropertyInfo As StringValuePropertyInfo
			Dim _ConcurrencyIdPropertyInfo As LongValuePropertyInfo

			Dim Schema As ISchema = new Schema
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "Product Related Role"
			Schema.TableName = "PRODUCT_RELATED_ROLE"
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			_ProductIdPropertyInfo = New LongValuePropertyInfo
            With _ProductIdPropertyInfo
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' ProductId and RoleCode form the key at positions 1 and 2, and both are read-only
                ' on update, so an existing row keeps its key. ProductId must lie between 0 and
                ' 999999999999.
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
			Schema.Add(_ProductIdPropertyInfo)

			_RolePropertyInfo = New StringValuePropertyInfo
            With _RolePropertyInfo
                .Name = "RoleCode"
                .ColumnName = "ROLE_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Role"
                .Description = "Role"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
			Schema.Add(_RolePropertyInfo)

			_DescriptionPropertyInfo = New StringValuePropertyInfo
            With _DescriptionPropertyInfo
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Description"
                .Description = "Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "COMMENTS_SHORT"
            End With
			Schema.Add(_DescriptionPropertyInfo)

			_AddOperPropertyInfo = New StringValuePropertyInfo
            With _AddOperPropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
			Schema.Add(_AddOperPropertyInfo)

			_AddDatePropertyInfo = New DateValuePropertyInfo
			With _AddDatePropertyInfo
			    .Name = "AddedOn"
			    .ColumnName = "ADDDATE"
			    .Type = GetType(System.DateTime)
			    .PropertyType = PropertyTypeEnum.NormalProperty
			    .Caption = "Added On"
			    .Description = "Added On"
			    .IsValueType = True
			    .IsRequired = True
			    ' DateTime.Today.Date is evaluated once, when this schema is built. The default is
			    ' therefore that day's date with no time part, not the day a row is added.
			    .DefaultValue = DateTime.Today.Date
			    .AccessModifier = AccessModifiers.Private
			    .TypeRef = "datetime"
			End With
			Schema.Add(_AddDatePropertyInfo)

			_ModOperPropertyInfo = New StringValuePropertyInfo
            With _ModOperPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                ' Unlike the Added pair, the Changed pair is not marked required.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
			Schema.Add(_ModOperPropertyInfo)

			_ModDatePropertyInfo = New DateValuePropertyInfo
			With _ModDatePropertyInfo
			    .Name = "ChangedOn"
			    .ColumnName = "MODDATE"
			    .Type = GetType(System.DateTime)
			    .PropertyType = PropertyTypeEnum.NormalProperty
			    .Caption = "Changed On"
			    .Description = "Changed On"
			    .IsValueType = True
			    .AccessModifier = AccessModifiers.Private
			    .TypeRef = "datetime"
			End With
			Schema.Add(_ModDatePropertyInfo)

			_ConcurrencyIdPropertyInfo = New LongValuePropertyInfo
			With _ConcurrencyIdPropertyInfo
			    .Name = "ConcurrencyId"
			    .ColumnName = "CONCURRENCY_ID"
			    .Type = GetType(System.Int64)
			    .PropertyType = PropertyTypeEnum.NormalProperty
			    .Caption = "Concurrency Id"
			    .Description = "Concurrency Id"
			    .IsValueType = True
			    .IsRequired = True
    		    ' This defaults to 0 and may range from -999999999999 to 999999999999.
    		    .DefaultValue = 0
			    .MinValue = -999999999999
			    .MaxValue = 999999999999
			    .AccessModifier = AccessModifiers.Private
			    .TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(_ConcurrencyIdPropertyInfo)

			Schemas.Add(Schema)
		End Sub


        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim itemType As Type = App.GetAPITypeForInterface(GetType(IProductRelatedRole))
            ' This looks for a public static PropertyDescriptors method on the registered item
            ' type, including inherited ones via FlattenHierarchy. An item class that defines an
            ' ordered list, as ProductRelatedLink does, supplies it here.
            Dim oMethod As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                ' Without such a method, this returns the standard TypeDescriptor list of all the
                ' item type's properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            Else
                ' The method is static, so it is invoked with no target and no arguments, and its
                ' result is cast to the descriptor collection.
                Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region
	End Class
End Namespace
