' Provides a typed, bindable collection of exhibition customer point records on top of the shared
' business-object collection base. InitializeClass names the collection, sets its namespace and
' resolves the concrete list and item types from their interfaces through App. InitializeSchema
' describes each record's fields, their columns in XBT_CUSTOMER_POINT, their limits and a link to
' product data. The three-argument Fill replaces the filter with the three key values and then
' loads through the base Fill. The typed Add, AddNew, CreateNew and Remove members pass through to
' the base class, and PropertyDescriptors finds the item type's descriptors at run time.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ExhibitionInfo
''' <summary>
''' Serializable lets formatters serialize the collection, and ListBindable and Bindable mark it for
''' data binding in designers and bound controls.
''' </summary>
<Serializable(), _
 System.ComponentModel.ListBindable(True), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.Description("A collection of ExhibitionCustomerPoint objects.")> _
Public Class ExhibitionCustomerPoints
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base constructor;
    ''' this class does nothing further with them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a named collection tied to a parent object, all handled by the base constructor;
    ''' InitializeClass keeps a name that is already set and only fills in a default when Name is
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    '
    'Added this sub-constructor to support remoting
    '
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Has the (SerializationInfo, StreamingContext) signature that .NET formatter
        ' deserialization looks for; all state is restored by the base constructor.
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Base Class Overrides"

    ''' <summary>
    ''' Sets the identity the base class uses for this collection: its name, namespace, and the list
    ''' and item interface and type pairs.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a name given through the (Name, ParentObject)
        ' constructor stays if it is already set when this runs.
        If Me.Name.Length = 0 Then
            Me.Name = "ExhibitionCustomerPoints"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.ExhibitionInfo
        _ListInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints)
        ' The concrete list type comes from App's interface lookup rather than a fixed class, so
        ' whatever type is registered for the interface is the one used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint)
        ' The item type is resolved the same way, so the items this collection creates and checks
        ' are of the type mapped to IExhibitionCustomerPoint.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Public properties"

    ''' <summary>
    ''' Shadows the base default property to return the typed item interface. Any index outside 0
    ''' through Items.Count - 1 returns Nothing instead of throwing: with three items, Item(2) is
    ''' the last one and both Item(3) and Item(-1) give Nothing, so callers must check the result.
    ''' </summary>
    Public Shadows Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return MyBase.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Loads the records matching all three key fields; the filter names match the first three
    ''' schema properties, whose KeyPositions are 1, 2 and 3.
    ''' </summary>
    Public Overridable Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer, ProductId As Long)
        ' Clearing first keeps criteria from an earlier call from piling up with the new ones.
        Me.Filter.Reset()
        Me.Filter.Add("MasterCustomerId", MasterCustomerId)
        ' Numeric keys are converted to strings for the filter, so Fill("A1", 0, 42) sets the
        ' values "A1", "0" and "42".
        Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Me.Filter.Add("ProductId", CStr(ProductId))
        Me.Fill()
    End Sub

#End Region

