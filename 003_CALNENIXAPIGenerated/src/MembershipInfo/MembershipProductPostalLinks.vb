#Region " Imports "

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MembershipInfo

#End Region ' Imports

Namespace MembershipInfo


	''' -----------------------------------------------------------------------------
	''' Project	 : MembershipInfo
	''' Class	 : MembershipProductPostalLinks
	'''
    ''' <generated/>
    <Serializable(), Bindable(True), Description("A collection of MembershipProductPostalLink objects."), ListBindable(True)> _
	Public Class MembershipProductPostalLinks
		Inherits BusinessObjectCollection
        Implements IMembershipProductPostalLinks

#Region " Shared "
#End Region ' Shared

#Region " Constructors "

        ''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructor
		''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New()

            MyBase.New()

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region ' Constructors

#Region " Metadata "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Initialize the metadata for this class.
        ''' </summary>
        ''' <remarks>
        ''' This method is responsible for initialization of all the
        ''' metadata that pertains to this class. For efficiency, the
        ''' metadata is loaded only once at runtime regardless of the number
        ''' of instances of this class.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Protected Overrides Sub InitializeClass()

            ' Only fills in a default when no name was given, so a name passed to New(Name,
            ' ParentObject) is kept.
            If Me.Name.Length = 0 Then
                Me.Name = "MembershipProductPostalLinks"
            End If

            ' Set the CALNENIX namespace
            Me.CALNENIXNamespace = NamespaceEnum.MembershipInfo

            ' Set the interface type
            Me._ListInterface = GetType(IMembershipProductPostalLinks)

            ' Set the concrete type based on the interface type
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)

            ' Set the item interface type
            Me._ItemInterface = GetType(IMembershipProductPostalLink)

            ' Set the item concrete type based on the item interface type
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

#End Region ' Metadata

#Region " Properties "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Default indexer to access list items by value.
        ''' </summary>
        ''' <param name="nIndex">The ItemIndex value of the list item to be returned.</param>
        ''' <value>An MembershipProductPostalLink object.</value>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IMembershipProductPostalLink
            Get
                ' An index below zero or at or past Count returns Nothing rather than throwing, so
                ' callers must check the result. With three items, 0 to 2 return objects and 3
                ' returns Nothing. And evaluates both sides, which is harmless here because
                ' neither side has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IMembershipProductPostalLink)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region ' Properties

#Region " Fill "

		''' -----------------------------------------------------------------------------
		''' <summary>
        ''' Fill this collection from the database using the given ID.
		''' </summary>
        ''' <param name="MembershipProductPostalLinkId">The ID value of the required object.</param>
		''' <remarks>
        ''' This method creates a new list containing no more than one object.
        ''' If the object is found in the database, it creates a new MembershipProductPostalLink object 
		''' and fills it from the database.
        ''' If no such object is found, the object collection will be empty.
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Overridable Overloads Sub Fill(ByVal MembershipProductPostalLinkId As Long)

			' Clears any earlier filter conditions first; otherwise they would combine with the ID
			' condition and could exclude the wanted row.
			Me.Filter.Reset()
            ' The filter takes text, so the ID is passed through CStr, for example 42 becomes
            ' "42".
            Me.Filter.Add("MembershipProductPostalLinkId", CStr(MembershipProductPostalLinkId))
			' Loads with only the ID condition, so the list ends up with at most one item, or none
			' if the ID is not found.
			Me.Fill()

        End Sub

#End Region ' Fill

