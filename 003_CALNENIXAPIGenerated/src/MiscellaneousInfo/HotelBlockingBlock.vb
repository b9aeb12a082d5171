Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo

#Region " HotelBlockingBlocks Collection "

	<Serializable()> _
	<ComponentModel.ListBindable(True)> _
	<ComponentModel.Bindable(True)> _
	<ComponentModel.Description("A collection of Hotel Blocking Block objects")> _
    Public Class HotelBlockingBlocks
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks

#Region " Collection Class Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' Add any other constructor code after the call to Initialize.
        End Sub

#End Region	' Collection Class Constructors

#Region " Collection Class Shared Properties & Methods "

        ''' <summary>Called immediately after the constructor has been called, 
        ''' this method sets various internal CSL values that drive much of the behavior
        ''' of this object.</summary>
        Protected Overrides Sub InitializeClass()

            ' A name already given through the (Name, ParentObject) constructor is kept, and the
            ' default applies only when the name is empty.
            If Me.Name.Length = 0 Then
                Me.Name = "HotelBlockingBlocks"
            End If

            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo

            Me._ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks)
            ' The interface types are mapped to concrete types through App, so a different
            ' implementation registered there is the one used for both the list and its items.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)

            Me._ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

#End Region	' Collection Class Shared Properties & Methods

#Region " Collection Class Singular Accessor "

        ''' <summary>Returns the reference to the item at position nIndex.</summary>
        ''' <param name="nIndex">The relative position of the item
        ''' whose reference is sought.</param>
        ''' <value>Returns the reference to the item at position nIndex.</value>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock
            Get
                ' An index that is negative or at or past Count returns Nothing instead of raising
                ' an error, so callers must check the result for Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock)
                End If
                Return Nothing
            End Get
        End Property

#End Region	' Collection Class Singular Accessor

#Region " Collection Class Properties and Methods "

        ''' <summary>Populates the collection with a set of items.</summary>
        ''' <param name="ProductId">The value to be used in selecting items to add
        ''' to the collection.</param>
        Public Overridable Overloads Sub Fill(ByVal ProductId As Int64, ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Int32, ByVal BlockId As String)

            ' The filter is cleared first so that criteria from an earlier Fill do not combine
            ' with these and narrow the result. The four names must match the schema property
            ' names, and together they cover the whole key from KeyPosition 1 to 4.
            Me.Filter.Reset()
			Me.Filter.Add("ProductId", CStr(ProductId))
			Me.Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
			Me.Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
			Me.Filter.Add("BlockId", BlockId)
            Me.Fill()

        End Sub

        ''' <summary>Adds an item to the collection.</summary>
        ''' <param name="Item">Reference to object instance to be added to the collection.</param>
        Public Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock) As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks.Add

            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' Count - 1 is the new item's index when MyBase.Add appends to the end. For example,
            ' adding to a list of 3 items returns 2.
            Return Me.Count - 1

        End Function

        ''' <summary>Adds a new (unsaved) item to the collection.</summary>
        Public Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks.AddNew

            Return CType(MyBase.AddNew(), CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock)

        End Function

        ''' <summary>Creates a new item which is not added to list.</summary>
        ''' <returns>A reference to the newly created IHotelBlockingBlock item.</returns>
        Public Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks.CreateNew

            ' BaseCreateNew builds the item from the collection's item type, which was resolved in
            ' InitializeClass.
            Dim oItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' CreateNew does not add the item to the list, and the flag marks it as unsaved so
            ' that a later save treats it as an insert.
            oItem.IsNewObjectFlag = True
            Return CType(oItem, CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock)

        End Function

        ''' <summary>Deletes an item from the collection.</summary>
        ''' <param name="Item">Specifies the instance value to remove.</param>
        Public Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock) Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks.Remove

            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))

        End Sub

#End Region	' Collection Class Properties and Methods

#Region " Collection Schema "

        ''' <summary>Initializes the property and relationship schema information for this object.</summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()

            ' This reads _ListInterface, so InitializeClass must already have run before the
            ' schema is built, or FullName would fail on an unset type.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Hotel Blocking Blocks"

            oSchema.TableName = "HOTEL_BLOCKING_BLOCKS"
            oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            Dim oProductId As New LongValuePropertyInfo()
            With oProductId
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 to 4 (ProductId, FacilityMasterCustomer, FacilitySubCustomer,
                ' BlockId) form the composite key. Fill and the Rooms relationship use the same
                ' four, so a change here must be made in all three places.
                .KeyPosition = 1
                ' The limits are twelve nines, far narrower than the Int64 range, so a valid Int64
                ' such as 1,000,000,000,000 falls outside the schema range.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oProductId)

            Dim oFacilityMasterCustomer As New StringValuePropertyInfo()
            With oFacilityMasterCustomer
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Facility ID"
                .Description = "This value property displays the facility's customer ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' The length comes from a runtime parameter and is not fixed, and values are
                ' declared as uppercase and left-padded with "0". With a length of 6, "a12" would
                ' become "000A12", so filters must use the padded form.
                .MaxLength = CType(Global.App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                ' The prefix is empty, so nothing is placed ahead of the zero padding.
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oFacilityMasterCustomer)

            Dim oFacilitySubCustomer As New IntegerValuePropertyInfo()
            With oFacilitySubCustomer
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the facility's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                ' The range is -999 to 999, which keeps the value to at most three digits either
                ' way even though the property is Int32.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oFacilitySubCustomer)

            Dim oBlockId As New StringValuePropertyInfo()
            With oBlockId
                .Name = "BlockId"
                .ColumnName = "BLOCK_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Block ID"
                .Description = "This value property displays the block ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                ' 8000 is declared as the length limit for a varchar key column.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oBlockId)

            Dim oAddedBy As New StringValuePropertyInfo()
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are not, so a
                ' record that has never been modified may leave the change fields empty.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)

            Dim oAddedOn As New DateValuePropertyInfo()
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)

            Dim oChangedBy As New StringValuePropertyInfo()
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)

            Dim oChangedOn As New DateValuePropertyInfo()
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property diisplays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)

            Dim oConcurrencyId As New LongValuePropertyInfo()
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' The class exposes ConcurrencyId as read-only, so this default of 0 and any later
                ' value are set only through the schema machinery and never through the public
                ' property.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)

            Dim oAvailableToWebFlag As New BooleanValuePropertyInfo()
            With oAvailableToWebFlag
                .Name = "AvailableToWebFlag"
                .ColumnName = "AVAILABLE_TO_WEB_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Available to Web"
                .Description = "This value property allows for the setting of the Available To Web flag."
                .IsValueType = True
                ' New blocks default to being available to the web unless the flag is cleared.
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oAvailableToWebFlag)

            Dim oBlockExpirationDate As New DateValuePropertyInfo()
            With oBlockExpirationDate
                .Name = "BlockExpirationDate"
                .ColumnName = "BLOCK_EXPIRATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Expiration"
                .Description = "This value property displays the block expiration date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oBlockExpirationDate)

            Dim oBlockTypeCode As New CodePropertyInfo()
            With oBlockTypeCode
                .Name = "BlockTypeCode"
                .ColumnName = "BLOCK_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Block Type"
                .Description = "Block Type"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Block type values are drawn from the "MTG_BLOCK_TYPE" code list.
                .Parameters.Add(New CodeParameter("Type", "MTG_BLOCK_TYPE", False))
            End With
            oSchema.Add(oBlockTypeCode)

            ' Rooms maps to no column of its own. Its four relationship pairs copy the block's
            ' full key into each room (sdFromContainer), so the rooms always share the product,
            ' facility, sub customer and block ID of their owning block.
            Dim oRooms As New ListPropertyInfo()
            With oRooms
                .Name = "Rooms"
                .Type = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Hotel Blocking Rooms"
                .Description = "This list property displays the different rooms."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms)
                ' A minimum of 0 allows a block to have no rooms.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.sdFromContainer))
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Enumerations.ValuePropogationFlags.sdFromContainer))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Enumerations.ValuePropogationFlags.sdFromContainer))
                .Relationship.Add(New RelationshipPair("BlockId", "BlockId", True, Enumerations.ValuePropogationFlags.sdFromContainer))
                ' Composite ties the rooms' lifetime to the block that contains them, so they are
                ' handled as part of the block and not as independent records.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composite
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oRooms)

            ' The schema takes effect only once it is added to Schemas, after all of its
            ' properties have been added.
            Schemas.Add(oSchema)

        End Sub

