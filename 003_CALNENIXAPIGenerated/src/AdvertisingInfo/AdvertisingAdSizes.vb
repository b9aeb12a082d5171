' Defines the collection of advertising ad-size items and the schema that maps each item property
' to a column of the ADV_AD_SIZE table. InitializeClass sets the list and item interfaces and
' resolves their concrete types through App. InitializeSchema reads that setup to build the
' Schema, so it depends on InitializeClass having run first. The typed Item, Add, AddNew,
' CreateNew and Remove members wrap the untyped base collection and cast to IAdvertisingAdSize.
' Fill limits loading to one ad-size code through the shared Filter. The shared
' PropertyDescriptors returns the item type's own descriptor list when that type has one.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.AdvertisingInfo

Namespace AdvertisingInfo

<Serializable(), System.ComponentModel.DescriptionAttribute("A collection of Advertising Ad Size objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class AdvertisingAdSizes
    Inherits Global.CALNENIX.API.Core.BusinessObjectCollection
    Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes


#Region "Public Constructors"
    Public Sub New()
        Call MyBase.New
    End Sub

    ''' <summary>
    ''' The organization and org-unit identifiers go straight to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        Call MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' The name given here is kept, because InitializeClass replaces the name only when it is
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Global.CALNENIX.API.Core.IBusinessObject)
        Call MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Protected"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Overrides"
    Protected Overrides Sub InitializeClass()
        ' A name set by a constructor survives, and only an empty name gets the default.
        If (Me.Name.Length = 0) Then
            Me.Name = "AdvertisingAdSizes"
        End If
        Me.CALNENIXNamespace = 30
        Me._ListInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes)
        ' The concrete list and item types are looked up from the interfaces, so the classes
        ' actually created may not be the ones in this file.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region "Interface Implementations and hides"
    'Defined by IAdvertisingAdSize: Elements
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing. With three items, indexes
            ' 0 to 2 return items, while -1 or 3 return Nothing. And evaluates both tests, which
            ' does no harm here.
            If ((nIndex >= 0) _
                        And (nIndex < Me.Items.Count)) Then
                Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Public Functions"
    Public Overloads Overridable Sub Fill(ByVal AdSizeCode As String) _
      Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes.Fill

        ' Reset clears any earlier criteria, so calling Fill again with a new code does not
        ' combine it with the previous code.
        Me.Filter.Reset()
        Me.Filter.Add("AdSizeCode", AdSizeCode)
        ' The parameterless Fill loads using the one-criterion Filter set just above.
        Me.Fill()

    End Sub


    ''' <Summary>
    ''' Adds a new object to this collection. Note that the object may already be in the collection elsewhere
    ''' </Summary>
    ''' <Returns>The Index to the item added</Returns>
    Public Overloads Function Add(ByVal Item As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize) As Integer _
       Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes.Add
        MyBase.Add(Item)
        ' The index assumes the base appends at the end. With two items, Count becomes 3 after the
        ' add, so the method returns 2.
        Add = Me.Count - 1
    End Function

    ''' <Summary>
    ''' Adds a new item to this collection.
    ''' </Summary>
    ''' <Returns>The already existing object with a Schema and Collection OR a newly created object with a Schema and Collection</Returns>
    Public Shadows Function AddNew() As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes.AddNew
        ' The base creates and adds the object, and this line only narrows its type to the item
        ' interface.
        Return CType(MyBase.AddNew, Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize)
    End Function

    ''' <Summary>
    ''' Creates a new item, with a Schema, but does not add it to the collection
    ''' </Summary>
    ''' <Returns>An AdvertisingAdSize object with a Schema but no Collection</Returns>
    Public Shadows Function CreateNew() As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes.CreateNew
        Dim bo As Global.CALNENIX.API.Core.IBusinessObject
        ' BaseCreateNew returns an object that has a schema but belongs to no collection.
        bo = MyBase.BaseCreateNew
        ' Marks the object as new before any caller places it in a collection.
        bo.IsNewObjectFlag = True
        Return CType(bo, Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize)
    End Function

    Public Overloads Sub Remove(ByVal Item As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize) _
      Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes.Remove
        MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema
        Schema = New Schema
        ' The schema name comes from _ListInterface, so InitializeClass must set that field first;
        ' otherwise FullName is read from Nothing.
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Advertising Ad Size"
        Schema.TableName = "ADV_AD_SIZE"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        Dim prop As StringValuePropertyInfo
        Dim bProp As BooleanValuePropertyInfo
        Dim dateProp As DateValuePropertyInfo
        Dim decProp As DecimalValuePropertyInfo

        prop = New StringValuePropertyInfo
        With prop
            .Name = "AdSizeCode"
            .ColumnName = "AD_SIZE_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ad Size"
            .Description = "This value property displays the advertisement size."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' KeyPosition 1 makes the code the first key column, and OnUpdate read-only keeps it
            ' fixed once the record exists.
            .KeyPosition = 1
            .MaxLength = 6
            .Capitalization = CapitalizationRuleEnum.UpperCase
            ' Accepts one to six letters, digits, underscores or slashes, which matches MaxLength
            ' 6. "A4/1" passes, while "HALF-PG" fails on its hyphen and on its seven characters.
            .ValidationExpression = "^[a-zA-Z0-9_/]{1,6}$"
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "varchar"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(prop)

        prop = New StringValuePropertyInfo
        With prop
            .Name = "Description"
            .ColumnName = "DESCR"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            ' MaxLength 50 limits the description length, and the field is required like the code.
            .MaxLength = 50
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(prop)

        decProp = New DecimalValuePropertyInfo
        With decProp
            .Name = "AdSizePercent"
            .ColumnName = "AD_SIZE_PCT"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ad Size Percent"
            .Description = "This value property displays the advertisement size percentage."
            .IsValueType = True
            .IsRequired = True
            ' The percentage defaults to 0 and must stay between 0 and 999.999. The D suffix keeps
            ' that upper bound a Decimal.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999.999D
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "PERCENTAGE"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(decProp)

        bProp = New BooleanValuePropertyInfo
        With bProp
            .Name = "EnableForPrintProductFlag"
            .ColumnName = "ENABLE_FOR_PRINT_PRODUCT_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Enable for Print Product"
            .Description = "This value property allows for the setting of the Enable For Print Product flag."
            .IsValueType = True
            ' New sizes start with the print and web flags off, while the all-products and active
            ' flags below start on.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "YES_NO"
        End With
        Schema.Add(bProp)

        bProp = New BooleanValuePropertyInfo
        With bProp
            .Name = "EnableForWebProductFlag"
            .ColumnName = "ENABLE_FOR_WEB_PRODUCT_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Enable for Web Product"
            .Description = "This value property allows for the setting of the Enable For Web Product flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "YES_NO"
        End With
        Schema.Add(bProp)

        bProp = New BooleanValuePropertyInfo
        With bProp
            .Name = "EnableForAllProductsFlag"
            .ColumnName = "ENABLE_FOR_ALL_PRODUCTS_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Enable for All Products"
            .Description = "This value property allows for the setting of the Enable For All Products flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "YES_NO"
        End With
        Schema.Add(bProp)

        bProp = New BooleanValuePropertyInfo
        With bProp
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "YES_NO"
        End With
        Schema.Add(bProp)

        prop = New StringValuePropertyInfo
        With prop
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy and AddedOn are required, but ChangedBy and ChangedOn are not, so a record
            ' can exist without the modified fields.
            .IsRequired = True
            .MaxLength = 20
            ' Capitalization makes user IDs uppercase, just as it does for AdSizeCode.
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "USER_ID"
        End With
        Schema.Add(prop)

        dateProp = New DateValuePropertyInfo
        With dateProp
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "datetime"
        End With
        Schema.Add(dateProp)

        prop = New StringValuePropertyInfo
        With prop
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "USER_ID"
        End With
        Schema.Add(prop)

        dateProp = New DateValuePropertyInfo
        With dateProp
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "datetime"
        End With
        Schema.Add(dateProp)

        Dim lProp As LongValuePropertyInfo
        lProp = New LongValuePropertyInfo
        With lProp
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            ' Bounds of plus or minus 999999999999 are beyond Int32's range of about 2.1 billion,
            ' so Int64 and LongValuePropertyInfo are needed.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(lProp)

        Dim longProp As LongValuePropertyInfo
        longProp = New LongValuePropertyInfo
        With longProp
            .Name = "FrequencyCreditQuantity"
            .ColumnName = "FREQUENCY_CREDIT_QTY"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Frequency Credit Quantity"
            .Description = "This value property displays the Frequency Credit quantity."
            .IsValueType = True
            .IsRequired = True
            ' The quantity defaults to 1 and runs from 0 to 9999999999. That upper bound is also
            ' too large for Int32.
            .DefaultValue = 1
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ExternallyAccessible
            .TypeRef = "QUANTITY"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(longProp)

        Dim lstProp As ListPropertyInfo
        lstProp = New ListPropertyInfo
        With lstProp
            .Name = "Products"
            .Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
            ' As a CollectionProperty with no ColumnName, Products maps to a related collection
            ' and not to a column of ADV_AD_SIZE.
            .PropertyType = PropertyTypeEnum.CollectionProperty
            .Caption = ""
            .Description = "This list property displays the different products."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Pairs this item's AdSizeCode with the AdSizeCode of the IAdvertisingProducts target,
            ' and passes the propagation flag value 4 through as it stands.
            .Relationship.Add(New RelationshipPair("AdSizeCode", "AdSizeCode", True, CType(4, ValuePropogationFlags)))
            .Relationship.RelationshipType = RelationshipTypeEnum.OLTP
            .AccessModifier = AccessModifiers.ExternallyAccessible
        End With
        Schema.Add(lstProp)
        ' The schema is registered only after all its properties are added, and it is the only
        ' schema this collection defines.
        Me.Schemas.Add(Schema)
    End Sub

    ''' <Summary>
    ''' Property Descriptors object used for databinding
    ''' </Summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' The item type is resolved at runtime, so the descriptors match whichever concrete class
        ' App maps to IAdvertisingAdSize.
        Dim t As Type = App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize))
        ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class count
        ' as well.
        Dim method As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
        If (method Is Nothing) Then
            ' If the item type has no such method, the fallback returns TypeDescriptor's
            ' descriptors for that type, without the Bindable filter or the fixed order.
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        End If
        ' Both arguments are Nothing because the method is shared and takes no parameters.
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

End Class
'End of AdvertisingAdSizes
End Namespace
