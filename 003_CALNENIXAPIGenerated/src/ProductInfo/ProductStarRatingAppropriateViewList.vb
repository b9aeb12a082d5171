' Holds and fills a bindable collection of individual product star rating rows. InitializeClass
' records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema then maps the view's seven columns, with their
' required flags and ranges, so the base collection can load rows. Fill(ProductStarRatingId)
' narrows the base filter to a single rating before loading. Typed wrappers around Item, Add,
' AddNew, CreateNew and Remove expose the item interface. The shared PropertyDescriptors asks the
' resolved item type for its binding columns.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo
    ''' <summary>
    ''' A collection of Product Star Rating Appropriate View objects
    ''' </summary>
    <Serializable, Description("A collection of Product Star Rating Appropriate View objects"), _
     ComponentModel.Bindable(True), _
     ComponentModel.ListBindable(True) _
    > _
    Public Class ProductStarRatingAppropriateViewList
        Inherits BusinessObjectCollection
        Implements API.ProductInfo.IProductStarRatingAppropriateViewList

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
        ''' Initialize the ProductStarRatingAppropriateViewList object.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A caller-supplied name from the Name/ParentObject constructor is kept; this default
            ' applies only when the name is empty.
            If Name.Length = 0 Then
                Name = "ProductStarRatingAppropriateViewList"
            End If

            CALNENIXNamespace = NamespaceEnum.ProductInfo

            ' Both concrete types come from App's interface mapping, so the list and items take
            ' whatever types are registered for these interfaces.
            _ListInterface = GetType(API.ProductInfo.IProductStarRatingAppropriateViewList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.ProductInfo.IProductStarRatingAppropriateView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Friend Methods "

#End Region

#Region " Public Methods "

        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.ProductInfo.IProductStarRatingAppropriateView
            Get
                ' Out-of-range indexes give Nothing rather than an exception. For example, on an
                ' empty list, index 0 returns Nothing.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then Return CType(MyBase.Item(nIndex), API.ProductInfo.IProductStarRatingAppropriateView)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' This fill filters on the rating's own id, not on ProductId. The filter is reset, given
        ''' that single condition as a string, and then the base Fill loads the matching rows.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductStarRatingId As Long)

            Filter.Reset()
            Filter.Add("ProductStarRatingId", CStr(ProductStarRatingId))
            Fill()

        End Sub

        Public Overloads Function Add(ByVal Item As API.ProductInfo.IProductStarRatingAppropriateView) As Integer Implements API.ProductInfo.IProductStarRatingAppropriateViewList.Add
            MyBase.Add(Item)
            ' The returned index assumes the new element is last. For example, after adding to a
            ' list of five items, Count is 6 and 5 is returned.
            Return Me.Count - 1
        End Function

        Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IProductStarRatingAppropriateView
            Return MyBase.AddNew()
        End Function

        Public Shadows Function CreateNew() As API.ProductInfo.IProductStarRatingAppropriateView Implements API.ProductInfo.IProductStarRatingAppropriateViewList.CreateNew
            Dim oNewItem As IBusinessObject = MyBase.BaseCreateNew()
            ' The object is marked new before being returned; this is the difference from passing
            ' BaseCreateNew's result straight back.
            oNewItem.IsNewObjectFlag = True
            Return oNewItem
        End Function

        Public Overloads Sub Remove(ByVal Item As API.ProductInfo.IProductStarRatingAppropriateView)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema Initialization "

        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema
            Dim oLongMember As LongValuePropertyInfo
            Dim oIntegerMember As IntegerValuePropertyInfo
            Dim oStringMember As StringValuePropertyInfo
            Dim oDateMember As DateValuePropertyInfo

            oSchema = New Schema
            ' _ListInterface must already be set by InitializeClass, or FullName would be read on
            ' Nothing.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Product Star Rating Appropriate View"
            ' The table is a view, and DatabaseObjectType records this.
            oSchema.TableName = "PRODUCT_STAR_RATING_APPROPRIATE_VW"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            '  Column definitions
            oLongMember = New LongValuePropertyInfo()
            With oLongMember
                .Name = "ProductStarRatingId"
                .ColumnName = "PRODUCT_STAR_RATING_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Star Rating Id"
                .Description = "Product Star Rating Id"
                .IsValueType = True
                .IsRequired = True
                ' ProductStarRatingId alone carries a KeyPosition, so each row is keyed by the
                ' rating id, and ProductId is an ordinary column here.
                .KeyPosition = 1
                ' The key id is required, cannot be negative, and has at most twelve digits.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oLongMember)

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
                ' ProductId is required, and unlike the key column its lower bound allows negative
                ' values down to -999999999999.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oLongMember)

            oIntegerMember = New IntegerValuePropertyInfo()
            With oIntegerMember
                .Name = "StarRating"
                .ColumnName = "STAR_RATING"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Star Rating"
                .Description = "Star Rating"
                .IsValueType = True
                .IsRequired = True
                ' The star rating is a required integer limited to the range -9 to 9.
                .MinValue = -9
                .MaxValue = 9
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "decimal"
            End With
            oSchema.Add(oIntegerMember)

            oStringMember = New StringValuePropertyInfo()
            With oStringMember
                .Name = "ReviewerName"
                .ColumnName = "REVIEWER_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Reviewer Name"
                .Description = "Reviewer Name"
                .IsValueType = True
                ' The reviewer name is optional, with up to 8000 characters.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oStringMember)

            oDateMember = New DateValuePropertyInfo()
            With oDateMember
                .Name = "ReviewDate"
                .ColumnName = "REVIEW_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Review Date"
                .Description = "Review Date"
                .IsValueType = True
                ' The review date is required, and no minimum or maximum is set.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateMember)

            oStringMember = New StringValuePropertyInfo()
            With oStringMember
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .IsRequired = True
                ' Comments are required and limited to 2000 characters.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oStringMember)

            oStringMember = New StringValuePropertyInfo()
            With oStringMember
                .Name = "RatingTitle"
                .ColumnName = "RATING_TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Rating Title"
                .Description = "RatingTitle will be used in WSD to populate rating and review control data"
                .IsValueType = True
                .IsRequired = True
                ' The rating title is required and limited to 255 characters.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(oStringMember)

            '  Add the schema to the collection.
            Schemas.Add(oSchema)

        End Sub

#End Region

#Region " Shared Methods "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim oType As System.Type = App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductStarRatingAppropriateView))
            ' The search includes inherited public shared methods, so a mapped subclass of the
            ' item class still resolves its PropertyDescriptors.
            Dim oMethodInfo As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            If (oMethodInfo Is Nothing) Then
                ' Without that method, the fallback returns every property TypeDescriptor reports,
                ' with no Bindable filtering or sorting.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' The result is cast back to PropertyDescriptorCollection. For the item class
                ' above, it holds the seven bindable columns in their fixed order.
                Return CType(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class
End Namespace
