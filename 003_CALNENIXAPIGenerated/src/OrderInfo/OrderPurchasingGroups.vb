' Defines the collection of order purchasing groups and the schema that maps each group to the
' ORD_PURCHASING_GROUP table. InitializeClass sets the collection name, namespace, and list and
' item interface types, resolving concrete types through App. InitializeSchema then uses the list
' interface name to build a schema of column-mapped properties, plus a Details list that links
' each group to its detail records by the three key columns. Fill narrows the Filter to one
' organization, org unit and purchasing group before loading. The typed Item, Add, AddNew,
' CreateNew and Remove members wrap the base collection with the group interface type.
Imports CALNENIX.API.Core

Namespace OrderInfo

	<Serializable(), _
	System.ComponentModel.Description("A collection of OrderPurchasingGroup objects."), _
	System.ComponentModel.ListBindable(True), _
	System.ComponentModel.Bindable(True) _
	> _
	Public Class OrderPurchasingGroups
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroups

#Region "Constructors"

		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' Constructor
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Passes the organization and org unit straight to the base collection.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Used when the collection belongs to a parent business object under the given name;
		''' InitializeClass keeps a non-empty name and only supplies a default for an empty one.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

		''' <summary>
		''' Sets the type metadata the base collection works from. _ListInterface must be set here
		''' before InitializeSchema runs, because the schema name is read from its FullName.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			If Me.Name.Length = 0 Then Me.Name = "OrderPurchasingGroups"

			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo

			Me._ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroups)
			' Concrete list and item types come from App's mapping of the interfaces rather than
			' being hard-coded, so these fields hold whatever types App returns for them.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

			Me._ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroup)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		
		End Sub

		''' <summary>
		''' Returns Nothing instead of throwing when nIndex is outside 0 to Count - 1; with 3 items,
		''' index 3 or -1 gives Nothing, while index 2 returns the last item.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderPurchasingGroup Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroups.Item
			Get
				If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderPurchasingGroup)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Reset runs before the three Add calls so that the filter holds only these three key
		''' values when the parameterless Fill is called. These are the same three columns that
		''' carry KeyPosition 1, 2 and 3 in the schema.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, OrganizationUnitId as string, ByVal PurchasingGroup as String)
			Me.Filter.Reset()
			Me.Filter.Add("OrganizationId", OrganizationId)
			Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Me.Filter.Add("PurchasingGroup", PurchasingGroup)
			Fill()
		End Sub

		''' <summary>
		''' Reports Count - 1 after the base Add, the last position; with two items already present
		''' the result is 2.
		''' </summary>
		Public Shadows Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderPurchasingGroup) As Integer Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroups.Add
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Casts the base AddNew result to the group interface; the base decides how the new item
		''' is created.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderPurchasingGroup Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroups.AddNew
			Return CType(MyBase.AddNew, CALNENIX.API.OrderInfo.IOrderPurchasingGroup)
		End Function

		''' <summary>
		''' Unlike AddNew, this builds the object through BaseCreateNew and marks it with
		''' IsNewObjectFlag before returning it.
		''' </summary>
		Public Shadows Function CreateNew() As CALNENIX.API.OrderInfo.IOrderPurchasingGroup Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroups.CreateNew
			Dim obj As IBusinessObject = BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return CType(obj, CALNENIX.API.OrderInfo.IOrderPurchasingGroup)
		End Function

		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderPurchasingGroup) Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroups.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub


    ''' <summary>
    ''' Builds the single schema for this collection and registers it in Schemas only after every
    ''' property has been added. OrganizationId, OrganizationUnitId and PurchasingGroup, at
    ''' KeyPosition 1, 2 and 3, form the key. The Details relationship carries these same three
    ''' values to the detail rows.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

            Dim objSchema As ISchema = New CALNENIX.API.Core.Schema
            ' Depends on InitializeClass having already set _ListInterface; if it were still
            ' Nothing, FullName could not be read.
            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "Order Purchasing Group"
            objSchema.TableName = "ORD_PURCHASING_GROUP"
            objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
            Dim propOrgId As New CALNENIX.API.Core.StringValuePropertyInfo
            With propOrgId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Organization"
                    .Description = "This value property displays the organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' First of three key positions; both org columns share MaxLength 8, UCase
                    ' capitalization and the ORG TypeRef.
                    .KeyPosition = 1
                    .MaxLength = 8
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "ORG"
            End With
            objSchema.Add(propOrgId)

            Dim propOrgUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
            With propOrgUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            objSchema.Add(propOrgUnitId)

            ' Required, up to 50 characters, and offered in advanced search alongside
            ' PurchasingGroup.
            Dim propDescription As New CALNENIX.API.Core.StringValuePropertyInfo
            With propDescription
                    .Name = "Description"
                    .ColumnName = "DESCRIPTION"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Description"
                    .Description = "This value property displays the description."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 50
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "MEDIUM_DESCRIPTION"
                    .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(propDescription)

            Dim propAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With propAddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who added the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "USER_ID"
            End With
            objSchema.Add(propAddedBy)

            ' The audit dates use DateValuePropertyInfo with System.DateTime and carry no
            ' IsRequired setting, unlike AddedBy.
            Dim propAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With propAddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was first added."
                    .IsValueType = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
            End With
            objSchema.Add(propAddedOn)

            Dim propChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With propChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the last person to modify the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(propChangedBy)

            Dim propChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With propChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            objSchema.Add(propChangedOn)

            Dim propConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
            With propConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' The allowed range is 0 through 999,999,999,999, a twelve-digit limit well inside
                ' Int64.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            objSchema.Add(propConcurrencyId)

            Dim propPurchasingGroup As New CALNENIX.API.Core.StringValuePropertyInfo
            With propPurchasingGroup
                    .Name = "PurchasingGroup"
                    .ColumnName = "PURCHASING_GROUP"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Purchasing Group"
                    .Description = "This value property displays the purchasing group."
                    .IsValueType = True
                    .IsRequired = True
                    ' Marked read-only on update, so it can be given when a row is inserted but
                    ' not changed afterwards; as KeyPosition 3 it completes the three-part key.
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 3
                    .MaxLength = 24
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "CODE_CODE"
                    .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(propPurchasingGroup)

            ' An optional column with no IsRequired setting; it shares PurchasingGroup's MaxLength
            ' of 24, its UCase rule and its CODE_CODE TypeRef.
            Dim propListCode As New CALNENIX.API.Core.StringValuePropertyInfo
            With propListCode
                .Name = "ListCode"
                .ColumnName = "LIST_CODE"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Marketing List"
                .Description = "This is used in TRS Process"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CODE_CODE"
            End With
            objSchema.Add(propListCode)

            ' A composition list with no ColumnName, since it is a relationship rather than a
            ' column. Each RelationshipPair maps a group property to the detail property of the
            ' same name, all with ValuePropogationFlags.Always. These match the OrganizationId,
            ' OrganizationUnitId and PurchasingGroup properties on OrderPurchasingGroupDetail.
            Dim propDetails As New CALNENIX.API.Core.ListPropertyInfo
            With propDetails
                    .Name = "Details"
                    .Type = GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays the order details."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
                    .Relationship.Add(New RelationshipPair("PurchasingGroup", "PurchasingGroup", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            objSchema.Add(propDetails)

            Schemas.Add(objSchema)

        End Sub


		''' <summary>
		''' Delegates to the item type. It finds the API type for IOrderPurchasingGroup and looks
		''' for a public static PropertyDescriptors method on it or its base classes, using
		''' FlattenHierarchy, then invokes that method with no instance and no arguments. If there
		''' is no such method, it falls back to TypeDescriptor.GetProperties on the type, which
		''' applies no Bindable filter and no custom order.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroup))
			Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(t)
			Else
				Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If

		End Function

	End Class

End Namespace