#End Region	' Collection Schema

#Region " PropertyDescriptors "

        ''' <summary>Returns a 'raw' set of property descriptors that can be sorted
        ''' in a specific order to control the order of presentation in the property browser.</summary>
        ''' <returns>A collection of property descriptors for this collection object.</returns>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim oItemType As Type, oGetPropDescriptors As System.Reflection.MethodInfo

            ' The lookup goes through the item interface, so any concrete type that App registers
            ' for IHotelBlockingBlock is the one that gets described.
            oItemType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock))
            ' FlattenHierarchy together with Static lets a shared PropertyDescriptors method
            ' declared on a base class be found as well.
            oGetPropDescriptors = oItemType.GetMethod("PropertyDescriptors", _
                                                      Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)

            ' If the item type has no shared PropertyDescriptors method, this falls back to the
            ' standard TypeDescriptor list, which has no custom ordering.
            If oGetPropDescriptors Is Nothing Then
                Return TypeDescriptor.GetProperties(oItemType)
            Else
                ' Both arguments are Nothing because the method is shared and takes no parameters.
                Return CType(oGetPropDescriptors.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region	' PropertyDescriptors

    End Class

#End Region ' HotelBlockingBlocks Collection

#Region " HotelBlockingBlock Class "

	''' <summary>Defines a Hotel Blocking Block object.</summary>
	<Serializable(), _
	Description("Hotel Blocking Blocks")> _
    Public Class HotelBlockingBlock
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock

#Region " Class Constructors "

        ''' <summary>Simple constructor.</summary>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>Constructor used to instantiate this object as part of a related collection.</summary>
        ''' <param name="Container">A reference to the related collection which is the container
        ''' of this object.</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

            ' With no row, the object is attached to its container but not populated from data.
            MyBase.New(Container, Nothing)

        End Sub

        ''' <summary>Constructor used to instantiate this object as part of a related collection.</summary>
        ''' <param name="Container">A reference to the related collection which is the container
        ''' of this object.</param>
        ''' <param name="Row">The data row from which the object should be populated.</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

            MyBase.New(Container, Row)

        End Sub

        ''' <summary>Constructor used internally by the Object factory to create an instance.</summary>
        ''' <param name="Schema">A reference to the schema object that defines this object type.</param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

            MyBase.New(Schema)

        End Sub

        ''' <summary>Special serialization constructor.</summary>
        ''' <remarks>Deserializes this object.</remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            ' The base constructor restores the object's state from the serialized data.
            MyBase.New(info, context)
            ' -- must always call our BusinessObject constructor

        End Sub

#End Region	' Class Constructors

#Region " Class Shared Properties and Methods "

        ''' <summary>Returns the collection class type that acts as a container
        ''' for this object type.</summary>
        ''' <value>A reference to the collection container class type.  This value
        ''' is used by the base DataObject class's CollectionContainer property to
        ''' return a reference to the collection containing this object.</value>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get

                ' The base class uses this type to find the collection that contains this object,
                ' so it must stay in step with the collection class above.
                Return GetType(HotelBlockingBlocks)

            End Get
        End Property

#End Region	' Class Shared Properties and Methods