#Region " Add / Remove / Item "

		''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Takes as a parameter an already existing MembershipProductPostalLink object and adds it to the list.
        ''' This is different than AddNew because AddNew creates a new object and then adds it to the list.
        ''' </summary>
        ''' <param name="Item">The existing MembershipProductPostalLink object to be added.</param>
		''' <remarks>
        ''' This method adds an existing MembershipProductPostalLink object to the list.
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
        Public Function Add(Item As IMembershipProductPostalLink) As Integer Implements IMembershipProductPostalLinks.Add

            MyBase.Add(DirectCast(Item, IBusinessObject))

            ' Assumes the base Add appends at the end. With three items already present, the new
            ' item's index is 3.
            Return (Me.Count - 1)

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new MembershipProductPostalLink object and add it to the collection.
        ''' </summary>
        ''' <remarks>
        ''' This method creates a new empty MembershipProductPostalLink object and adds it to the collection.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Shadows Function AddNew() As IMembershipProductPostalLink Implements IMembershipProductPostalLinks.AddNew

            Return DirectCast(MyBase.AddNew(), IMembershipProductPostalLink)

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new MembershipProductPostalLink object and return a reference to it.
        ''' </summary>
        ''' <remarks>
        ''' This method creates a new empty MembershipProductPostalLink object but does not 
        ''' add it to the collection.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Shadows Function CreateNew() As IMembershipProductPostalLink Implements IMembershipProductPostalLinks.CreateNew

            ' The object comes from the base factory with the collection's item type but is not
            ' placed in the list. Use AddNew to create and add in one step.
            Dim obj As IBusinessObject = BaseCreateNew()
            ' Flags the object as new so that it is handled as a new record, not as a loaded row.
            obj.IsNewObjectFlag = True

            Return DirectCast(obj, IMembershipProductPostalLink)

        End Function

		''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Removes the specified MembershipProductPostalLink object from this collection.
        ''' </summary>
        ''' <remarks>
        ''' This method marks the item for deletion but does not delete it
        ''' until the collection is updated.
        ''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
        Public Shadows Sub Remove(Item As IMembershipProductPostalLink) Implements IMembershipProductPostalLinks.Remove

            MyBase.Remove(DirectCast(Item, IBusinessObject))

        End Sub

#End Region ' Add / Remove / Item

