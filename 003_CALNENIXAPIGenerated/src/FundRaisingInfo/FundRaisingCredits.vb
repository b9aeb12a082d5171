' Defines a typed collection of fundraising credit records on top of BusinessObjectCollection and
' describes how each credit maps to the FND_CREDIT table. InitializeClass fixes the collection's
' name, its namespace tag and its list and item interfaces, and resolves the concrete types for
' those interfaces through App. InitializeSchema then builds one schema from the list interface's
' name, with column-backed values, code lookups, one-to-one links to related records and two
' values with no column, and registers it. Fill, Add, AddNew, CreateNew, Remove and the default
' Item property wrap base members so callers work with IFundRaisingCredit instead of
' IBusinessObject. The three totals are plain stored fields, and PropertyDescriptors finds the
' item type's columns at runtime through the same App lookup.
Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' The collection can be serialized and used for data binding. Only Item and the three totals are
''' tied to IFundRaisingCredits members by Implements clauses. Fill, Add, AddNew, CreateNew and
''' Remove have no Implements clause here and act on the class type.
''' </summary>
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of FundRaisingCredit objects.")>
Public Class FundRaisingCredits
Inherits BusinessObjectCollection
Implements API.FundRaisingInfo.IFundRaisingCredits

    ''' <summary>
    ''' These totals are Friend fields that this class only reads. They hold 0.0, the Double
    ''' default, until other code in the assembly assigns them.
    ''' </summary>
    Friend _TotalHardCredits As Double
    Friend _TotalSoftCredits As Double
    ''' <summary>
    ''' Nothing in this class ties _TotalCredits to the other two totals. Each of the three is
    ''' stored and read back on its own.
    ''' </summary>
    Friend _TotalCredits As Double

#Region "Public Constructors"
    ''' <summary>
    ''' All four constructors only forward their arguments to BusinessObjectCollection. None of them
    ''' calls InitializeClass or InitializeSchema directly.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The organization and org unit strings go to the base unchanged. This constructor does not
    ''' apply the 8-character uppercase rules that the schema sets for OrganizationId and
    ''' OrganizationUnitId.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' The Name given here survives InitializeClass, so a collection built as a child of another
    ''' business object can carry its own name instead of the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization uses this constructor, which the Serializable attribute relies on, so its
    ''' signature must stay as it is.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Initialization"
    ''' <summary>
    ''' Sets the values the base collection and the schema depend on: the collection name, the
    ''' namespace tag, and two interface and concrete-type pairs, one for the list and one for each
    ''' item.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name passed to New(Name, ParentObject) is kept; the default is applied only when the
        ' name is empty.
        If Me.Name.Length = 0 Then
            ' For example, a collection made with New() has an empty Name when this runs and ends
            ' up named "FundRaisingCredits". One made with New("Credits", parent) keeps "Credits".
            Me.Name = "FundRaisingCredits"
        End If
        ' The namespace tag places this collection under the FundRaisingInfo area of
        ' NamespaceEnum.
        CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo

        ' _ListInterface also becomes the schema's name, because InitializeSchema sets sh.Name to
        ' this interface's FullName.
        _ListInterface = GetType(API.FundRaisingInfo.IFundRaisingCredits)
        ' Concrete types come from App.GetAPITypeForInterface, so a type registered for either
        ' interface replaces the generated one.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

        ' The item interface and its resolved type follow the same pattern as the list pair above.
        ' PropertyDescriptors repeats this lookup for IFundRaisingCredit on its own.
        _ItemInterface = GetType(API.FundRaisingInfo.IFundRaisingCredit)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub
    ''' <summary>
    ''' As the Default property, it lets callers write credits(0) and get an IFundRaisingCredit
    ''' without casting at the call site.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As API.FundRaisingInfo.IFundRaisingCredit Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCredits.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing, so callers must test the
            ' result. For example, with three items, indexes -1 and 3 both give Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The base item is cast to IFundRaisingCredit. An item in the list that does not
                ' implement that interface makes this cast throw InvalidCastException.
                Return CType(MyBase.Item(nIndex), API.FundRaisingInfo.IFundRaisingCredit)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "Standard Methods"
    ''' <summary>
    ''' After this returns, the filter still holds only the id criterion. A later call to the
    ''' parameterless Fill repeats the same id lookup unless the filter is reset first.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingCreditId As Long)
        ' The filter is cleared first so that criteria from an earlier Fill do not narrow this
        ' lookup. The id is the schema's key (KeyPosition 1).
        Filter.Reset()
        ' Filter values are passed as strings. CStr turns the Long into plain decimal text with no
        ' padding, so 42 becomes "42" and -5 becomes "-5".
        Filter.Add("FundRaisingCreditId", CStr(FundRaisingCreditId))
        ' The parameterless Fill runs with only the id filter set above. A stale filter or a
        ' missing id leaves the collection empty rather than raising an error.
        Me.Fill()
    End Sub
    ''' <summary>
    ''' The item is cast to IBusinessObject before the base add. An object that implements
    ''' IFundRaisingCredit but not IBusinessObject makes the cast throw InvalidCastException before
    ''' anything is added.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingCredit) As Integer
        MyBase.Add(CType(Item, IBusinessObject))
        ' The index returned is the last position, Count - 1. It points at the added item only
        ' while MyBase.Add appends to the end.
        Return Me.Count - 1
    End Function
    ''' <summary>
    ''' Whatever the base AddNew returns is cast to IFundRaisingCredit, so an object of another type
    ''' makes the cast throw InvalidCastException. The base AddNew decides whether and where the new
    ''' object joins the list.
    ''' </summary>
    Public Overloads Function AddNew() As API.FundRaisingInfo.IFundRaisingCredit
        Return CType(MyBase.AddNew, API.FundRaisingInfo.IFundRaisingCredit)
    End Function

    ''' <summary>
    ''' It differs from AddNew in two visible ways: it gets the object from BaseCreateNew instead of
    ''' the base AddNew, and it marks that object as new before handing it back.
    ''' </summary>
    Public Overloads Function CreateNew() As API.FundRaisingInfo.IFundRaisingCredit
        Dim obj As IBusinessObject = BaseCreateNew()
        ' The object is flagged as new here, before it is returned. AddNew does not set this flag
        ' in this class.
        obj.IsNewObjectFlag = True
        Return CType(obj, API.FundRaisingInfo.IFundRaisingCredit)
    End Function
    ''' <summary>
    ''' The same cast rule as Add applies. An item that is not an IBusinessObject throws
    ''' InvalidCastException before the base Remove runs.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.FundRaisingInfo.IFundRaisingCredit)
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Returns the stored field as is. It is not summed from the items currently in the list, so
    ''' adding or removing items does not change it here.
    ''' </summary>
    Public Overridable ReadOnly Property TotalHardCredits As Double Implements API.FundRaisingInfo.IFundRaisingCredits.TotalHardCredits
        Get
            Return Me._TotalHardCredits
        End Get
    End Property
    Public Overridable ReadOnly Property TotalSoftCredits As Double Implements API.FundRaisingInfo.IFundRaisingCredits.TotalSoftCredits
        Get
            Return Me._TotalSoftCredits
        End Get
    End Property
    ''' <summary>
    ''' TotalCredits comes from its own field and is not computed as hard plus soft. If other code
    ''' sets hard to 100.0 and soft to 25.0 but leaves _TotalCredits alone, this property still
    ''' returns 0.0.
    ''' </summary>
    Public Overridable ReadOnly Property TotalCredits As Double Implements API.FundRaisingInfo.IFundRaisingCredits.TotalCredits
        Get
            Return Me._TotalCredits
        End Get
    End Property

#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds one schema in four groups: column-backed data values, code lookups, one-to-one list
    ''' links to related records, and two values with no column. It then registers the schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim sh As ISchema = New Schema()
        ' This reads _ListInterface, which InitializeClass sets. InitializeClass has to run first,
        ' or FullName is read from Nothing and throws.
        sh.Name = _ListInterface.FullName
        ' ItemCaption is the display text for a single credit, as opposed to the schema name taken
        ' from the list interface.
        sh.ItemCaption = "FundRaising Credit"
        ' Every ColumnName set below names a column of this table. Properties added without a
        ' ColumnName are not mapped to it.
        sh.TableName = "FND_CREDIT"
        sh.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

        ' These variables are reused. A fresh instance is created before each With block, so
        ' properties already handed to sh.Add are not changed when the variable is assigned again.
        Dim strPi As StringValuePropertyInfo
        Dim longVal As LongValuePropertyInfo
        Dim boolVal As BooleanValuePropertyInfo
        Dim decVal As DecimalValuePropertyInfo
        Dim dtVal As DateValuePropertyInfo
        Dim listProp As ListPropertyInfo
        Dim codeProp As CodePropertyInfo
        Dim intVal As IntegerValuePropertyInfo

