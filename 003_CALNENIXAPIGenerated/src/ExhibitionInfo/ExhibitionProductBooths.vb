Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ContainerInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.NoteInfo

Namespace ExhibitionInfo

	<System.Serializable(), _
	Description("A collection of ExhibitionProductBooth objects."), _
	ListBindable(True), _
	Bindable(True)> _
	Public Class ExhibitionProductBooths
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements IExhibitionProductBooths

#Region "   Shared Methods   "


#End Region

#Region "   Class Methods    "

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		'''   Create an instance of the object.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
			ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			If Name.Length = 0 Then
				Name = "ExhibitionProductBooths"
			End If
			CALNENIXNamespace = Enumerations.NamespaceEnum.ExhibitionInfo
			_ListInterface = GetType(IExhibitionProductBooths)
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IExhibitionProductBooth)
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IExhibitionProductBooth Implements IExhibitionProductBooths.Item
			Get
				If nIndex >= 0 And nIndex < Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), IExhibitionProductBooth)
				Else
					Return Nothing
				End If
			End Get
		End Property
		''' <summary>
		'''   Loads this object instance.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ExhibitionProductBoothId As Long) Implements IExhibitionProductBooths.Fill
			Filter.Reset()
			Filter.Add("ExhibitionProductBoothId", CStr(ExhibitionProductBoothId))
			Fill()
		End Sub

        Public Overloads Function Add(ByVal Item As IExhibitionProductBooth) As Integer Implements IExhibitionProductBooths.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Overloads Function AddNew() As IExhibitionProductBooth Implements IExhibitionProductBooths.AddNew
            Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IExhibitionProductBooth)
        End Function

        Public Shadows Function CreateNew() As IExhibitionProductBooth Implements IExhibitionProductBooths.CreateNew
            Dim newItem As IBusinessObject = CType(MyBase.BaseCreateNew(), IBusinessObject)
            newItem.IsNewObjectFlag = True
            Return CType(newItem, IExhibitionProductBooth)
        End Function

        Public Overloads Sub Remove(ByVal Item As IExhibitionProductBooth) Implements IExhibitionProductBooths.Remove
            MyBase.Remove(Item)
        End Sub


        Public Overridable Function ReplicateBooth(ByVal oBoothToReplicate As IExhibitionProductBooth, ByVal FromBoothNumber As Integer, ByVal ToBoothNumber As Integer, ByVal Interval As Integer, ByVal Prefix As String, ByVal Suffix As String) As Boolean Implements IExhibitionProductBooths.ReplicateBooth
            Throw New NotImplementedException(" ReplicateBooth is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetPrimaryLocation() As Boolean Implements IExhibitionProductBooths.SetPrimaryLocation
            Throw New NotImplementedException(" SetPrimaryLocation is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

		Protected Overrides Sub InitializeSchema()
			Dim objSchema As ISchema

			objSchema = New Schema

			objSchema.Name = _ListInterface.FullName
			objSchema.ItemCaption = "Exhibition Product Booth"
			objSchema.TableName = "XBT_PRODUCT_BOOTH"
			objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' DO NOT EDIT when regenerating this file.
			' Properties schemas for XBT_PRODUCT_BOOTH table.

			Dim prop00 As New LongValuePropertyInfo
			With prop00
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "NUMERIC_ID"
			End With
			objSchema.Add(prop00)

			Dim prop13 As New StringValuePropertyInfo
			With prop13
				.Name = "BoothNumber"
				.ColumnName = "BOOTH_NO"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Booth Number"
				.Description = "This value property displays the booth's number."
				.IsValueType = True
				.MaxLength = 6
				.Capitalization = Enumerations.CapitalizationRuleEnum.UCase
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "BOOTH_NUMBER"
			End With
			objSchema.Add(prop13)

			Dim prop14 As New LongValuePropertyInfo
			With prop14
				.Name = "BoothProductId"
				.ColumnName = "BOOTH_PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Booth Product ID"
				.Description = "This value property displays the booth's product ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "NUMERIC_ID"
				.IsAvailableforAdvancedSearch = True
			End With
			objSchema.Add(prop14)

			Dim prop19 As New DecimalValuePropertyInfo
			With prop19
				.Name = "Length"
				.ColumnName = "LENGTH"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Length"
				.Description = "This value property displays the booth's length."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999.99
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "numeric"
			End With
			objSchema.Add(prop19)

			Dim prop20 As New DecimalValuePropertyInfo
			With prop20
				.Name = "Width"
				.ColumnName = "WIDTH"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Width"
				.Description = "This value property displays the booth's width."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999.99
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "numeric"
			End With
			objSchema.Add(prop20)

			Dim prop21 As New DecimalValuePropertyInfo
			With prop21
				.Name = "AdjustmentSquareUnits"
				.ColumnName = "ADJUSTMENT_SQ_UNITS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Adjustment Square Units"
				.Description = "This value property displays the adjustment to the booth size in square units."
				.IsValueType = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 9999999.99
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "numeric"
			End With
			objSchema.Add(prop21)

			Dim prop22 As New DecimalValuePropertyInfo
			With prop22
				.Name = "SquareUnits"
				.ColumnName = "SQ_UNITS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Square Units"
				.Description = "This value property displays the square units."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999.99
				.MaxValue = 999999.99
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "numeric"
			End With
			objSchema.Add(prop22)

			Dim prop23 As New StringValuePropertyInfo
			With prop23
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Exhibitor ID"
				.Description = "This value property displays the exhibitor's customer ID."
				.IsValueType = True
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Enumerations.CapitalizationRuleEnum.UCase
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPad
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "CUSTOMER_ID"
			End With
			objSchema.Add(prop23)

			Dim prop24 As New IntegerValuePropertyInfo
			With prop24
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Sub ID"
				.Description = "This value property displays the exhibitor's subcustomer ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "SUB_SEQUENCE"
			End With
			objSchema.Add(prop24)

			Dim prop25 As New StringValuePropertyInfo
			With prop25
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Order Number"
				.Description = "This value property displays the order number."
				.IsValueType = True
				.MaxLength = 10
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPad
				.PaddingCharacter = "0"c
				.PaddingPrefix = "1"
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "ORDER_NO"
				.IsAvailableforAdvancedSearch = True
			End With
			objSchema.Add(prop25)

			Dim prop26 As New IntegerValuePropertyInfo
			With prop26
				.Name = "OrderLineNumber"
				.ColumnName = "ORDER_LINE_NO"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Line"
				.Description = "This value property displays the order line number."
				.IsValueType = True
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "SUB_SEQUENCE"
			End With
			objSchema.Add(prop26)

			Dim prop27 As New IntegerValuePropertyInfo
			With prop27
				.Name = "FreeBadges"
				.ColumnName = "FREE_BADGES"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Free Badges"
				.Description = "This value property displays the amount of free badges."
				.IsValueType = True
				.MinValue = -99999
				.MaxValue = 99999
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "COUNT_SMALL"
			End With
			objSchema.Add(prop27)

			Dim prop28 As New StringValuePropertyInfo
			With prop28
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UCase
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(prop28)

			Dim prop29 As New DateValuePropertyInfo
			With prop29
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "datetime"
			End With
			objSchema.Add(prop29)

			Dim prop30 As New StringValuePropertyInfo
			With prop30
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UCase
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(prop30)

			Dim prop31 As New DateValuePropertyInfo
			With prop31
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "datetime"
			End With
			objSchema.Add(prop31)

			Dim prop32 As New LongValuePropertyInfo
			With prop32
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "CONCURRENCY_ID"
			End With
			objSchema.Add(prop32)

			Dim prop33 As New BooleanValuePropertyInfo
			With prop33
				.Name = "BoothRateLinkFlag"
				.ColumnName = "BOOTH_RATE_LINK_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Link Booth Rate"
				.Description = "This value property allows for the setting of the Booth Rate Link flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "YES_NO"
			End With
			objSchema.Add(prop33)

			Dim prop34 As New StringValuePropertyInfo
			With prop34
				.Name = "Signage"
				.ColumnName = "SIGNAGE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Sign Name"
				.Description = "This value property displays the signage."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "FULL_NAME"
			End With
			objSchema.Add(prop34)

			Dim prop35 As New LongValuePropertyInfo
			With prop35
				.Name = "ExhibitionProductBoothId"
				.ColumnName = "XBT_PRODUCT_BOOTH_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Exhibition Booth ID"
				.Description = "This value property displays the exhibition booth ID."
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "NUMERIC_ID"
			End With
			objSchema.Add(prop35)

			Dim prop36 As New StringValuePropertyInfo
			With prop36
				.Name = "SortAs"
				.ColumnName = "SORT_AS"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Sort As"
				.Description = "Sort As is a value type property"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "varchar"
			End With
			objSchema.Add(prop36)

			Dim prop37 As New StringValuePropertyInfo
			With prop37
				.Name = "DirectoryName"
				.ColumnName = "DIRECTORY_NAME"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Directory Name"
				.Description = "This value property display the Directory Name."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "varchar"
			End With
			objSchema.Add(prop37)

			Dim prop38 As New StringValuePropertyInfo
			With prop38
				.Name = "DirectoryDescription"
				.ColumnName = "DIRECTORY_DESCRIPTION"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Directory Description"
				.Description = "This is a value property to store the Directory Comments"
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = Enumerations.AccessModifiers.None
				.TypeRef = "COMMENTS_LONG"
			End With
			objSchema.Add(prop38)

			Dim prop53 As New CodePropertyInfo
			With prop53
				.Name = "Location"
				.ColumnName = "LOCATION"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeType
				.Type = GetType(LocationList)
				.Caption = "Location"
				.Description = "This code property displays the Location code."
				.AccessModifier = Enumerations.AccessModifiers.None
				.Parameters.Add(New CodeParameter("ProductId", "PRODUCT_ID", True))
			End With
			objSchema.Add(prop53)

			Dim prop54 As New CodePropertyInfo
			With prop54
				.Name = "BoothTypeCode"
				.ColumnName = "BOOTH_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeType
				.Type = GetType(AppCode)
				.Caption = "Booth Type"
				.Description = "This code property displays the Booth Type code."
				.AccessModifier = Enumerations.AccessModifiers.None
				.Parameters.Add(New CodeParameter("Subsystem", "XBT", False))
				.Parameters.Add(New CodeParameter("Type", "BOOTH_TYPE", False))
			End With
			objSchema.Add(prop54)

			Dim prop56 As New CodePropertyInfo
			With prop56
				.Name = "BoothPricingCode"
				.ColumnName = "BOOTH_PRICING_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeType
				.Type = GetType(AppCode)
				.Caption = "Booth Pricing"
				.Description = "This code property displays the Booth Pricing code."
				.AccessModifier = Enumerations.AccessModifiers.None
				.Parameters.Add(New CodeParameter("Subsystem", "XBT", False))
				.Parameters.Add(New CodeParameter("Type", "BOOTH_PRICING", False))
			End With
			objSchema.Add(prop56)

			Dim prop59 As New ListPropertyInfo
			With prop59
				.Name = "Orders"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
				.PropertyType = Enumerations.PropertyTypeEnum.ListType
				.Caption = "Orders"
				.Description = "This list property displays the orders."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop59)

			Dim prop64 As New ListPropertyInfo
			With prop64
				.Name = "ExhibitorCustomer"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = Enumerations.PropertyTypeEnum.ListType
				.Caption = "Exhibitor Customers"
				.Description = "This list property displays information about the exhibitor."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop64)

			Dim prop67 As New ListPropertyInfo
			With prop67
				.Name = "CustomerInfo"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = Enumerations.PropertyTypeEnum.ListType
				.Caption = "Customer Information"
				.Description = "This list property displays information about the customer."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop67)

			Dim prop68 As New ListPropertyInfo
			With prop68
				.Name = "ProductInfo"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = Enumerations.PropertyTypeEnum.ListType
				.Caption = "Product Information"
				.Description = "This list property displays information about the product."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop68)

			Dim prop69 As New ListPropertyInfo
			With prop69
				.Name = "BoothRequests"
				.Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequest)
				.PropertyType = Enumerations.PropertyTypeEnum.ListType
				.Caption = "Booth Requests"
				.Description = "This list property displays the booth requests."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.Add(New RelationshipPair("BoothNumber", "BoothNumber", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.Add(New RelationshipPair("Location", "Location", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.AutoDelete = True
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop69)

			Dim prop70 As New ListPropertyInfo
			With prop70
				.Name = "BoothProductInfo"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = Enumerations.PropertyTypeEnum.ListType
				.Caption = "Booth Product Info"
				.Description = "This list property displays information about the booth product linked to booth product ID."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("BoothProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop70)

			Dim prop93 As New ListPropertyInfo
			With prop93
				.Name = "LocationInfo"
				.Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation)
				.PropertyType = Enumerations.PropertyTypeEnum.ListType
				.Caption = "Location Info"
				.Description = "This list property displays information about the location of the show."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.Add(New RelationshipPair("Location", "Location", True, Enumerations.ValuePropogationFlags.ChildGetsParent))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop93)

			Dim prop95 As New IntegerValuePropertyInfo
			With prop95
				.Name = "BoothStartNumber"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Booth Start Number"
				.Description = "This transient property displays the booth starting number."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop95)

			Dim prop96 As New IntegerValuePropertyInfo
			With prop96
				.Name = "BoothEndNumber"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Booth End Number"
				.Description = "This transient property displays the booth ending number."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop96)

			Dim prop99 As New ObjectValuePropertyInfo
			With prop99
				.Name = "ExhibitorCompetitors"
				.Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Exhibitor Competitors"
				.Description = "This transient property displays the exhibitor's competitor's. "
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop99)

			Dim prop101 As New ObjectValuePropertyInfo
			With prop101
				.Name = "ExhibitorFriends"
				.Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Exhibitor Friends"
				.Description = "This transient property displays the exhibitor's friends."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop101)

			Dim prop104 As New StringValuePropertyInfo
			With prop104
				.Name = "ExhibitorName"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Exhibitor Name"
				.Description = "This transient property displays the exhibitor's name."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop104)

			Dim prop106 As New ObjectValuePropertyInfo
			With prop106
				.Name = "ExhibitorCompetitorRelationships"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationships)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Exhibitor Competitor Relationships"
				.Description = "This transient property displays the exhibitor's competitor relationships"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop106)

			Dim prop110 As New ObjectValuePropertyInfo
			With prop110
				.Name = "ExhibitorFriendRelationships"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationships)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Exhibitor Friend Relationships"
				.Description = "This transient property displays the exhibitor's friends relationships"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.None
			End With
			objSchema.Add(prop110)


			Schemas.Add(objSchema)

		End Sub

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim oType As Type
			Dim propDescrCollection As System.ComponentModel.PropertyDescriptorCollection
			Dim mInfo As System.Reflection.MethodInfo

			oType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth))
			mInfo = oType.GetMethod("PropertyDescriptors", _
				System.Reflection.BindingFlags.Static Or _
				System.Reflection.BindingFlags.Public Or _
				System.Reflection.BindingFlags.FlattenHierarchy)
			If mInfo Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
			Else
				Return DirectCast(mInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class

End Namespace
