' Defines a schema-driven collection of product quick picks and the item class that holds one row
' each. Each row is keyed by organization, org unit, product and user. The collection's
' InitializeClass names the list and resolves the concrete list and item types from their
' interfaces through App.GetAPITypeForInterface. InitializeSchema then describes the
' PRODUCT_QUICK_PICK table column by column, naming the schema after the list interface that
' InitializeClass set. Fill turns the four key values into filter entries before the base Fill
' runs. The item class reads and writes stored columns through the base Getter and Setter by
' schema property name, keeps two transient values in its own fields, and supplies ordered
' bindable property descriptors that the collection's PropertyDescriptors finds by reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace ProductInfo
'************************************************************************************************************************************************************************************************
    ''' <summary>
    ''' A collection of ProductQuickPick objects.
    ''' </summary>
    <Serializable(), Bindable(True), ListBindable(True), DescriptionAttribute("A collection of ProductQuickPick objects.")> _
    Public Class ProductQuickPicks
        Inherits BusinessObjectCollection
        Implements IProductQuickPicks

        ''' <summary>
        ''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
        ''' constructor and adds no setup of its own.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and org unit identifiers to the base constructor unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection is created under a given name for a parent business object;
        ''' both values go straight to the base.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor in the standard ISerializable shape; it reads nothing from
        ''' the SerializationInfo itself and leaves that to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub


        '''<summary>
        ''' Initializes the collection's name, namespace, list type and item type.
        '''</summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced, so a name supplied through the Name/ParentObject
            ' constructor survives this call.
            If Me.Name.Length = 0 Then Me.Name = "ProductQuickPicks"
            CALNENIXNamespace = NamespaceEnum.ProductInfo
            _ListInterface = GetType(IProductQuickPicks)
            ' The concrete list and item types are looked up from their interfaces rather than
            ' named directly, so whatever classes App maps to IProductQuickPicks and
            ' IProductQuickPick are the ones used; each interface field is assigned just before it
            ' serves as the lookup key.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IProductQuickPick)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
        '**************************************************************************************************************************************************************************************************************
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IProductQuickPick
            Get
                ' An out-of-range index returns Nothing instead of throwing; for a collection of 3
                ' items, index 3 and index -1 both yield Nothing. And evaluates both comparisons,
                ' which makes no difference here because neither has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), IProductQuickPick)
                Return Nothing
            End Get
        End Property
        '**************************************************************************************************************************************************************************************************************
        '''<summary>
        ''' Fills the object's data based on the supplied key parameter values.
        '''</summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String _
                                   , ByVal ProductId As Long, ByVal UserId As String)
            ' Clearing the filter first keeps conditions left from an earlier Fill from narrowing
            ' this one.
            Filter.Reset()
            ' These four entries are the schema's key positions 1 to 4 (OrganizationId,
            ' OrganizationUnitId, ProductId, UserId), so this overload selects by the full
            ' composite key.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' ProductId is converted to text with CStr, so 1234 becomes "1234", matching the
            ' string form of the other three filter values.
            Filter.Add("ProductId", CStr(ProductId))
            Filter.Add("UserId", UserId)
            ' The parameterless base Fill does the load using the filter built just above.
            Fill()
        End Sub
         '**************************************************************************************************************************************************************************************************************
        '''<summary>
        ''' Adds the ProductQuickPick to this collection.
        '''</summary>
        Public Shadows Function Add(ByVal Item As IProductQuickPick) As Integer
            ' Shadows hides the base Add, so callers holding a ProductQuickPicks reference get
            ' this typed signature.
            MyBase.Add(Item)
            ' Count - 1 is the last index, which is where the item sits when the base Add appends
            ' it. A collection of 2 becomes 3, and Add reports 2.
            Return Me.Count - 1
        End Function
        '**************************************************************************************************************************************************************************************************************
        '''<summary>
        ''' Creates and adds a new ProductQuickPick to this collection and calls the base collection's default create.
        '''</summary>
        Public Shadows Function AddNew() As IProductQuickPick
            ' The cast holds as long as the base creates items of the _ItemType that
            ' InitializeClass resolved from IProductQuickPick; a mapped type not implementing that
            ' interface would raise InvalidCastException here.
            Return DirectCast(MyBase.AddNew(), IProductQuickPick)
        End Function
         '**************************************************************************************************************************************************************************************************************
        '''<summary>
        ''' Creates a new ProductQuickPick and calls the base collection's default create.
        '''</summary>
        Public Shadows Function CreateNew() As IProductQuickPick
            ' Unlike AddNew, this method sets IsNewObjectFlag on the created object itself before
            ' returning it.
            Dim Item As IBusinessObject = Me.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, IProductQuickPick)
        End Function
         '**************************************************************************************************************************************************************************************************************
        '''<summary>
        ''' Removes the ProductQuickPick from this collection.
        '''</summary>
        Public Shadows Sub Remove(ByVal Item As IProductQuickPick)
            ' Shadows the base Remove with a typed parameter; the removal itself is left to the
            ' base.
            MyBase.Remove(Item)
        End Sub
        '**********************************************************************************************************************************************************************
        Protected Overrides Sub InitializeSchema()
            '**********************************************************************************************************************************************************************
            'ProductQuickPicks Schema.
            Dim Schema As ISchema
            ' One schema describes how each property maps to a column of PRODUCT_QUICK_PICK; it
            ' joins the collection's Schemas only at the end, after every property has been added.
            Schema = New CALNENIX.API.Core.Schema()
            ' Reads _ListInterface, which InitializeClass assigns, so that method has to have run
            ' before this one; with _ListInterface still Nothing this line would throw
            ' NullReferenceException.
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Product Quick Pick"
            Schema.TableName = "PRODUCT_QUICK_PICK"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            '**************************************************************************************************************************************************************************************************************
            Dim PropertyInfo1 As StringValuePropertyInfo
            PropertyInfo1 = New StringValuePropertyInfo()
            With PropertyInfo1
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition numbers the composite key: OrganizationId 1, OrganizationUnitId 2,
                ' ProductId 3, UserId 4. These are the same four values the keyed Fill filters on.
                .KeyPosition = 1
                ' Organization IDs are limited to 8 characters and carry the UCase capitalization
                ' rule; the org unit column below repeats both settings.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(PropertyInfo1)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo2 As StringValuePropertyInfo
            PropertyInfo2 = New StringValuePropertyInfo()
            With PropertyInfo2
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UCase
                .AccessModifier = AccessModifiers.ReadOnly
                ' Both organization columns share the TypeRef "ORG".
                .TypeRef = "ORG"
            End With
            Schema.Add(PropertyInfo2)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo3 As LongValuePropertyInfo
            PropertyInfo3 = New LongValuePropertyInfo()
            With PropertyInfo3
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                ' Among the key columns, only ProductId sets IsReadOnly.OnUpdate.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                ' The range is 0 to 999999999999 (twelve nines), well inside Int64, so a negative
                ' product ID falls outside the bounds.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(PropertyInfo3)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo4 As StringValuePropertyInfo
            PropertyInfo4 = New StringValuePropertyInfo()
            With PropertyInfo4
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required, while ChangedBy further down sets no IsRequired; both allow
                ' 20 upper-cased characters under the USER_ID TypeRef.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(PropertyInfo4)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo5 As DateValuePropertyInfo
            PropertyInfo5 = New DateValuePropertyInfo()
            With PropertyInfo5
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                ' AddedOn sets neither IsRequired nor a DefaultValue, unlike the boolean flags
                ' that follow.
                .TypeRef = "datetime"
            End With
            Schema.Add(PropertyInfo5)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo6 As BooleanValuePropertyInfo
            PropertyInfo6 = New BooleanValuePropertyInfo()
            With PropertyInfo6
                .Name = "FundRaisingFlag"
                .ColumnName = "FND_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Fundraising"
                .Description = "This value property allows for the setting of the Fundraising flag."
                .IsValueType = True
                ' Both YES_NO flags default to False.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            Schema.Add(PropertyInfo6)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo7 As BooleanValuePropertyInfo
            PropertyInfo7 = New BooleanValuePropertyInfo()
            With PropertyInfo7
                .Name = "PublicFlag"
                .ColumnName = "PUBLIC_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Public"
                .Description = "This value property allows for the setting of the Public flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            Schema.Add(PropertyInfo7)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo8 As DateValuePropertyInfo
            PropertyInfo8 = New DateValuePropertyInfo()
            With PropertyInfo8
                .Name = "ExpirationDate"
                .ColumnName = "EXPIRATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                ' The caption "Valid thru" is the label shown for ExpirationDate.
                .Caption = "Valid thru"
                .Description = "This value property displays the expiration date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(PropertyInfo8)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo10 As StringValuePropertyInfo
            PropertyInfo10 = New StringValuePropertyInfo()
            With PropertyInfo10
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(PropertyInfo10)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo9 As DateValuePropertyInfo
            PropertyInfo9 = New DateValuePropertyInfo()
            With PropertyInfo9
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(PropertyInfo9)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo11 As LongValuePropertyInfo
            PropertyInfo11 = New LongValuePropertyInfo()
            With PropertyInfo11
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' Defaults to 0 and, unlike ProductId, accepts negative values; the range runs
                ' symmetrically from -999999999999 to 999999999999.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(PropertyInfo11)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo12 As CodePropertyInfo
            PropertyInfo12 = New CodePropertyInfo()
            With PropertyInfo12
                .Name = "UserId"
                .ColumnName = "USER_ID"
                .IsValueType = True
                ' UserId is a code reference typed as SecUser, not a plain string column. The item
                ' exposes the code object through UserId and its text through UserIdString.
                .PropertyType = PropertyTypeEnum.CodeReference
                .Type = GetType(SecUser)
                .Caption = "User ID"
                .Description = "This code property displays the User ID."
                ' UserId is the fourth and last key position and the only key column that is a
                ' code reference.
                .KeyPosition = 4
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                ' Passes ORG_ID and ORG_UNIT_ID as parameters of the code reference, the same
                ' columns that hold the first two key values.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            Schema.Add(PropertyInfo12)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo13 As ListPropertyInfo
            PropertyInfo13 = New ListPropertyInfo()
            With PropertyInfo13
                ' Product has no ColumnName: it is a related object reached through ProductId, not
                ' a stored column.
                .Name = "Product"
                .Type = GetType(IProduct)
                .PropertyType = PropertyTypeEnum.ListObject
                .Caption = "Quick Pick Product"
                .Description = "This list property displays the quick pick product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IProducts)
                ' MinOccurs 0 and MaxOccurs 1 allow a quick pick with no related product as well
                ' as one with exactly one.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Pairs this row's ProductId with ProductId in the IProducts target collection,
                ' using the RestrictToTargetCollection propagation flag.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.RestrictToTargetCollection))
                .Relationship.RelationshipType = RelationshipTypeEnum.UsesOne
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            Schema.Add(PropertyInfo13)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo14 As StringValuePropertyInfo
            PropertyInfo14 = New StringValuePropertyInfo()
            With PropertyInfo14
                ' No ColumnName is set, so this value is not mapped to the table; the item class
                ' returns it from its own _ProductDescription field.
                .Name = "ProductDescription"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Product Description"
                .Description = "This transient property displays the product's description."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            Schema.Add(PropertyInfo14)
            '*****************************************************************************************************************************************************************
            Dim PropertyInfo15 As BooleanValuePropertyInfo
            PropertyInfo15 = New BooleanValuePropertyInfo()
            With PropertyInfo15
                ' Also unmapped: the item class serves this value from _PublicProductsExists
                ' rather than through Getter.
                .Name = "PublicProductsExists"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Public Products Exists"
                .Description = "This transient property is true if public products exist."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            Schema.Add(PropertyInfo15)
            ' Only at this point does the finished schema become part of the collection's Schemas.
            Me.Schemas.Add(Schema)
        End Sub
        '*********************************************************************************************************************************************************
        'PropertyDescriptors returns the property descriptors of the item type,
        'using the item type's own PropertyDescriptors function where it has one
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim ObjectType As Type, MI As Reflection.MethodInfo
            ' Resolves the concrete item type from IProductQuickPick, the same lookup
            ' InitializeClass uses for _ItemType.
            ObjectType = App.GetAPITypeForInterface(GetType(IProductQuickPick))
            ' Searches for a public static PropertyDescriptors on that type or, through
            ' FlattenHierarchy, on its base classes. ProductQuickPick below defines one, returning
            ' the ordered bindable columns.
            MI = ObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If MI Is Nothing Then
                ' If the mapped type has no such method, the plain TypeDescriptor properties of
                ' the type are returned, without the column ordering or Bindable filtering.
                Return TypeDescriptor.GetProperties(ObjectType)
            Else
                ' The static method is invoked with no target instance and no arguments, and its
                ' result is cast to PropertyDescriptorCollection.
                Return DirectCast(MI.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

    End Class
'************************************************************************************************************************************************************************************************
    ''' <summary>
    ''' Product Quick Pick
    ''' </summary>
    <Serializable(), Description("Product Quick Pick")> _
    Public Class ProductQuickPick
        Inherits BusinessObject
        Implements IProductQuickPick

        '************************************************************************************************************************************************************************************************
        Friend _ProductDescription As String = String.Empty
        ''' <summary>
        ''' Backing fields for the two transient schema properties. They are Friend so other code in
        ''' this assembly can set them, because the public properties are read-only and no column
        ''' loads them.
        ''' </summary>
        Friend _PublicProductsExists As Boolean
        '************************************************************************************************************************************************************************************************
        Public Sub New()
            ' Each constructor only forwards to a BusinessObject constructor and adds nothing of
            ' its own.
            MyBase.New()
        End Sub
        '********************************************************************************************************************************************************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Attaches the item to a container and passes Nothing as the data row.
            MyBase.New(Container, Nothing)
        End Sub
        '********************************************************************************************************************************************************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Builds the item from the given container together with an existing DataRow.
            MyBase.New(Container, Row)
        End Sub
        '*********************************************************************************************************************************************************************************************************
        Public Sub New(ByVal Schema As ISchema)
            ' Builds the item against a schema directly, with no container.
            MyBase.New(Schema)
        End Sub
        '*********************************************************************************************************************************************************************************************************
        'Deserialization constructor
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Deserialization constructor; restoring state is left to the base.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names ProductQuickPicks as the collection type for this item, the counterpart of the
        ''' collection resolving IProductQuickPick to its item type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(ProductQuickPicks)
            End Get
        End Property
        '************************************************************************************************************************************************************************************
        Public Overridable Property OrganizationId() As String Implements IProductQuickPick.OrganizationId
            Get
                ' Every stored property reads and writes through the base Getter and Setter keyed
                ' by its schema Name. The string here must match the name in InitializeSchema
                ' exactly, and a mismatch is not caught at compile time.
                Return Me.Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationId", Value)
            End Set
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable Property OrganizationUnitId() As String Implements IProductQuickPick.OrganizationUnitId
            Get
                Return Me.Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationUnitId", Value)
            End Set
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable Property ProductId() As Long Implements IProductQuickPick.ProductId
            Get
                ' ProductId goes through the same Getter and Setter by name; its schema range of 0
                ' to 999999999999 is declared in InitializeSchema, not enforced in this property.
                Return Me.Getter("ProductId")
            End Get
            Set(ByVal Value As Long)
                Me.Setter("ProductId", Value)
            End Set
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable ReadOnly Property AddedBy() As String Implements IProductQuickPick.AddedBy
            Get
                ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so
                ' code using this class can read these values but not assign them through it.
                Return Me.Getter("AddedBy")
            End Get
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable ReadOnly Property AddedOn() As DateTime Implements IProductQuickPick.AddedOn
            Get
                Return Me.Getter("AddedOn")
            End Get
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable Property FundRaisingFlag() As Boolean Implements IProductQuickPick.FundRaisingFlag
            Get
                ' The two YES_NO flags are read and written as Boolean through the shared Getter
                ' and Setter path.
                Return Me.Getter("FundRaisingFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("FundRaisingFlag", Value)
            End Set
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable Property PublicFlag() As Boolean Implements IProductQuickPick.PublicFlag
            Get
                Return Me.Getter("PublicFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("PublicFlag", Value)
            End Set
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable Property ExpirationDate() As DateTime Implements IProductQuickPick.ExpirationDate
            Get
                ' ExpirationDate is writable here, while the other date properties (AddedOn,
                ' ChangedOn) are read-only.
                Return Me.Getter("ExpirationDate")
            End Get
            Set(ByVal Value As DateTime)
                Me.Setter("ExpirationDate", Value)
            End Set
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable ReadOnly Property ChangedBy() As String Implements IProductQuickPick.ChangedBy
            Get
                Return Me.Getter("ChangedBy")
            End Get
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IProductQuickPick.ChangedOn
            Get
                Return Me.Getter("ChangedOn")
            End Get
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IProductQuickPick.ConcurrencyId
            Get
                Return Me.Getter("ConcurrencyId")
            End Get
        End Property
        '**************************************************************************************************************************************************************************************************************
        Public Overridable ReadOnly Property Product() As IProduct Implements IProductQuickPick.Product
            Get
                ' Product is read by name through the same Getter, which serves the ListObject
                ' relationship defined in the schema, and the result is cast to IProduct.
                Return DirectCast(Me.Getter("Product"), IProduct)
            End Get
        End Property
        '*****************************************************************************************************************************************************************************************
        Public Overridable Property UserId() As ICode Implements IProductQuickPick.UserId
            Get
                ' Returns the code object as ICode, not the raw text of the user ID.
                Return DirectCast(Me.Getter("UserId"), ICode)
            End Get
            Set(ByVal Value As ICode)
                ' Assigning a code goes through Setter under the key name "UserId", the fourth key
                ' position.
                Me.Setter("UserId", Value)
            End Set
        End Property
        '**********************************************************************************************************************************************************************
        Public Property UserIdString As String Implements IProductQuickPick.UserIdString
            Get
                ' Uses the two-argument Getter with True to obtain the text form, while the UserId
                ' property returns the ICode.
                Return Me.Getter("UserId", True)
            End Get
            Set(ByVal Value As String)
                ' Converts text to a code by looking Value up in the current UserId's List and
                ' taking its code object, then assigns through the UserId property so the normal
                ' Setter path applies. This depends on UserId already returning a code object to
                ' search from.
                Me.UserId = Me.UserId.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************************************************************************************************************************************************
        Public Overridable ReadOnly Property ProductDescription As String Implements IProductQuickPick.ProductDescription
            Get
                ' Returns the transient field directly, bypassing Getter; the value stays
                ' String.Empty until other code in the assembly sets _ProductDescription.
                Return Me._ProductDescription
            End Get
        End Property
        '****************************************************************************************************************************************************************************
        Public Overridable ReadOnly Property PublicProductsExists As Boolean Implements IProductQuickPick.PublicProductsExists
            Get
                ' Returns the field directly as well; it is False until something in the assembly
                ' sets _PublicProductsExists.
                Return Me._PublicProductsExists
            End Get
        End Property
        '*********************************************************************************************************************************************************************
        'PropertyDescriptors returns the bindable property descriptors of the object,
        'sorted in the order of its data columns
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Columns(11) declares indices 0 through 11, exactly twelve slots for the twelve names
            ' below. i starts at 0 and finishes at 12, and a thirteenth assignment would raise
            ' IndexOutOfRangeException.
            Dim Columns(11) As String, i As Integer
            Dim Attributes(0) As System.Attribute
            Columns(i) = "OrganizationId" : i += 1
            Columns(i) = "OrganizationUnitId" : i += 1
            Columns(i) = "ProductId" : i += 1
            Columns(i) = "AddedBy" : i += 1
            Columns(i) = "AddedOn" : i += 1
            Columns(i) = "FundRaisingFlag" : i += 1
            Columns(i) = "PublicFlag" : i += 1
            Columns(i) = "ExpirationDate" : i += 1
            Columns(i) = "ChangedBy" : i += 1
            Columns(i) = "ChangedOn" : i += 1
            Columns(i) = "ConcurrencyId" : i += 1
            Columns(i) = "UserId" : i += 1
            ' Only properties carrying Bindable(True) are requested from the type cache.
            Attributes(0) = New BindableAttribute(True)
            ' Descriptors come from the concrete type mapped to IProductQuickPick and are ordered
            ' by Columns. Product, ProductDescription, PublicProductsExists and UserIdString do
            ' not appear in that list.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductQuickPick)), Attributes).Sort(Columns)
        End Function
    End Class

End Namespace
