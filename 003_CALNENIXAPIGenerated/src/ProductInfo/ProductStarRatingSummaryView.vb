' Defines a read-only business object over the PRODUCT_STAR_RATING_SUMMARY_VW database view and a
' typed collection of those objects. The collection's InitializeClass resolves the concrete list
' and item types from their API interfaces through App.GetAPITypeForInterface, and
' InitializeSchema then builds the property-to-column map for the view. Fill(ProductId) replaces
' any earlier filter with a single ProductId condition before running the base Fill. Each item
' reads its values by property name through the inherited Getter, so the names in the schema, the
' item properties and the descriptor sort list must stay identical. Both classes expose a shared
' PropertyDescriptors function for data binding, and the list version defers to the item type's
' version when one can be found.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core

Namespace ProductInfo
''' <summary>
''' Serializable together with the SerializationInfo constructor lets the list take part in .NET
''' serialization, and ListBindable and Bindable mark it as a bindable list for designers and grids.
''' </summary>
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
<ComponentModel.Description("A collection of Product Star Rating Summary View objects")> _
Public Class ProductStarRatingSummaryViewList
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Takes the organization and organization unit identifiers as strings; the schema below limits
  ''' both ORG_ID and ORG_UNIT_ID to 8 uppercase characters.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

	''' <summary>
	''' Creates the list under a parent business object with a given name. If Name is already
	''' non-empty when InitializeClass runs, that name is kept instead of the default.
	''' </summary>
	Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor that the Serializable attribute relies on; it only forwards the
	''' stored state to the base collection.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " BT Code "
  ''' <summary>
  ''' Sets the default name only when Name is empty, then records the namespace and the list and
  ''' item interfaces. The concrete list and item types come from App.GetAPITypeForInterface rather
  ''' than being fixed to the classes in this file. InitializeSchema reads _ListInterface, so these
  ''' fields must be set before the schema is built.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then Name = "ProductStarRatingSummaryViewList"
    CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
    _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList)
    _ListType = App.GetAPITypeForInterface(_ListInterface)

    _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductStarRatingSummaryView)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)

  End Sub


  ''' <summary>
  ''' Shadows the untyped base indexer with one that returns the item interface. An out-of-range
  ''' index returns Nothing instead of throwing: with 3 items, Item(3) and Item(-1) both give
  ''' Nothing, and Item(2) returns the last item.
  ''' </summary>
  Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList.Item
    Get
      If nIndex >= 0 And nIndex < Items.Count Then
        Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductStarRatingSummaryView)
      End If
      Return Nothing
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Filter.Reset drops criteria left by earlier calls, so only the ProductId condition applies.
  ''' The Long is stored as text (ProductId 1234 becomes "1234") before the parameterless base Fill
  ''' runs.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ProductId As Long) Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList.Fill
    Filter.Reset()
    Filter.Add("ProductId", CStr(ProductId))
    Call Fill()
  End Sub

  ''' <summary>
  ''' Reports the new item's position as Count - 1, which holds only because the base Add appends at
  ''' the end. Adding to a list of 4 items returns 4.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView) As Integer Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList.Add
    MyBase.Add(Item)
    Return Count - 1
  End Function

	''' <summary>
	''' Delegates creation to the base AddNew and casts the result to the item interface.
	''' </summary>
	Public Function AddNew() As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList.AddNew
		Return CType(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductStarRatingSummaryView)
	End Function

	''' <summary>
	''' Unlike AddNew, this path builds the object through BaseCreateNew and sets IsNewObjectFlag
	''' itself before returning the typed object.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList.CreateNew
		Dim obj As IBusinessObject = BaseCreateNew()
    obj.IsNewObjectFlag = True
    Return CType(obj, CALNENIX.API.ProductInfo.IProductStarRatingSummaryView)
  End Function

  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView) Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryViewList.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

  ''' <summary>
  ''' Builds the schema for the view. Schema.Name is taken from _ListInterface.FullName, so this
  ''' depends on InitializeClass having already set _ListInterface. DatabaseObjectType View marks
  ''' the source as a view rather than a table.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim Schema As ISchema

    Schema = New CALNENIX.API.Core.Schema()
    Schema.Name = _ListInterface.FullName
    Schema.ItemCaption = "Product Star Rating Summary View"
    Schema.TableName = "PRODUCT_STAR_RATING_SUMMARY_VW"
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View


    ' Each property info pairs a property Name with a view ColumnName. The Name must match the
    ' string the item class passes to Getter and the entry in the item's descriptor sort list.
    Dim OrganizationIdProperty As New StringValuePropertyInfo()
    With OrganizationIdProperty
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Organization Id"
      .Description = "Organization Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      ' Uppercase capitalization applies to both organization columns, which share the ORG TypeRef
      ' and the 8-character limit.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    Schema.Add(OrganizationIdProperty)

    Dim OrganizationUnitIdProperty As New StringValuePropertyInfo()
    With OrganizationUnitIdProperty
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Organization Unit Id"
      .Description = "Organization Unit Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    Schema.Add(OrganizationUnitIdProperty)

    Dim ProductIdProperty As New LongValuePropertyInfo()
    With ProductIdProperty
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      .Type = GetType(Long)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Product Id"
      .Description = "Product Id"
      .IsValueType = True
      .IsRequired = True
      ' KeyPosition 1 makes ProductId the only key column declared for the view. Its range is 0 to
      ' 999999999999, which is twelve nines.
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(ProductIdProperty)

    ' ProductCode and ParentProduct share the PRODUCT_CODE TypeRef and a 24-character limit, and
    ' both are required.
    Dim ProductCodeProperty As New StringValuePropertyInfo()
    With ProductCodeProperty
      .Name = "ProductCode"
      .ColumnName = "PRODUCT_CODE"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Product"
      .Description = "Product"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 24
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "PRODUCT_CODE"
    End With
    Schema.Add(ProductCodeProperty)

    Dim ParentProductProperty As New StringValuePropertyInfo()
    With ParentProductProperty
      .Name = "ParentProduct"
      .ColumnName = "PARENT_PRODUCT"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Parent Product"
      .Description = "Parent Product"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 24
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "PRODUCT_CODE"
    End With
    Schema.Add(ParentProductProperty)

    ' Subsystem is limited to 4 characters and forced to uppercase, unlike the product code
    ' columns.
    Dim SubsystemProperty As New StringValuePropertyInfo()
    With SubsystemProperty
      .Name = "Subsystem"
      .ColumnName = "SUBSYSTEM"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Subsystem"
      .Description = "Subsystem"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 4
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "SUBSYSTEM_CODE"
    End With
    Schema.Add(SubsystemProperty)

    ' ShortName allows up to 500 characters, the longest text column in this schema.
    Dim ShortNameProperty As New StringValuePropertyInfo()
    With ShortNameProperty
      .Name = "ShortName"
      .ColumnName = "SHORT_NAME"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Short Name"
      .Description = "Short Name"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 500
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
    End With
    Schema.Add(ShortNameProperty)

    ' The three flags are not marked required and default to True, all with the YES_NO TypeRef.
    Dim AvailableToOrdersFlagProperty As New BooleanValuePropertyInfo()
    With AvailableToOrdersFlagProperty
      .Name = "AvailableToOrdersFlag"
      .ColumnName = "AVAILABLE_TO_ORDERS_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Available To Orders"
      .Description = "Available To Orders"
      .IsValueType = True
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(AvailableToOrdersFlagProperty)

    Dim ActiveFlagProperty As New BooleanValuePropertyInfo()
    With ActiveFlagProperty
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Active"
      .Description = "Active"
      .IsValueType = True
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(ActiveFlagProperty)

    Dim EcommerceFlagProperty As New BooleanValuePropertyInfo()
    With EcommerceFlagProperty
      .Name = "EcommerceFlag"
      .ColumnName = "ECOMMERCE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Ecommerce"
      .Description = "Ecommerce"
      .IsValueType = True
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    Schema.Add(EcommerceFlagProperty)

    ' EcommerceBeginDate is required; EcommerceEndDate below is declared without IsRequired.
    Dim EcommerceBeginDateProperty As New DateValuePropertyInfo()
    With EcommerceBeginDateProperty
      .Name = "EcommerceBeginDate"
      .ColumnName = "ECOMMERCE_BEGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Ecommerce Begin Date"
      .Description = "Ecommerce Begin Date"
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    Schema.Add(EcommerceBeginDateProperty)

    Dim EcommerceEndDateProperty As New DateValuePropertyInfo()
    With EcommerceEndDateProperty
      .Name = "EcommerceEndDate"
      .ColumnName = "ECOMMERCE_END_DATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Ecommerce End Date"
      .Description = "Ecommerce End Date"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    Schema.Add(EcommerceEndDateProperty)

    ' TotalReviews is bounded from 0 to 99999.
    Dim TotalReviewsProperty As New IntegerValuePropertyInfo()
    With TotalReviewsProperty
      .Name = "TotalReviews"
      .ColumnName = "TOTAL_REVIEWS"
      .Type = GetType(Integer)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Total Reviews"
      .Description = "Total Reviews"
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 99999
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "int"
    End With
    Schema.Add(TotalReviewsProperty)

    ' AverageStars is bounded from 1 to 5, while TotalReviews allows 0, so the two ranges differ
    ' at the low end.
    Dim AverageStarsProperty As New DecimalValuePropertyInfo()
    With AverageStarsProperty
      .Name = "AverageStars"
      .ColumnName = "AVERAGE_STARS"
      .Type = GetType(Decimal)
      .PropertyType = Enumerations.PropertyTypeEnum.Standard
      .Caption = "Average Stars"
      .Description = "Average Stars"
      .IsValueType = True
      .MinValue = 1
      .MaxValue = 5
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "decimal"
    End With
    Schema.Add(AverageStarsProperty)

    ' A Code-type property typed as AppCode rather than a plain value. It passes "ORD" and
    ' "PRODUCT_STATUS" as its Subsystem and Type code parameters. The item class reads it both as
    ' ICode and as a string.
    Dim ProductStatusCodeProperty As New CodePropertyInfo()
    With ProductStatusCodeProperty
      .Name = "ProductStatusCode"
      .ColumnName = "PRODUCT_STATUS_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Product Status"
      .Description = "Product Status"
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      .Parameters.Add(New CodeParameter("Type", "PRODUCT_STATUS", False))
    End With
    Schema.Add(ProductStatusCodeProperty)

    ' The schema is added to Schemas only after all fifteen properties have been attached to it.
    Schemas.Add(Schema)

  End Sub

#Region " Dynamic PropertyDescriptor Collection "

	''' <summary>
	''' Shared, so it can be used without an instance. It resolves the item type from its interface,
	''' then looks for a public static PropertyDescriptors method, including inherited ones through
	''' FlattenHierarchy, and invokes it with no arguments. If no such method exists, it falls back
	''' to the plain TypeDescriptor properties of that type.
	''' </summary>
	Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		Dim mi As System.Reflection.MethodInfo
		Dim itemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductStarRatingSummaryView))

		mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		If mi Is Nothing Then
			Return ComponentModel.TypeDescriptor.GetProperties(itemType)
		End If

		Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)

	End Function

#End Region

End Class

''' <summary>
''' Serializable read-only row of the star rating summary view. Every property reads its value by
''' schema name through the inherited Getter and converts it to its declared type.
''' </summary>
<Serializable(), ComponentModel.Description("Product Star Rating Summary View")> _
Public Class ProductStarRatingSummaryView
  Inherits BusinessObject
  Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

	Public Sub New(Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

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

#Region " BTCode "

  ''' <summary>
  ''' Ties each item back to the list class that defines its schema.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As Type
    Get
      Return GetType(ProductStarRatingSummaryViewList)
    End Get
  End Property

	''' <summary>
	''' Getter is keyed by the schema property Name, not by the column name, so "OrganizationId"
	''' here pairs with column ORG_ID.
	''' </summary>
	Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.OrganizationId
    Get
      Return CStr(Getter("OrganizationId"))
    End Get
  End Property

  Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.OrganizationUnitId
    Get
      Return CStr(Getter("OrganizationUnitId"))
    End Get
  End Property

  ''' <summary>
  ''' CLng converts the stored value to the Long ProductId, whose schema range is 0 to 999999999999.
  ''' </summary>
  Public Overridable ReadOnly Property ProductId As Long Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.ProductId
    Get
      Return CLng(Getter("ProductId"))
    End Get
  End Property
  Public Overridable ReadOnly Property ProductCode As String Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.ProductCode
    Get
      Return CStr(Getter("ProductCode"))
    End Get
  End Property

  Public Overridable ReadOnly Property ParentProduct As String Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.ParentProduct
    Get
      Return CStr(Getter("ParentProduct"))
    End Get
  End Property

  Public Overridable ReadOnly Property Subsystem As String Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.Subsystem
    Get
      Return CStr(Getter("Subsystem"))
    End Get
  End Property

  Public Overridable ReadOnly Property ShortName As String Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.ShortName
    Get
      Return CStr(Getter("ShortName"))
    End Get
  End Property

  ''' <summary>
  ''' Returns the code property as the ICode interface, cast from whatever object Getter holds for
  ''' ProductStatusCode.
  ''' </summary>
  Public Overridable ReadOnly Property ProductStatusCode As ICode Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.ProductStatusCode
    Get
      Return CType(Getter("ProductStatusCode"), ICode)
    End Get
  End Property

  ''' <summary>
  ''' Reads the same ProductStatusCode property but passes True as the second Getter argument and
  ''' converts the result with CStr. Unlike its neighbours, this property is not Overridable.
  ''' </summary>
  Public ReadOnly Property ProductStatusCodeString As String Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.ProductStatusCodeString
    Get
      Return CStr(Getter("ProductStatusCode", True))
    End Get
  End Property
  Public Overridable ReadOnly Property AvailableToOrdersFlag As Boolean Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.AvailableToOrdersFlag
    Get
      Return CBool(Getter("AvailableToOrdersFlag"))
    End Get
  End Property

  Public Overridable ReadOnly Property ActiveFlag As Boolean Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.ActiveFlag
    Get
      Return CBool(Getter("ActiveFlag"))
    End Get
  End Property
  Public Overridable ReadOnly Property EcommerceFlag As Boolean Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.EcommerceFlag
    Get
      Return CBool(Getter("EcommerceFlag"))
    End Get
  End Property

  ''' <summary>
  ''' CDate converts the stored value for both e-commerce dates, including the end date that the
  ''' schema does not require.
  ''' </summary>
  Public Overridable ReadOnly Property EcommerceBeginDate As Date Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.EcommerceBeginDate
    Get
      Return CDate(Getter("EcommerceBeginDate"))
    End Get
  End Property

  Public Overridable ReadOnly Property EcommerceEndDate As Date Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.EcommerceEndDate
    Get
      Return CDate(Getter("EcommerceEndDate"))
    End Get
  End Property

  Public Overridable ReadOnly Property TotalReviews As Integer Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.TotalReviews
    Get
      Return CInt(Getter("TotalReviews"))
    End Get
  End Property

  ''' <summary>
  ''' CDec returns the average as a Decimal, whose schema range is 1 to 5.
  ''' </summary>
  Public Overridable ReadOnly Property AverageStars As Decimal Implements CALNENIX.API.ProductInfo.IProductStarRatingSummaryView.AverageStars
    Get
      Return CDec(Getter("AverageStars"))
    End Get
  End Property

#End Region

#Region " Dynamic PropertyDescriptor Collection "

	''' <summary>
	''' Dim cols(14) declares an upper bound of 14, giving 15 slots, one for each property name
	''' below. Adding a property means adding its name here and raising the bound.
	''' </summary>
	Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		Dim cols(14) As String
		Dim attrs(0) As Attribute

		cols(0) = "OrganizationId"
		cols(1) = "OrganizationUnitId"
		cols(2) = "ProductId"
		cols(3) = "ProductCode"
		cols(4) = "ParentProduct"
		cols(5) = "Subsystem"
		cols(6) = "ShortName"
		cols(7) = "ProductStatusCode"
		cols(8) = "AvailableToOrdersFlag"
		cols(9) = "ActiveFlag"
		cols(10) = "EcommerceFlag"
		cols(11) = "EcommerceBeginDate"
		cols(12) = "EcommerceEndDate"
		cols(13) = "TotalReviews"
		cols(14) = "AverageStars"

		' Only descriptors carrying Bindable(True) are requested from App.TypeCache, for whichever
		' concrete type is registered for the item interface.
		attrs(0) = New System.ComponentModel.BindableAttribute(True)
		Dim pdc As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductStarRatingSummaryView)), attrs)

		' Sort(cols) orders the collection by this name array, so the listed properties appear in
		' this order, starting with OrganizationId and ending with AverageStars.
		Return pdc.Sort(cols)

	End Function

#End Region


End Class

End Namespace
