' Defines a typed collection of meeting requirement actual records on top of the shared business
' object collection, and the table schema those records map to. The constructors defer to the base
' class, and InitializeClass records the name and the list and item types resolved from their
' interfaces. InitializeSchema describes each column of the MTG_REQUIREMENT_ACTUAL table, plus
' related customer and product lists and display-only label fields. The typed members cast between
' the item interface and IBusinessObject and delegate storage, filling and creation to the base
' collection. The shared PropertyDescriptors function gives binding code item properties without
' needing an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Namespace MeetingInfo
''' <summary>A collection of MeetingRequirementActual objects.</summary>
<System.Serializable(), _
 System.ComponentModel.ListBindable(True), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.Description("A collection of MeetingRequirementActual objects.")> _
Public Class MeetingRequirementActuals : Inherits BusinessObjectCollection
    Implements CALNENIX.API.MeetingInfo.IMeetingRequirementActuals

#Region " Constructors "

    ''' <summary>
    ''' Creates a new instance of the class as a Top-level object.
    ''' </summary>
    Sub New()
        ' Parameterless construction leaves organization and parent unset; the base constructor
        ' decides what that implies.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class as a Top-level object within
    ''' the specified organization and orgunit.
    ''' </summary>
    ''' <param name="OrgId">The Organization</param>
    ''' <param name="OrgUnitId">The Org Unit</param>
    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' OrgId and OrgUnitId are passed through unchanged, so any scoping of later fills to that
        ' organization and unit comes from the base class.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class as a Contained object.
    ''' </summary>
    ''' <param name="Name">Name of the property that contains this collection.</param>
    ''' <param name="ParentObject">Generally the CALNENIX object (and its descendants).</param>
    Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Name is the containing property's name. InitializeClass keeps it when it is non-empty
        ' instead of using the default collection name.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' The runtime's serialization machinery calls this constructor when a serialized collection is
    ''' restored, because the class is marked Serializable. All stored state is handed to the base
    ''' class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Configures the collection identity that the typed members and InitializeSchema depend on.
    ''' _ListInterface must be set before InitializeSchema runs, because the schema name is taken
    ''' from its FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A Name supplied through the contained-object constructor is kept. Only an empty name
        ' falls back to the class default.
        If Name.Length = 0 Then
            Name = "MeetingRequirementActuals"
        End If
        CALNENIXNamespace = NamespaceEnum.MeetingInfo
        _ListInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementActuals)
        ' The concrete list class is looked up from the interface rather than hard-coded, so the
        ' type registered with App for the interface is the one used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementActual)
        ' The concrete item type comes from the same interface-to-type lookup. Items created by
        ' the base collection are expected to be castable to IMeetingRequirementActual, which the
        ' typed members below rely on.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " IMeetingRequirementActuals Implementation "
    ''' <summary>
    ''' Iterates over the collection and returns the designated item
    ''' </summary>
    ''' <param name="nIndex">Which item to return</param>
    ''' <returns>An object implementing the IMeetingRequirementActual interface.</returns>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingRequirementActual
        Get
            ' Out-of-range indexes do not throw; they yield Nothing. With three items, indexes 0
            ' to 2 return items, while -1 or 3 return Nothing, so callers must check for Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The base indexer returns a general object, and the cast exposes it as the typed
                ' item interface.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.MeetingInfo.IMeetingRequirementActual)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fills the collection based on the specified criteria.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MeetingRequirementActualId As Long)
        ' The filter is reset first so that criteria from an earlier fill do not combine with the
        ' id given here.
        Filter.Reset()
        ' The id is stored as text in the filter, so 42 becomes "42", under the schema property
        ' name rather than the column name MTG_REQUIREMENT_ACTUAL_ID.
        Filter.Add("MeetingRequirementActualId", CStr(MeetingRequirementActualId))
        ' The parameterless base Fill loads the collection using the filter just built.
        Fill()
    End Sub

    ''' <summary>
    ''' Adds the object to the collection.
    ''' </summary>
    ''' <param name="Item">The item to add.</param>
    ''' <returns>An Integer indicating the position in the list wherein the new object was inserted.</returns>
    Public Function Add( _
    ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRequirementActual) As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRequirementActuals.Add
        ' The item is stored through its IBusinessObject view. The caller's object is added itself
        ' rather than a copy made here.
        MyBase.Add(CType(Item, IBusinessObject))
        ' The position reported is Count - 1 after the add. For a collection that held three
        ' items, the call returns 3, the last index.
        Return (Count - 1)
    End Function

    ''' <summary>
    ''' Adds a new object to the collection.
    ''' </summary>
    ''' <returns>An object implementing the IMeetingRequirementActual interface.</returns>
    Public Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingRequirementActual
        ' The base AddNew both creates and adds the item; this overload only casts the result to
        ' the typed interface.
        Return CType(MyBase.AddNew(), CALNENIX.API.MeetingInfo.IMeetingRequirementActual)
    End Function

    ''' <summary>
    ''' Creates a new object of the type of item stored in the collection.
    ''' </summary>
    ''' <returns>A new object implementing the IMeetingRequirementActual object.</returns>
    Public Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingRequirementActual Implements CALNENIX.API.MeetingInfo.IMeetingRequirementActuals.CreateNew
        ' Unlike AddNew, this builds an item without putting it in the collection; the caller must
        ' pass it to Add to include it.
        Dim oBase As IBusinessObject
        oBase = MyBase.BaseCreateNew()
        ' Marks the object as new, so later processing can treat it as a record not yet stored.
        oBase.IsNewObjectFlag = True
        Return CType(oBase, CALNENIX.API.MeetingInfo.IMeetingRequirementActual)
    End Function

    ''' <summary>
    ''' Removes an object from the list.
    ''' </summary>
    ''' <param name="Item">The item to remove.</param>
    Public Overloads Sub Remove( _
    ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRequirementActual)
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region

    ''' <summary>
    ''' Defines the schema of the items stored in the collection.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' One schema object describes the whole item. Every property below is added to it, and it
        ' is registered once at the end.
        Dim oProperty As ISchema = New Schema
        ' The schema is keyed by the list interface's full type name, which is why InitializeClass
        ' must have set _ListInterface first.
        oProperty.Name = Me._ListInterface.FullName
        oProperty.ItemCaption = "Meeting Requirement Actual"
        ' Properties that set a ColumnName map to columns of this table. The list and transient
        ' properties further down set none.
        oProperty.TableName = "MTG_REQUIREMENT_ACTUAL"
        oProperty.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Primary key of the table: KeyPosition 1 marks it as the first key part. It is required,
        ' unique, and read-only on update, so once a record exists its id cannot be changed
        ' through this schema.
        Dim oMeetingRequirementActualId As New LongValuePropertyInfo
        With oMeetingRequirementActualId
            .Name = "MeetingRequirementActualId"
            .ColumnName = "MTG_REQUIREMENT_ACTUAL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Meeting Requirement Actual ID"
            .Description = "This value property displays the meeting requirement actual ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .Unique = True
            .KeyPosition = 1
            .MinValue = 0
            ' The id range is 0 to 999999999999, twelve nines, which fits within Long.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "NUMERIC_ID"
        End With
        oProperty.Add(CType(oMeetingRequirementActualId, IPropertyInfo))

        ' ProductId is required and cannot change on update. The ProductInfo relationship below
        ' matches it against the product's ProductId.
        Dim oProductId As New LongValuePropertyInfo
        With oProductId
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "NUMERIC_ID"
        End With
        oProperty.Add(CType(oProductId, IPropertyInfo))

        ' Vendor customer id. The length limit comes from the runtime parameter CustomerIDLength
        ' rather than a constant, so it follows each installation's setting.
        Dim oVendorMasterCustomer As New StringValuePropertyInfo
        With oVendorMasterCustomer
            .Name = "VendorMasterCustomer"
            .ColumnName = "VENDOR_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Vendor ID"
            .Description = "This value property displays the vendor's customer ID."
            .IsValueType = True
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            ' Values are uppercased, with '0' as padding character and an empty prefix. How
            ' padding is applied is decided by the code that reads these settings.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.LeftAlign
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "CUSTOMER_ID"
        End With
        oProperty.Add(CType(oVendorMasterCustomer, IPropertyInfo))

        ' Sub-customer number paired with VendorMasterCustomer. Together they identify the vendor
        ' in the VendorInfo relationship. Its allowed range runs from -999 to 999.
        Dim oVendorSubCustomer As New IntegerValuePropertyInfo
        With oVendorSubCustomer
            .Name = "VendorSubCustomer"
            .ColumnName = "VENDOR_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Sub ID"
            .Description = "This value property displays the vendor's subcustomer ID."
            .IsValueType = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "SUB_SEQUENCE"
        End With
        oProperty.Add(CType(oVendorSubCustomer, IPropertyInfo))

        ' StartDate and EndDate are both required. Nothing in this schema requires the end to be
        ' after the start.
        Dim oStartDate As New DateValuePropertyInfo
        With oStartDate
            .Name = "StartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Begin Date"
            .Description = "This value property displays the begin date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        oProperty.Add(CType(oStartDate, IPropertyInfo))

        Dim oEndDate As New DateValuePropertyInfo
        With oEndDate
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "End Date"
            .Description = "This value property displays the end date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        oProperty.Add(CType(oEndDate, IPropertyInfo))

        ' UsedQuantity defaults to 1, not 0, and may range from 0 to 9999999999, ten nines.
        Dim oUsedQuantity As New LongValuePropertyInfo
        With oUsedQuantity
            .Name = "UsedQuantity"
            .ColumnName = "USED_QTY"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Used Quantity"
            .Description = "This value property displays the used quantity."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "QUANTITY"
        End With
        oProperty.Add(CType(oUsedQuantity, IPropertyInfo))

        ' Cost is a Decimal defaulting to 0 and may be negative. The range runs from
        ' -9999999999.99 to 9999999999.99, two decimal places, with its currency given by
        ' CurrencyCode.
        Dim oCost As New DecimalValuePropertyInfo
        With oCost
            .Name = "Cost"
            .ColumnName = "COST"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Cost"
            .Description = "This value property displays the cost."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "PRICE"
        End With
        oProperty.Add(CType(oCost, IPropertyInfo))

        ' Staff customer id, configured the same way as the vendor id: length from
        ' CustomerIDLength, uppercase, '0' padding. It feeds the StaffInfo relationship.
        Dim oStaffMasterCustomer As New StringValuePropertyInfo
        With oStaffMasterCustomer
            .Name = "StaffMasterCustomer"
            .ColumnName = "STAFF_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Staff ID"
            .Description = "This value property displays the staff's customer ID."
            .IsValueType = True
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.LeftAlign
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "CUSTOMER_ID"
        End With
        oProperty.Add(CType(oStaffMasterCustomer, IPropertyInfo))

        ' Staff sub-customer number, paired with StaffMasterCustomer in the StaffInfo
        ' relationship. Range is -999 to 999.
        Dim oStaffSubCustomer As New IntegerValuePropertyInfo
        With oStaffSubCustomer
            .Name = "StaffSubCustomer"
            .ColumnName = "STAFF_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Sub ID"
            .Description = "This value property displays the staff's subcustomer ID."
            .IsValueType = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "SUB_SEQUENCE"
        End With
        oProperty.Add(CType(oStaffSubCustomer, IPropertyInfo))

        ' Free-text staff name limited to 80 characters. It is stored separately from the staff
        ' customer id and is not derived from it here.
        Dim oStaffName As New StringValuePropertyInfo
        With oStaffName
            .Name = "StaffName"
            .ColumnName = "STAFF_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Staff"
            .Description = "This value property displays the staff's name."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "FULL_NAME"
        End With
        oProperty.Add(CType(oStaffName, IPropertyInfo))

        Dim oComments As New StringValuePropertyInfo
        With oComments
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "COMMENTS_LONG"
        End With
        oProperty.Add(CType(oComments, IPropertyInfo))

        ' AddedBy is required, while ChangedBy below is not. A record can exist without ever
        ' having been modified, but must name its creator.
        Dim oAddedBy As New StringValuePropertyInfo
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        oProperty.Add(CType(oAddedBy, IPropertyInfo))

        ' AddedOn and ChangedOn carry no required flag, so a record may lack either date.
        Dim oAddedOn As New DateValuePropertyInfo
        With oAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        oProperty.Add(CType(oAddedOn, IPropertyInfo))

        Dim oChangedBy As New StringValuePropertyInfo
        With oChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        oProperty.Add(CType(oChangedBy, IPropertyInfo))

        Dim oChangedOn As New DateValuePropertyInfo
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        oProperty.Add(CType(oChangedOn, IPropertyInfo))

        ' ConcurrencyId is not marked required and has no default. Its range is 0 to 999999999999.
        Dim oConcurrencyId As New LongValuePropertyInfo
        With oConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Internal
            .TypeRef = "CONCURRENCY_ID"
        End With
        oProperty.Add(CType(oConcurrencyId, IPropertyInfo))

        ' A lookup property: the column holds a code whose allowed values are found through the
        ' parameters Subsystem "MTG" and Type "REQUIREMENT". It is required and fixed after the
        ' record is created.
        Dim oRequirementCode As New CodePropertyInfo
        With oRequirementCode
            .Name = "RequirementCode"
            .ColumnName = "REQUIREMENT_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.LookupType
            .Type = GetType(AppCode)
            .Caption = "Requirement"
            .Description = "This code property displays the Requirement code."
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.Internal
            ' The False flag on these fixed-value parameters differs from the True on the
            ' subcode's Code parameter below.
            .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
            .Parameters.Add(New CodeParameter("Type", "REQUIREMENT", False))
        End With
        oProperty.Add(CType(oRequirementCode, IPropertyInfo))

        ' Subcode lookup using the same subsystem and type as RequirementCode. Unlike it, the
        ' subcode is optional, so it may be left empty.
        Dim oRequirementSubcode As New CodePropertyInfo
        With oRequirementSubcode
            .Name = "RequirementSubcode"
            .ColumnName = "REQUIREMENT_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.LookupType
            .Type = GetType(AppSubcode)
            .Caption = "Sub-Requirement"
            .Description = "This code property displays the Requirement Subcode."
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.Internal
            .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
            .Parameters.Add(New CodeParameter("Type", "REQUIREMENT", False))
            ' The third parameter's value names the REQUIREMENT_CODE column and is flagged True.
            ' This ties the subcode lookup to the requirement code chosen on the same record.
            .Parameters.Add(New CodeParameter("Code", "REQUIREMENT_CODE", True))
        End With
        oProperty.Add(CType(oRequirementSubcode, IPropertyInfo))

        ' Status uses type "REQUIREMENT_STATUS" and, unlike the requirement code, is not read-only
        ' on update, so it can change over the record's life.
        Dim oRequirementStatusCode As New CodePropertyInfo
        With oRequirementStatusCode
            .Name = "RequirementStatusCode"
            .ColumnName = "REQUIREMENT_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.LookupType
            .Type = GetType(AppCode)
            .Caption = "Requirement Status"
            .Description = "This code property displays the Requirement Status code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
            .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
            .Parameters.Add(New CodeParameter("Type", "REQUIREMENT_STATUS", False))
        End With
        oProperty.Add(CType(oRequirementStatusCode, IPropertyInfo))

        ' Currency is required but passes no lookup parameters. Its allowed values depend entirely
        ' on the CurrencyCode type.
        Dim oCurrencyCode As New CodePropertyInfo
        With oCurrencyCode
            .Name = "CurrencyCode"
            .ColumnName = "CURRENCY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.LookupType
            .Type = GetType(CurrencyCode)
            .Caption = "Currency"
            .Description = "This code property displays the Currency code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.Internal
        End With
        oProperty.Add(CType(oCurrencyCode, IPropertyInfo))

        ' NOTE: List&Transients should go last to ensure everything's defined
        Dim oVendorInfo As New ListPropertyInfo
        ' A related vendor customer list with no column of its own. MinOccurs 0 and MaxOccurs 1
        ' allow no vendor or exactly one.
        With oVendorInfo
            .Name = "VendorInfo"
            .Type = GetType(ICustomer)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "VendorInfo"
            .Description = "This list property displays information about the vendor."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Each pair maps a local property to a customer property. VendorMasterCustomer matches
            ' MasterCustomerId and VendorSubCustomer matches SubCustomerId, both tagged SetOnFill.
            .Relationship.Add(New RelationshipPair("VendorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.SetOnFill))
            .Relationship.Add(New RelationshipPair("VendorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.SetOnFill))
            .Relationship.RelationshipType = RelationshipTypeEnum.ImpliedConstraint
            .AccessModifier = AccessModifiers.Internal
        End With
        oProperty.Add(CType(oVendorInfo, IPropertyInfo))

        ' Same shape as VendorInfo but keyed by the staff columns, so vendor and staff resolve to
        ' separate customer records even though both target ICustomers.
        Dim oStaffInfo As New ListPropertyInfo
        With oStaffInfo
            .Name = "StaffInfo"
            .Type = GetType(ICustomer)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "StaffInfo"
            .Description = "This list property displays information about the staff."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("StaffMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.SetOnFill))
            .Relationship.Add(New RelationshipPair("StaffSubCustomer", "SubCustomerId", True, ValuePropogationFlags.SetOnFill))
            .Relationship.RelationshipType = RelationshipTypeEnum.ImpliedConstraint
            .AccessModifier = AccessModifiers.Internal
        End With
        oProperty.Add(CType(oStaffInfo, IPropertyInfo))

        ' Related product, matched by a single pair on ProductId. At most one product applies, and
        ' none is allowed.
        Dim oProductInfo As New ListPropertyInfo
        With oProductInfo
            .Name = "ProductInfo"
            .Type = GetType(IProduct)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "ProductInfo"
            .Description = "This list property displays information about the product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.SetOnFill))
            .Relationship.RelationshipType = RelationshipTypeEnum.ImpliedConstraint
            .AccessModifier = AccessModifiers.Internal
        End With
        oProperty.Add(CType(oProductInfo, IPropertyInfo))

        'Transients (Foreign Key Labels, etc.)
        Dim oVendorLabelName As New StringValuePropertyInfo
        ' Transient label for the vendor. With no ColumnName or TypeRef it is not stored in
        ' MTG_REQUIREMENT_ACTUAL.
        With oVendorLabelName
            .Name = "VendorLabelName"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Vendor Label Name"
            .Description = "This transient property displays the label name of the selected vendor customer."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
        End With
        oProperty.Add(CType(oVendorLabelName, IPropertyInfo))

        ' Staff counterpart of VendorLabelName. It is also transient and unbound to any column.
        Dim oStaffLabelName As New StringValuePropertyInfo
        With oStaffLabelName
            .Name = "StaffLabelName"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Staff Label Name"
            .Description = "This transient property displays the label name of the selected staff customer."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Internal
        End With
        oProperty.Add(CType(oStaffLabelName, IPropertyInfo))

        ' Registers the finished schema once every value, lookup, list and transient property has
        ' been added.
        Schemas.Add(oProperty)

    End Sub

    ''' <summary>
    ''' Shadows hides any base member of the same name, so callers using this class get the item
    ''' type's descriptors. Being Shared, it works with no collection instance.
    ''' </summary>
    Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        ' The item type is resolved through App the same way InitializeClass resolves _ItemType,
        ' so both refer to the same concrete class.
        Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementActual))
        ' Looks for a public static PropertyDescriptors method on the item type. FlattenHierarchy
        ' lets a static method declared on a base class be found too.
        Dim mi As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        Dim oParams() As Object = Nothing
        ' When the item type has no such method, standard reflection over the type's public
        ' properties supplies the descriptors instead.
        If mi Is Nothing Then
            pdc = System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        Else
            ' A static method is invoked with Nothing as target. The Nothing argument array fits a
            ' method that takes no parameters.
            pdc = CType(mi.Invoke(Nothing, oParams), System.ComponentModel.PropertyDescriptorCollection)
        End If
        Return pdc
    End Function

End Class

End Namespace
