' Holds and fills a bindable collection of product star rating summary rows. InitializeClass
' records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema then describes the database view and its three
' columns so the base collection can load rows. Fill(ProductId) narrows the base filter to one
' product before loading. The typed Item, Add, AddNew, CreateNew and Remove members wrap the base
' collection so callers work with the item interface. The shared PropertyDescriptors resolves the
' item type and asks it for its binding columns.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo
    ''' <summary>
    ''' A collection of Product Star Rating Appropriate Summary View objects
    ''' </summary>
    <Serializable, Description("A collection of Product Star Rating Appropriate Summary View objects"), _
     ComponentModel.Bindable(True), _
     ComponentModel.ListBindable(True) _
    > _
    Public Class ProductStarRatingAppropriateSummaryViewList
        Inherits BusinessObjectCollection
        Implements API.ProductInfo.IProductStarRatingAppropriateSummaryViewList

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialization Methods "

        ''' <summary>
        ''' Initialize the ProductStarRatingAppropriateSummaryViewList object.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A name given through the Name/ParentObject constructor is kept; the class name is
            ' only a default for an empty name.
            If Name.Length = 0 Then
                Name = "ProductStarRatingAppropriateSummaryViewList"
            End If

            CALNENIXNamespace = NamespaceEnum.ProductInfo

            ' The concrete list and item types are not fixed here but resolved from the
            ' interfaces, so whatever type App maps each interface to is used.
            _ListInterface = GetType(API.ProductInfo.IProductStarRatingAppropriateSummaryViewList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.ProductInfo.IProductStarRatingAppropriateSummaryView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Friend Methods "

#End Region

#Region " Public Methods "

        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.ProductInfo.IProductStarRatingAppropriateSummaryView
            Get
                ' Out-of-range indexes return Nothing instead of throwing. For example, with three
                ' items, index 2 returns the last one, while 3 or -1 return Nothing.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then Return CType(MyBase.Item(nIndex), API.ProductInfo.IProductStarRatingAppropriateSummaryView)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The filter is reset and given only the ProductId condition before the base Fill runs.
        ''' The id is passed in its string form, so 42 becomes "42".
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductId As Long)

            Filter.Reset()
            Filter.Add("ProductId", CStr(ProductId))
            Fill()

        End Sub

        Public Overloads Function Add(ByVal Item As API.ProductInfo.IProductStarRatingAppropriateSummaryView) As Integer Implements API.ProductInfo.IProductStarRatingAppropriateSummaryViewList.Add
            MyBase.Add(Item)
            ' The result is the position of the last element after the add. For example, a list of
            ' two items reports 2 after one more is added.
            Return Me.Count - 1
        End Function

        Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IProductStarRatingAppropriateSummaryView
            Return MyBase.AddNew()
        End Function

        Public Shadows Function CreateNew() As API.ProductInfo.IProductStarRatingAppropriateSummaryView Implements API.ProductInfo.IProductStarRatingAppropriateSummaryViewList.CreateNew
            Dim oNewItem As IBusinessObject = MyBase.BaseCreateNew()
            ' The object from BaseCreateNew is flagged as new before it is handed back as the item
            ' interface.
            oNewItem.IsNewObjectFlag = True
            Return oNewItem
        End Function

        Public Overloads Sub Remove(ByVal Item As API.ProductInfo.IProductStarRatingAppropriateSummaryView)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema Initialization "

        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema
            Dim oLongMember As LongValuePropertyInfo
            Dim oIntegerMember As IntegerValuePropertyInfo
            Dim oDecimalMember As DecimalValuePropertyInfo

            oSchema = New Schema
            ' The schema name reads _ListInterface, which InitializeClass sets; if this ran before
            ' that, the FullName access would fail on Nothing.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Product Star Rating Appropriate Summary View"
            ' The schema points at a view, and the DatabaseObjectType is set to match.
            oSchema.TableName = "PRODUCT_STAR_RATING_APPROPRIATE_SUMMARY_VW"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            '  Column definitions
            oLongMember = New LongValuePropertyInfo()
            With oLongMember
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .IsRequired = True
                ' ProductId is the only column with a KeyPosition, so it alone forms the row key
                ' of this view.
                .KeyPosition = 1
                .MinValue = 0
                ' A required, non-negative id of up to twelve digits.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oLongMember)

            oIntegerMember = New IntegerValuePropertyInfo()
            With oIntegerMember
                .Name = "TotalReviews"
                .ColumnName = "TOTAL_REVIEWS"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Total Reviews"
                .Description = "Total Reviews"
                .IsValueType = True
                ' The review count is allowed from -99999 to 99999.
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "int"
            End With
            oSchema.Add(oIntegerMember)

            oDecimalMember = New DecimalValuePropertyInfo()
            With oDecimalMember
                .Name = "AverageStars"
                .ColumnName = "AVERAGE_STARS"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Average Stars"
                .Description = "Average Stars"
                .IsValueType = True
                ' The average is bounded by the 1 to 5 range set here.
                .MinValue = 1D
                .MaxValue = 5D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "decimal"
            End With
            oSchema.Add(oDecimalMember)

            '  Add the schema to the collection.
            Schemas.Add(oSchema)

        End Sub

#End Region

#Region " Shared Methods "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim oType As System.Type = App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductStarRatingAppropriateSummaryView))
            ' FlattenHierarchy lets GetMethod also find a public shared PropertyDescriptors that
            ' the mapped type inherits from the item class rather than declares itself.
            Dim oMethodInfo As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            If (oMethodInfo Is Nothing) Then
                ' When no such method exists, the type's properties are returned as TypeDescriptor
                ' reports them, with no Bindable filter and no fixed order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' The method is shared, so it is invoked with no instance and no arguments.
                Return CType(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class
End Namespace
