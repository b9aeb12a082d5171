' Holds an ordered, bindable list of fund-raising proposal business objects and describes how each
' proposal maps to the FND_PROPOSAL table. InitializeClass sets the default name and resolves the
' list and item interfaces to concrete API types through App.GetAPITypeForInterface.
' InitializeSchema reads _ListInterface, so it relies on InitializeClass having set that field
' first; it then builds one schema that names every column, key position, limit, code list and the
' customer association. The typed Add, AddNew, CreateNew, Remove and Item members cast between
' IFundRaisingProposal and IBusinessObject around the base collection. The Fill overload loads
' proposals by their three-part key through the shared Filter.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Reflection
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' The Serializable attribute pairs with the SerializationInfo constructor below, and the Bindable
''' and ListBindable attributes let data-binding designers treat the list as a bindable source.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of FundRaisingProposal objects."), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> Public Class FundRaisingProposals
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposals

	Public Sub New()
		' Adds nothing to the base constructor; the name, interfaces and schema come from the
		' InitializeClass and InitializeSchema overrides.
		MyBase.New()
	End Sub
	
	''' <exclude />
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
	    ' Passes the organization and unit identifiers straight to the base collection; nothing in
	    ' this class stores them itself.
	    MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		' InitializeClass replaces Name only when it is empty, so a non-empty Name already set
		' when it runs is kept instead of the default.
		MyBase.New(Name, ParentObject)
	End Sub

	''' <exclude />
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        ' Deserialization constructor expected by the ISerializable pattern; all restored state is
        ' read by the base class.
        MyBase.New(info, context)
    End Sub

    ''' <exclude />
    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is defaulted; a Name of Nothing would fail on .Length before the
        ' default is applied.
        If Name.Length = 0 Then
            Name = "FundRaisingProposals"
        End If
        CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
		_ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
		' _ListType and _ItemType are resolved at run time from the interfaces, so the concrete
		' classes come from the App mapping rather than from types named in this file.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposal)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <exclude />
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal _
                                        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposals.Item
        Get
            ' Valid indexes run from 0 to Items.Count - 1; with 3 items, index 2 returns the third
            ' proposal, while 3 or -1 returns Nothing instead of throwing. And evaluates both
            ' sides, which is harmless here because neither comparison can fail.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingProposal)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal ProposalId As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
        ' Clears earlier criteria first so that a previous Fill cannot narrow this one; the
        ' parameterless Fill then runs with only these three key values in place.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' The parameter order (proposal, organization, unit) differs from the order the criteria
        ' are added; callers must pass ProposalId first.
        Filter.Add("ProposalId", ProposalId)
        Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposals.Add
        ' The cast lets the item reach the base Add, which takes IBusinessObject; an object that
        ' does not implement that interface fails here with an InvalidCastException.
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        ' Reports Count - 1 as the new item's position, which names the added item only when the
        ' base Add appends at the end; with two proposals already present it returns 2.
        Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposals.AddNew
        ' AddNew is Shadows, so calling it on Me would reach this member again; casting Me to
        ' BindingList(Of IBusinessObject) routes the call to the BindingList AddNew, which creates
        ' the item and adds it to the list, and the result is then cast back to the proposal
        ' interface.
        Return CType(CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingProposal)
    End Function

    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposals.CreateNew
        ' Unlike AddNew, nothing shown here adds the created object to the list; the caller gets a
        ' detached proposal marked as new and must Add it to make it part of the collection.
        Dim oBusinessObject As IBusinessObject = Me.BaseCreateNew
        oBusinessObject.IsNewObjectFlag = True
        Return CType(oBusinessObject, CALNENIX.API.FundRaisingInfo.IFundRaisingProposal)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposals.Remove
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

    ''' <exclude />
    Protected Overrides Sub InitializeSchema()
		Dim oSchema As ISchema = New CALNENIX.API.Core.Schema
		' Naming the schema after the list interface's full name ties it to IFundRaisingProposals.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "FundRaising Proposal"
		oSchema.TableName = "FND_PROPOSAL"
		' Marks FND_PROPOSAL as a table; every ColumnName set below refers to a column in it,
		' except for the list property, which has none.
		oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim oProperty As CALNENIX.API.Core.StringValuePropertyInfo

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Key fields may be set when a proposal is created but become read-only on update, so
            ' changing a key means creating a new record.
            .IsReadOnly.OnUpdate = True
            ' The key order is ProposalId at position 1, OrganizationId at 2 and
            ' OrganizationUnitId at 3; these are the same three values the Fill overload filters
            ' on.
            .KeyPosition = 2

            '//Type specific property settings
            .MaxLength = 8
            ' Organization codes are limited to 8 characters and stored in upper case; the unit
            ' identifier below follows the same rules.
            .Capitalization = CapitalizationRuleEnum.Uppercase

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "ORG"
        End With
        oSchema.Add(oProperty)

		oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3

            '//Type specific property settings
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "ORG"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Bill-To ID"
            .Description = "This value property displays the bill-to customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True

            '//Type specific property settings
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Front padding with the character zero applies to customer IDs only; no other
            ' property in this schema sets padding.
            .PaddingDirection = StringPaddingDirectionEnum.PadFront
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            ' MasterCustomerId and SubCustomerId have no KeyPosition; they are not part of the
            ' proposal key, but they do link the proposal to its customer through ProposalCustomer
            ' below.
            .TypeRef = "CUSTOMER_ID"
        End With
        oSchema.Add(oProperty)

        Dim oIntegerProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
        oIntegerProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With oIntegerProperty
            '//Basic Property Settings
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the bill-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True

            '//Type specific property settings
            .MinValue = 0
            ' SubCustomerId must fall between 0 and 999 inclusive, so sub IDs never exceed three
            ' digits.
            .MaxValue = 999

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(oIntegerProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            ' Description is required but, unlike the key and ID fields, is not made read-only on
            ' update.
            .IsRequired = True

            '//Type specific property settings
            .MaxLength = 100

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "COMMENTS_SHORT"
        End With
        oSchema.Add(oProperty)


        Dim oDateProperty As CALNENIX.API.Core.DateValuePropertyInfo
        oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
        With oDateProperty
            '//Basic Property Settings
            .Name = "DeadlineDate"
            .ColumnName = "DEADLINE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Due Date"
            .Description = "This value property displays the deadline date."
            .IsValueType = True

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "datetime"
            ' DeadlineDate is one of only three properties offered to advanced search; the other
            ' two are ProposalId and ProposalStatusCode.
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(oDateProperty)

        oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
        With oDateProperty
            '//Basic Property Settings
            .Name = "SubmissionDate"
            .ColumnName = "SUBMISSION_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Submission Date"
            .Description = "This value property displays the submission date."
            .IsValueType = True

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
        With oDateProperty
            '//Basic Property Settings
            .Name = "ReviewDate"
            .ColumnName = "REVIEW_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Review Date"
            .Description = "This value property displays the review date."
            .IsValueType = True

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
        With oDateProperty
            '//Basic Property Settings
            .Name = "DecisionDate"
            .ColumnName = "DECISION_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Decision Date"
            .Description = "This value property displays the decision date."
            .IsValueType = True

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        Dim oDecimalProperty As CALNENIX.API.Core.DecimalValuePropertyInfo
        oDecimalProperty = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oDecimalProperty
            '//Basic Property Settings
            .Name = "RequestedAmount"
            .ColumnName = "REQUESTED_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Requested Amount"
            .Description = "This value property displays the requested amount."
            .IsValueType = True
            .IsRequired = True

            '//Type specific property settings           
            .DefaultValue = 0
            .MinValue = Decimal.Zero
            ' The D suffix keeps the literal a Decimal; the upper bound allows 13 integer digits
            ' and 2 decimal places.
            .MaxValue = 9999999999999.99D

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "AMOUNT"
        End With
        oSchema.Add(oDecimalProperty)

        oDecimalProperty = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oDecimalProperty
            '//Basic Property Settings
            .Name = "ExpectedAmount"
            .ColumnName = "EXPECTED_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Expected Amount"
            .Description = "This value property displays the expected amount."
            .IsValueType = True
            .IsRequired = True

            '//Type specific property settings
            .DefaultValue = 0
            .MinValue = Decimal.Zero
            .MaxValue = 9999999999999.99D

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "AMOUNT"
        End With
        oSchema.Add(oDecimalProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "ContactPerson"
            .ColumnName = "CONTACT_PERSON"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Person Contacted"
            .Description = "This value property displays the contact person."
            .IsValueType = True

            '//Type specific property settings
            .MaxLength = 80

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "FULL_NAME"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "ContactPhone"
            .ColumnName = "CONTACT_PHONE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Phone"
            .Description = "This value property displays the contact's phone number."
            .IsValueType = True

            '//Type specific property settings
            .MaxLength = 100

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            ' ContactPhone is the only property here whose TypeRef is a plain database type name
            ' (varchar) rather than a domain name.
            .TypeRef = "varchar"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "Purpose"
            .ColumnName = "PURPOSE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Purpose"
            .Description = "This value property displays the purpose."
            .IsValueType = True

            '//Type specific property settings
            .MaxLength = 2000

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            ' Purpose allows up to 2000 characters, by far the longest text field in this schema.
            .TypeRef = "COMMENTS_LONG"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "AddedBy"
            ' AddedBy maps to the ADDOPER column and is required, while its date partner AddedOn
            ' is not.
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True

            '//Type specific property settings
            .MaxLength = 20
            ' User IDs in both audit fields are limited to 20 characters and stored in upper case.
            .Capitalization = CapitalizationRuleEnum.Uppercase

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oProperty)

        oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
        With oDateProperty
            '//Basic Property Settings
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "ChangedBy"
            ' ChangedBy maps to MODOPER and, unlike AddedBy, is optional, so a record that has not
            ' yet been modified can leave it empty.
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True

            '//Type specific property settings
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oProperty)

        oDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
        With oDateProperty
            '//Basic Property Settings
            .Name = "ChangedOn"
            ' ChangedOn maps to the MODDATE column and pairs with ChangedBy, as AddedOn pairs with
            ' AddedBy.
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        Dim oLongProperty As CALNENIX.API.Core.LongValuePropertyInfo
        oLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
        With oLongProperty
            '//Basic Property Settings
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True

            '//Type specific property settings
            .MinValue = 0
            ' The literal 999999999999 does not fit in Integer, so Visual Basic types it as Long,
            ' which matches the Long property; the range allows up to 12 digits.
            .MaxValue = 999999999999

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oLongProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "ProposalId"
            .ColumnName = "PROPOSAL_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Proposal ID"
            .Description = "This value property displays the proposal ID."
            .IsValueType = True
            ' ProposalId is the only property flagged as auto-numbered; it also carries no
            ' MaxLength, unlike the other string key fields.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1

            '//Type specific property settings           
            .Capitalization = CapitalizationRuleEnum.Uppercase

            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "CODE_TYPE"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "ContactEmailAddress"
            .ColumnName = "CONTACT_EMAIL_ADDRESS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Contact Email"
            .Description = "This value property displays the contact e-mail address"
            .IsValueType = True
            '//Type specific property settings
            .MaxLength = 100
            .ValidationExpression = "^.+@[\w-]+\.\w+"
            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "EMAIL_ADDRESS"
        End With
        oSchema.Add(oProperty)

        oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With oProperty
            '//Basic Property Settings
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Comments"
            .Description = "This value property displays any comments"
            .IsValueType = True
            '//Type specific property settings
            .MaxLength = 225
            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        oSchema.Add(oProperty)

        Dim oCodeProperty As CALNENIX.API.Core.CodePropertyInfo

        oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
        With oCodeProperty
            '//Basic Property Settings
            .Name = "ProposalStatusCode"
            .ColumnName = "PROPOSAL_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            ' The value is an AppCode rather than a string; the two parameters below select the
            ' code table it is taken from.
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Proposal Status"
            .Description = "This code property displays the Proposal Status code."
            ' Of the code properties, only ProposalStatusCode is required; Campaign, Fund and
            ' Appeal may be left empty.
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True

            .AccessModifier = AccessModifiers.PublicField
            ' The third CodeParameter argument is False for these fixed subsystem and type values,
            ' whereas Campaign, Fund and Appeal pass True along with column names.
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "PROPOSAL_STATUS", False))
        End With
        oSchema.Add(oCodeProperty)

        oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
        With oCodeProperty
            '//Basic Property Settings
            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            ' Campaign, Fund and Appeal each use their own list type but take the same ORG_ID and
            ' ORG_UNIT_ID parameters, marked True, tying each list to the proposal's organization
            ' columns.
            .Type = GetType(CALNENIX.API.Core.CampaignList)
            .Caption = "Campaign"
            .Description = "This code property displays the Campaign."
            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        oSchema.Add(oCodeProperty)

        oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
        With oCodeProperty
            '//Basic Property Settings
            .Name = "Fund"
            .ColumnName = "FUND"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(CALNENIX.API.Core.FundList)
            .Caption = "Fund"
            .Description = "This code property displays the Fund."
            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        oSchema.Add(oCodeProperty)

        oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
        With oCodeProperty
            '//Basic Property Settings
            .Name = "Appeal"
            .ColumnName = "APPEAL"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(CALNENIX.API.Core.AppealList)
            .Caption = "Appeal"
            .Description = "This code property displays the Appeal."
            '//System property settings
            .AccessModifier = AccessModifiers.PublicField
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        oSchema.Add(oCodeProperty)

        Dim oListProperty As CALNENIX.API.Core.ListPropertyInfo
        oListProperty = New CALNENIX.API.Core.ListPropertyInfo
        With oListProperty
            '//Basic Property Settings
            .Name = "ProposalCustomer"
            ' The property holds ICustomer objects instead of mapping to a column, which is why it
            ' sets no ColumnName and has IsValueType False.
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Proposal Customer"
            .Description = "This list property displays the customer for this proposal."
            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            ' MinOccurs 0 and MaxOccurs 1 allow a proposal to have at most one related customer,
            ' and possibly none.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1

            ' The customer is matched on both MasterCustomerId and SubCustomerId, so both parts of
            ' the bill-to ID must agree; using only the master ID would not pick out one
            ' sub-customer.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
            ' With an Association and ValuePropogationFlags.None on both pairs, this link declares
            ' which customer matches rather than a parent-child ownership.
            .Relationship.RelationshipType = RelationshipTypeEnum.Association

            .AccessModifier = AccessModifiers.PublicField
        End With
        oSchema.Add(oListProperty)

        ' The schema counts only once it is added to Schemas; every property added to oSchema
        ' above goes in with it.
        Schemas.Add(oSchema)
    End Sub

        
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Resolves the concrete proposal type the same way InitializeClass does, so the
        ' descriptors follow whatever type App maps to IFundRaisingProposal.
        Dim oType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposal))
        Dim oMethodInfo As System.Reflection.MethodInfo
        ' FlattenHierarchy includes public static methods inherited from base classes. If the
        ' resolved type had more than one public static overload with this name, GetMethod would
        ' throw AmbiguousMatchException.
        oMethodInfo = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.FlattenHierarchy Or BindingFlags.Public)
        If oMethodInfo Is Nothing Then
            ' When the item type offers no such method, the descriptors come from TypeDescriptor,
            ' which reads the type's public properties and any registered descriptor providers.
            Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        End If
        ' Invoke passes no target and no arguments, so the method found must be static and
        ' parameterless, and it must return a PropertyDescriptorCollection for the cast to
        ' succeed.
        Return CType(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

End Class
End Namespace