#Region " Other Methods "

        Public Overridable Function CreatePostalLink(ProductId As Long, CountryCode As String, Optional StateCode As String = Nothing, Optional PostalCodeFrom As String = Nothing, Optional PostalCodeTo As String = Nothing) As IMembershipProductPostalLink Implements IMembershipProductPostalLinks.CreatePostalLink
            Throw New NotImplementedException(" CreatePostalLink is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region ' Other Methods

#Region " Schema Info "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Create the metadata that represents the schema for this object.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Protected Overrides Sub InitializeSchema()

            Dim schema As ISchema
            Dim stringProperty As StringValuePropertyInfo
            Dim dateProperty As DateValuePropertyInfo
            Dim longProperty As LongValuePropertyInfo
            Dim codeProperty As CodePropertyInfo
            Dim listProperty As ListPropertyInfo

            schema = New CALNENIX.API.Core.Schema()
            ' Keyed by the interface's full name, not the concrete class, so the schema can be
            ' found from the interface alone.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "Membership Product Postal Link"
            schema.TableName = "MBR_PRODUCT_POSTAL_LINK"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            longProperty = New LongValuePropertyInfo
            With longProperty
                .Name = "MembershipProductPostalLinkId"
                .ColumnName = "MBR_PRODUCT_POSTAL_LINK_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Membership Product Postal Link ID"
                .Description = "This value property displays the membership product postal link ID."
                .IsValueType = True
                ' Numbered automatically on insert, so callers do not supply this value. The
                ' property is read-only to the public.
                .IsAutoNumbered = True
                .IsRequired = True
                ' The only key column, so this ID alone identifies a record.
                .KeyPosition = 1
                .MinValue = 0
                ' The range is 0 to 999,999,999,999, which is twelve digits and fits easily in a
                ' Long.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(longProperty)

            longProperty = New LongValuePropertyInfo
            With longProperty
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                ' Required, and the Product relationship below joins on it, so every link must
                ' name a product.
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(longProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "PostalCodeFrom"
                .ColumnName = "POSTAL_CODE_FROM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Postal Code from"
                .Description = "This value property displays the postal code the product is being shipped from."
                .IsValueType = True
                ' Postal codes are limited to 15 characters. Both ends of a range are optional, so
                ' a link can cover a whole country or state.
                .MaxLength = 15
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "POSTAL_CODE"
            End With
            schema.Add(stringProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "PostalCodeTo"
                .ColumnName = "POSTAL_CODE_TO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Postal Code To"
                .Description = "This value property displays the postal code the product is being shipped to."
                .IsValueType = True
                .MaxLength = 15
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "POSTAL_CODE"
            End With
            schema.Add(stringProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required but ChangedBy below is not, because a record that has never
                ' been modified has no modifier.
                .IsRequired = True
                .MaxLength = 20
                ' User IDs are held in lower case, in keeping with the LowerCase capitalization
                ' rule.
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "USER_ID"
            End With
            schema.Add(stringProperty)

            dateProperty = New DateValuePropertyInfo
            With dateProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "datetime"
            End With
            schema.Add(dateProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Modified by"
                .Description = "This value property displasy the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "USER_ID"
            End With
            schema.Add(stringProperty)

            dateProperty = New DateValuePropertyInfo
            With dateProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Modified on"
                .Description = "This value property displasy the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "datetime"
            End With
            schema.Add(dateProperty)

            longProperty = New LongValuePropertyInfo
            With longProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.NormalProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' Uses the same 0 to 999,999,999,999 range as the other numeric IDs.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadonly
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(longProperty)

            codeProperty = New CodePropertyInfo
            With codeProperty
                .Name = "State"
                .ColumnName = "STATE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(StateCode)
                .Caption = "State"
                .Description = "This code property displays the State code."
                .AccessModifier = AccessModifiers.PublicReadonly
                ' The State code list is parameterized by the record's COUNTRY_CODE column, so
                ' which states are valid depends on the country.
                .Parameters.Add(New CodeParameter("COUNTRY_CODE", "COUNTRY_CODE", True))
            End With
            schema.Add(codeProperty)

            codeProperty = New CodePropertyInfo
            With codeProperty
                .Name = "CountryCode"
                .ColumnName = "COUNTRY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CountryCode)
                .Caption = "Country"
                .Description = "This code property displays the Country code."
                ' Country is required, while State is not, so a link may apply to every state in a
                ' country.
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadonly
            End With
            schema.Add(codeProperty)

            ' This is a navigation property with no ColumnName; it is reached through ProductId
            ' and is not stored in this table.
            listProperty = New ListPropertyInfo
            With listProperty
                .Name = "Product"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Product"
                .Description = "This list property displays the product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                ' With MinOccurs 0 and MaxOccurs 1, a link resolves to one product or none.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Joins this record's ProductId to the product's ProductId as a foreign key.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ForeignKeyProperty))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.PublicReadonly
            End With
            schema.Add(listProperty)

            ' Registered only after every property has been added.
            Me.Schemas.Add(schema)

        End Sub

#End Region ' Schema Info

#Region " Property Descriptors "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Get a collection of property descriptors.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim method As System.Reflection.MethodInfo
            ' The item's concrete type is resolved through the same interface registry as
            ' InitializeClass, so a registered replacement class is described instead of this one.
            Dim type As System.Type = [Global].App.GetAPITypeForInterface(GetType(IMembershipProductPostalLink))

            ' FlattenHierarchy lets the lookup find a public shared PropertyDescriptors declared
            ' on a base class of the item type.
            method = type.GetMethod("PropertyDescriptors", _
                                    Reflection.BindingFlags.Static Or _
                                    Reflection.BindingFlags.Public Or _
                                    Reflection.BindingFlags.FlattenHierarchy)

            If method Is Nothing Then
                ' If the item type has no such method, the standard TypeDescriptor property list
                ' is returned instead. That list is unsorted and unfiltered.
                Return TypeDescriptor.GetProperties(type)
            Else
                ' Invoked with no target and no arguments because the method is shared and takes
                ' no parameters.
                Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region ' Property Descriptors

    End Class

End Namespace
