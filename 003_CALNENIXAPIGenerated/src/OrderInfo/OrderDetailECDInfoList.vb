' A typed collection of order detail ECD info business objects whose schema maps them to the
' ORDER_DETAIL_ECD_INFO table. InitializeClass resolves the concrete list and item types through
' the application's interface-to-type lookup. InitializeSchema builds the column, code,
' relationship and transient property metadata that the base collection works from.
' InitializeSchema names its schema from _ListInterface, which InitializeClass sets, so
' InitializeClass must run first. Fill narrows the base filter to one order, line and file key
' before loading, and the Add, AddNew, CreateNew and Remove members wrap base operations with
' casts to the item interface.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo

	''' <summary>
	''' Serializable works with the SerializationInfo constructor below, and the two binding
	''' attributes let UI data binding treat the collection as a bindable list.
	''' </summary>
	<Serializable(), System.ComponentModel.Description("A collection of Order Detail ECDInfo objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
	Public Class OrderDetailECDInfoList

		Inherits BusinessObjectCollection

		Implements CALNENIX.API.OrderInfo.IOrderDetailECDInfoList

#Region "Constructors"
		''' <summary>
		''' Leaves all setup to the base class's default construction.
		''' </summary>
		Public Sub New()

		End Sub

		''' <summary>
		''' Passes the organisation and organisation unit to the base, which scopes the collection
		''' to them.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Used when the list hangs off a parent business object under a given property name.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' The deserialization constructor, so a serialized collection can be rebuilt through the
		''' base class's state restore.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()

			' Only fills in a default name when none is present, so a name that has already been
			' assigned is kept.
			If (Me.Name.Length = 0) Then Me.Name = "OrderDetailECDInfoList"

			Me.CALNENIXNamespace = NamespaceEnum.OrderInfo

			Me._ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailECDInfoList)
			' The concrete list type is looked up at runtime from the interface rather than named
			' here, so the application decides which implementation backs it.
			Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ListInterface)

            'Set Item Interface type and Type based on List Interface
            Me._ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailECDInfo)
            ' The item type is resolved the same way. The base collection presumably uses
            ' _ItemType when it creates new entries.
            Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub
#End Region

#Region "'Get' Methods"
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailECDInfo Implements CALNENIX.API.OrderInfo.IOrderDetailECDInfoList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With three items, index
                ' 3 or -1 yields Nothing and index 2 yields the last item. "And" evaluates both
                ' comparisons, which is harmless here.
                If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderDetailECDInfo)
                Return Nothing
            End Get
        End Property

		''' <summary>
		''' Loads the rows matching the three-part key that InitializeSchema marks with KeyPositions
		''' 1 to 3.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal FileId As Long) Implements CALNENIX.API.OrderInfo.IOrderDetailECDInfoList.Fill
			' Clearing the filter first stops conditions from an earlier Fill from carrying over
			' into this query.
			Me.Filter.Reset()
			Me.Filter.Add("OrderNumber", OrderNumber)
			' Filter values are passed as strings, so the decimal line number and the long file id
			' are converted with CStr.
			Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
			Me.Filter.Add("FileId", CStr(FileId))
			' The parameterless base Fill runs the load using the filter built above.
			Me.Fill()
		End Sub
#End Region

#Region "'Add' methods"

		''' <summary>
		''' Returns Count - 1 as the new item's index, which assumes the base Add appends at the
		''' end. If four items exist after the add, it returns 3.
		''' </summary>
		Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailECDInfo) As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailECDInfoList.Add
			MyBase.Add(CType(Item, Core.IBusinessObject))
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Shadows hides the base AddNew so callers get the typed item interface back, not the
		''' untyped business object.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailECDInfo Implements CALNENIX.API.OrderInfo.IOrderDetailECDInfoList.AddNew
			Return CType(MyBase.AddNew, CALNENIX.API.OrderInfo.IOrderDetailECDInfo)
		End Function

		''' <summary>
		''' Creates an item and sets IsNewObjectFlag on it before returning it. This method adds
		''' nothing to the list itself.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailECDInfo Implements CALNENIX.API.OrderInfo.IOrderDetailECDInfoList.CreateNew
			Dim obj As Core.IBusinessObject = MyBase.BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return CType(obj, CALNENIX.API.OrderInfo.IOrderDetailECDInfo)
		End Function
		''' <summary>
		''' Casts to the base business-object interface so the base removal logic handles the item.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailECDInfo) Implements CALNENIX.API.OrderInfo.IOrderDetailECDInfoList.Remove
			MyBase.Remove(CType(Item, Core.IBusinessObject))
		End Sub