#Region "IBusinessObjectCollection Methods"

    ''' <summary>
    ''' Adds through the base class and reports Count - 1, which is the index of the last element
    ''' after the add; with two items already present it returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint) As Integer Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints.AddNew
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag so it is treated as a new
    ''' object. This method never adds the item to the collection; unlike AddNew, the caller must
    ''' pass it to Add to keep it here.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints.CreateNew
        Dim item As IBusinessObject = MyBase.BaseCreateNew()
        item.IsNewObjectFlag = True
        Return item
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint) Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema"

    ''' <summary>
    ''' Builds the single schema for this collection and registers it at the end with Schemas.Add.
    ''' Each property info is added in the order written here, and the schema is named after the
    ''' list interface's full name.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema = New Schema()
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Exhibition Customer Point"
        oSchema.TableName = "XBT_CUSTOMER_POINT"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' The same variables are used for several properties, but each block assigns a new
        ' instance before filling it, so entries already added to the schema are not overwritten.
        Dim oStr As StringValuePropertyInfo

        '
        ' MasterCustomerId
        '
        oStr = New StringValuePropertyInfo
        With oStr
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Exhibitor ID"
            .Description = "This value property displays the exhibitor's customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The three key fields are required and cannot change on update; KeyPosition orders
            ' them as MasterCustomerId, SubCustomerId, ProductId.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            ' The maximum length is read from the application runtime parameters, not fixed here;
            ' values are upper-cased and padded on the left with the character "0".
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .PaddingDirection = StringPaddingDirectionEnum.Prefix
            .PaddingCharacter = "0"c
            .PaddingPrefix = String.Empty
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        oSchema.Add(oStr)

        '
        ' SubCustomerId
        '
        Dim oInt As IntegerValuePropertyInfo
        oInt = New IntegerValuePropertyInfo
        With oInt
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Sub ID"
            .Description = "This value property displays the exhibitor's subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            ' Sub IDs are bounded to 0 through 999.
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(oInt)

        '
        ' ProductId
        '
        Dim oLong As LongValuePropertyInfo
        oLong = New LongValuePropertyInfo
        With oLong
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MinValue = 0
            ' Product IDs are bounded to 0 through twelve nines, the same range used for
            ' ConcurrencyId.
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oLong)

        '
        ' ShowPoints
        '
        oLong = New LongValuePropertyInfo
        With oLong
            .Name = "ShowPoints"
            .ColumnName = "SHOW_POINTS"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Show Points"
            .Description = "This value property displays the show points earned."
            .IsValueType = True
            .IsRequired = True
            ' ShowPoints, SpacePoints, SpecialPoints and Violations all share this shape:
            ' required, defaulting to 0, bounded to plus or minus ten nines, so negative values
            ' are allowed.
            .DefaultValue = 0
            .MinValue = -9999999999L
            .MaxValue = 9999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COUNT_LARGE"
        End With
        oSchema.Add(oLong)

        '
        ' SpacePoints
        '
        oLong = New LongValuePropertyInfo
        With oLong
            .Name = "SpacePoints"
            .ColumnName = "SPACE_POINTS"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Space Points"
            .Description = "This value property displays the space points earned."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999L
            .MaxValue = 9999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COUNT_LARGE"
        End With
        oSchema.Add(oLong)

        '
        ' SpecialPoints
        '
        oLong = New LongValuePropertyInfo
        With oLong
            .Name = "SpecialPoints"
            .ColumnName = "SPECIAL_POINTS"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Special Points"
            .Description = "This value property displays the special points earned."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999L
            .MaxValue = 9999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COUNT_LARGE"
        End With
        oSchema.Add(oLong)

        '
        ' Violations
        '
        oLong = New LongValuePropertyInfo
        With oLong
            .Name = "Violations"
            .ColumnName = "VIOLATIONS"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Violation Point"
            .Description = "This value proproperty displays the violations given."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999L
            .MaxValue = 9999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COUNT_LARGE"
        End With
        oSchema.Add(oLong)

        '
        ' TotalPoints
        '
        oLong = New LongValuePropertyInfo
        With oLong
            ' TotalPoints has the same range as the point fields but, unlike them, is neither
            ' required nor given a default.
            .Name = "TotalPoints"
            .ColumnName = "TOTAL_POINTS"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Total Points"
            .Description = "This value property displays the total points for the customer."
            .IsValueType = True
            .MinValue = -9999999999L
            .MaxValue = 9999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COUNT_LARGE"
        End With
        oSchema.Add(oLong)

        '
        ' ValueFactor
        '
        Dim oDec As DecimalValuePropertyInfo
        oDec = New DecimalValuePropertyInfo
        With oDec
            .Name = "ValueFactor"
            .ColumnName = "VALUE_FACTOR"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Value Factor"
            .Description = "This value property displays the value factor."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            ' ValueFactor is required, defaults to 0, and is bounded to plus or minus 9999999.999,
            ' which allows three decimal places.
            .MinValue = -9999999.999D
            .MaxValue = 9999999.999D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        oSchema.Add(oDec)

        '
        ' SquareUnits
        '
        oLong = New LongValuePropertyInfo
        With oLong
            ' SquareUnits uses the large count range but, like TotalPoints, is neither required
            ' nor given a default.
            .Name = "SquareUnits"
            .ColumnName = "SQUARE_UNITS"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Square Units"
            .Description = "This value property displays the square units for the booth."
            .IsValueType = True
            .MinValue = -9999999999L
            .MaxValue = 9999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COUNT_LARGE"
        End With
        oSchema.Add(oLong)

        '
        ' Comments
        '
        oStr = New StringValuePropertyInfo
        With oStr
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            ' Comments is optional and limited to 2000 characters.
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COMMENTS_LONG"
        End With
        oSchema.Add(oStr)

        '
        ' AddedBy
        '
        oStr = New StringValuePropertyInfo
        With oStr
            .Name = "AddedBy"
            ' AddedBy maps to the ADDOPER column, is required, upper-cased and at most 20
            ' characters; ChangedBy below has the same limits but is not required.
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oStr)

        '
        ' AddedOn
        '
        Dim oDate As DateValuePropertyInfo
        oDate = New DateValuePropertyInfo
        With oDate
            .Name = "AddedOn"
            ' AddedOn and ChangedOn map to ADDDATE and MODDATE and are neither required nor given
            ' defaults.
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDate)

        '
        ' ChangedBy
        '
        oStr = New StringValuePropertyInfo
        With oStr
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oStr)

        '
        ' ChangedOn
        '
        oDate = New DateValuePropertyInfo
        With oDate
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDate)

        '
        ' ConcurrencyId
        '
        oLong = New LongValuePropertyInfo
        With oLong
            ' ConcurrencyId is stored like any other value field here, bounded to 0 through twelve
            ' nines and not required.
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oLong)

        '
        ' ProductInfo List
        '
        Dim oList As ListPropertyInfo
        ' ProductInfo is a list property with no column of its own. It links to the product
        ' collection by matching this record's ProductId to the product's ProductId, and allows
        ' zero or one related product.
        oList = New ListPropertyInfo
        With oList
            .Name = "ProductInfo"
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Product Information"
            .Description = "This list property displays information about the product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.None))
            ' The relationship is marked RequiredLink and copies no values along the link, as the
            ' None propagation flag on the pair shows.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.RequiredLink
            .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(oList)

        '
        ' ShortNames
        '
        oStr = New StringValuePropertyInfo
        With oStr
            ' ExhibitionShortName is the only value property with no ColumnName, so it has no
            ' column mapping in XBT_CUSTOMER_POINT.
            .Name = "ExhibitionShortName"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Exhibition Short Name"
            .Description = "This transient property displays the exhibition's short name."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(oStr)

        ' The schema is registered only after every property has been added.
        Me.Schemas.Add(oSchema)
    End Sub

#End Region

#Region "Property Descriptor Shortcut"

    ''' <summary>
    ''' Returns the property descriptors for the item type registered for IExhibitionCustomerPoint.
    ''' Reflection looks for a public static PropertyDescriptors method on that type, including
    ''' inherited static members because of FlattenHierarchy. If one exists it is invoked with no
    ''' instance and no arguments; otherwise the standard TypeDescriptor properties of the type are
    ''' returned.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint))
        Dim oMethod As System.Reflection.MethodInfo
        oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If oMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        Else
            Return oMethod.Invoke(Nothing, Nothing)
        End If
    End Function

#End Region

End Class
End Namespace