#Region ""

        ' The blocks share one pattern: Name is the property name used by filters and relationship
        ' pairs (Fill filters on this exact "FundRaisingCreditId"), ColumnName is the table
        ' column, and Type is the .NET type of the value.
        longVal = New LongValuePropertyInfo()
        With longVal
            .Name = "FundRaisingCreditId"
            .ColumnName = "FND_CREDIT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "FND Credit ID"
            .Description = "This value property displays the fundraising credit ID."
            .IsValueType = True
            ' The id is auto-numbered and read-only, so callers do not supply it for new credits.
            .IsAutoNumbered = True
            .IsRequired = True
            ' No other property sets KeyPosition, so the key is this single column.
            .KeyPosition = 1
            .MinValue = 0
            ' Twelve nines: the largest id this schema allows, well inside Int64.
            .MaxValue = 999999999999
            ' Every property in this schema, including the code, list and column-less ones, is
            ' given AccessModifiers.Read.
            .AccessModifier = AccessModifiers.Read
            ' ProductId uses the same NUMERIC_ID TypeRef and the same 0 to 999999999999 range.
            .TypeRef = "NUMERIC_ID"
        End With
        sh.Add(longVal)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Organization and org unit ids are both limited to 8 characters, stored in uppercase
            ' and share the ORG type.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "ORG"
        End With
        sh.Add(strPi)

        ' This pair, OrganizationId and OrganizationUnitId, appears in the OrderDetailInfo,
        ' LetterInfo, AppealInfo, CampaignInfo and FundInfo relationships.
        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "ORG"
        End With
        sh.Add(strPi)

        ' Unlike the two organization fields, this donor ID is not marked IsRequired.
        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Donor ID"
            .Description = "This value property displays the donor customer ID."
            .IsValueType = True
            ' The length follows the runtime CustomerIDLength setting. Left padding with '0' means
            ' that, with a length of 8, 123 becomes 00000123.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"
        End With
        sh.Add(strPi)

        ' This field is paired with MasterCustomerId in the CustomerInfo relationship, so both
        ' values take part in finding the customer.
        intVal = New IntegerValuePropertyInfo()
        With intVal
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Sub ID"
            .Description = "This value property displays the donor subcustomer ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"
        End With
        sh.Add(intVal)

        dtVal = New DateValuePropertyInfo()
        With dtVal
            .Name = "TransactionDate"
            .ColumnName = "TXN_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Txn Date"
            .Description = "This value property displays the transaction date."
            .IsValueType = True
            ' TransactionDate is one of only two dates with a DefaultValue and IsRequired set. The
            ' other dates have neither.
            .IsRequired = True
            ' Date.Now is read once, when this schema is built. Every default taken from it
            ' carries that moment, not the time a credit is later created.
            .DefaultValue = Date.Now
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        sh.Add(dtVal)

        boolVal = New BooleanValuePropertyInfo()
        ' VB names are not case-sensitive, so boolval is the same variable as boolVal.
        With boolval
            .Name = "PaymentBasedFlag"
            .ColumnName = "PAYMENT_BASED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Payment Based"
            .Description = "This value property allows for the setting of the Payment Based flag."
            .IsValueType = True
            ' A new credit defaults to not payment based, and SoftCreditFlag below also defaults
            ' to False.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "YES_NO"
        End With
        sh.Add(boolVal)

        ' The column name of this flag, SOFT_CREDIT_FLAG, is the value passed to the
        ' AckStandardLetterId lookup parameter in the Codes region.
        boolVal = New BooleanValuePropertyInfo()
        With boolVal
            .Name = "SoftCreditFlag"
            .ColumnName = "SOFT_CREDIT_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Soft Credit"
            .Description = "This value property allows for the setting of the Soft Credit flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "YES_NO"
        End With
        sh.Add(boolVal)

        ' Both ProductInfo and FndProductInfo match on this property and nothing else.
        longVal = New LongValuePropertyInfo()
        With longVal
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "NUMERIC_ID"
        End With
        sh.Add(longVal)


        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            ' The order number is at most 10 characters and is padded on the left with '0', like
            ' the customer IDs, but it is not uppercased.
            .MaxLength = 10
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            ' Unlike the customer IDs, whose prefix is empty, this padding uses the prefix "1".
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "ORDER_NO"
            ' This is one of exactly three properties flagged IsAvailableforAdvancedSearch. The
            ' other two are SolicitorMasterCustomer and SolicitorSubCustomer.
            .IsAvailableforAdvancedSearch = True
        End With
        sh.Add(strPi)

        intVal = New IntegerValuePropertyInfo()
        With intVal
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            ' Line numbers may be negative, down to -999, while SubCustomerId allows only 0 to
            ' 999.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Read
            ' OrderLineNumber uses the TypeRef "numeric" instead of a named domain such as
            ' SUB_SEQUENCE.
            .TypeRef = "numeric"
        End With
        sh.Add(intVal)

        ' Campaign, Fund and Appeal share one shape: up to 24 characters, uppercase, each with its
        ' own code TypeRef. Each one also drives its matching CampaignInfo, FundInfo or AppealInfo
        ' relationship.
        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Campaign"
            .Description = "This value property displays the campaign."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CAMPAIGN_CODE"
        End With
        sh.Add(strPi)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "Fund"
            .ColumnName = "FUND"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Fund"
            .Description = "This value property displays the fund."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "FUND_CODE"
        End With
        sh.Add(strPi)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "Appeal"
            .ColumnName = "APPEAL"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Appeal"
            .Description = "This value property displays the appeal."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "APPEAL_CODE"
        End With
        sh.Add(strPi)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "SolicitorMasterCustomer"
            .ColumnName = "SOLICITOR_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Solicitor ID"
            .Description = "This value property displays the solicitor customer ID."
            .IsValueType = True
            ' Uses the same length and padding rules as MasterCustomerId, so donor and solicitor
            ' IDs share one format.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True
        End With
        sh.Add(strPi)

        intVal = New IntegerValuePropertyInfo()
        With intVal
            ' This field shares the SUB_SEQUENCE TypeRef with the donor SubCustomerId even though
            ' its range differs.
            .Name = "SolicitorSubCustomer"
            .ColumnName = "SOLICITOR_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Sub ID"
            .Description = "This value property displays the solicitor subcustomer ID."
            .IsValueType = True
            ' The solicitor sub ID allows -999 to 999, a wider range than the donor SubCustomerId.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"
            .IsAvailableforAdvancedSearch = True
        End With
        sh.Add(intVal)

        ' Description allows 500 characters and Comments 2000. Neither is uppercased, and
        ' DonorName is not either, unlike the ID and code strings.
        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .MaxLength = 500
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With
        sh.Add(strPi)

        ' This is the only Decimal property, so CreditAmount is the one value held with exact
        ' decimal precision.
        decVal = New DecimalValuePropertyInfo()
        With decVal
            .Name = "CreditAmount"
            .ColumnName = "CREDIT_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Credit Amount"
            .Description = "This value property displays the credit amount."
            .IsValueType = True
            .IsRequired = True
            ' DefaultValue and MinValue are both 0, so a credit that takes the default sits
            ' exactly on the lower bound.
            .DefaultValue = 0
            .MinValue = 0
            ' Amounts range from 0 to 13 integer digits with 2 decimals, so negative credits fall
            ' outside the range.
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "AMOUNT"
        End With
        sh.Add(decVal)

        ' This date has no DefaultValue and is not required, so a credit can exist without a print
        ' date.
        dtVal = New DateValuePropertyInfo()
        With dtVal
            .Name = "AckLetterPrintDate"
            .ColumnName = "ACK_LETTER_PRINT_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Print Date"
            .Description = "This value property displays the ACK letter print date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        sh.Add(dtVal)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "DonorName"
            .ColumnName = "DONOR_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Donor"
            .Description = "This value property displays the donor's name."
            .IsValueType = True
            ' The donor name is limited to 80 characters under the FULL_NAME TypeRef and has no
            ' padding or capitalization rule.
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "FULL_NAME"
        End With
        sh.Add(strPi)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "COMMENTS_LONG"
        End With
        sh.Add(strPi)

        ' Of the four audit fields, only AddedBy is IsRequired. AddedOn, ChangedBy and ChangedOn
        ' carry no such flag.
        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            ' AddedBy and ChangedBy both hold at most 20 uppercase characters under the USER_ID
            ' TypeRef.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "USER_ID"
        End With
        sh.Add(strPi)

        dtVal = New DateValuePropertyInfo()
        With dtVal
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        sh.Add(dtVal)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "USER_ID"
        End With
        sh.Add(strPi)

        dtVal = New DateValuePropertyInfo()
        With dtVal
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        sh.Add(dtVal)

        ' This field uses the same 0 to 999999999999 range as the ID properties but has its own
        ' CONCURRENCY_ID TypeRef, and it is not part of the key.
        longVal = New LongValuePropertyInfo()
        With longVal
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CONCURRENCY_ID"
        End With
        sh.Add(longVal)

