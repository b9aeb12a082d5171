' Defines a typed, bindable and serializable collection of customer certification records, built
' on BusinessObjectCollection. InitializeClass sets a default name and namespace and resolves the
' concrete list and item types from their API interfaces. InitializeSchema describes the
' CRT_CUS_CERTIFICATION table: a six-part key, value columns, code lookups, child and related
' lists, and transient values that have no column. InitializeSchema reads _ListInterface, so it
' depends on InitializeClass having run first. The typed Fill overload loads rows by writing the
' six key values into Filter and calling the base Fill. The other public members narrow base
' members to ICertificationCustomerCertification, and the shared PropertyDescriptors resolves the
' item type's descriptors by reflection.
Imports System.ComponentModel

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace CertificationInfo

    ''' <summary>
    ''' A collection of CertificationCustomerCertification objects. 
    ''' </summary>
    <Serializable(), _
    ListBindable(True), _
    Bindable(True), _
    Global.System.ComponentModel.Description("A collection of CertificationCustomerCertification objects.")> _
    Public Class CertificationCustomerCertifications

        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications

#Region "Constructors"

        ''' <summary>
        ''' Initializes a new CertificationCustomerCertifications object.
        ''' </summary>
        Public Sub New()

            ' Forwards to the parameterless base constructor without an organization, org unit or
            ' parent, so any setup those values drive is left to the base.
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Initializes a new CertificationCustomerCertifications object.
        ''' </summary>
        ''' <param name="OrgId">The organization to which the collection belongs.</param>
        ''' <param name="OrgUnitId">The organization unit to which the collection belongs.</param>
        ''' <remarks>Every collection must belong to a specific organization and org_unit. The object
        ''' initialization will not complete successfully if the collection is unable to determine
        ''' the organization and/or org_unit.</remarks>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            ' Passes the organization and org unit straight to the base. This class neither checks
            ' nor stores them itself, so the rule in the remarks is enforced, if at all, in
            ' BusinessObjectCollection.
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Initializes a new CertificationCustomerCertifications object.
        ''' </summary>
        ''' <param name="Name">The name to be assigned to this collection object.</param>
        ''' <param name="ParentObject">The parent domain object to be associated with this collection.</param>
        ''' <remarks>Every collection must belong to a specific organization and should belong
        ''' to a specific parent domain object. The object initialization will not complete
        ''' successfully if the collection is unable to determine the organization. The only case
        ''' in which a parent domain object will not be initialized is the creation of a base collection.</remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

            ' A Name supplied here survives InitializeClass, because InitializeClass only replaces
            ' Name when it is empty.
            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Initializes a new CertificationCustomerCertifications object.
        ''' </summary>
        ''' <param name="info">The SerializationInfo to be used to deserialize the object.</param>
        ''' <param name="context">The StreamingContext to be used to deserialize the object.</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            ' The (SerializationInfo, StreamingContext) signature is the one .NET binary
            ' deserialization looks up on ISerializable types. Together with the Serializable
            ' attribute it lets an instance be rebuilt, and all state restoration is left to the
            ' base.
            MyBase.New(info, context)

        End Sub

