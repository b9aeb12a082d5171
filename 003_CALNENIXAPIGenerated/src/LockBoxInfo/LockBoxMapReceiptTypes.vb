' Holds a bindable, serializable list of lock box map receipt type objects backed by the
' LCK_MAP_RECEIPT_TYPE table. InitializeClass sets the list name and namespace and resolves the
' concrete list and item types from their interfaces through App. InitializeSchema then describes
' every column, its key position and its rules, and reads _ListInterface for the schema name. Fill
' narrows the base loader with a three-column filter on the key fields. Item, Add, AddNew,
' CreateNew and Remove are typed wrappers that cast between IBusinessObject and
' ILockBoxMapReceiptType. PropertyDescriptors defers to the item type so bound grids show the
' item's columns.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace LockBoxInfo
	<System.Serializable(), _
	System.ComponentModel.ListBindable(True), _
	System.ComponentModel.Bindable(True), _
	System.ComponentModel.Description("A collection of Lock Box Map Receipt Type objects")> _
	Public Class LockBoxMapReceiptTypes
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes
		
#Region " " 'Class Body
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Forwards the organization and organization unit ids to the base collection unchanged.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Supplies a Name and parent object. InitializeClass keeps a non-empty Name instead of
		''' replacing it with the default.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets the default name only when Name is empty. It must set _ListInterface before
		''' InitializeSchema runs, because InitializeSchema reads _ListInterface.FullName. Resolving
		''' _ListType and _ItemType from interfaces lets the application substitute its own
		''' registered classes.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "LockBoxMapReceiptTypes"
			CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.LockBoxInfo
			_ListInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes)
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType)
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes.Item
			Get
				' An out-of-range index returns Nothing instead of throwing. For example, with 3
				' items, index 3 or -1 yields Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' The three arguments match the schema's key columns: MapId at position 1, RecordTypeCode
		''' at 2 and BankReceiptType at 3. The filter is reset before the three criteria are added,
		''' and the parameterless Fill then loads using that filter.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal MapId As String, ByVal RecordTypeCode As String, ByVal BankReceiptType As String) _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes.Fill

			Me.Filter.Reset()
			Me.Filter.Add("MapId", MapId)
			Me.Filter.Add("RecordTypeCode", RecordTypeCode)
			Me.Filter.Add("BankReceiptType", BankReceiptType)
			Me.Fill()
		End Sub

		Public Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType) As Integer _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes.Add

			MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
			' Returns Count - 1 as the new item's index, which relies on the base Add appending at
			' the end. With 2 items already present it returns 2.
			Return Me.Count - 1
		End Function

		Public Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes.AddNew

			' Casts Me to BindingList(Of IBusinessObject) so that the list's own AddNew runs.
			' Calling AddNew on Me would resolve back to this same function.
			Return CType(CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType)
		End Function

		Public Overloads Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes.CreateNew
			Dim NewBusinessObject As CALNENIX.API.Core.IBusinessObject
			' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag
			' explicitly before casting to the item interface.
			NewBusinessObject = MyBase.BaseCreateNew()
			NewBusinessObject.IsNewObjectFlag = True
			Return CType(NewBusinessObject, CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType)
		End Function

		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType) _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes.Remove

			MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub

        Protected Overrides Sub InitializeSchema()

            ' Names the schema after the list interface's full name, so _ListInterface must
            ' already be set.
            Dim objSchema As ISchema = New Schema()
            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "Lock Box Map Receipt Type"
            objSchema.TableName = "LCK_MAP_RECEIPT_TYPE"
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim objMapId As New StringValuePropertyInfo
            With objMapId
                .Name = "MapId"
                .ColumnName = "MAP_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Map ID"
                .Description = "Map ID"
                .IsValueType = True
                .IsRequired = True
                ' MapId, RecordTypeCode and ReceiptTypeCode are read-only on update, so they can
                ' be set when a row is created but not changed afterwards.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objSchema.Add(objMapId)

            Dim objAddedBy As New StringValuePropertyInfo
            With objAddedBy
                .Name = "AddedBy"
                ' The audit properties map to the ADDOPER, ADDDATE, MODOPER and MODDATE columns.
                ' The Added pair is required; the Changed pair is not.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "Added by"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' User id values are uppercased by the capitalization rule and limited to 20
                ' characters.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(objAddedBy)

            Dim objAddedOn As New DateValuePropertyInfo
            With objAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "Added on"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objSchema.Add(objAddedOn)

            Dim objChangedBy As New StringValuePropertyInfo
            With objChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "Modified by"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(objChangedBy)

            Dim objChangedOn As New DateValuePropertyInfo
            With objChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "Modified on"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objSchema.Add(objChangedOn)

            Dim objConcurrencyId As New LongValuePropertyInfo
            With objConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "Concurrency ID"
                .IsValueType = True
                ' Starts at 0 and is bounded to plus or minus 999999999999.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            objSchema.Add(objConcurrencyId)

            Dim objBankReceiptType As New StringValuePropertyInfo
            With objBankReceiptType
                .Name = "BankReceiptType"
                .ColumnName = "BANK_RECEIPT_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Bank Receipt Type"
                .Description = "Bank Receipt Type"
                .IsValueType = True
                .IsRequired = True
                ' BankReceiptType takes key position 3 and is limited to 24 characters.
                .KeyPosition = 3
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objSchema.Add(objBankReceiptType)

            Dim objRecordTypeCode As New CodePropertyInfo
            With objRecordTypeCode
                .Name = "RecordTypeCode"
                .ColumnName = "RECORD_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                ' The record type is an AppCode drawn from the code set selected by the "Type"
                ' parameter value "RECORD_TYPE". A new row defaults to the code "D".
                .Type = GetType(AppCode)
                .Caption = "Record Type"
                .Description = "Record Type"
                .KeyPosition = 2
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "RECORD_TYPE", False))
                .DefaultValue = "D"
            End With
            objSchema.Add(objRecordTypeCode)

            Dim objReceiptTypeCode As New CodePropertyInfo
            With objReceiptTypeCode
                .Name = "ReceiptTypeCode"
                .ColumnName = "RECEIPT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                ' Typed as ReceiptTypeList with no code parameter. It is required but has no
                ' KeyPosition, so it is not part of the key that Fill filters on.
                .Type = GetType(ReceiptTypeList)
                .Caption = "Receipt Type"
                .Description = "Receipt Type"
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(objReceiptTypeCode)

            ' Has no ColumnName, unlike every other property here, so it maps to no table column.
            ' It carries a list of codes as an ICodeList value.
            Dim objReceiptTypeCodeList As New ObjectValuePropertyInfo
            With objReceiptTypeCodeList
                .Name = "ReceiptTypeCodeList"
                .Type = GetType(ICodeList)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "List of receipt Types"
                .Description = "This transient property displays the receipt type code list."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(objReceiptTypeCodeList)

            ' Registers the finished schema on the collection's Schemas.
            Schemas.Add(objSchema)

        End Sub

		''' <summary>
		''' Resolves the concrete item type, then looks for a public static PropertyDescriptors
		''' method, including inherited ones through FlattenHierarchy. It invokes that method with
		''' no target and no arguments. If there is none, it falls back to
		''' TypeDescriptor.GetProperties on the item type.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim method As System.Reflection.MethodInfo
			Dim itemType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType))
			method = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If method Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
			End If
			Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function
#End Region

    End Class
End Namespace