#End Region

#Region "Schema Definitions"
        ''' <summary>
        ''' Builds one schema describing the table columns, the Status code lookup, the two related
        ''' collections and four transient properties, then registers it with the collection.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

			Dim pi As Core.IPropertyInfo

			' The schema is keyed by the list interface's full name, which InitializeClass must
			' already have set.
			Dim sch As Core.ISchema = New Core.Schema
			sch.Name = Me._ListInterface.FullName
			sch.ItemCaption = "Order Detail Ecd Info"
			sch.TableName = "ORDER_DETAIL_ECD_INFO"
			sch.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            'ORDER_NO
            pi = New Core.StringValuePropertyInfo()
			' Order number is the first key column. It is limited to 10 characters, and the
			' padding settings (left, '0', prefix "1") are passed as metadata for the framework to
			' apply.
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Order Number"
				.Description = "This value property displays the order number."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MaxLength = 10
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = "1"
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "ORDER_NO"
			End With
			sch.Add(pi)
			pi = Nothing


			'ORDER_LINE_NO
			pi = New Core.DecimalValuePropertyInfo()
			' Second key column. Values are bounded to the range -999 to 999.
			With CType(pi, Core.DecimalValuePropertyInfo)
				.Name = "OrderLineNumber"
				.ColumnName = "ORDER_LINE_NO"
				.Type = GetType(Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Order Line Number"
				.Description = "This value property displays the order line number."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "numeric"
			End With
			sch.Add(pi)
			pi = Nothing


            'FILE_ID
            pi = New Core.LongValuePropertyInfo()
            ' Third key column, bounded to plus or minus eighteen nines.
            With CType(pi, Core.LongValuePropertyInfo)
                .Name = "FileId"
                .ColumnName = "FILE_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "File Id"
                .Description = "This value property displays the file ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MinValue = -999999999999999999
                .MaxValue = 999999999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            sch.Add(pi)
            pi = Nothing


            'STATUS_DATE
            pi = New Core.DateValuePropertyInfo()
			' Status date is optional here because it sets no IsRequired.
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "StatusDate"
				.ColumnName = "STATUS_DATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Status Date"
				.Description = "This value property displays the status date."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			sch.Add(pi)
			pi = Nothing


            'DOWNLOAD_COUNT
            pi = New Core.LongValuePropertyInfo()
            ' Download count is optional and limited to twelve digits either way.
            With CType(pi, Core.LongValuePropertyInfo)
                .Name = "DownloadCount"
                .ColumnName = "DOWNLOAD_COUNT"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Download Count"
                .Description = "This value property displays the download count."
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(pi)
            pi = Nothing


            'ADDOPER
            pi = New Core.StringValuePropertyInfo()
			' Required creator id. It holds at most 20 characters and the capitalization rule
			' forces it to upper case.
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who created the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			sch.Add(pi)
			pi = Nothing


			'ADDDATE
			pi = New Core.DateValuePropertyInfo()
			' AddedOn is required and defaults to the server date with the time part stripped.
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added On"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				.IsRequired = True
				' The default is read from ServerDateTime once, when InitializeSchema runs, not
				' each time a record is created.
				.DefaultValue = CALNENIX.Global.App.ServerDateTime.Date
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			sch.Add(pi)
			pi = Nothing


			'MODOPER
			pi = New Core.StringValuePropertyInfo()
			' ChangedBy follows the same length and case rules as AddedBy but is not required.
			With CType(pi, Core.StringValuePropertyInfo)
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed By"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			sch.Add(pi)
			pi = Nothing


			'MODDATE
			pi = New Core.DateValuePropertyInfo()
			' ChangedOn is optional and has no default, unlike AddedOn.
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			sch.Add(pi)
			pi = Nothing


			'CONCURRENCY_ID
			pi = New Core.LongValuePropertyInfo()
			' The concurrency id is required and defaults to 0, with a twelve-digit range like
			' DownloadCount.
			With CType(pi, Core.LongValuePropertyInfo)
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			sch.Add(pi)
			pi = Nothing


			'DOWNLOAD_UNTIL_DATE
			pi = New Core.DateValuePropertyInfo()
			' DownloadUntilDate is optional and has no default value.
			With CType(pi, Core.DateValuePropertyInfo)
				.Name = "DownloadUntilDate"
				.ColumnName = "DOWNLOAD_UNTIL_DATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Download Until Date"
				.Description = "Download Until Date"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			sch.Add(pi)
			pi = Nothing


			'STATUS
			pi = New Core.CodePropertyInfo()
			' Status is a reference to an AppCode rather than a plain value, and it is required.
			With CType(pi, Core.CodePropertyInfo)
				.Name = "Status"
				.ColumnName = "STATUS"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Reference
				.Type = GetType(AppCode)
				.Caption = "Status"
				.Description = "This property returns the availability status of a file"
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				' cpi is the same object as the With target, re-cast so its Parameters collection
				' can be filled.
				Dim cpi As CodePropertyInfo = CType(pi, Core.CodePropertyInfo)
				' The two parameters pick the code set: subsystem "ECD" and type
				' "FILE_AVAILABILITY_STATUS".
				cpi.Parameters.Add(New Core.CodeParameter("Subsystem", "ECD", False))
				cpi.Parameters.Add(New Core.CodeParameter("Type", "FILE_AVAILABILITY_STATUS", False))
			End With
			sch.Add(pi)
			pi = Nothing


			'OrderDetail
			pi = New Core.ListPropertyInfo()
			' Links each item to at most one order detail, matched on both OrderNumber and
			' OrderLineNumber. Values propagate for both pairs.
			With CType(pi, Core.ListPropertyInfo)
				.Name = "OrderDetail"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionObject
				.Caption = "Order Detail"
				.Description = "Order Detail linked to the DCD files"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New Core.RelationshipPair("OrderNumber", "OrderNumber", True, Enumerations.ValuePropogationFlags.All))
				.Relationship.Add(New Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, Enumerations.ValuePropogationFlags.All))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
				.AccessModifier = Enumerations.AccessModifiers.Public
			End With
			sch.Add(pi)
			pi = Nothing


			'DCDFileDetails
			pi = New Core.ListPropertyInfo()
			' Links to the DCD setup list through FileId alone. MaxOccurs is 0 here, whereas
			' OrderDetail uses 1.
			With CType(pi, Core.ListPropertyInfo)
				.Name = "DCDFileDetails"
				.Type = GetType(CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionObject
				.Caption = "DCD File Details"
				.Description = "This is a list of DCD File setup details"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New Core.RelationshipPair("FileId", "FileId", True, Enumerations.ValuePropogationFlags.All))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
				.AccessModifier = Enumerations.AccessModifiers.Public
			End With
			sch.Add(pi)
			pi = Nothing

            ' This property and the three after it set no ColumnName, so unlike the earlier
            ' entries they are not mapped to a table column. Downloads purchased defaults to 0.
            pi = New Core.LongValuePropertyInfo()
            With CType(pi, Core.LongValuePropertyInfo)
                .Name = "NumberOfDownloadsPurchased"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Number of downloads purchased"
                .Description = "Transient property to determine number of downloads purchased for a file"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .DefaultValue = 0
            End With
            sch.Add(pi)
            pi = Nothing

            ' String form of StatusDate. It has no column and no formatting rule in this schema.
            pi = New Core.StringValuePropertyInfo()
            With CType(pi, Core.StringValuePropertyInfo)
                .Name = "StatusDateString"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Status Date String"
                .Description = "This property returns Status Date as string"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            sch.Add(pi)
            pi = Nothing

            ' String form of DownloadUntilDate, defined the same way as StatusDateString.
            pi = New Core.StringValuePropertyInfo()
            With CType(pi, Core.StringValuePropertyInfo)
                .Name = "DownloadUntilDateString"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Download Until Date String"
                .Description = "This property returns Download Until Date as string"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            sch.Add(pi)
            pi = Nothing

            ' File name is exposed on the item without a column of its own.
            pi = New Core.StringValuePropertyInfo()
            With CType(pi, Core.StringValuePropertyInfo)
                .Name = "FileName"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "File Name"
                .Description = "This transient property returns DCD File Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            sch.Add(pi)
            pi = Nothing

            ' Registering the schema is the last step, so it is only added once every property
            ' above has been attached.
            Me.Schemas.Add(sch)

        End Sub

#End Region

		''' <summary>
		''' Returns the item type's property descriptors by resolving its concrete type and calling
		''' that type's public static PropertyDescriptors, including one inherited through
		''' FlattenHierarchy. If no such method exists, it falls back to
		''' TypeDescriptor.GetProperties on that type.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim mi As System.Reflection.MethodInfo
			Dim interfaceType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailECDInfo))
			mi = interfaceType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(interfaceType)
			End If
			' The method is static, so it is invoked with no target instance and no arguments.
			Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function

    End Class
End Namespace