#End Region

#Region "Codes"

        ' The first four entries in this region are string data values typed CODE_CODE, not
        ' CodePropertyInfo entries, so no lookup parameters are attached to them.
        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Parent Product"
            .Description = "This value property displays the Parent Product."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CODE_CODE"
        End With
        sh.Add(strPi)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Product Code"
            .Description = "This value property displays the Product code."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CODE_CODE"
        End With
        sh.Add(strPi)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "SolicitorTeam"
            .ColumnName = "SOLICITOR_TEAM"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Solicitor Team"
            .Description = "This value property displays the Solicitor Team."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CODE_CODE"
        End With
        sh.Add(strPi)

        strPi = New StringValuePropertyInfo()
        With strPi
            .Name = "ProductTypeCode"
            .ColumnName = "PRODUCT_TYPE_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            ' The caption "Gift Type" is also used by ProductTypeDescription, the column-less
            ' property at the end of the schema.
            .Caption = "Gift Type"
            .Description = "This value property displays the code for the selected product type."
            .IsValueType = True
            .IsRequired = True
            ' Only ProductTypeCode sets a fill priority and a MaxLength among these code strings.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.NonCustomerImportance
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CODE_CODE"
        End With
        sh.Add(strPi)

        ' Code properties use PropertyType Code and a lookup Type such as AppCode. They carry
        ' lookup parameters instead of length, case or range rules. Here the lookup is narrowed by
        ' Subsystem FND and Type APPEAL_ACTIVITY.
        codeProp = New CodePropertyInfo()
        With codeProp
            .Name = "AppealActivityCode"
            .ColumnName = "APPEAL_ACTIVITY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Appeal Activity"
            .Description = "This code property displays the Appeal Activity code."
            .AccessModifier = AccessModifiers.Read
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "APPEAL_ACTIVITY", False))
        End With
        sh.Add(codeProp)

        ' Credit Type follows the same FND subsystem lookup, with Type CREDIT_TYPE.
        codeProp = New CodePropertyInfo()
        With codeProp
            .Name = "CreditTypeCode"
            .ColumnName = "CREDIT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Credit Type"
            .Description = "This code property displays the Credit Type code."
            .AccessModifier = AccessModifiers.Read
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "CREDIT_TYPE", False))
        End With
        sh.Add(codeProp)

        ' AckLetterCode, AckLetterSignorCode and AckStandardLetterId all relate to the
        ' acknowledgement letter but use different lookup parameters.
        codeProp = New CodePropertyInfo()
        With codeProp
            .Name = "AckLetterCode"
            .ColumnName = "ACK_LETTER_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Ack Letter"
            .Description = "This code property displays the ACK Letter code."
            .AccessModifier = AccessModifiers.Read
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "ACK_LETTER", False))
        End With
        sh.Add(codeProp)

        codeProp = New CodePropertyInfo()
        With codeProp
            .Name = "CreditRoleCode"
            .ColumnName = "CREDIT_ROLE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Credit Role"
            .Description = "This code property displays the Credit Role code."
            .AccessModifier = AccessModifiers.Read
            ' This lookup sets only Type, with no Subsystem, unlike the other fundraising codes.
            .Parameters.Add(New CodeParameter("Type", "CREDIT_ROLE", False))
        End With
        sh.Add(codeProp)

        codeProp = New CodePropertyInfo()
        With codeProp
            .Name = "RecordTypeCode"
            .ColumnName = "RECORD_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Record Type"
            .Description = "This code property displays the Record Type code."
            .AccessModifier = AccessModifiers.Read
            ' Parameters are given in the order Type, then Subsystem, the reverse of the other
            ' lookups.
            .Parameters.Add(New CodeParameter("Type", "RECORD_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        End With
        sh.Add(codeProp)

        codeProp = New CodePropertyInfo()
        With codeProp
            .Name = "AckStandardLetterId"
            .ColumnName = "ACK_STANDARD_LETTER_ID"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            ' The list type here is FNDStandardLetterList, not AppCode like the other code
            ' properties.
            .Type = GetType(FNDStandardLetterList)
            .Caption = "Letter Code"
            .Description = "This code property displays the standard letter ID."
            .AccessModifier = AccessModifiers.Read
            ' This is the only lookup whose parameter passes True as the third argument. Its value
            ' is the SOFT_CREDIT_FLAG column name, not a fixed code type.
            .Parameters.Add(New CodeParameter("SoftCreditFlag", "SOFT_CREDIT_FLAG", True))
        End With
        sh.Add(codeProp)

        codeProp = New CodePropertyInfo()
        With codeProp
            .Name = "SalutationTypeCode"
            .ColumnName = "SALUTATION_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Salutation Type"
            .Description = "This code property displays the salutation type code."
            .AccessModifier = AccessModifiers.Read
            ' Salutation types come from the CUS subsystem, not FND.
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CodeParameter("Type", "CUS_SALUTATION", False))
        End With
        sh.Add(codeProp)

        ' The signor code uses the FND subsystem with Type ACK_LETTER_SIGNOR and passes False as
        ' the third argument, like most lookups here.
        codeProp = New CodePropertyInfo()
        With codeProp
            .Name = "AckLetterSignorCode"
            .ColumnName = "ACK_LETTER_SIGNOR_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Signor"
            .Description = "This code property displays the ACK Letter Signor code."
            .AccessModifier = AccessModifiers.Read
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "ACK_LETTER_SIGNOR", False))
        End With
        sh.Add(codeProp)