#End Region

        ''' <summary>
        ''' Fills in the fields the base collection uses to know its own list and item types. The
        ''' order matters: each interface field is assigned before it is passed to
        ''' App.GetAPITypeForInterface on the following line.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Keeps a caller-supplied name, such as one passed to the (Name, ParentObject)
            ' constructor, and falls back to the class name only when Name is still empty.
            If Me.Name.Length = 0 Then

                Me.Name = "CertificationCustomerCertifications"

            End If
            ' Tags the collection with the CertificationInfo namespace value from
            ' CALNENIX.Enumerations.
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CertificationInfo
            ' _ListInterface also becomes the schema name in InitializeSchema. Changing it here
            ' renames the schema and changes which concrete list type is looked up on the next
            ' line.
            _ListInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
            ' The concrete list type is not hard-coded but resolved from the interface at run
            ' time, so whatever type App maps to ICertificationCustomerCertifications is what
            ' _ListType holds.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item interface drives _ItemType on the next line, and it is the same interface
            ' that Item, AddNew, CreateNew and Remove cast to.
            _ItemInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
            ' Resolved the same way as _ListType. PropertyDescriptors performs the identical
            ' lookup independently, so both depend on one mapping for
            ' ICertificationCustomerCertification.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Default, typed indexer that shadows the base Item and returns the entry as
        ''' ICertificationCustomerCertification. An out-of-range index does not raise an exception;
        ''' the caller gets Nothing back instead.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications.Item
            Get

                ' Both bounds are checked against Items.Count. With three items, indexes 0, 1 and
                ' 2 pass, while -1 and 3 fall through to the Else branch.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    ' DirectCast only succeeds if the stored object really implements the item
                    ' interface. An entry of another type placed in the base list would raise
                    ' InvalidCastException here instead of returning Nothing.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
                Else
                    ' Callers must test for Nothing rather than catch an exception when probing
                    ' indexes that may be past the end.
                    Return Nothing
                End If

            End Get

        End Property

        ''' <summary>
        ''' Fills a collection with CertificationCustomerCertification objects that meet specific criteria. 
        ''' </summary>
        Public Overridable Overloads Sub Fill( _
        ByVal OrganizationId As System.String, _
        ByVal OrganizationUnitId As System.String, _
        ByVal CertificationCode As System.String, _
        ByVal MasterCustomerId As System.String, _
        ByVal SubCustomerId As System.Int32, _
        ByVal ApplicationDate As System.DateTime) Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications.Fill

            ' Reset clears conditions left from an earlier fill, so a reused collection filters
            ' only by the six values given here.
            Filter.Reset()
            ' The six filter names match the schema properties at key positions 1 to 6.
            ' OrganizationId, OrganizationUnitId, CertificationCode, MasterCustomerId,
            ' SubCustomerId and ApplicationDate are added in that same order, so one call targets
            ' a single key combination.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("CertificationCode", CertificationCode)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' SubCustomerId is an Int32 here and in the schema, where its allowed range is 0 to
            ' 999.
            Filter.Add("SubCustomerId", SubCustomerId)
            ' The full DateTime, time part included, goes into the filter. ApplicationDate's
            ' schema default is App.ServerDateTime.Date, so records created with that default
            ' carry a midnight time, and the date passed here may need to match it.
            Filter.Add("ApplicationDate", ApplicationDate)

            ' Calls the parameterless base Fill, which is expected to load the collection from the
            ' Filter just built. Without the Reset and Add calls above, it would use whatever
            ' filter state was already present.
            Fill()

        End Sub

        ''' <summary>
        ''' Typed wrapper that satisfies the interface's Add. The return value is computed here
        ''' rather than taken from the base call.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification) As Integer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications.Add

            MyBase.Add(Item)
            ' Returns Count minus one after the base Add. Adding to a collection that held two
            ' items gives 2, which is the new item's index when the base appends one item at the
            ' end.
            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' Narrows the base AddNew result to the item interface so interface callers get a typed
        ''' object. All creation work stays in the base method.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications.AddNew

            Return MyBase.AddNew()

        End Function

        ''' <summary>
        ''' Builds a new item through BaseCreateNew and marks it as new. It does not set
        ''' IsNewObjectFlag the way AddNew here does; AddNew leaves any flagging to the base.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications.CreateNew

            Dim obj As CALNENIX.API.Core.IBusinessObject

            ' Held as IBusinessObject first because IsNewObjectFlag is set through that interface
            ' before the narrower cast.
            obj = MyBase.BaseCreateNew()
            ' The object is flagged as new before any caller sees it. Code that treats flagged
            ' objects as inserts rather than updates depends on this flag.
            obj.IsNewObjectFlag = True

            ' DirectCast requires the created object to implement
            ' ICertificationCustomerCertification, which holds when BaseCreateNew builds _ItemType
            ' as resolved in InitializeClass.
            Return DirectCast(obj, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)

        End Function

        ''' <summary>
        ''' Typed Remove for the interface, so callers cannot pass an object of another item type.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification) Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications.Remove

            ' Removal is left to the base collection. Nothing here touches the child lists marked
            ' AutoDelete in the schema.
            MyBase.Remove(Item)

        End Sub

        ''' <summary>
        ''' Initializes the collection of properties that describe the object.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' One schema holds every column, code, list and transient description for the item
            ' type. It is registered with Me.Schemas only at the end of this method.
            Dim objSchema As New Schema

            With objSchema
                ' Uses _ListInterface, so this method must run after InitializeClass has set it.
                ' Otherwise FullName is read from Nothing.
                .Name = _ListInterface.FullName
                .ItemCaption = "Customer Certification"
                ' All value properties below that set ColumnName refer to columns of this table.
                ' The transient properties at the end set no ColumnName.
                .TableName = "CRT_CUS_CERTIFICATION"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table
            End With

            ' Declared once and reused. Each property block creates a fresh instance with New
            ' before configuring it, so a block never edits an object already added to the schema.
            Dim pi As ListPropertyInfo
            Dim pvi As StringValuePropertyInfo
            Dim dtvi As DateValuePropertyInfo
            Dim bvi As BooleanValuePropertyInfo
            Dim cpi As CodePropertyInfo
            Dim dpi As ObjectValuePropertyInfo
            Dim ivi As IntegerValuePropertyInfo
            Dim lvi As LongValuePropertyInfo

            '
            ' Account Key Properties
            '

            pvi = New StringValuePropertyInfo()
            ' KeyPosition 1 to 6 across OrganizationId, OrganizationUnitId, CertificationCode,
            ' MasterCustomerId, SubCustomerId and ApplicationDate forms the key. The typed Fill
            ' overload filters on exactly these six.
            With pvi
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' Every key property is read-only on update, so a saved record's key cannot be
                ' edited in place. All six key blocks set IsReadOnly.OnUpdate.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objSchema.Add(pvi)

            ' Second key part, with the same 8-character varchar limit and update lock as
            ' OrganizationId.
            pvi = New StringValuePropertyInfo()
            With pvi
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objSchema.Add(pvi)

            ' Key position 4. Position 3, CertificationCode, is defined later among the code
            ' properties, so schema order does not follow key order.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                ' The length comes from App.ApplicationRuntimeParameters at the moment the schema
                ' is built rather than from a fixed number. CommitteeMasterCustomer and
                ' EmployerMasterCustomerId use the same source.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                ' Upper-casing and left padding with the character "0" and an empty prefix are
                ' declared here. The same four settings recur on every CUSTOMER_ID property in
                ' this schema.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            objSchema.Add(pvi)


            '
            ' Sub Key Properties
            '

            ivi = New IntegerValuePropertyInfo
            ' Key position 5. Range 0 to 999 with default 0, the same range used by
            ' CommitteeSubCustomer.
            With ivi
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 5
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            objSchema.Add(ivi)

            ' Registration date is optional and searchable, and it is not part of the key.
            dtvi = New DateValuePropertyInfo
            With dtvi
                .Name = "RegistrationDate"
                .ColumnName = "REGISTRATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Registration Date"
                .Description = "This value property displays the registration date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(dtvi)

            Dim lvip As LongValuePropertyInfo

            ' A separate Long variable is declared just for this block. Its MaxValue literal of
            ' twelve nines is beyond Int32 range, so it needs the Int64 type set on the next
            ' lines.
            lvip = New LongValuePropertyInfo
            With lvip
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                ' DefaultValue is explicitly Nothing rather than 0, unlike the integer sub ID
                ' properties.
                .DefaultValue = Nothing
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            objSchema.Add(lvip)

            ' Parent product and product code share the PRODUCT_CODE type reference and a
            ' 24-character limit.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            objSchema.Add(pvi)

            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            objSchema.Add(pvi)

            ' Subsystem is limited to 4 characters and upper-cased.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            objSchema.Add(pvi)

            '
            ' Value Properties
            '

            dtvi = New DateValuePropertyInfo
            ' First of the value properties: a required status date.
            With dtvi
                .Name = "CertificationStatusDate"
                .ColumnName = "CERTIFICATION_STATUS_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Status Date"
                .Description = "This value property displays the cerification status and date."
                .IsValueType = True
                .IsRequired = True
                ' The default holds whatever App.ServerDateTime returns while this schema is being
                ' built, including the time of day. ApplicationDate below uses only the date part
                ' of the same source.
                .DefaultValue = App.ServerDateTime
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(dtvi)

            ' Completion and expiration dates are read-only on insert but editable on update, the
            ' reverse of the key fields.
            dtvi = New DateValuePropertyInfo
            With dtvi
                .Name = "CertificationCompletionDate"
                .ColumnName = "CERTIFICATION_COMPLETION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Completion Date"
                .Description = "This value property displays the date the cerification was completed."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(dtvi)

            ' Same insert-only lock as CertificationCompletionDate.
            dtvi = New DateValuePropertyInfo
            With dtvi
                .Name = "CertificationExpirationDate"
                .ColumnName = "CERTIFICATION_EXPIRATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Certification Expiration Date"
                .Description = "This value property displays the certification's expiration date."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(dtvi)

            ' Audit columns map to ADDOPER, ADDDATE, MODOPER and MODDATE. Of the four, only
            ' AddedBy is marked required.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(pvi)


            ' AddedOn has no required flag and no default here.
            dtvi = New DateValuePropertyInfo
            With dtvi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objSchema.Add(dtvi)


            ' ChangedBy mirrors AddedBy's 20-character upper-cased USER_ID shape but is optional.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(pvi)


            ' ChangedOn is optional, like AddedOn.
            dtvi = New DateValuePropertyInfo
            With dtvi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objSchema.Add(dtvi)

            ' The concurrency ID is an Int64 ranged 0 to 999999999999, the same bounds as
            ' ProductId.
            lvi = New LongValuePropertyInfo()
            With lvi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            objSchema.Add(lvi)

            ' A Boolean column with default False and the YES_NO type reference.
            bvi = New BooleanValuePropertyInfo
            With bvi
                .Name = "AdhocCommitteeFlag"
                .ColumnName = "ADHOC_COMMITTEE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Ad hoc Committee"
                .Description = "This value property allows for the setting of the Ad hoc Committee flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            objSchema.Add(bvi)

            ' CommitteeMasterCustomer and CommitteeSubCustomer feed the CommitteeInfo and
            ' CommitteeMembersList relationships further down, so renaming either breaks those
            ' pairs.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "CommitteeMasterCustomer"
                .ColumnName = "COMMITTEE_MASTER_CUST"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Committee"
                .Description = "This value property displays the committee customer ID."
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            objSchema.Add(pvi)

            ' Committee sub ID is ranged 0 to 999 with default 0, like SubCustomerId.
            ivi = New IntegerValuePropertyInfo
            With ivi
                .Name = "CommitteeSubCustomer"
                .ColumnName = "COMMITTEE_SUB_CUST"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the committee subcustomer ID."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            objSchema.Add(ivi)

            ' OrderNumber and OrderLineNumber are the values the OrderDetail relationship matches
            ' on, and OrderNumber is also used by Orders.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                ' Unlike the customer IDs, which use an empty prefix, this one sets PaddingPrefix
                ' to "1" alongside left "0" padding within 10 characters.
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            objSchema.Add(pvi)

            ' Order line is ranged 0 to 999, and no default is given.
            ivi = New IntegerValuePropertyInfo
            With ivi
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            objSchema.Add(ivi)

            ' Free-text name of up to 80 characters, searchable.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "ApprovedBy"
                .ColumnName = "APPROVED_BY"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Approved by"
                .Description = "This value property displays the name of the person who approved the certification."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(pvi)

            ' Key position 6. It is required and locked on update, like the other key parts.
            dtvi = New DateValuePropertyInfo
            With dtvi
                .Name = "ApplicationDate"
                .ColumnName = "APPLICATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Application Date"
                .Description = "This value property displays the date of the application."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 6
                ' .Date drops the time of day, so the default is midnight of the server date read
                ' when the schema is built. A server time of 14:35 gives 00:00 on that day.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(dtvi)

            ' CertificationId is not part of the key, yet it is auto-numbered and generated up
            ' front, with default 0 until a number is assigned. The two self-referencing
            ' relationships, CertificationCustomerCertificationInfo and RenewalInfo, join on it.
            ivi = New IntegerValuePropertyInfo
            With ivi
                .Name = "CertificationId"
                .ColumnName = "CERTIFICATION_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Certification Id"
                .Description = "This value property displays the certification ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "int"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(ivi)

            ' OrigCertificationId is read-only on both insert and update, so it cannot be set
            ' through these paths. It links a record to the CertificationId of another record in
            ' the two self-referencing relationships.
            ivi = New IntegerValuePropertyInfo
            With ivi
                .Name = "OrigCertificationId"
                .ColumnName = "ORIG_CERTIFICATION_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Orig Certification Id"
                .Description = "This value property displays the original certification ID."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "int"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(ivi)

            ' Certification number is a searchable varchar of up to 50 characters.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "CertificationNumber"
                .ColumnName = "CERTIFICATION_NUMBER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Certification Number"
                .Description = "This value property displays the certification number."
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(pvi)

            ' Process expiration and grace dates are plain optional datetimes.
            dtvi = New DateValuePropertyInfo
            With dtvi
                .Name = "ProcessExpirationDate"
                .ColumnName = "PROCESS_EXP_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Process Expiration Date"
                .Description = "This value property displays the date you must complete the certification."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(dtvi)

            ' Locked on both insert and update, like OrigCertificationId.
            lvi = New LongValuePropertyInfo
            With lvi
                .Name = "TrnCusTranscriptId"
                .ColumnName = "TRN_CUS_TRANSCRIPT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "TrnCusTranscriptId"
                .Description = "This value property displays the customer transcript ID."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxValue = 9
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            objSchema.Add(lvi)

            ' Optional datetime with no search flag.
            dtvi = New DateValuePropertyInfo
            With dtvi
                .Name = "ProcessGraceDate"
                .ColumnName = "PROCESS_GRACE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Process Grace Date"
                .Description = "This value property displays the date of the process grace."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objSchema.Add(dtvi)

            ' Employer customer ID uses the same length, case and padding settings as
            ' MasterCustomerId.
            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "EmployerMasterCustomerId"
                .ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Employer Master Customer Id"
                .Description = "This value property displays the primary employer's master customer id"
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            objSchema.Add(pvi)

            ' MaxValue 999 is set here without a MinValue, unlike SubCustomerId and
            ' CommitteeSubCustomer.
            ivi = New IntegerValuePropertyInfo
            With ivi
                .Name = "EmployerSubCustomerId"
                .ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Employer Sub Customer Id"
                .Description = "This value property displays the primary employer's sub customer id"
                .IsValueType = True
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            objSchema.Add(ivi)

            '
            ' Code Properties
            '
            cpi = New CodePropertyInfo
            ' The key's third part is typed as CertificationCode, not AppCode. Its PropertyType is
            ' ReferenceProperty, and it is also the column the CertificationInfo relationship
            ' matches.
            With cpi
                .Name = "CertificationCode"
                .ColumnName = "CERTIFICATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ReferenceProperty
                .Type = GetType(CertificationCode)
                .Caption = "Certification Program"
                .Description = "This code property displays the Certification code."
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(cpi)

            ' Looked up as an AppCode restricted by the parameters Subsystem "CRT" and Type
            ' "CERTIFICATION_TYPE".
            cpi = New CodePropertyInfo
            With cpi
                .Name = "CertificationTypeCode"
                .ColumnName = "CERTIFICATION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ReferenceProperty
                .Type = GetType(AppCode)
                .Caption = "Certification Type"
                .Description = "This code property displays the CertificationType code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                ' Both CodeParameter entries pass False as the third argument. The status code
                ' below uses the same pattern with a different Type value.
                .Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
                .Parameters.Add(New CodeParameter("Type", "CERTIFICATION_TYPE", False))
            End With
            objSchema.Add(cpi)

            ' Same lookup shape as CertificationTypeCode, with Type "CERTIFICATION_STATUS".
            cpi = New CodePropertyInfo
            With cpi
                .Name = "CertificationStatusCode"
                .ColumnName = "CERTIFICATION_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ReferenceProperty
                .Type = GetType(AppCode)
                .Caption = "Certification Status"
                .Description = "This code property displays the Certification Status Type code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
                .Parameters.Add(New CodeParameter("Type", "CERTIFICATION_STATUS", False))
            End With
            objSchema.Add(cpi)

            '
            ' List Properties
            '

            ' CertificationCustomerActivities Property Info

            pi = New ListPropertyInfo
            ' Each RelationshipPair maps a property of this item (first name) to a property of the
            ' target (second name). CopyParentValue is set on all six pairs here.
            With pi
                .Name = "Activities"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerActivities)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = ""
                .Description = "This list property represents all the activities for the customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerActivities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0 'unbounded collection
                ' Activities match on all six key parts, ApplicationDate included, so two records
                ' differing only in application date have separate activities.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ApplicationDate", "ApplicationDate", True, ValuePropogationFlags.CopyParentValue))
                ' AutoDelete is set on Activities, Committees and Requirements. The other
                ' relationships in this schema do not set it.
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            'Committees Property Info

            pi = New ListPropertyInfo
            ' Committees match on five key parts. ApplicationDate is left out, unlike Activities
            ' and Requirements.
            With pi
                .Name = "Committees"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCommittees)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = ""
                .Description = "This list property represents the adhoc Committees information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCommittees)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0 'unbounded collection
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            'CertificationCustomerRequirements

            pi = New ListPropertyInfo
            ' Requirements use the same six-part join and AutoDelete setting as Activities.
            With pi
                .Name = "Requirements"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = ""
                .Description = "This list property represents one or multiple requirements to be met for a customer in order for a certification program to become certified."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0 'unbounded collection
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ApplicationDate", "ApplicationDate", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public

            End With
            objSchema.Add(pi)

            'Product
            pi = New ListPropertyInfo
            ' The target is the IProducts collection, at most one item, matched on organization,
            ' org unit and the Int64 ProductId.
            With pi
                .Name = "Product"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "Product"
                .Description = "This list property represents certification product information for the customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            'Certification
            pi = New ListPropertyInfo
            ' Matches the certification definition by organization, org unit and CertificationCode
            ' only, with no customer fields.
            With pi
                .Name = "CertificationInfo"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertification)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "CertificationInfo"
                .Description = "This list property represents certification information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertifications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            'Customers
            pi = New ListPropertyInfo
            ' Matches the customer by MasterCustomerId and SubCustomerId alone, without
            ' organization fields.
            With pi
                .Name = "CustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "Customer Info"
                .Description = "This list property represents customer information to whom a certification is being created."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            ' CommitteeMemberList Property Info
            pi = New ListPropertyInfo
            ' This item's committee fields are mapped to CommitteeCustomerId and CommitteeSubId on
            ' the target. MaxOccurs is 0 while RelationshipType is OneToOne.
            With pi
                .Name = "CommitteeMembersList"
                .Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "Committee Members List"
                .Description = "This list property represents a list of members for the committee."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CommitteeMasterCustomer", "CommitteeCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CommitteeSubCustomer", "CommitteeSubId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            ' OrderDetail Property Info
            pi = New ListPropertyInfo
            ' Order detail is matched by order number and line plus organization and org unit, at
            ' most one item.
            With pi
                .Name = "OrderDetail"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "OrderDetail"
                .Description = "This list property represents certification product order detail information for the customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            ' CommitteeInfo Property Info
            pi = New ListPropertyInfo
            ' Uses the same ICustomer target as CustomerInfo but joins on the committee fields.
            ' The same customer collection type serves both the person and the committee.
            With pi
                .Name = "CommitteeInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "CommitteeInfo"
                .Description = "This list property represents the Committee information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CommitteeMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CommitteeSubCustomer", "SubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            'Orders collection
            pi = New ListPropertyInfo
            ' A one-to-many list of orders for this customer.
            With pi
                .Name = "Orders"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderMasters)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "OrderInfo"
                .Description = "This list property displays the certification product orders information for the customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                ' This item's customer IDs are matched against the orders' ship-to customer
                ' fields, ShipMasterCustomerId and ShipSubCustomerId.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "ShipMasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "ShipSubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                ' Only the OrderNumber pair carries OwnerObjectProvidesValueOnly. Every other pair
                ' in this schema uses CopyParentValue.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.OwnerObjectProvidesValueOnly))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            'CertificationCustomerCertification
            pi = New ListPropertyInfo
            ' Self-reference: fetches the record of this same type whose CertificationId equals
            ' this item's OrigCertificationId, within the same organization and customer.
            With pi
                .Name = "CertificationCustomerCertificationInfo"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "CertificationCustomerCertificationInfo"
                .Description = "This list property displays the certification customer's certification for any recertification programs."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                ' The direction here is the mirror of RenewalInfo's pair. Swapping the two names
                ' would make this property return the renewal instead.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrigCertificationId", "CertificationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            'RelatedDocuments property info
            pi = New ListPropertyInfo
            ' Related documents join on all six key parts, like Activities.
            With pi
                .Name = "RelatedDocuments"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertificationRelatedDocuments)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "Customer Related Documents"
                .Description = "This list property displays the documents that are customer related."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertificationRelatedDocuments)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0 'unbounded collection
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ApplicationDate", "ApplicationDate", True, ValuePropogationFlags.CopyParentValue))
                ' One-to-many with no AutoDelete, unlike Activities, Committees and Requirements.
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            ' Renewal Info

            pi = New ListPropertyInfo
            ' Self-reference in the other direction: fetches the record whose OrigCertificationId
            ' equals this item's CertificationId, at most one item.
            With pi
                .Name = "RenewalInfo"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
                .PropertyType = PropertyTypeEnum.ChildProperty
                .Caption = "Certification Renewal"
                .Description = "This property gets renewal for perticular certification."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.CopyParentValue))
                ' If CertificationId is still 0 on an unsaved item, this pair matches a record
                ' whose OrigCertificationId is 0.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationId", "OrigCertificationId", True, ValuePropogationFlags.CopyParentValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pi)

            'Transient Properties

            pvi = New StringValuePropertyInfo
            ' The properties from here on set no ColumnName, unlike every value property above, so
            ' none is tied to a CRT_CUS_CERTIFICATION column.
            With pvi
                .Name = "CommitteeLabelNameInfo"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Committee Name"
                .Description = "This transient property returns the committee name."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pvi)


            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "CertificationStatusDescription"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Certification Status Description"
                .Description = "This transient property returns the certification status description."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pvi)


            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "CertificationTypeDescription"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Certification Type Description "
                .Description = "This transient property returns the certification type description."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pvi)

            pvi = New StringValuePropertyInfo
            With pvi
                .Name = "CommitteeType"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Select Committee Type"
                .Description = "This transient property returns the committee type."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(pvi)

            ' Transient properties of type ICodeList, declared as ObjectValuePropertyInfo but with
            ' IsValueType True.
            dpi = New ObjectValuePropertyInfo
            With dpi
                .Name = "CommitteeTypeList"
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Committee Type List"
                .Description = "This transient property returns a list of the committee types."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(dpi)

            ' Same shape as CommitteeTypeList.
            dpi = New ObjectValuePropertyInfo
            With dpi
                .Name = "CertificationCodeList"
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = PropertyTypeEnum.GeneralProperty
                .Caption = "Certification Code List"
                .Description = "This transient property returns a list of all of the certification codes."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            objSchema.Add(dpi)

            ' Nothing above takes effect until this call. A property block that is built but never
            ' passed to objSchema.Add is left out of the registered schema.
            Me.Schemas.Add(objSchema)

        End Sub

        ''' <summary>
        ''' Shared method that returns descriptors for the item type without needing a collection
        ''' instance. It delegates to the item type's own PropertyDescriptors when one exists.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim objType As Type
            Dim objInfo As Reflection.MethodInfo

            ' The item type is resolved through the same App.GetAPITypeForInterface mapping that
            ' InitializeClass uses for _ItemType.
            objType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertification))
            ' FlattenHierarchy makes public static methods declared on base classes of the item
            ' type visible to this lookup as well.
            objInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            ' Falls back to the standard TypeDescriptor properties of the resolved type when no
            ' static PropertyDescriptors method is found.
            If objInfo Is Nothing Then
                Return TypeDescriptor.GetProperties(objType)
            Else
                ' Invoked with Nothing as target and argument list, which suits a static method
                ' with no parameters. DirectCast requires it to return a
                ' PropertyDescriptorCollection.
                Return DirectCast(objInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function


    End Class


End Namespace
