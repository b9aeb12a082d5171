' Keeps an in-memory, data-bound list of fundraising solicitor records and tells the shared
' business-object framework how each record maps to the FND_SOLICITOR table and to related lists.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' [Global].App. InitializeSchema builds one schema of column, key, validation and relationship
' metadata and registers it on Schemas. Loading goes through the typed Fill overload, which
' rewrites the inherited Filter with the five key values before handing off to the base Fill. The
' typed Item, Add, AddNew, CreateNew and Remove members wrap base members and cast results to
' IFundRaisingSolicitor, and the shared PropertyDescriptors function exposes the item's property
' descriptors for binding without needing an instance.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, while ListBindable(True)
    ''' and Bindable(True) let data-binding designers offer this collection as a data source.
    ''' </summary>
    <Serializable, Description("A collection of Fundraising Solicitor objects"), ListBindable(True), Bindable(True)>
    Public Class FundRaisingSolicitors
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors

#Region " Constructors"

        ''' <summary>
        ''' Parameterless form; the base constructor does all setup here, and this class supplies
        ''' its own type and schema data through the InitializeClass and InitializeSchema overrides
        ''' rather than in any constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit straight to the base; this class keeps no
        ''' copy of them, and Fill takes both again as explicit arguments when it builds its filter.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the list is held under a parent business object with a given name;
        ''' InitializeClass keeps that name rather than replacing it, as long as Name is non-empty
        ''' by the time InitializeClass runs.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the constructor signature the .NET serialization formatter looks for when it
        ''' rebuilds an object of a Serializable type that controls its own serialization; all
        ''' restoring of state is left to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialization Code "

        ''' <summary>
        ''' Sets the per-class identity the base collection works with: a name, the CALNENIX
        ''' namespace, and two interface/concrete-type pairs, one for the list itself and one for
        ''' its items.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' An empty Name means nothing was supplied earlier, so the default
            ' "FundRaisingSolicitors" is assigned; a name that is already set is left as it is.
            If Name.Length = 0 Then
                Name = "FundRaisingSolicitors"
            End If
            CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
            ' The list interface is stored before the lookup that reads it, and InitializeSchema
            ' later takes _ListInterface.FullName as the schema name, so the schema depends on
            ' this field being set here.
            _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors)
            ' The concrete list class comes from the interface-to-type mapping in [Global].App
            ' rather than being named in this file.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is the contract that the Item, Add, AddNew, CreateNew and Remove
            ' members cast to and accept.
            _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
            ' PropertyDescriptors repeats this same item-type lookup on its own, because as a
            ' shared function it cannot read these instance fields.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Indexors "

        ''' <summary>
        ''' Typed indexer over the base list: indexes 0 through Items.Count - 1 return the stored
        ''' object cast to IFundRaisingSolicitor, and any other index returns Nothing instead of
        ''' throwing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors.Item
            Get
                ' Example: with three items, indexes 0, 1 and 2 pass both comparisons, while -1
                ' fails the first and 3 fails the second, and both fall through to Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' DirectCast needs the stored object to implement IFundRaisingSolicitor; an
                    ' object that does not would raise InvalidCastException here rather than
                    ' returning Nothing.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
                End If
                ' An out-of-range index is reported only by this Nothing result, so callers have
                ' to test for it before using the item.
                Return Nothing
            End Get

        End Property

#End Region

#Region " Insert, Abstract & Overridable Methods"

        ''' <summary>
        ''' Loads the solicitors that match one full key, namely organization, organization unit,
        ''' master customer, sub customer and begin date. These are the same five properties that
        ''' InitializeSchema gives KeyPositions 1 to 5.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, _
                                              ByVal OrganizationUnitId As String, _
                                              ByVal SolicitorMasterCustomer As String, _
                                              ByVal SolicitorSubCustomer As Integer, _
                                              ByVal BeginDate As Date) _
                                         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors.Fill
            ' Clearing first means that conditions added by an earlier Fill call, or by any other
            ' code that used Filter, are not still present when this query runs.
            Filter.Reset()
            ' Filter entries are keyed by the schema property names such as OrganizationId, not by
            ' the database column names such as ORG_ID.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("SolicitorMasterCustomer", SolicitorMasterCustomer)
            ' Every filter value is passed as text, so the integer is converted; for example, a
            ' sub customer of 7 is added as "7".
            Filter.Add("SolicitorSubCustomer", CStr(SolicitorSubCustomer))
            ' CStr on a Date formats with the current culture, and a Date whose time part is
            ' midnight produces only the date portion, so the text added here depends on the
            ' running thread's culture settings.
            Filter.Add("BeginDate", CStr(BeginDate))
            ' The base parameterless Fill receives this query only through the shared Filter
            ' state, not through arguments, which is why the filter has to be complete before this
            ' call.
            Fill()
        End Sub

        ''' <summary>
        ''' The index is computed as Count - 1 after the base Add, which is the new item's position
        ''' when the base appends at the end; for example, adding to a list of four items gives
        ''' Count 5 and a return value of 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors.Add
            ' Whatever the base Add returns is not used; the index this function reports comes
            ' only from Count.
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creation is left to the base AddNew, and this wrapper only narrows the result to the
        ''' solicitor interface; a result that does not implement it raises InvalidCastException.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors.AddNew
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
        End Function

        ''' <summary>
        ''' Builds a solicitor object through BaseCreateNew rather than the base AddNew, so whether
        ''' it ends up in this list depends on BaseCreateNew or on a later call to Add.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set after creation, so the returned object is marked as new whatever
            ' value BaseCreateNew left in IsNewObjectFlag.
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
        End Function

        ''' <summary>
        ''' Typed wrapper only: what happens to the item and to the indexes of those after it is
        ''' decided entirely by the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Public Schema "

        ''' <summary>
        ''' Describes the item shape in three stages: first the table-level data, then each
        ''' property's column, type, validation and relationship settings, and finally the finished
        ''' schema is registered on Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is built in a local variable and added to Schemas only at the end, so a
            ' partly filled schema is never registered by this method.
            Dim tmpSchema As ISchema = New Core.Schema

            '*** Collection Level Metadata

            tmpSchema.Name = _ListInterface.FullName
            ' ItemCaption is the singular, readable label for one record, as opposed to the schema
            ' Name, which is the list interface's full type name.
            tmpSchema.ItemCaption = "Fundraising Solicitor"
            ' Every property below that sets a ColumnName maps to a column of this table.
            tmpSchema.TableName = "FND_SOLICITOR"
            ' Declares the database object as a table, the enumeration offering other object
            ' kinds.
            tmpSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            '*** Contained Object Metadata

            Dim piOrganizationId As New Core.StringValuePropertyInfo
            ' The five properties with KeyPosition 1 to 5 form the record key in this order:
            ' OrganizationId, OrganizationUnitId, SolicitorMasterCustomer, SolicitorSubCustomer
            ' and BeginDate.
            With piOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID" 'Database column name
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                ' Required together with a key position, so a record cannot be keyed without an
                ' organization.
                .IsRequired = True
                ' IsReadOnly.OnUpdate marks the value read-only for updates, so this key part can
                ' be given when a record is created but stays fixed afterwards.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                ' The Uppercase rule and the 8-character limit are set for this value, so an entry
                ' such as "abc" is held to the uppercase form "ABC".
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' OrganizationUnitId shares the TypeRef "ORG" with this property.
                .TypeRef = "ORG"
            End With
            tmpSchema.Add(piOrganizationId)

            Dim piOrganizationUnitId As New Core.StringValuePropertyInfo
            ' Follows the same rules as OrganizationId (required, read-only on update, 8
            ' characters, uppercase) and is second in key order.
            With piOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID" 'Database column name
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            tmpSchema.Add(piOrganizationUnitId)

            Dim piSolicitorMasterCustomer As New Core.StringValuePropertyInfo
            ' Third key part, and the only key string whose length and padding are not fixed in
            ' this file.
            With piSolicitorMasterCustomer
                .Name = "SolicitorMasterCustomer"
                .ColumnName = "SOLICITOR_MAST_CUST" 'Database column name
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Solicitor Master Customer"
                .Description = "This value property displays the solicitor's customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                ' MaxLength is read from the application's CustomerIDLength runtime parameter each
                ' time this schema is built, so it follows that configuration instead of a
                ' constant.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' Left padding with ChrW(48), the digit zero, and an empty PaddingPrefix ask for
                ' short IDs to be filled with leading zeros; under these settings and a length of
                ' 8, "123" corresponds to "00000123".
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = Global.Microsoft.VisualBasic.ChrW(48)
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            tmpSchema.Add(piSolicitorMasterCustomer)

            Dim piSolicitorSubCustomer As New Core.IntegerValuePropertyInfo
            ' Fourth key part, stored as an integer but passed to Filter as text by Fill.
            With piSolicitorSubCustomer
                .Name = "SolicitorSubCustomer"
                .ColumnName = "SOLICITOR_SUB_CUST" 'Database column name
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Solicitor Sub Customer"
                .Description = "This value property displays the solicitor's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                .DefaultValue = 0
                ' MinValue 0 and MaxValue 99 allow sub customer numbers of at most two digits, so
                ' 0 and 99 pass while -1 and 100 fall outside the range; the default of 0 lies
                ' inside it.
                .MinValue = 0
                .MaxValue = 99
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            tmpSchema.Add(piSolicitorSubCustomer)

            Dim piBeginDate As New Core.DateValuePropertyInfo
            ' Fifth and last key part; unlike the other four, this property does not set
            ' IsReadOnly.OnUpdate.
            With piBeginDate
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE" 'Database column name
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 5
                ' The default is taken from the server's clock when InitializeSchema runs and
                ' truncated with .Date, so a server time of 14:30 gives midnight of that day, and
                ' the value stays fixed for as long as this schema instance is used.
                .DefaultValue = [Global].App.ServerDateTime.Date
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            tmpSchema.Add(piBeginDate)


            Dim piEndDate As New Core.DateValuePropertyInfo
            ' Optional end of the solicitor's term, with neither IsRequired nor a default set
            ' here.
            With piEndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE" 'Database column name
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            tmpSchema.Add(piEndDate)

            Dim piActiveFlag As New Core.BooleanValuePropertyInfo
            ' Defaults to True, so a newly created solicitor starts out active unless it is
            ' changed.
            With piActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG" 'Database column name
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Active Flag"
                .Description = "This value property allows for the setting of Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            tmpSchema.Add(piActiveFlag)

            Dim piComments As New Core.StringValuePropertyInfo
            ' Allows up to 2000 characters and sets no capitalization rule, so the text keeps the
            ' case it was entered in.
            With piComments
                .Name = "Comments"
                .ColumnName = "COMMENTS" 'Database column name
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            tmpSchema.Add(piComments)

            Dim piAddedBy As New Core.StringValuePropertyInfo
            ' Audit field giving who created the record: required, at most 20 characters,
            ' uppercased, and sharing the TypeRef "USER_ID" with ChangedBy.
            With piAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER" 'Database column name
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            tmpSchema.Add(piAddedBy)

            Dim piAddedOn As New Core.DateValuePropertyInfo
            With piAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE" 'Database column name
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is the local machine's date, and .Date changes nothing because Today
                ' is already at midnight; this differs from BeginDate, whose default comes from
                ' the server date, so the two defaults can disagree when the machine and server
                ' dates differ.
                .DefaultValue = Date.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            tmpSchema.Add(piAddedOn)

            Dim piChangedBy As New Core.StringValuePropertyInfo
            ' Unlike AddedBy and AddedOn, the change audit pair is neither required nor defaulted.
            With piChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER" 'Database column name
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            tmpSchema.Add(piChangedBy)

            Dim piChangedOn As New Core.DateValuePropertyInfo
            With piChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE" 'Database column name
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            tmpSchema.Add(piChangedOn)

            Dim piConcurrencyId As New Core.LongValuePropertyInfo
            ' Required long value with default 0; the range of plus or minus 999,999,999,999 fits
            ' easily within Long.
            With piConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID" 'Database column name
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            tmpSchema.Add(piConcurrencyId)

            Dim piGoals As New Core.ListPropertyInfo
            ' First of the relationship lists. In each RelationshipPair, the first name is a
            ' property of this solicitor and the second is the matching property on the target
            ' records.
            With piGoals
                .Name = "Goals"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoals)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Goals"
                .Description = "This list property displays the goals for the fund-raising solicitor."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoals)
                ' MinOccurs 0 and MaxOccurs 0 are used by every Children list in this schema,
                ' while the single-record lookups SolicitorCustomer and ProspectInfo use MaxOccurs
                ' 1.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The ValueAssigned flag on the Children pairs differs from the parent lookups
                ' further down, which pass ValuePropogationFlags.None.
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorMasterCustomer", "SolicitorMasterCustomer", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustomer", "SolicitorSubCustomer", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                ' Goals is the only relationship in this schema that includes BeginDate, and it
                ' passes False as the third argument where every other pair passes True.
                .Relationship.Add(New Core.RelationshipPair("BeginDate", "BeginDate", False, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piGoals)

            Dim piFundRaisingCustomerSolicitorTeams As New Core.ListPropertyInfo
            ' FundRaisingCustomerSolicitorTeams, Teams and Prospects declare the same target
            ' interface and the same four key pairs with the same flags; they differ only in name,
            ' caption and description.
            With piFundRaisingCustomerSolicitorTeams
                .Name = "FundRaisingCustomerSolicitorTeams"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Fund Raising Customer Solicitor Teams"
                .Description = "This list property displays the fundraising customer solicitor teams."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorMasterCustomer", "SolicitorMasterCustomer", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustomer", "SolicitorSubCustomer", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piFundRaisingCustomerSolicitorTeams)

            Dim piSolicitorCustomer As New Core.ListPropertyInfo
            ' Parent lookup of the solicitor's own customer record: the solicitor's master and sub
            ' customer values are matched to the customer's MasterCustomerId and SubCustomerId.
            ' The property Type is the single ICustomer, while the target collection is
            ' ICustomers.
            With piSolicitorCustomer
                .Name = "SolicitorCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Solicitor Customer"
                .Description = "This list property displays the solicitor customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The None flag is used on both pairs of this lookup, in contrast to the
                ' ValueAssigned flag on the Children lists.
                .Relationship.Add(New Core.RelationshipPair("SolicitorMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piSolicitorCustomer)

            Dim piFundRaisingCredits As New Core.ListPropertyInfo
            ' Declared as a Parent relationship, but with MaxOccurs 0 like the child lists; it
            ' matches on both organization keys plus the customer pair mapped to MasterCustomerId
            ' and SubCustomerId, and its Caption is left empty.
            With piFundRaisingCredits
                .Name = "FundRaisingCredits"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the fundraising credits."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = (GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCredits))
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New Core.RelationshipPair("SolicitorMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piFundRaisingCredits)

            Dim piTeams As New Core.ListPropertyInfo
            With piTeams
                .Name = "Teams"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Teams"
                .Description = "This list property displays the solicitor's teams."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorMasterCustomer", "SolicitorMasterCustomer", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustomer", "SolicitorSubCustomer", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piTeams)

            Dim piProspects As New Core.ListPropertyInfo
            With piProspects
                .Name = "Prospects"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Prospects"
                .Description = "This list property displays the solicitor's prospects."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorMasterCustomer", "SolicitorMasterCustomer", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustomer", "SolicitorSubCustomer", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piProspects)

            Dim piProspectPlans As New Core.ListPropertyInfo
            ' ProspectPlans and MovePlans both target IFundRaisingProspectMovesPlans.
            ' ProspectPlans is a Parent relationship matching only the customer pair, to
            ' SolicitorMastCustId and SolicitorSubCustId, while MovePlans is a Children
            ' relationship that also matches both organization keys.
            With piProspectPlans
                .Name = "ProspectPlans"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Prospect Plans"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("SolicitorMasterCustomer", "SolicitorMastCustId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustomer", "SolicitorSubCustId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piProspectPlans)

            Dim piProspectInfo As New Core.ListPropertyInfo
            ' Unlike SolicitorCustomer, which also targets ICustomers, this relationship adds no
            ' RelationshipPair entries.
            With piProspectInfo
                .Name = "ProspectInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Prospect Info"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piProspectInfo)

            Dim piMovePlans As New Core.ListPropertyInfo
            With piMovePlans
                .Name = "MovePlans"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Move Plans"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorMasterCustomer", "SolicitorMastCustId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.Add(New Core.RelationshipPair("SolicitorSubCustomer", "SolicitorSubCustId", True, Enumerations.ValuePropogationFlags.ValueAssigned))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piMovePlans)

            Dim piSolicitorSoftCredits As New Core.DecimalValuePropertyInfo
            ' None of the properties from here to the end sets a ColumnName, so unlike those above
            ' they have no mapping to a FND_SOLICITOR column in this schema; their descriptions
            ' call them transient.
            With piSolicitorSoftCredits
                .Name = "SolicitorSoftCredits"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Solicitor Soft Credits"
                .Description = "This transient property displays the solicitor's soft credits."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piSolicitorSoftCredits)

            Dim piNumberOfAssignedProspects As New Core.LongValuePropertyInfo
            ' The counts use Long here and for NumberOfActiveSolicitationPlans and
            ' NumberOfPlanActivitiesThisMonth, while NumberOfTasks further down uses Integer.
            With piNumberOfAssignedProspects
                .Name = "NumberOfAssignedProspects"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Number Of Assigned Prospects"
                .Description = "The transient property displays the number of assigned prospects"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piNumberOfAssignedProspects)

            Dim piNumberOfActiveSolicitationPlans As New Core.LongValuePropertyInfo
            With piNumberOfActiveSolicitationPlans
                .Name = "NumberOfActiveSolicitationPlans"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Number Of Active Solicitation Plans"
                .Description = "The transient property displays the active solicitation plans"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piNumberOfActiveSolicitationPlans)

            Dim piNumberOfPlanActivitiesThisMonth As New Core.LongValuePropertyInfo
            With piNumberOfPlanActivitiesThisMonth
                .Name = "NumberOfPlanActivitiesThisMonth"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Number Of Plan Activities This Month"
                .Description = "The transient property displays the number of plan activities this month"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piNumberOfPlanActivitiesThisMonth)

            Dim piRawPipelineValue As New Core.DecimalValuePropertyInfo
            ' Raw and weighted pipeline values are both declared as Decimal with no range, length
            ' or default settings.
            With piRawPipelineValue
                .Name = "RawPipelineValue"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Raw Moves Mgmt Pipeline Value"
                .Description = "The transient property displays the raw pipeline value"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piRawPipelineValue)

            Dim piWeightedPipelineValue As New Core.DecimalValuePropertyInfo
            With piWeightedPipelineValue
                .Name = "WeightedPipelineValue"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Weighted Moves Mgmt Pipeline Value"
                .Description = "The transient property displays the weighted pipeline value."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piWeightedPipelineValue)

            Dim piTotalDonationsLinkedToSolicitor As New Core.DecimalValuePropertyInfo
            ' The donation totals from here onward are all Decimal values with no default or
            ' validation rule set.
            With piTotalDonationsLinkedToSolicitor
                .Name = "TotalDonationsLinkedToSolicitor"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Prospect Donations Linked to Solicitor*"
                .Description = "The transient property displays the total donations linked to solictior"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piTotalDonationsLinkedToSolicitor)

            Dim piTotalDonationsYTDLinkedToSolicitor As New Core.DecimalValuePropertyInfo
            With piTotalDonationsYTDLinkedToSolicitor
                .Name = "TotalDonationsYTDLinkedToSolicitor"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Prospect Donations YTD Linked to Solicitor*"
                .Description = "The transient property displays the total donations YTD linked to solicitor"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piTotalDonationsYTDLinkedToSolicitor)

            Dim piSolicitorTotalDonations As New Core.DecimalValuePropertyInfo
            With piSolicitorTotalDonations
                .Name = "SolicitorTotalDonations"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Donations Made by Solicitor"
                .Description = "The transient property displays the solictior's total donations"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piSolicitorTotalDonations)

            Dim piSolicitorTotalDonationsYTD As New Core.DecimalValuePropertyInfo
            With piSolicitorTotalDonationsYTD
                .Name = "SolicitorTotalDonationsYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Donations YTD Made by Solicitor"
                .Description = "The transient property displays the solictior's total donations YTD "
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piSolicitorTotalDonationsYTD)

            Dim piNumberOfTasks As New Core.IntegerValuePropertyInfo
            ' Integer count, unlike the Long counts declared earlier.
            With piNumberOfTasks
                .Name = "NumberOfTasks"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Number of Tasks"
                .Description = "Return the number of tasks which belong to the specific solicitor"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piNumberOfTasks)

            Dim piProspectMasterID As New Core.StringValuePropertyInfo
            ' ProspectMasterID and ProspectSubId mirror the solicitor's master/sub customer pair,
            ' but without the MaxLength, padding, uppercase or 0 to 99 rules applied to the key
            ' versions.
            With piProspectMasterID
                .Name = "ProspectMasterID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "ProspectMasterID"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piProspectMasterID)

            Dim piProspectSubId As New Core.IntegerValuePropertyInfo
            With piProspectSubId
                .Name = "ProspectSubId"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Prospect Sub Id"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piProspectSubId)

            Dim piFundRaisingCustomer As New Core.ObjectValuePropertyInfo
            ' ObjectValuePropertyInfo holds a whole object as a data value; IsValueType is still
            ' True here even though the type is an interface.
            With piFundRaisingCustomer
                .Name = "FundRaisingCustomer"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Prospect Customer"
                .Description = "This transient property displays the prospect object"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piFundRaisingCustomer)

            Dim piReassignedToSolicitor As New Core.ObjectValuePropertyInfo
            ' The reassigned solicitor is held both as an object and, in the next two properties,
            ' as a separate master customer and sub customer pair.
            With piReassignedToSolicitor
                .Name = "ReassignedToSolicitor"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Reassigned To Solicitor"
                .Description = "The transient property displays the re-assigned solicitor"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piReassignedToSolicitor)

            Dim piReassignedToSolicitorMasterCustomer As New Core.StringValuePropertyInfo
            With piReassignedToSolicitorMasterCustomer
                .Name = "ReassignedToSolicitorMasterCustomer"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Reassigned To Solicitor Master Customer"
                .Description = "The transient property displays the re-assigned solicitor master customer id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piReassignedToSolicitorMasterCustomer)

            Dim piReassignedToSolicitorSubCustomer As New Core.IntegerValuePropertyInfo
            With piReassignedToSolicitorSubCustomer
                .Name = "ReassignedToSolicitorSubCustomer"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Reassigned To Solicitor Sub Customer"
                .Description = "The transient property displays the re-assigned solicitor sub customer id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piReassignedToSolicitorSubCustomer)

            Dim piTotalInkindDonationsLinkedToSolicitor As New Core.DecimalValuePropertyInfo
            ' The remaining five Decimal totals split linked donations by kind: in-kind, memo,
            ' asset, stock and planned giving.
            With piTotalInkindDonationsLinkedToSolicitor
                .Name = "TotalInkindDonationsLinkedToSolicitor"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Gifts-In-Kind Donations Linked to Solicitor"
                .Description = "This transient property gives total in-kind donations donated by prospects linked to solicitor"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piTotalInkindDonationsLinkedToSolicitor)

            Dim piTotalMemoDonationsLinkedToSolicitor As New Core.DecimalValuePropertyInfo
            With piTotalMemoDonationsLinkedToSolicitor
                .Name = "TotalMemoDonationsLinkedToSolicitor"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Memo Amounts Linked to Solicitor"
                .Description = "This transient property gives total memo donations donated by prospects linked to solicitor"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piTotalMemoDonationsLinkedToSolicitor)

            Dim piTotalAssetDonationsLinkedToSolicitor As New Core.DecimalValuePropertyInfo
            With piTotalAssetDonationsLinkedToSolicitor
                .Name = "TotalAssetDonationsLinkedToSolicitor"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Asset Donations Linked to Solicitor"
                .Description = "This transient property gives total asset donations donated by prospects linked to solicitor"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piTotalAssetDonationsLinkedToSolicitor)

            Dim piTotalStockDonationsLinkedToSolicitor As New Core.DecimalValuePropertyInfo
            With piTotalStockDonationsLinkedToSolicitor
                .Name = "TotalStockDonationsLinkedToSolicitor"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Stock Donations Linked to Solicitor"
                .Description = "This transient property gives total stock donations donated by prospects linked to solicitor"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piTotalStockDonationsLinkedToSolicitor)

            Dim piTotalPlannedGivingDonationsLinkedToSolicitor As New Core.DecimalValuePropertyInfo
            With piTotalPlannedGivingDonationsLinkedToSolicitor
                .Name = "TotalPlannedGivingDonationsLinkedToSolicitor"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Total Planned Giving Donations Linked to Solicitor"
                .Description = "This transient property gives total planned giving donations donated by prospects linked to solicitor"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            tmpSchema.Add(piTotalPlannedGivingDonationsLinkedToSolicitor)


            ' Registering the schema last means it is visible on Schemas only once every property
            ' and relationship above has been added to it.
            Schemas.Add(tmpSchema)

        End Sub

#End Region

#Region " PropertyDescriptor Methods "

        ''' <summary>
        ''' Shared so that binding code can get item property descriptors without a collection
        ''' instance. It resolves the concrete item type and prefers that type's own public shared
        ''' PropertyDescriptors function, falling back to standard type reflection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim fldrType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor))
            ' Public, Static and FlattenHierarchy together find a public shared
            ' PropertyDescriptors method declared on the item type or inherited from one of its
            ' base classes; GetMethod throws AmbiguousMatchException if more than one overload
            ' with that name matches.
            Dim fldrType_PropertyDescriptors As Reflection.MethodInfo = fldrType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static)

            If fldrType_PropertyDescriptors Is Nothing Then
                ' When no such method exists, TypeDescriptor.GetProperties reads the public
                ' properties of the item type itself.
                Return ComponentModel.TypeDescriptor.GetProperties(fldrType)
            Else
                ' Invoke with a Nothing target calls the shared method, and Nothing arguments suit
                ' a parameterless method; a method that takes parameters raises
                ' TargetParameterCountException, and a result that is not a
                ' PropertyDescriptorCollection makes DirectCast throw.
                Return DirectCast(fldrType_PropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