#End Region

#Region "List Properties"

        ' Each list property links a credit to at most one related record: MinOccurs 0, MaxOccurs
        ' 1 and OneToOne. Type names the related item interface, and TargetCollectionInterface
        ' names its collection. None of these has a ColumnName.
        listProp = New ListPropertyInfo()
        With listProp
            .Name = "CustomerInfo"
            .Type = GetType(API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.List
            ' CustomerInfo, AppealInfo, CampaignInfo, FundInfo and FndProductInfo have an empty
            ' Caption. ProductInfo, OrderDetailInfo and LetterInfo have one.
            .Caption = ""
            .Description = "This list property displays information about the customer."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' These are the only relationship pairs here that pass True and MasterToChild. The
            ' other links match on key values only.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.MasterToChild))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.MasterToChild))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(listProp)

        ' This link targets the general IProducts collection. FndProductInfo below uses the same
        ' ProductId match against IFundRaisingProducts.
        listProp = New ListPropertyInfo()
        With listProp
            .Name = "ProductInfo"
            .Type = GetType(API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Product"
            .Description = "This list property displays the product's information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Products are matched on ProductId alone, with no organization or org unit pair,
            ' unlike the appeal, campaign and fund links.
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId"))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(listProp)

        ' OrderNumber and OrderLineNumber here are the values with left padding and the -999 to
        ' 999 line range defined earlier in the schema.
        listProp = New ListPropertyInfo()
        With listProp
            .Name = "OrderDetailInfo"
            .Type = GetType(API.OrderInfo.IOrderDetail)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Order"
            .Description = "This list property displays information about the order."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' An order detail is found by all four values. Organization, org unit, order number
            ' and line number must all agree.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber"))
            .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber"))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(listProp)

        ' AckStandardLetterId is a code property looked up through FNDStandardLetterList. This
        ' relationship then reaches the full letter record in IApplicationStandardLetters.
        listProp = New ListPropertyInfo()
        With listProp
            .Name = "LetterInfo"
            .Type = GetType(API.ApplicationInfo.IApplicationStandardLetter)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Letter Information"
            .Description = "This list property displays the standard letter information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationStandardLetters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The local AckStandardLetterId is matched to LetterId on the letter record. The names
            ' differ, so the pair must name both sides.
            .Relationship.Add(New RelationshipPair("AckStandardLetterId", "LetterId"))
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(listProp)

        listProp = New ListPropertyInfo()
        With listProp
            .Name = "AppealInfo"
            .Type = GetType(API.FundRaisingInfo.IFundRaisingAppeal)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the appeal information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingAppeals)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Appeal, Campaign and Fund are matched together with the organization and org unit.
            ' The same code under another org unit does not link.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.Add(New RelationshipPair("Appeal", "Appeal"))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(listProp)

        ' This link uses the same three-part match as AppealInfo, keyed on Campaign within the
        ' credit's organization and org unit.
        listProp = New ListPropertyInfo()
        With listProp
            .Name = "CampaignInfo"
            .Type = GetType(API.FundRaisingInfo.IFundRaisingCampaign)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the campaign information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingCampaigns)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.Add(New RelationshipPair("Campaign", "Campaign"))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(listProp)

        ' This link uses the same three-part match, keyed on Fund.
        listProp = New ListPropertyInfo()
        With listProp
            .Name = "FundInfo"
            .Type = GetType(API.FundRaisingInfo.IFundRaisingFund)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the fund information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingFunds)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.Add(New RelationshipPair("Fund", "Fund"))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(listProp)

        ' Because both this link and ProductInfo match on ProductId alone, one product ID on a
        ' credit can reach a record in IProducts and one in IFundRaisingProducts.
        listProp = New ListPropertyInfo()
        With listProp
            .Name = "FndProductInfo"
            .Type = GetType(API.FundRaisingInfo.IFundRaisingProduct)
            .PropertyType = PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the fnd product information."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId"))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(listProp)

