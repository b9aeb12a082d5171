' Holds a read-only list of fundraising proposal household member rows drawn from a database view,
' and lets callers load the rows for one proposal. InitializeClass records the list and item
' interfaces and the concrete types the facade maps them to. InitializeSchema builds a schema of
' the view's columns, key positions and limits, then adds it to Schemas. The typed Item, Add,
' AddNew, CreateNew and Remove members wrap base operations and cast results to the item
' interface. The shared PropertyDescriptors defers to the item type's own descriptor method when
' that type has one.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
'---------------------------------------------------------------------------------------------
<Serializable(), _
 System.ComponentModel.ListBindable(True), _
 Bindable(True), _
 Description("A collection of Fund Raising Proposal Household Member View objects")> _
Public Class FundRaisingProposalHouseholdMemberViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberViewList

    ''' <summary>
    ''' Creates the list with all setup left to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit ids to the base unchanged.
    ''' </summary>
    Public Sub New( _
            ByVal OrgId As String, _
            ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a list named Name under ParentObject; InitializeClass keeps a name that is already
    ''' set instead of applying the default.
    ''' </summary>
    Public Sub New( _
            ByVal Name As String, _
            ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: hands the stored SerializationInfo and context to the base
    ''' unchanged.
    ''' </summary>
    Public Sub New( _
            ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced by the default, so a name that is already set is kept.
        If Me.Name.Length = 0 Then
            Me.Name = "FundRaisingProposalHouseholdMemberViewList"
        End If
        ' Places the list in the FundRaisingInfo namespace value of the enumeration.
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
        Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberViewList)
        ' The concrete list and item types are resolved through the facade from their interfaces,
        ' so they follow whatever type the facade returns for each interface.
        Me._ListType = CALNENIX.API.Core.ApplicationFacade.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView)
        Me._ItemType = CALNENIX.API.Core.ApplicationFacade.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    '-----------------------------------------------------------------------------------------
    Public Shadows Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView
        Get
            ' An index out of range returns Nothing instead of throwing: with three items, indexes
            ' 0 to 2 return items, while 3 or -1 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast throws InvalidCastException if the stored item does not implement the
                ' item interface.
                Return DirectCast(Me.Items(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView)
            Else
                Return Nothing
            End If
        End Get
    End Property

    '-----------------------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill( _
            ByVal OrganizationId As String, _
            ByVal OrganizationUnitId As String, _
            ByVal ProposalId As String)
        ' Clearing the filter first keeps criteria from an earlier load from combining with these
        ' three.
        Filter.Reset()
        ' The three filter names match the schema properties that have KeyPosition 1, 2 and 3.
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("ProposalId", ProposalId)
        ' The parameterless Fill runs with the filter just built.
        Fill()
    End Sub

    '-----------------------------------------------------------------------------------------
    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView) As Integer
        MyBase.Add(Item)
        ' Returns Count - 1 as the new item's index, which is right only if the base appends at
        ' the end: with two items, adding one gives Count 3 and returns 2.
        Return Count - 1
    End Function

    '-----------------------------------------------------------------------------------------
    Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView
        ' The base result is cast to the item interface, and the cast throws if the created object
        ' does not implement it.
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView)
    End Function

    '-----------------------------------------------------------------------------------------
    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView
        Dim businessObject As IBusinessObject = MyBase.BaseCreateNew()
        ' Marks the created object as new before returning it; whether it is also added to the
        ' list is decided by BaseCreateNew.
        businessObject.IsNewObjectFlag = True
        Return DirectCast(businessObject, CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView)
    End Function

    '-----------------------------------------------------------------------------------------
    Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView)
        ' Typed wrapper that restricts removal to items of the item interface.
        MyBase.Remove(Item)
    End Sub

    '-----------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        Dim Schema As New CALNENIX.API.Core.Schema()
        With Schema
            ' The schema name comes from _ListInterface, which InitializeClass sets, so
            ' InitializeClass must run first or this line raises NullReferenceException.
            .Name = Me._ListInterface.FullName
            .ItemCaption = "Fund Raising Proposal Household Member View"
            ' Rows come from the view FND_PROPOSAL_HH_MEMBER_VW, and DatabaseObjectType marks it
            ' as a view; every property below is declared ReadOnly.
            .TableName = "FND_PROPOSAL_HH_MEMBER_VW"
            ' CBool of the text "False" yields False.
            .UsePrimarySearchGroup = CBool("False")
            .DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

            Dim p3 As New LongValuePropertyInfo
            With p3
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                ' The id is capped at twelve nines.
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            .Add(p3)

            Dim p4 As New StringValuePropertyInfo
            With p4
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                ' The length is read from the runtime parameters when the schema is built, so
                ' customer ids follow the configured length; they are uppercased and set to pad on
                ' the left with the character 0, with no prefix.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            .Add(p4)

            Dim p8 As New StringValuePropertyInfo
            With p8
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                ' The caption "Applicant" differs from the property name LastFirstName, so
                ' displays and code refer to this column differently.
                .Caption = "Applicant"
                .Description = "Last First Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "FULL_NAME"
            End With
            .Add(p8)

            Dim p11 As New StringValuePropertyInfo
            With p11
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and ProposalId make
                ' up the key that the Fill overload filters on.
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            .Add(p11)

            Dim p12 As New StringValuePropertyInfo
            With p12
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Both organization ids allow up to 8 characters and are uppercased.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            .Add(p12)

            Dim p15 As New StringValuePropertyInfo
            With p15
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' Same length, casing and padding rules as CustomerHouseholdId.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            .Add(p15)

            Dim p17 As New IntegerValuePropertyInfo
            With p17
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' SubCustomerId is limited to the range 0 through 999.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            .Add(p17)

            Dim p20 As New StringValuePropertyInfo
            With p20
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Description"
                .Description = "Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 100
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "COMMENTS_SHORT"
            End With
            .Add(p20)

            Dim p23 As New DateValuePropertyInfo
            With p23
                .Name = "SubmissionDate"
                .ColumnName = "SUBMISSION_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Submission Date"
                .Description = "Submission Date"
                .IsValueType = True
                ' SubmissionDate is not marked IsRequired, unlike most fields here.
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            .Add(p23)

            Dim p24 As New DecimalValuePropertyInfo
            With p24
                .Name = "RequestedAmount"
                .ColumnName = "REQUESTED_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Requested Amount"
                .Description = "Requested Amount"
                .IsValueType = True
                ' RequestedAmount has a DefaultValue of 0.
                .DefaultValue = 0
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "AMOUNT"
            End With
            .Add(p24)

            Dim p26 As New StringValuePropertyInfo
            With p26
                .Name = "ProposalId"
                .ColumnName = "PROPOSAL_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Proposal ID"
                ' ProposalId has an empty Description and no MaxLength, unlike the other string
                ' properties.
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CODE_TYPE"
            End With
            .Add(p26)

            Dim p27 As New CodePropertyInfo
            With p27
                .Name = "ProposalStatusCode"
                .ColumnName = "PROPOSAL_STATUS_CODE"
                .IsValueType = True
                ' Declared as a SearchList of AppCode values rather than as a plain value.
                .PropertyType = PropertyTypeEnum.SearchList
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Proposal Status"
                .Description = "Proposal Status"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                ' The two CodeParameters give the code type PROPOSAL_STATUS and the subsystem FND
                ' for the codes this property uses.
                .Parameters.Add(New Core.CodeParameter("Type", "PROPOSAL_STATUS", False))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
            End With
            .Add(p27)

        End With
        Me.Schemas.Add(Schema) ' Add each schema object to the collection.

    End Sub

    '-----------------------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Resolves the concrete item type through the facade.
        Dim Type As Type = CALNENIX.API.Core.ApplicationFacade.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView))
        ' Looks for a public shared PropertyDescriptors method on that type; FlattenHierarchy lets
        ' a shared method declared on a base class count too.
        Dim Method As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        If Method Is Nothing Then
            ' The fallback returns every property TypeDescriptor reports for the type, with no
            ' Bindable filter and no fixed order.
            Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
        Else
            ' Invokes the method with no instance and no arguments, so a parameterless shared
            ' method is expected; for an item type shaped like FundRaisingProduct, this returns
            ' its Bindable, ordered list.
            Return DirectCast(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
