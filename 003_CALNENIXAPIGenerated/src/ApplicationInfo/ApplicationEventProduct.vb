' Defines a typed collection and its item class for rows of the APP_EVENT_PRODUCT table, each
' keyed by an application event email address ID plus a product ID. The collection resolves its
' concrete list and item types at run time through [Global].App.GetAPITypeForInterface, then
' builds a schema that maps each named property to a column, range, key position or relationship.
' The item class reads and writes its column values through Getter and Setter, using the same
' property names the schema registers, so a name changed in one place must change in the other.
' Four display-only string values live in plain fields outside the schema's column mapping.
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace ApplicationInfo


#Region "Application Event Products"
    ''' <summary>
    ''' Strongly typed collection over the base BusinessObjectCollection; items are stored in the
    ''' base Items list and exposed as IApplicationEventProduct through the interface members below.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Description("A collection of Application Event Product objects")> _
    <System.ComponentModel.Bindable(True)>
    Public Class ApplicationEventProducts
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.ApplicationInfo.IApplicationEventProducts

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Each constructor only forwards to the base; the serialization overload is what lets the
        ''' Serializable attribute work, because the formatter rebuilds the collection through this
        ''' signature.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)

            MyBase.New(Name, ParentObject)
        End Sub
        Public Sub New(info As SerializationInfo, context As StreamingContext)

            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Must run before InitializeSchema, since the schema takes its name from _ListInterface
        ''' set here. A Name of Nothing would throw on .Length; an empty Name falls back to the
        ''' default, while a name passed through the Name/ParentObject constructor is kept.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "ApplicationEventProducts"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
            Me._ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventProducts)
            ' The concrete list and item types are looked up from their interfaces instead of
            ' being fixed here, so whatever type the application registers for each interface is
            ' what the collection creates.
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventProduct)
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        ''' <summary>
        '''   Item returns a reference to the indexed item in the collection
        ''' </summary>
        ''' <param name="nIndex">A zero based collection index</param>
        ''' <returns>The item with the specified index value.</returns>
        <System.ComponentModel.Bindable(False)>
        Public ReadOnly Default Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationEventProduct Implements CALNENIX.API.ApplicationInfo.IApplicationEventProducts.Item
            Get
                Dim element As CALNENIX.API.ApplicationInfo.IApplicationEventProduct
                ' Out-of-range indexes return Nothing instead of throwing. With three items,
                ' indexes 0 to 2 return items, while -1 or 3 return Nothing, so callers must check
                ' the result for Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    element = CType(Items(nIndex), CALNENIX.API.ApplicationInfo.IApplicationEventProduct)
                    Return element
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows matching one composite key. Both filtered columns have key positions 1
        ''' and 2 in the schema, so Fill(12, 7) asks for the record whose email address ID is 12 and
        ''' product ID is 7.
        ''' </summary>
        Overridable Overloads Sub Fill(ByVal ApplicationEventEmailAddressId As Long, ByVal ProductId As Long)
            ' Clears earlier conditions first; otherwise filters from a previous Fill would stay
            ' and further narrow this query.
            Filter.Reset()
            Filter.Add("ApplicationEventEmailAddressId", ApplicationEventEmailAddressId)
            Filter.Add("ProductId", ProductId)
            Fill()
        End Sub

        ''' <summary>
        ''' Returns the new item's index on the assumption that the base appends at the end: a
        ''' collection holding 4 items has Count 5 after the add, so 4 is returned.
        ''' </summary>
        Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventProduct) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationEventProducts.Add
            Call MyBase.Add(Item)
            Add = Count - 1
        End Function

        ''' <summary>
        '''   AddNew creates a new object and adds it to the collection.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventProduct Implements CALNENIX.API.ApplicationInfo.IApplicationEventProducts.AddNew
            ' The base creates the object and adds it to the collection; the result is handed back
            ' under the item interface without further setup.
            Dim element As CALNENIX.API.ApplicationInfo.IApplicationEventProduct = MyBase.AddNew


            Return element
        End Function

        ''' <summary>
        '''   Create a new object, but does NOT add it to the
        '''    collection.
        ''' </summary>
        Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventProduct Implements CALNENIX.API.ApplicationInfo.IApplicationEventProducts.CreateNew
            ' Unlike AddNew, the object is not placed in the collection; marking it as new is what
            ' later tells the framework to treat it as an insert rather than an existing row.
            Dim element As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            element.IsNewObjectFlag = True
            CreateNew = element

        End Function

        ''' <summary>
        ''' Removal is delegated to the base with no extra checks here.
        ''' </summary>
        Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventProduct) Implements CALNENIX.API.ApplicationInfo.IApplicationEventProducts.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the single schema for this collection: table name, caption, then one
        ''' property-info object per exposed property, registered with Schemas only at the end once
        ''' complete.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim applicationeventemailaddressidProperty As CALNENIX.API.Core.LongValuePropertyInfo
            Dim productidProperty As CALNENIX.API.Core.LongValuePropertyInfo
            Dim addedbyProperty As CALNENIX.API.Core.StringValuePropertyInfo
            Dim addedonProperty As CALNENIX.API.Core.DateValuePropertyInfo
            Dim changedbyProperty As CALNENIX.API.Core.StringValuePropertyInfo
            Dim changedonProperty As CALNENIX.API.Core.DateValuePropertyInfo
            Dim concurrencyidProperty As CALNENIX.API.Core.LongValuePropertyInfo
            Dim productinfoProperty As CALNENIX.API.Core.ListPropertyInfo
            Dim eventemailaddressinfoProperty As CALNENIX.API.Core.ListPropertyInfo
            Dim productcodeProperty As CALNENIX.API.Core.StringValuePropertyInfo
            Dim emailaddressProperty As CALNENIX.API.Core.StringValuePropertyInfo
            Dim recipienttypeProperty As CALNENIX.API.Core.StringValuePropertyInfo
            Dim shortnameProperty As CALNENIX.API.Core.StringValuePropertyInfo


            Dim s As Core.ISchema = New Core.Schema()

            ' Depends on InitializeClass having already set _ListInterface; if it were Nothing
            ' this line would throw a NullReferenceException.
            s.Name = Me._ListInterface.FullName

            s.ItemCaption = "Application Event Product"

            s.TableName = "APP_EVENT_PRODUCT"

            s.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            ' Application Event Email Address ID
            applicationeventemailaddressidProperty = New Core.LongValuePropertyInfo()

            With applicationeventemailaddressidProperty
                .Name = "ApplicationEventEmailAddressId"
                .ColumnName = "APP_EVENT_EMAIL_ADDRESS_ID"
                .Type = GetType(Long)              'Return type of the property
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Application Event Email Address ID"
                .Description = "This value property displays the application event email address ID."
                .IsValueType = True
                .IsRequired = True
                ' Key positions 1 and 2 together make the composite key; a row is identified only
                ' by both IDs, never by one alone.
                .KeyPosition = 1

                ' The permitted range is twelve nines either side of zero, narrower than the full
                ' Long range, so larger IDs fall outside it.
                .MinValue = -999999999999
                .MaxValue = 999999999999

                '       Expose true type information so that this property can be used in the Filter
                '       Directly...you would typically expose true type information for properties 
                '       such as the ID property and typed enumerated value properties, otherwise you
                '       can expose only the type of string
                .AccessModifier = 1
                .TypeRef = "NUMERIC_ID"

            End With

            s.Add(applicationeventemailaddressidProperty)

            'Product ID
            productidProperty = New Core.LongValuePropertyInfo()

            With productidProperty
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)              'Return type of the property
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2

                .MinValue = -999999999999
                .MaxValue = 999999999999

                '       Expose true type information so that this property can be used in the Filter
                '       Directly...you would typically expose true type information for properties 
                '       such as the ID property and typed enumerated value properties, otherwise you
                '       can expose only the type of string
                .AccessModifier = 1
                .TypeRef = "NUMERIC_ID"

            End With

            s.Add(productidProperty)

            '   Added By
            addedbyProperty = New Core.StringValuePropertyInfo()

            ' Audit column: read-only to callers, required, capped at 20 characters and stored in
            ' upper case.
            With addedbyProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."

                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"

            End With

            s.Add(addedbyProperty)

            '   Added On
            addedonProperty = New Core.DateValuePropertyInfo()

            With addedonProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."

                .IsValueType = True
                .IsRequired = True

                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"

            End With

            s.Add(addedonProperty)

            '   Modified by
            changedbyProperty = New Core.StringValuePropertyInfo()

            ' Same rules as AddedBy except that it is not required, so a row that has never been
            ' modified may have no value here.
            With changedbyProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."

                .IsValueType = True

                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"

            End With

            s.Add(changedbyProperty)

            '   Modified On
            changedonProperty = New Core.DateValuePropertyInfo()

            With changedonProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."

                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"

            End With

            s.Add(changedonProperty)

            ' Concurrency ID
            concurrencyidProperty = New Core.LongValuePropertyInfo()

            ' Required with a default of 0, so a newly created object starts with concurrency ID 0
            ' before anything else sets it.
            With concurrencyidProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)              'Return type of the property
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0

                .MinValue = -999999999999
                .MaxValue = 999999999999

                '       Expose true type information so that this property can be used in the Filter
                '       Directly...you would typically expose true type information for properties 
                '       such as the ID property and typed enumerated value properties, otherwise you
                '       can expose only the type of string
                .AccessModifier = 1
                .TypeRef = "CONCURRENCY_ID"

            End With

            s.Add(concurrencyidProperty)

            ' Product Info
            productinfoProperty = New Core.ListPropertyInfo()

            ' Navigation to the related product: MinOccurs 0 and MaxOccurs 1 allow none or exactly
            ' one match.
            With productinfoProperty
                .Name = "ProductInfo"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Product Info"
                .Description = "This list property displays the product information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Joins this object's ProductId to the product's ProductId with propagation None,
                ' unlike the email address link below, which uses ApplyInsertDelete.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChildType
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With

            s.Add(productinfoProperty)

            ' Event Email Address Info
            eventemailaddressinfoProperty = New Core.ListPropertyInfo()

            ' Navigation to the owning email address record, also limited to zero or one match.
            With eventemailaddressinfoProperty
                .Name = "EventEmailAddressInfo"
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddress)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "EventEmailAddressInfo"
                .Description = "This list property displays the event email address information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddresses)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Matches on ApplicationEventEmailAddressId and, unlike the product link, carries
                ' the ApplyInsertDelete propagation flag.
                .Relationship.Add(New RelationshipPair("ApplicationEventEmailAddressId", "ApplicationEventEmailAddressId", True, Enumerations.ValuePropogationFlags.ApplyInsertDelete))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChildType
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With

            s.Add(eventemailaddressinfoProperty)

            ' Product Code
            productcodeProperty = New Core.StringValuePropertyInfo()

            ' This property and the three after it have no ColumnName, so they are not mapped to a
            ' column of this table; their values come from the item's plain fields.
            With productcodeProperty
                .Name = "ProductCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Product Code"
                .Description = "This transient property displays the product code."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With

            s.Add(productcodeProperty)

            'Short Name
            shortnameProperty = New Core.StringValuePropertyInfo()

            With shortnameProperty
                .Name = "ShortName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Short Name"
                .Description = "This transient property displays the short name."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With

            s.Add(shortnameProperty)


            ' Email Address
            emailaddressProperty = New Core.StringValuePropertyInfo()

            With emailaddressProperty
                .Name = "EmailAddress"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Email Address"
                .Description = "This transient property displays the email address."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With

            s.Add(emailaddressProperty)

            'Recipient Type
            recipienttypeProperty = New Core.StringValuePropertyInfo()

            With recipienttypeProperty
                .Name = "RecipientType"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Recipient Type"
                .Description = "This transient property displays the recipient type."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With

            s.Add(recipienttypeProperty)


            ' Registration happens only after every property has been added, so the collection
            ' never sees a partially built schema.
            Schemas.Add(s)
        End Sub
      
        ''' <summary>
        ''' Shared entry point for design-time or binding code that needs the item's property list
        ''' without an instance of the item.
        ''' </summary>
        Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim APIType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationEventProduct))

            ' Looks for a public static PropertyDescriptors method on the resolved item type;
            ' FlattenHierarchy lets a static method inherited from a base class match too.
            Dim m As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static)
            If m Is Nothing Then
                ' Falls back to the standard reflection-based list, which has none of the custom
                ' filtering or ordering.
                Return TypeDescriptor.GetProperties(APIType)
            Else
                ' Invoked with no target, because the method is static, and no arguments.
                Return m.Invoke(Nothing, Nothing)
            End If
        End Function
    End Class