#End Region

#Region ""

        ' This property and the next have no ColumnName, so they are not read from FND_CREDIT.
        ' Their values are set elsewhere.
        strPi = New StringValuePropertyInfo()
        With strPi
            ' No MaxLength, TypeRef or capitalization is set, so this name has none of the length
            ' or case rules the stored strings carry.
            .Name = "CreditRecipientName"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Name"
            .Description = "This transient property displays the Credit Recipient name."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(strPi)

        strPi = New StringValuePropertyInfo()
        With strPi
            ' This value has the same caption, "Gift Type", as ProductTypeCode and holds the
            ' description that goes with that code.
            .Name = "ProductTypeDescription"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Gift Type"
            .Description = "This transient property displays a description of the selected product type."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Read
        End With
        sh.Add(strPi)
#End Region


        ' The schema is registered only after every property has been added.
        Schemas.Add(sh)


    End Sub
#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Returns property descriptors for the credit item type without needing a collection instance.
    ''' It asks the registered item type for its own Shared PropertyDescriptors method and falls
    ''' back to TypeDescriptor reflection when there is none.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' The concrete item type is resolved at runtime, so descriptors follow whatever type is
        ' registered for IFundRaisingCredit.
        Dim isvc As System.Type = Global.App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingCredit))
        ' If GetAPITypeForInterface returns Nothing, the GetMethod call below throws
        ' NullReferenceException before either branch is reached.
        Dim mi As System.Reflection.MethodInfo

        ' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base class of
        ' the registered item type be found. If more than one overload exists, GetMethod throws an
        ' ambiguity error.
        mi = CType(isvc, System.Type).GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' If the item type has no such method, the descriptors come from
            ' TypeDescriptor.GetProperties of that type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(isvc)
        Else
            ' The method is invoked with no target and no arguments. It must therefore be Shared,
            ' take no parameters and return a PropertyDescriptorCollection, or Invoke or the cast
            ' fails.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

End Namespace