#Region " Class Property Declarations "

        ' -- Warning: avoid defining properties with Aspects in this region; use 
        ' -- the CSL schema instead.

        ''' <summary>Gets/sets the product ID of this Hotel Blocking Blocks object.</summary>
        ''' <value>Key Property.
        ''' Returns the value of the product ID of this Hotel Blocking Blocks object.</value>
        ''' <returns>The value of the product ID of this Hotel Blocking Blocks object.</returns>
        Public Overridable Property ProductId() As Int64 Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.ProductId
            Get
                Return CType(Getter("ProductId"), Int64)
            End Get
            Set(ByVal Value As Int64)
                Setter("ProductId", Value)
            End Set
        End Property

        ''' <summary>Gets/sets the facility master customer ID of this Hotel Blocking Blocks object.</summary>
        ''' <value>Key Property.
        ''' Returns the value of the facility master customer ID of this Hotel Blocking Blocks object.</value>
        ''' <returns>The value of the facility master customer ID of this Hotel Blocking Blocks object.</returns>
        Public Overridable Property FacilityMasterCustomer() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.FacilityMasterCustomer
            Get
                Return CType(Getter("FacilityMasterCustomer"), String)
            End Get
            Set(ByVal Value As String)
                Setter("FacilityMasterCustomer", Value)
            End Set
        End Property

        ''' <summary>Gets/sets the facility sub customer ID of this Hotel Blocking Blocks object.</summary>
        ''' <value>Key Property.
        ''' Returns the value of the facility sub customer ID of this Hotel Blocking Blocks object.</value>
        ''' <returns>The value of the facility sub customer ID of this Hotel Blocking Blocks object.</returns>
        Public Overridable Property FacilitySubCustomer() As Int32 Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.FacilitySubCustomer
            Get
                Return CType(Getter("FacilitySubCustomer"), Int32)
            End Get
            Set(ByVal Value As Int32)
                Setter("FacilitySubCustomer", Value)
            End Set
        End Property

        ''' <summary>Gets/sets the block ID of this Hotel Blocking Blocks object.</summary>
        ''' <value>Key Property.
        ''' Returns the value of the block ID of this Hotel Blocking Blocks object.</value>
        ''' <returns>The value of the block ID of this Hotel Blocking Blocks object.</returns>
        Public Overridable Property BlockId() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.BlockId
            Get
                Return CType(Getter("BlockId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("BlockId", Value)
            End Set
        End Property

        ''' <summary>Allows insertion and retrieval of the code value into the Block Type code property for this object.</summary>
        ''' <value>The AppCode object associated with this code ID.</value>
        ''' <returns>The AppCode object associated with this code ID.</returns>
        Public Overridable Property BlockTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.BlockTypeCode
            Get
                Return CType(Getter("BlockTypeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("BlockTypeCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Gets/sets the value of the code for this object property as a string.
        ''' </summary>
        Public Property BlockTypeCodeString() As String
            Get
                ' Passing True to Getter returns the code as its string form rather than the ICode
                ' object that BlockTypeCode returns.
                Return CType(Getter("BlockTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' The string is turned into a code object through the list held by the current
                ' BlockTypeCode value, so the text must be one of the entries in that list.
                Me.BlockTypeCode = Me.BlockTypeCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>Gets the ID of the user who added the block.</summary>
        ''' <value>Value Property.
        ''' Returns the user ID of the user who added the block.</value>
        ''' <returns>The user ID of the user who added the block.</returns>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>Gets the date the block was added.</summary>
        ''' <value>Value Property.
        ''' Returns the date the block was added.</value>
        ''' <returns>The date the block was added.</returns>
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>Gets the ID of the user who last changed the block.</summary>
        ''' <value>Value Property.
        ''' Returns the user ID of the user who last changed the block.</value>
        ''' <returns>The user ID of the user who last changed the block.</returns>
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>Gets the date the block was last changed.</summary>
        ''' <value>Value Property.
        ''' Returns the date the block was last changed.</value>
        ''' <returns>The date the block was last changed.</returns>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.ChangedOn
            Get
                ' Should Getter return Nothing, CType gives Date.MinValue rather than raising an
                ' error.
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>Gets the concurrency ID of this Hotel Blocking Blocks object.</summary>
        ''' <value>Value Property.
        ''' Returns the value of the concurrency ID of this Hotel Blocking Blocks object.</value>
        ''' <returns>The value of the concurrency ID of this Hotel Blocking Blocks object.</returns>
        Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.ConcurrencyId
            Get
                ' Should Getter return Nothing, CType gives 0, which is the same as the schema
                ' default.
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property

        ''' <summary>Gets/sets the state of the available to web flag.</summary>
        ''' <value>Value Property.
        ''' Returns the state of the available to web flag.</value>
        ''' <returns>The state of the available to web flag.</returns>
        Public Overridable Property AvailableToWebFlag() As Boolean Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.AvailableToWebFlag
            Get
                Return CType(Getter("AvailableToWebFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AvailableToWebFlag", Value)
            End Set
        End Property

        ''' <summary>Gets/sets the block expiration date.</summary>
        ''' <value>Value Property.
        ''' Returns the block expiration date.</value>
        ''' <returns>The block expiration date.</returns>
        Public Overridable Property BlockExpirationDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.BlockExpirationDate
            Get
                Return CType(Getter("BlockExpirationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("BlockExpirationDate", Value)
            End Set
        End Property

        ''' <summary>Gets a reference to the Hotel Blocking Rooms object that is owned by this object.</summary>
        ''' <value>List Property.
        ''' Returns a reference to the Hotel Blocking Rooms object that is owned by 
        ''' this object.
        ''' </value>
        ''' <returns>A reference to the Hotel Blocking Rooms object that is owned by this object.</returns>
        Public Overridable ReadOnly Property Rooms() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms Implements CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock.Rooms
            Get
                Return CType(Getter("Rooms"), CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms)
            End Get
        End Property

#End Region	' Class Property Declarations

#Region " Class Methods "

        ''' <summary>Gets a reference to the PropertyDescriptorCollection for this class, 
        ''' with properties set in a certain order for property browser viewing pleasure.</summary>
        ''' <returns>A reference to the PropertyDescriptorCollection object for this class.</returns>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' These entries must match the property names exactly, because a misspelled name is
            ' not matched and its property drops to the alphabetical tail.
            Dim sOrder() As String = { _
                        "ProductId", _
                        "FacilityMasterCustomer", _
                        "FacilitySubCustomer", _
                        "BlockId", _
                        "BlockTypeCode", _
                        "AddedBy", _
                        "AddedOn", _
                        "ChangedBy", _
                        "ChangedOn", _
                        "ConcurrencyId", _
                        "AvailableToWebFlag", _
                        "BlockExpirationDate"}

            Dim oAttributes(0) As System.Attribute, oProps As System.ComponentModel.PropertyDescriptorCollection

            ' Only properties marked Bindable(True) are returned, so an unmarked property will not
            ' show in the property browser or in bound grids.
            oAttributes(0) = New System.ComponentModel.BindableAttribute(True)
            oProps = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock)), oAttributes)
            ' Properties named in sOrder come first in that order, and the rest follow
            ' alphabetically. Rooms is not listed, so it appears after BlockExpirationDate.
            Return oProps.Sort(sOrder)

        End Function

#End Region	' Class Methods

    End Class

#End Region	' HotelBlockingBlock Class

End Namespace