#End Region

#Region "Application Event Product"

    ''' <summary>
    ''' One APP_EVENT_PRODUCT row. Column values go through the base Getter and Setter by the names
    ''' the collection schema registers, while the four transient strings are held directly in
    ''' fields.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Application Event Product")> _
    Public Class ApplicationEventProduct
        Inherits BusinessObject
        Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct

        ''' <summary>
        ''' Backing fields for the transient read-only properties. They are Friend so code in the
        ''' same assembly can fill them; they start as empty strings, so the properties never return
        ''' Nothing unless that code assigns it.
        ''' </summary>
        Friend _ProductCode As String = String.Empty
        Friend _ShortName As String = String.Empty
        Friend _EmailAddress As String = String.Empty
        Friend _RecipientType As String = String.Empty


        ''' <summary>
        ''' Constructors forward to the base: empty, owned by a collection, loaded from a DataRow,
        ''' built from a schema, or rebuilt during deserialization.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub
        Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        ''' <summary>
        ''' Used when a row has already been read; the base takes its column values from that
        ''' DataRow.
        ''' </summary>
        Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(Schema As CALNENIX.API.Core.ISchema)

            MyBase.New(Schema)


        End Sub
        Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)


        End Sub

        ''' <summary>
        ''' Ties the item back to its collection type, which the base can use when it needs to find
        ''' or create the owning collection.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(CALNENIX.API.Generated.ApplicationInfo.ApplicationEventProducts)
            End Get
        End Property

        <System.ComponentModel.Bindable(True)>
        Public Overridable Property ApplicationEventEmailAddressId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.ApplicationEventEmailAddressId
            Get
                ' The string key must equal the schema property Name exactly; a typo here would
                ' not be caught at compile time.
                Return Me.Getter("ApplicationEventEmailAddressId")
            End Get
            Set(value As Long)
                ' Writes through the base Setter under the same key; the schema marks this ID as
                ' required and limits its range.
                Setter("ApplicationEventEmailAddressId", value)
            End Set
        End Property

        ''' <summary>
        '''    Created from column PRODUCT_ID
        ''' </summary>
        <System.ComponentModel.Bindable(True)>
        Public Overridable Property ProductId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.ProductId
            Get
                ' Second half of the composite key, read under the name registered at KeyPosition
                ' 2.
                Return Me.Getter("ProductId")
            End Get
            Set(value As Long)
                Setter("ProductId", value)
            End Set
        End Property

        ''' <summary>
        '''    Created from column ADDOPER
        ''' </summary>
        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.AddedBy
            Get
                ' The four audit values and ConcurrencyId have getters only, matching their
                ' ReadOnly access in the schema.
                Return Me.Getter("AddedBy")
            End Get
        End Property

        ''' <summary>
        '''    Created from column ADDDATE
        ''' </summary>
        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.AddedOn
            Get
                Return Me.Getter("AddedOn")
            End Get
        End Property


        ''' <summary>
        '''    Created from column MODOPER
        ''' </summary>
        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.ChangedBy
            Get
                Return Me.Getter("ChangedBy")
            End Get
        End Property

        ''' <summary>
        '''    Created from column MODDATE
        ''' </summary>
        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.ChangedOn
            Get
                Return Me.Getter("ChangedOn")
            End Get
        End Property


        ''' <summary>
        '''    Created from column CONCURRENCY_ID
        ''' </summary>
        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.ConcurrencyId
            Get
                Return Me.Getter("ConcurrencyId")
            End Get
        End Property

        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.ProductInfo
            Get
                ' Resolved by the base through the ProductInfo relationship and may be Nothing,
                ' since MinOccurs is 0.
                Return Me.Getter("ProductInfo")
            End Get
        End Property

        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ProductCode As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.ProductCode
            Get
                ' Returns the field directly without going through Getter, so its value depends on
                ' whatever assembly code last assigned _ProductCode.
                Return _ProductCode
            End Get
        End Property

        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ShortName As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.ShortName
            Get
                Return _ShortName
            End Get
        End Property

        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property EventEmailAddressInfo As CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddress Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.EventEmailAddressInfo
            Get
                ' Resolved through the EventEmailAddressInfo relationship; like ProductInfo it may
                ' be Nothing when no match exists.
                Return Me.Getter("EventEmailAddressInfo")
            End Get
        End Property

        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property EmailAddress As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.EmailAddress
            Get
                Return _EmailAddress
            End Get
        End Property

        <System.ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property RecipientType As String Implements CALNENIX.API.ApplicationInfo.IApplicationEventProduct.RecipientType
            Get
                Return _RecipientType
            End Get
        End Property

        ''' <summary>
        ''' Builds the binding property list that the collection's PropertyDescriptors finds by
        ''' reflection when this is the resolved item type.
        ''' </summary>
        Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' Dim order(6) declares seven slots, indexes 0 through 6, one for each stored column
            ' property named below.
            Dim order(6) As String
            Dim attributes(0) As Attribute


            order(0) = "ApplicationEventEmailAddressId"
            order(1) = "ProductId"
            order(2) = "AddedBy"
            order(3) = "AddedOn"
            order(4) = "ChangedBy"
            order(5) = "ChangedOn"
            order(6) = "ConcurrencyId"


            ' Only properties marked Bindable(True) are included; every exposed property in this
            ' class carries that attribute.
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Sort places the seven named properties first in the given order; the rest, such as
            ' ProductInfo and ProductCode, follow in the collection's default order, usually
            ' alphabetical.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationEventProduct)), attributes).Sort(order)

        End Function

    End Class
#End Region
End Namespace
