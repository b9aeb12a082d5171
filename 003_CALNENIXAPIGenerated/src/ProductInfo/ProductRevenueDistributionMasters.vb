' Holds a typed, data-bindable list of product revenue distribution master records on top of
' BusinessObjectCollection. InitializeClass names the list and resolves the concrete list and item
' types from their interfaces through [Global].App. InitializeSchema describes the backing table:
' a three-part key, audit and concurrency columns, a distribution-method code and four
' relationships to other collections. The three-argument Fill turns a key into filter entries and
' hands loading to the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap
' the base members with a cast to IProductRevenueDistributionMaster.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations

Namespace ProductInfo

    ''' <summary>
    ''' Serializable lets the collection be serialized, and Bindable with ListBindable(True) lets
    ''' designers and data-binding code treat it as a bindable list.
    ''' </summary>
    <Serializable(),
     Bindable(True),
     System.ComponentModel.ListBindable(True),
     Description("A collection of Product Revenue Distribution Master objects")>
    Public Class ProductRevenueDistributionMasters
        Inherits BusinessObjectCollection
        Implements IProductRevenueDistributionMasters

#Region "Constructors"
        ''' <summary>
        ''' Builds an empty collection; all setup is left to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit identifiers straight to the base constructor, which
        ''' decides how they are used.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A Name given here is kept, because InitializeClass only assigns the default name when
        ''' Name has zero length.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The signature matches what the serialization runtime looks for when it rebuilds an
        ''' instance of a Serializable type.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' This constructor is used during 
            ' Remoting object marshalling

            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the list's metadata. The two interface fields must be assigned before their
        ''' concrete types are looked up, because each lookup reads the interface assigned just
        ''' above it.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default applies only when Name is empty, so a name passed through the
            ' Name/ParentObject constructor is not overwritten.
            If Me.Name.Length = 0 Then Me.Name = "ProductRevenueDistributionMasters"
            CALNENIXNamespace = NamespaceEnum.ProductInfo
            _ListInterface = GetType(IProductRevenueDistributionMasters)
            ' GetAPITypeForInterface maps the interface to the class registered for it.
            ' InitializeSchema later reads _ListInterface.FullName, so it relies on this field
            ' already being set.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IProductRevenueDistributionMaster)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region

#Region " Public Properties / Methods "

        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing. For example, with 3 items,
        ''' indexes 0 to 2 return items, while -1 or 3 return Nothing. The non-short-circuit And
        ''' evaluates both bounds, which does no harm here.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IProductRevenueDistributionMaster Implements IProductRevenueDistributionMasters.Item
            Get
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    Return CType(MyBase.Item(nIndex), IProductRevenueDistributionMaster)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The three arguments are the three key columns in KeyPosition order. Reset clears any
        ''' criteria left from an earlier load, so filters do not pile up across calls. Each value
        ''' is turned into text with CStr before it is added. For example, ProductId 42 and
        ''' LinkedProductId 0 become "42" and "0", and the date is written in CStr's format for
        ''' DateTime.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ProductId As Long,
                                              EffectiveBeginDate As DateTime,
                                              LinkedProductId As Long) Implements IProductRevenueDistributionMasters.Fill
            Me.Filter.Reset()
            Me.Filter.Add("ProductId", CStr(ProductId))
            Me.Filter.Add("EffectiveBeginDate", CStr(EffectiveBeginDate))
            Me.Filter.Add("LinkedProductId", CStr(LinkedProductId))
            Me.Fill()
        End Sub

        ''' <summary>
        ''' The returned index is Count - 1 after the base Add. This is correct only when the base
        ''' Add appends at the end. For example, a list holding 2 items returns 2.
        ''' </summary>
        Public Shadows Function Add(Item As IProductRevenueDistributionMaster) As Integer Implements IProductRevenueDistributionMasters.Add
            MyBase.Add(Item)
            Return MyBase.Count - 1
        End Function

        ''' <summary>
        ''' The cast succeeds only if the base AddNew creates an instance of the item type resolved
        ''' in InitializeClass.
        ''' </summary>
        Public Shadows Function AddNew() As IProductRevenueDistributionMaster Implements IProductRevenueDistributionMasters.AddNew
            Return CType(MyBase.AddNew(), IProductRevenueDistributionMaster)
        End Function

        ''' <summary>
        ''' Builds the item through BaseCreateNew, not AddNew, and sets IsNewObjectFlag to True
        ''' before returning it, so callers receive an object already marked as new.
        ''' </summary>
        Public Shadows Function CreateNew() As IProductRevenueDistributionMaster Implements IProductRevenueDistributionMasters.CreateNew
            Dim Item As IBusinessObject

            Item = MyBase.BaseCreateNew
            Item.IsNewObjectFlag = True
            Return CType(Item, IProductRevenueDistributionMaster)
        End Function

        ''' <summary>
        ''' Shadows the base Remove so that callers of the interface pass a typed item, then
        ''' delegates to the base.
        ''' </summary>
        Public Shadows Sub Remove(Item As IProductRevenueDistributionMaster) Implements IProductRevenueDistributionMasters.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema Definition "
        ''' <summary>
        ''' Builds one Schema that maps each property to its column, type, limits and relationships,
        ''' and registers it in Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Schema
            Dim Prop_PRDM_CREATE_US As New StringValuePropertyInfo
            Dim Prop_PRDM_CREATE_DT As New DateValuePropertyInfo
            Dim Prop_PRDM_MODFY_US As New StringValuePropertyInfo
            Dim Prop_PRDM_MODFY_DT As New DateValuePropertyInfo
            Dim Prop_PRDM_CNCRNCY_ID As New LongValuePropertyInfo
            Dim Prop_PRDM_DSTRBTN_MTHD_C As New CodePropertyInfo
            Dim Prop_PRDM_END_DT As New DateValuePropertyInfo
            Dim Prop_PRDM_LINKED_PRD_ID As New LongValuePropertyInfo
            Dim Prop_PRDM_PRD_BEGIN_DT As New DateValuePropertyInfo
            Dim Prop_PRDM_PRD_ID As New LongValuePropertyInfo
            Dim Prop_RevenueAccounts As New ListPropertyInfo
            Dim Prop_LinkedProduct As New ListPropertyInfo
            Dim Prop_ProductInfo As New ListPropertyInfo
            Dim Prop_OrdersForAccount As New ListPropertyInfo

            ' The schema takes its name from the list interface's full name, so it is tied to the
            ' _ListInterface value set in InitializeClass.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Product Revenue Distribution Master"
            Schema.TableName = "PRODUCT_REVENUE_DISTRIBUTION_MASTER"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' KeyPosition 1, 2 and 3 on ProductId, EffectiveBeginDate and LinkedProductId form the
            ' composite key. The three-argument Fill filters on these same three fields.
            With Prop_PRDM_PRD_ID
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Product Id"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                ' Allows up to twelve digits in either direction, from -999999999999 to
                ' 999999999999.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(Prop_PRDM_PRD_ID)

            With Prop_PRDM_PRD_BEGIN_DT
                .Name = "EffectiveBeginDate"
                .ColumnName = "EFFECTIVE_BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Begin Date"
                .Description = "This value property displays the effective begin date."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .AccessModifier = AccessModifiers.All
                .TypeRef = "datetime"
            End With
            Schema.Add(Prop_PRDM_PRD_BEGIN_DT)

            ' This key part is required and has a minimum and default of 0. Unlike ProductId, it
            ' cannot be negative, and a new record starts with 0 until it is set.
            With Prop_PRDM_LINKED_PRD_ID
                .Name = "LinkedProductId"
                .ColumnName = "LINKED_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Linked Product Id"
                .Description = "This value property displays the linked product ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(Prop_PRDM_LINKED_PRD_ID)

            ' The end date is neither required nor part of the key, so records can have no end
            ' date.
            With Prop_PRDM_END_DT
                .Name = "EffectiveEndDate"
                .ColumnName = "EFFECTIVE_END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "End Date"
                .Description = "This value property displays the effective end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.All
                .TypeRef = "datetime"
            End With
            Schema.Add(Prop_PRDM_END_DT)

            ' Required creator identifier, limited to 20 characters and marked for uppercase
            ' capitalization.
            With Prop_PRDM_CREATE_US
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.All
                .TypeRef = "USER_ID"
            End With
            Schema.Add(Prop_PRDM_CREATE_US)

            With Prop_PRDM_CREATE_DT
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' The default is evaluated once, when the schema is built. It takes the server's
                ' date with the time dropped, so it is the date at schema setup, not at record
                ' creation.
                .DefaultValue = [Global].App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.All
                .TypeRef = "datetime"
            End With
            Schema.Add(Prop_PRDM_CREATE_DT)

            With Prop_PRDM_MODFY_US
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.All
                .TypeRef = "USER_ID"
            End With
            Schema.Add(Prop_PRDM_MODFY_US)

            With Prop_PRDM_MODFY_DT
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.All
                .TypeRef = "datetime"
            End With
            Schema.Add(Prop_PRDM_MODFY_DT)

            ' Required, with a default of 0 and the same twelve-digit range as ProductId.
            With Prop_PRDM_CNCRNCY_ID
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.All
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(Prop_PRDM_CNCRNCY_ID)

            ' The values are AppCode entries, and the CodeParameter restricts them to the
            ' DISTRIBUTION_METHOD code type.
            With Prop_PRDM_DSTRBTN_MTHD_C
                .Name = "DistributionMethodCode"
                .ColumnName = "DISTRIBUTION_METHOD_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Distribution Method Code"
                .Description = "This code property displays the Distribution Method code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.All
                .Parameters.Add(New CodeParameter("Type", "DISTRIBUTION_METHOD", False))
            End With
            Schema.Add(Prop_PRDM_DSTRBTN_MTHD_C)

            ' Dependent child list of revenue distributions. All five pairs match properties with
            ' the same name on both sides: the three key fields are flagged True, while end date
            ' and method code are flagged False. Every pair carries the Cascade propagation flag,
            ' unlike the reference relationships below.
            With Prop_RevenueAccounts
                .Name = "RevenueAccounts"
                .Type = GetType(IProductRevenueDistributions)
                .PropertyType = PropertyTypeEnum.ListValue
                .Caption = "Revenue Accounts"
                .Description = "This list property displays the different revenue accounts."
                .IsValueType = False

                With .Relationship
                    .TargetCollectionInterface = GetType(IProductRevenueDistributions)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Cascade))
                    .Add(New RelationshipPair("EffectiveBeginDate", "EffectiveBeginDate", True, ValuePropogationFlags.Cascade))
                    .Add(New RelationshipPair("LinkedProductId", "LinkedProductId", True, ValuePropogationFlags.Cascade))
                    .Add(New RelationshipPair("EffectiveEndDate", "EffectiveEndDate", False, ValuePropogationFlags.Cascade))
                    .Add(New RelationshipPair("DistributionMethodCode", "DistributionMethodCode", False, ValuePropogationFlags.Cascade))
                    .RelationshipType = RelationshipTypeEnum.Dependent
                End With
                .AccessModifier = AccessModifiers.All
            End With
            Schema.Add(Prop_RevenueAccounts)

            ' Resolves a single product by matching this record's LinkedProductId to the product's
            ' ProductId, with MaxOccurs 1. The Type is the item interface IProduct while the
            ' target is the IProducts collection. Only this pair carries the Forward propagation
            ' flag.
            With Prop_LinkedProduct
                .Name = "LinkedProduct"
                .Type = GetType(IProduct)
                .PropertyType = PropertyTypeEnum.ListValue
                .Caption = "LinkedProduct"
                .Description = "This list property displays the linked product."
                .IsValueType = False

                With .Relationship
                    .TargetCollectionInterface = GetType(IProducts)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("LinkedProductId", "ProductId", True, ValuePropogationFlags.Forward))
                    .RelationshipType = RelationshipTypeEnum.SoftReference
                End With
                .AccessModifier = AccessModifiers.All
            End With
            Schema.Add(Prop_LinkedProduct)

            ' Same shape as LinkedProduct, but it joins on ProductId and gives the pair no
            ' propagation flag.
            With Prop_ProductInfo
                .Name = "ProductInfo"
                .Type = GetType(IProduct)
                .PropertyType = PropertyTypeEnum.ListValue
                .Caption = "ProductInfo"
                .Description = "This list property displays information about the product."
                .IsValueType = False

                With .Relationship
                    .TargetCollectionInterface = GetType(IProducts)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("ProductId", "ProductId", True))
                    .RelationshipType = RelationshipTypeEnum.SoftReference
                End With
                .AccessModifier = AccessModifiers.All
            End With
            Schema.Add(Prop_ProductInfo)


            ' Joins to order details by ProductId and by this record's EffectiveBeginDate, which
            ' matches the detail's differently named RevenueDistributionBeginDate property.
            With Prop_OrdersForAccount
                .Name = "OrdersForAccount"
                .Type = GetType(IOrderDetails)
                .PropertyType = PropertyTypeEnum.ListValue
                .Caption = "OrdersForAccount"
                .Description = "This list property displays the orders for the account."
                .IsValueType = False

                With .Relationship
                    .TargetCollectionInterface = GetType(IOrderDetails)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("ProductId", "ProductId", True))
                    .Add(New RelationshipPair("EffectiveBeginDate", "RevenueDistributionBeginDate", True))
                    .RelationshipType = RelationshipTypeEnum.SoftReference
                End With
                .AccessModifier = AccessModifiers.All
            End With
            Schema.Add(Prop_OrdersForAccount)

            ' Nothing above is visible to the collection until the finished schema is added to
            ' Schemas.
            Schemas.Add(Schema)

        End Sub
#End Region

#Region "Static Meta Data"
        ''' <summary>
        ''' Shared, so it can be called without an instance. It resolves the concrete item type,
        ''' then looks for a public static PropertyDescriptors method on it, including inherited
        ''' ones because of FlattenHierarchy. If one exists, it is invoked with no target and no
        ''' arguments. Otherwise the descriptors come from TypeDescriptor.GetProperties on the type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim Type As Type
            Dim MI As Reflection.MethodInfo

            Type = [Global].App.GetAPITypeForInterface(GetType(IProductRevenueDistributionMaster))
            MI = Type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If MI Is Nothing Then
                Return TypeDescriptor.GetProperties(Type)
            Else
                Return CType(MI.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class


End Namespace
