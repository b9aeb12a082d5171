' Provides a typed, data-bindable collection of planned-giving records on top of
' BusinessObjectCollection, plus a runtime schema that maps each record to the FND_PLANNED_GIVING
' table and to related customer, staff, activity, fund, appeal and campaign objects.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' App. InitializeSchema then reads that list interface to name the schema it builds, so it depends
' on InitializeClass having run first. Callers load data through the Fill overload, which builds a
' three-part filter on the schema's key properties and hands off to the parameterless Fill. Items
' are added or created through Add, AddNew and CreateNew, which cast base results to the item
' interface, while the shared PropertyDescriptors function gets descriptors from the resolved item
' type by reflection.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' A collection of FundRaisingPlannedGiving objects.
''' </summary>
<Serializable(), Bindable(True), ListBindable(True), Description("A collection of FundRaisingPlannedGiving objects.")>
Public Class FundRaisingPlannedGivings
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings

#Region " Constructors "

    ''' <summary>
    ''' With no explicit MyBase.New call, Visual Basic inserts a call to the base parameterless
    ''' constructor, so this overload leaves all default setup to BusinessObjectCollection.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers to the base constructor unchanged;
    ''' the same two concepts appear as key positions 1 and 2 (ORG_ID, ORG_UNIT_ID) in
    ''' InitializeSchema and as the first two criteria built by Fill.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection under a parent business object with a given name. InitializeClass
    ''' only assigns the default name when Name has length zero, so a non-empty name stored from
    ''' this argument is kept rather than overwritten.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Has the constructor signature that .NET runtime serialization calls to rebuild an
    ''' ISerializable object; the SerializationInfo and StreamingContext go to the base untouched,
    ''' so all restored state comes from the base class, in line with the Serializable attribute on
    ''' this class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the collection's name, namespace and type bindings. The name check comes first so a
    ''' name supplied through a constructor survives and only an empty name gets the default;
    ''' because Name.Length is read directly, a Name of Nothing would raise NullReferenceException
    ''' here instead of counting as empty.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        'set the name of this class
        If Me.Name.Length = 0 Then
            Me.Name = "FundRaisingPlannedGivings"
        End If
        ' Tags the collection with the FundRaisingInfo value of NamespaceEnum, matching the
        ' Namespace block this class is declared in.
        Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
        ' The list and item interfaces are fixed here, while the concrete classes are looked up
        ' through App.GetAPITypeForInterface, so the implementation behind each interface is
        ' chosen at runtime by App rather than named in this file. InitializeSchema uses
        ' _ListInterface.FullName as the schema name, so this assignment has to happen before the
        ' schema is built.
        _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        ' This item interface is the one used by the Item property, Add, AddNew, CreateNew and
        ' Remove in their signatures and casts; PropertyDescriptors resolves the same interface
        ' again on its own, without reading _ItemType.
        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

    ''' <summary>
    ''' Typed default indexer. Shadows hides the base default property by name, so code holding a
    ''' FundRaisingPlannedGivings reference receives IFundRaisingPlannedGiving, while code holding a
    ''' BusinessObjectCollection reference still reaches the base member. The property is ReadOnly,
    ''' so elements cannot be replaced by index through this type.
    ''' </summary>
    Public Shadows Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving
        Get
            ' An out-of-range index returns Nothing instead of throwing: with three items, indexes
            ' 0 through 2 return elements, while -1 or 3 fail the test and fall through to the
            ' final Return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' CType converts the stored element to the item interface; an element that does
                ' not implement IFundRaisingPlannedGiving raises InvalidCastException rather than
                ' returning Nothing.
                Return CType(Me.Items(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving)
            End If
            Return Nothing
        End Get
    End Property

#Region " FundRaisingPlannedGivings Fill, Add, New and Remove Methods "
    ''' <summary>
    ''' Loads the records for one organization, organization unit and plan. The three filter names
    ''' are exactly the Name values of the schema properties with KeyPosition 1, 2 and 3, so the
    ''' filter covers the whole key declared in InitializeSchema. Overridable lets a derived
    ''' collection change this loading path, and Overloads places it next to the base Fill instead
    ''' of hiding it.
    ''' </summary>
    Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, PlanId As String)
        ' Reset runs before the three criteria are added, so they go into a freshly reset filter
        ' instead of one still holding values set before this call.
        Filter.Reset()
        ' Filter entries are named by schema property name (OrganizationId), not by column name
        ' (ORG_ID); renaming a property in InitializeSchema without changing these strings would
        ' leave the filter using a name the schema no longer has.
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("PlanId", PlanId)
        ' The parameterless Fill runs only after all three criteria are in place; calling it
        ' before the Add calls would load without them.
        Fill()
    End Sub

    ''' <summary>
    ''' Adds an existing item and reports its position. The index is Count - 1 read after the base
    ''' Add, which is the last position: adding to a collection of 4 items returns 4. That equals
    ''' the new item's position only when the base Add appends at the end.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving) As Integer
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew so callers receive the item interface instead of the base return
    ''' type. DirectCast requires the returned object to implement IFundRaisingPlannedGiving, so any
    ''' other type throws InvalidCastException, while Nothing passes through as Nothing.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving)
    End Function

    ''' <summary>
    ''' Builds an item through the base BaseCreateNew, marks it new and returns it typed. This
    ''' method itself makes no Add call; compare AddNew, which goes through the base AddNew.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving
        Dim newItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' The flag is set through the IBusinessObject interface before the cast, so it is already
        ' on the object whichever interface the caller uses afterwards.
        newItem.IsNewObjectFlag = True
        Return DirectCast(newItem, CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving)
    End Function

    ''' <summary>
    ''' Removes through the base Remove; the typed parameter only narrows what callers can pass, and
    ''' what happens for an item not in the list is decided by the base class.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving)
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " FundRaisingPlannedGivings Schema "
    ''' <summary>
    ''' Builds the one schema that describes how each planned-giving item maps to the
    ''' FND_PLANNED_GIVING table and to related objects. Properties are added in a fixed order:
    ''' value properties first, then code properties, then list (relationship) properties. The
    ''' schema is added to Schemas only at the very end, once every property is in place.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' Several locals are reused: oProperty holds the first three value properties,
        ' oCodeProperty the first three code properties, and oListProperty two list properties.
        ' Each reuse assigns a New instance, so the object already passed to oSchema.Add is not
        ' changed by later settings.
        Dim oSchema As CALNENIX.API.Core.ISchema
        Dim oProperty As CALNENIX.API.Core.PropertyInfo
        Dim oListProperty As CALNENIX.API.Core.ListPropertyInfo
        Dim oListProperty1 As CALNENIX.API.Core.ListPropertyInfo
        Dim oListProperty2 As CALNENIX.API.Core.ListPropertyInfo
        Dim oListProperty3 As CALNENIX.API.Core.ListPropertyInfo
        Dim oListProperty4 As CALNENIX.API.Core.ListPropertyInfo
        Dim oListProperty5 As CALNENIX.API.Core.ListPropertyInfo
        Dim oCodeProperty As CALNENIX.API.Core.CodePropertyInfo
        Dim oCodeProperty1 As CALNENIX.API.Core.CodePropertyInfo
        Dim oCodeProperty2 As CALNENIX.API.Core.CodePropertyInfo
        Dim oCodeProperty3 As CALNENIX.API.Core.CodePropertyInfo
        Dim oCodeProperty4 As CALNENIX.API.Core.CodePropertyInfo
        oSchema = New CALNENIX.API.Core.Schema
        ' Names the schema by the list interface's full type name, tying it to
        ' IFundRaisingPlannedGivings; _ListInterface is set in InitializeClass, and if it were
        ' still Nothing this line would raise NullReferenceException.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "FundRaising Planned Giving"
        ' Each ColumnName set below names a column of this table, and DatabaseObjectType marks the
        ' source as a table rather than another kind of database object.
        oSchema.TableName = "FND_PLANNED_GIVING"
        oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


        ' OrganizationId is key part 1 (KeyPosition 1): required, capped at 8 characters,
        ' upper-cased and read-only on update, so a record's organization stays fixed once it
        ' exists.
        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' IsReadOnly is set per operation through its OnUpdate member; the identifier
            ' properties in this schema set only the update case.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With

        oSchema.Add(oProperty)

        ' OrganizationUnitId repeats OrganizationId's settings except for name, column, caption,
        ' description and KeyPosition 2; both carry TypeRef ORG.
        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"

        End With

        oSchema.Add(oProperty)

        ' MasterCustomerId is required and read-only on update but has no KeyPosition, so it is
        ' not part of the key even though the customer relationships below join on it. Its
        ' MaxLength comes from App.ApplicationRuntimeParameters.CustomerIDLength when the schema
        ' is built, so the limit follows configuration instead of a literal.
        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Bill-To ID"
            .Description = "This value property displays the bill-to customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
            ' The padding direction, padding character and prefix here are the same three settings
            ' given to PlannedGivingProfessionalMasterCustomerId, so both customer identifiers are
            ' configured alike.
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With

        oSchema.Add(oProperty)

        ' SubCustomerId is an Int32 bounded 0 through 999 and, like MasterCustomerId, required and
        ' read-only on update; the two together are what PlannedGivingCustomer and Activities join
        ' on.
        Dim oProperty9 As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With DirectCast(oProperty9, CALNENIX.API.Core.IntegerValuePropertyInfo)
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the bill-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public

            .TypeRef = "SUB_SEQUENCE"
        End With

        oSchema.Add(oProperty9)

        ' Description is required and limited to 100 characters under TypeRef COMMENTS_SHORT;
        ' unlike the identifier strings it has no Capitalization rule.
        Dim oProperty11 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty11, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_SHORT"
        End With

        oSchema.Add(oProperty11)

        ' PrincipalAmount is required with a default of 0 and a range of 0 to 9999999999999.99,
        ' which allows 13 digits before the decimal point and 2 after. Only CostBasis shares this
        ' bound; the later amount fields allow 15 digits before the point.
        Dim oProperty21 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty21, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "PrincipalAmount"
            .ColumnName = "PRINCIPAL_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Principal Amount"
            .Description = "This value property displays the principal amount."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 9999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty21)

        ' CostBasis copies PrincipalAmount's settings apart from name, column, caption and
        ' description, including the required flag, default 0 and the 13-digit bound.
        Dim oProperty22 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty22, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "CostBasis"
            .ColumnName = "COST_BASIS"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Cost Basis"
            .Description = "This value property displays the cost basis."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 9999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty22)

        ' InterestRate is a required Decimal from 0 to 100 with default 0, sharing TypeRef
        ' PERCENTAGE with PayoutRate, FundRateOfReturnPct and AnnuityRatePct; a value of 101 lies
        ' outside the declared MaxValue.
        Dim oProperty23 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty23, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "InterestRate"
            .ColumnName = "INTEREST_RATE"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Interest Rate"
            .Description = "This value property displays the interest rate."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PERCENTAGE"
        End With

        oSchema.Add(oProperty23)

        ' PayoutRate has InterestRate's required flag, default and 0 to 100 range; only these two
        ' of the four PERCENTAGE properties are required and have a DefaultValue.
        Dim oProperty24 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty24, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "PayoutRate"
            .ColumnName = "PAYOUT_RATE"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Payout Rate"
            .Description = "This value property displays the payout rate."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PERCENTAGE"
        End With

        oSchema.Add(oProperty24)

        ' TermsInYears is a required Int32 from 0 to 999 with default 0; its TypeRef is the
        ' lower-case numeric, unlike upper-case domain names such as AMOUNT used elsewhere.
        Dim oProperty8 As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With DirectCast(oProperty8, CALNENIX.API.Core.IntegerValuePropertyInfo)
            .Name = "TermsInYears"
            .ColumnName = "TERMS_IN_YEARS"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Terms in Years"
            .Description = "This value property displays the 'Terms' in years."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "numeric"
        End With

        oSchema.Add(oProperty8)

        ' FirstPaymentDate sets no IsRequired, so it is optional, unlike PlanStatusDate and
        ' RecordCreationDate, which follow.
        Dim oProperty3 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty3, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "FirstPaymentDate"
            .ColumnName = "FIRST_PAYMENT_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "First Payment"
            .Description = "This value property displays date the first payment is due."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"

        End With

        oSchema.Add(oProperty3)

        ' PlanStatusDate is required, matching the required PlanStatusCode declared among the code
        ' properties.
        Dim oProperty16 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty16, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "PlanStatusDate"
            .ColumnName = "PLAN_STATUS_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Status Date"
            .Description = "This value property displays the plan status date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(oProperty16)

        ' RecordCreationDate is required, while the separate AddedOn property (column ADDDATE) is
        ' not; the two map to different columns.
        Dim oProperty13 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty13, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "RecordCreationDate"
            .ColumnName = "RECORD_CREATION_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Record Creation"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(oProperty13)

        ' TransferDate and ValuationDate are optional datetime properties with no range limits
        ' declared in this schema.
        Dim oProperty18 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty18, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "TransferDate"
            .ColumnName = "TRANSFER_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Transfer Date"
            .Description = "This value property displays the transfer date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(oProperty18)

        Dim oProperty7 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty7, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "ValuationDate"
            .ColumnName = "VALUATION_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Valuation Date"
            .Description = "This value property displays the valuation date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(oProperty7)


        ' Trustee, StaffAssigned, Beneficiary1 and Beneficiary2 are all optional 80-character
        ' strings with TypeRef FULL_NAME and no Capitalization rule.
        Dim oProperty10 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty10, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "Trustee"
            .ColumnName = "TRUSTEE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Trustee"
            .Description = "This value property displays the name of the customer's  trustee."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "FULL_NAME"
        End With

        oSchema.Add(oProperty10)

        ' StaffAssigned is a plain name field, separate from StaffUserId, which is the property
        ' the Staff relationship joins on.
        Dim oProperty4 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty4, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "StaffAssigned"
            .ColumnName = "STAFF_ASSIGNED"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Staff Assigned"
            .Description = "This value property displays the staff assigned."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "FULL_NAME"
        End With

        oSchema.Add(oProperty4)

        ' Beneficiary1 and Beneficiary2 each have a matching optional date property declared
        ' later, Beneficiary1BirthDate and Beneficiary2BirthDate.
        Dim oProperty6 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty6, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "Beneficiary1"
            .ColumnName = "BENEFICIARY_1"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Beneficiary 1"
            .Description = "This value property displays the name of the beneficiary of the plan."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "FULL_NAME"
        End With

        oSchema.Add(oProperty6)

        Dim oProperty17 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty17, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "Beneficiary2"
            .ColumnName = "BENEFICIARY_2"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Beneficiary 2"
            .Description = "This value property displays the second beneficiary."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "FULL_NAME"
        End With

        oSchema.Add(oProperty17)

        ' Comments allows 2000 characters, the largest MaxLength in this schema, under TypeRef
        ' COMMENTS_LONG rather than the COMMENTS_SHORT used by Description.
        Dim oProperty15 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty15, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_LONG"
        End With

        oSchema.Add(oProperty15)


        ' AddedBy (column ADDOPER) is required, upper-cased and limited to 20 characters; its
        ' counterpart ChangedBy (MODOPER) has the same limit and casing but is not required.
        Dim oProperty1 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty1, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With

        oSchema.Add(oProperty1)

        ' AddedOn maps to column ADDDATE and, like ChangedOn, is an optional datetime with no
        ' range limits.
        Dim oProperty2 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty2, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"

        End With

        oSchema.Add(oProperty2)

        ' ChangedBy shares TypeRef USER_ID with AddedBy and StaffUserId; all three are
        ' 20-character upper-cased strings.
        Dim oProperty14 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty14, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With

        oSchema.Add(oProperty14)

        ' ChangedOn maps to MODDATE, pairing with ChangedBy in MODOPER.
        Dim oProperty20 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty20, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(oProperty20)

        ' ConcurrencyId is the only Int64 property here, bounded 0 to 999999999999 (12 digits); it
        ' is neither required nor read-only in this schema.
        Dim oProperty5 As New CALNENIX.API.Core.LongValuePropertyInfo
        With DirectCast(oProperty5, CALNENIX.API.Core.LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With

        oSchema.Add(oProperty5)


        ' PlanId is key part 3 (KeyPosition 3) and the last value Fill filters on. It is flagged
        ' both auto-numbered and generated upfront, and it is required, read-only on update, 1 to
        ' 24 characters long and available for advanced search. Unlike the other two key parts it
        ' has no Capitalization rule.
        Dim oProperty19 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty19, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "PlanId"
            .ColumnName = "PLAN_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Plan"
            .Description = "This value property displays the plan id."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MinLength = 1
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
            .IsAvailableforAdvancedSearch = True
        End With

        oSchema.Add(oProperty19)


        ' ExecutorName, ExecutorPhone, ExecutorFax, ExecutorEmailAddress and ExecutorAddress are
        ' all optional strings: the name is capped at 60 characters, phone, fax and email at 100,
        ' and the address at 400.
        Dim oProperty12 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty12, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ExecutorName"
            .ColumnName = "EXECUTOR_NAME"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Executor Name"
            .Description = "This value property displays Executor Name"
            .IsValueType = True
            .MaxLength = 60
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "FILE_NAME"
        End With

        oSchema.Add(oProperty12)

        Dim oProperty28 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty28, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ExecutorPhone"
            .ColumnName = "EXECUTOR_PHONE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Executor Phone"
            .Description = "This value property displays Executor Phone"
            .IsValueType = True
            .MaxLength = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With

        oSchema.Add(oProperty28)

        Dim oProperty31 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty31, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ExecutorFax"
            .ColumnName = "EXECUTOR_FAX"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Executor Fax"
            .Description = "This value property displays executor fax"
            .IsValueType = True
            .MaxLength = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With

        oSchema.Add(oProperty31)

        Dim oProperty29 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty29, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ExecutorEmailAddress"
            .ColumnName = "EXECUTOR_EMAIL_ADDRESS"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Executor Email"
            .Description = "This value property displays executor email"
            .IsValueType = True
            .MaxLength = 100
            ' The expression requires at least one character, an at sign, one or more word
            ' characters or hyphens, a dot, and at least one word character; a value with no dot
            ' after the at sign does not match. It has a start anchor but no end anchor.
            .ValidationExpression = "^.+@[\w-]+\.\w+"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "EMAIL_ADDRESS"
        End With

        oSchema.Add(oProperty29)

        ' CharitableDeductionAmount opens a run of optional Decimal amounts, with
        ' AnnualPaymentAmount, TaxFreePortionAmount, OrdinaryIncomeAmount, AnnualIncomeAmount,
        ' DepreciableValueAmount and SalvageValueAmount. Each allows up to 15 digits before the
        ' decimal point, two more than PrincipalAmount and CostBasis, and none declares a
        ' DefaultValue.
        Dim oProperty32 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty32, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "CharitableDeductionAmount"
            .ColumnName = "CHARITABLE_DEDUCTION_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Charitable Deduction"
            .Description = "This value property displays charitable deduction amount"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty32)

        Dim oProperty34 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty34, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "AnnualPaymentAmount"
            .ColumnName = "ANNUAL_PAYMENT_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Annual Payment"
            .Description = "This value property displays Annual Payment Amount"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty34)

        Dim oProperty36 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty36, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "TaxFreePortionAmount"
            .ColumnName = "TAX_FREE_PORTION_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Tax Free Portion"
            .Description = "This value property displays Tax Free Portion"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty36)

        Dim oProperty38 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty38, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "OrdinaryIncomeAmount"
            .ColumnName = "ORDINARY_INCOME_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Ordinary Income"
            .Description = "This value property displays Ordinary Income"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty38)

        ' The two beneficiary birth dates are optional datetime values with no range, so nothing
        ' in this schema orders them relative to each other or to other dates.
        Dim oProperty35 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty35, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "Beneficiary1BirthDate"
            .ColumnName = "BENEFICIARY_1_BIRTH_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Beneficiary 1 DOB"
            .Description = "This value property displays frirst beneficiary DOB"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(oProperty35)

        Dim oProperty33 As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty33, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "Beneficiary2BirthDate"
            .ColumnName = "BENEFICIARY_2_BIRTH_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Beneficiary 2 DOB"
            .Description = "This value property displays second beneficiary DOB"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(oProperty33)

        Dim oProperty30 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty30, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "AnnualIncomeAmount"
            .ColumnName = "ANNUAL_INCOME_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Annual Income"
            .Description = "This value property displays Annual Income Amount"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty30)

        ' FundRateOfReturnPct and AnnuityRatePct use the same 0 to 100 range as InterestRate and
        ' PayoutRate but are optional and have no default.
        Dim oProperty39 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty39, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "FundRateOfReturnPct"
            .ColumnName = "FUND_RATE_OF_RETURN_PCT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Fund Rate Of Return"
            .Description = "This value property displays Fund Rate of Return percent"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PERCENTAGE"
        End With

        oSchema.Add(oProperty39)

        Dim oProperty37 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty37, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "AnnuityRatePct"
            .ColumnName = "ANNUITY_RATE_PCT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Annuity Rate"
            .Description = "This value property displays Annual Rate Percent"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PERCENTAGE"
        End With

        oSchema.Add(oProperty37)

        ' DepreciableValueAmount, UsefulLifeInYears and SalvageValueAmount are all optional; the
        ' two amounts take the 15-digit range.
        Dim oProperty27 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty27, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "DepreciableValueAmount"
            .ColumnName = "DEPRECIABLE_VALUE_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Depreciable Value"
            .Description = "This value property displays depreciable value amount"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty27)

        ' UsefulLifeInYears is an Int32 from 0 to 9999, wider than the 0 to 999 of TermsInYears,
        ' and uses the lower-case TypeRef int.
        Dim oProperty26 As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With DirectCast(oProperty26, CALNENIX.API.Core.IntegerValuePropertyInfo)
            .Name = "UsefulLifeInYears"
            .ColumnName = "USEFUL_LIFE_IN_YEARS"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Useful Life In Years"
            .Description = "This value property displays useful life in year"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "int"
        End With

        oSchema.Add(oProperty26)

        Dim oProperty25 As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With DirectCast(oProperty25, CALNENIX.API.Core.DecimalValuePropertyInfo)
            .Name = "SalvageValueAmount"
            .ColumnName = "SALVAGE_VALUE_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Salvage Value"
            .Description = "This value property displays Salvage Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999999.99
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(oProperty25)

        ' PlannedGivingProfessionalMasterCustomerId uses the same runtime length source,
        ' upper-casing and padding settings as MasterCustomerId but is optional and not read-only
        ' on update. It and the sub id below are the local keys of the
        ' PlannedGivingProfessionalCustomer relationship.
        Dim oProperty40 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty40, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "PlannedGivingProfessionalMasterCustomerId"
            .ColumnName = "PLANNED_GIVING_PROFESSIONAL_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Professional Master Customer Id"
            .Description = "This value property displays Professional Master Customer Id"
            .IsValueType = True
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With

        oSchema.Add(oProperty40)

        ' PlannedGivingProfessionalSubCustomerId declares no MinValue or MaxValue, unlike
        ' SubCustomerId with its 0 to 999 range.
        Dim oProperty41 As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With DirectCast(oProperty41, CALNENIX.API.Core.IntegerValuePropertyInfo)
            .Name = "PlannedGivingProfessionalSubCustomerId"
            .ColumnName = "PLANNED_GIVING_PROFESSIONAL_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Professional Sub Customer Id"
            .Description = "This value property displays Professional Sub Customer Id"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With

        oSchema.Add(oProperty41)

        ' PlannedGivingProfessionalName is an optional 80-character string stored in its own
        ' column; nothing in this schema derives it from the professional customer identifiers.
        Dim OProperty42 As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(OProperty42, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "PlannedGivingProfessionalName"
            .ColumnName = "PLANNED_GIVING_PROFESSIONAL_NAME"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Professional Name"
            .Description = "This value property displays Professional Name."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With

        oSchema.Add(OProperty42)

        ' StaffUserId is the local side of the Staff relationship, matched against UserId on the
        ' target; its 20-character upper-cased form matches AddedBy and ChangedBy.
        Dim oProperty22add As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(oProperty22add, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "StaffUserId"
            .ColumnName = "STAFF_USER_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Staff User Id"
            .Description = "This value property displays the value of Staff User Id."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With

        oSchema.Add(oProperty22add)

        ' DonorDeathDate is an optional datetime with no relationship or range attached.
        Dim oProperty36add As New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(oProperty36add, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "DonorDeathDate"
            .ColumnName = "DONOR_DEATH_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Date of Death"
            .Description = "This value property displays Donor Death Date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(oProperty36add)

        ' ExecutorAddress is the only property in this schema that sets DatabaseFillPriority, to
        ' Optional; every other property leaves it at the property info's default. At 400
        ' characters it is also the longest executor field.
        Dim scorpio As New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(scorpio, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ExecutorAddress"
            .ColumnName = "EXECUTOR_ADDRESS"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "ExecutorAddress"
            .Description = "This value property displays the address of the executor of a planned giving fundraising 'product'."
            .IsValueType = True
            .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Optional
            .MaxLength = 400
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oSchema.Add(scorpio)

        ' Code properties use PropertyTypeEnum.Code and the AppCode type, with a Subsystem and a
        ' Type parameter. PlanTypeCode uses Subsystem FND and Type PLAN_TYPE, is required and is
        ' available for advanced search.
        oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
        With DirectCast(oCodeProperty, CALNENIX.API.Core.CodePropertyInfo)
            .Name = "PlanTypeCode"
            .ColumnName = "PLAN_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Plan Type"
            .Description = "This code property displays the Plan Type code."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "FND"))
            .Parameters.Add(New CodeParameter("Type", "PLAN_TYPE"))
        End With
        oSchema.Add(oCodeProperty)

        ' AssetTypeCode follows the same pattern with Type ASSET_TYPE, as PayoutFrequencyCode does
        ' with PAYOUT_FREQUENCY; neither is required or marked for advanced search.
        oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
        With DirectCast(oCodeProperty, CALNENIX.API.Core.CodePropertyInfo)
            .Name = "AssetTypeCode"
            .ColumnName = "ASSET_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Asset Type"
            .Description = "This code property displays the Asset Type code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "FND"))
            .Parameters.Add(New CodeParameter("Type", "ASSET_TYPE"))
        End With
        oSchema.Add(oCodeProperty)

        oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
        With DirectCast(oCodeProperty, CALNENIX.API.Core.CodePropertyInfo)
            .Name = "PayoutFrequencyCode"
            .ColumnName = "PAYOUT_FREQUENCY_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Payout Frequency"
            .Description = "This code property displays the Payout Frequency code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "FND"))
            .Parameters.Add(New CodeParameter("Type", "PAYOUT_FREQUENCY"))
        End With
        oSchema.Add(oCodeProperty)

        ' PlanStatusCode is, with PlanTypeCode, one of the two code properties that are both
        ' required and searchable; its Type parameter is PLAN_STATUS.
        oCodeProperty3 = New CALNENIX.API.Core.CodePropertyInfo
        With DirectCast(oCodeProperty3, CALNENIX.API.Core.CodePropertyInfo)
            .Name = "PlanStatusCode"
            .ColumnName = "PLAN_STATUS_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Plan Status"
            .Description = "This code property displays the Plan Status code."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "FND"))
            .Parameters.Add(New CodeParameter("Type", "PLAN_STATUS"))
        End With
        oSchema.Add(oCodeProperty3)

        ' Campaign, Fund and Appeal use list types (CampaignList, FundList, AppealList) instead of
        ' AppCode. Their parameters name this table's ORG_ID and ORG_UNIT_ID columns with an extra
        ' True argument instead of fixed Subsystem and Type values. Each one also serves as a join
        ' key for the matching CampaignInfo, FundInfo or AppealInfo relationship below.
        oCodeProperty2 = New CALNENIX.API.Core.CodePropertyInfo
        With DirectCast(oCodeProperty2, CALNENIX.API.Core.CodePropertyInfo)
            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.CampaignList)
            .Caption = "Campaign"
            .Description = "This code property displays the Campaign."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        oSchema.Add(oCodeProperty2)

        ' Fund's value is the third join key of the FundInfo relationship, alongside
        ' OrganizationId and OrganizationUnitId.
        oCodeProperty1 = New CALNENIX.API.Core.CodePropertyInfo
        With DirectCast(oCodeProperty1, CALNENIX.API.Core.CodePropertyInfo)
            .Name = "Fund"
            .ColumnName = "FUND"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.FundList)
            .Caption = "Fund"
            .Description = "This code property displays the Fund."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        oSchema.Add(oCodeProperty1)

        ' Appeal is joined the same way by AppealInfo, on organization, organization unit and
        ' Appeal.
        oCodeProperty4 = New CALNENIX.API.Core.CodePropertyInfo
        With DirectCast(oCodeProperty4, CALNENIX.API.Core.CodePropertyInfo)
            .Name = "Appeal"
            .ColumnName = "APPEAL"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppealList)
            .Caption = "Appeal"
            .Description = "This code property displays the Appeal."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        oSchema.Add(oCodeProperty4)

        ' List properties describe related objects rather than columns, so none sets ColumnName.
        ' PlannedGivingCustomer relates to at most one ICustomer (MinOccurs 0, MaxOccurs 1) as an
        ' AssociatedObject, joined on MasterCustomerId and SubCustomerId, with the same names on
        ' both sides.
        oListProperty = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(oListProperty, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "PlannedGivingCustomer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Planned Giving Customer"
            .Description = "This list property displays the customer for this planned giving."
            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' These two pairs pass True and ValuePropogationFlags.None explicitly;
            ' PlannedGivingProfessionalCustomer passes only True, and the remaining relationships
            ' pass neither.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AssociatedObject
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oListProperty)

        ' PlannedGivingProfessionalCustomer targets the same ICustomers collection, but its local
        ' keys are the professional id properties, mapped onto the customer's MasterCustomerId and
        ' SubCustomerId, so one customer type is reached through two separate pairs of local keys.
        oListProperty5 = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(oListProperty5, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "PlannedGivingProfessionalCustomer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Professional Customer"
            .Description = "This list property displays the profession of the customer associated with the planned giving."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("PlannedGivingProfessionalMasterCustomerId", "MasterCustomerId", True))
            .Relationship.Add(New RelationshipPair("PlannedGivingProfessionalSubCustomerId", "SubCustomerId", True))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AssociatedObject
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oListProperty5)

        ' Staff links StaffUserId to UserId on IPersonaSecurityUsers and allows at most one
        ' related user.
        oListProperty4 = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(oListProperty4, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "Staff"
            .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays any staff associated with the planned giving."
            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("StaffUserId", "UserId"))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AssociatedObject
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oListProperty4)

        ' Activities differs from the other list properties: its Type is the collection interface
        ' ICustomerActivities itself, MaxOccurs is 0 rather than 1, the relationship type is
        ' ChildObject, and it joins on five pairs covering customer, plan and organization.
        oListProperty1 = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(oListProperty1, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "Activities"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Activities"
            .Description = "This list property lists all the planned giving activity of the Planned Giving Customer"
            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId"))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId"))
            .Relationship.Add(New RelationshipPair("PlanId", "PlanId"))
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildObject
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oListProperty1)

        ' FundInfo, AppealInfo and CampaignInfo each join on OrganizationId, OrganizationUnitId
        ' and one code property that has the same name on both sides, allowing at most one related
        ' object.
        oListProperty2 = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(oListProperty2, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "FundInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Fund Info"
            .Description = "This list property displays information about the fund associated with the planned giving."
            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.Add(New RelationshipPair("Fund", "Fund"))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AssociatedObject
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oListProperty2)

        oListProperty3 = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(oListProperty3, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "AppealInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "AppealInfo"
            .Description = "This list property displays information about the appeal associated with the planned giving."
            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.Add(New RelationshipPair("Appeal", "Appeal"))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AssociatedObject
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oListProperty3)

        ' oListProperty gets a New instance here; the PlannedGivingCustomer object it held before
        ' was already added to the schema and is not affected by these settings.
        oListProperty = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(oListProperty, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "CampaignInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            .Caption = "Campaign Info"
            .Description = "This list property displays information about the campaign associated with the planned giving."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.Add(New RelationshipPair("Campaign", "Campaign"))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.AssociatedObject
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oListProperty)

        ' Adding the finished schema to Schemas is the last step, so the schema is fully populated
        ' by the time it is registered.
        Schemas.Add(oSchema)
    End Sub

#End Region

#Region " FundRaisingPlannedGivings Shared PropertyDescriptors "
    ''' <summary>
    ''' Returns property descriptors for the item type without needing an instance. It resolves the
    ''' concrete item class through App, then looks for a public static method named
    ''' PropertyDescriptors declared on that class or, through FlattenHierarchy, inherited from a
    ''' base class.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim apiType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving))
        ' GetMethod is given only a name and binding flags, so if more than one public static
        ' overload named PropertyDescriptors exists it throws AmbiguousMatchException.
        Dim pdcMethod As Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", _
                                                                Reflection.BindingFlags.Static Or _
                                                                Reflection.BindingFlags.Public Or _
                                                                Reflection.BindingFlags.FlattenHierarchy)

        ' When no such method exists, TypeDescriptor.GetProperties on the resolved type supplies
        ' the descriptors instead.
        If pdcMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(apiType)
        Else
            ' Invoke with Nothing as both target and arguments suits a static method taking no
            ' parameters; CType then converts the result, so a method returning a value that
            ' cannot convert to PropertyDescriptorCollection raises InvalidCastException.
            Return CType(pdcMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
#End Region

End Class
End Namespace
