' Defines a typed, data-bindable and serializable collection of committee-member household-member
' view rows on top of the shared business-object collection base. InitializeClass sets the
' collection name, namespace and the list and item types, resolving the concrete types from their
' interfaces through App. InitializeSchema then describes the columns of a database view, three
' code lookups, three links to customer records and one unmapped string property, and registers
' the schema in Schemas. The filtered Fill narrows the base filter to one committee member and
' leaves loading to the base Fill. The typed members and the shared PropertyDescriptors wrap base
' or reflection calls and cast their results to the view item interface.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CommitteeInfo
    ''' <summary>
	''' A collection of Committee Member List Household Member View objects
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable(),
    Description("A collection of Committee Member List Household Member View objects"),
    ListBindable(True),
    Bindable(True)> _
    Public Class CommitteeMemberListHouseholdMemberViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements ICommitteeMemberListHouseholdMemberViewList

#Region " Constructors "

        ''' <summary>
        ''' Each constructor only forwards to the matching base constructor and sets no field; the
        ''' set-up for this collection is held in InitializeClass and InitializeSchema.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The organization and organization unit identifiers go straight to the base; nothing here
        ''' checks them.
        ''' </summary>
        Public Sub New(OrgId As String,
                       OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection is a named child of another business object; InitializeClass
        ''' keeps this name because it assigns its default name only when Name is empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Standard serialization constructor signature required for the Serializable attribute;
        ''' restoring state is left entirely to the base.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        '''<exclude/>
        Public Overridable Overloads Sub Fill(CommitteeMemberId As Int64)
            ' Reset clears criteria left from an earlier Fill, so this call loads only rows for
            ' the given member instead of combining its filter with older ones.
            Filter.Reset()
            ' The filter name matches the CommitteeMemberId schema property, which maps to
            ' COM_COMMITTEE_MEMBER_ID at KeyPosition 1. For example, Fill(42) asks only for rows
            ' whose committee member id is 42.
            Filter.Add("CommitteeMemberId", CommitteeMemberId)
            ' The parameterless base Fill performs the load with the filter just built, so the
            ' Reset and Add above must come before it.
            Fill()
        End Sub

        ''' <summary>
        ''' Initializes class properties to default values
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeClass()
            ' Keeps a name supplied through the Name/ParentObject constructor and falls back to
            ' the class name only when none was given.
            If Name.Length = 0 Then
                Name = "CommitteeMemberListHouseholdMemberViewList"
            End If
            ' Tags the collection with the CommitteeInfo namespace value from the enumeration. The
            ' type fields below are set in the same method.
            CALNENIXNamespace = Enumerations.NamespaceEnum.CommitteeInfo
            ' InitializeSchema uses _ListInterface.FullName as the schema name, so this field must
            ' be set before the schema is built.
            _ListInterface = GetType(ICommitteeMemberListHouseholdMemberViewList)
            ' The concrete list type is looked up from the interface through App rather than named
            ' directly, so the type that App maps to the interface is used.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICommitteeMemberListHouseholdMemberView)
            ' Item types are resolved the same way. PropertyDescriptors repeats this lookup for
            ' the item interface without needing an instance.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' The CommitteeMemberListHouseholdMemberView object at the specified index
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As ICommitteeMemberListHouseholdMemberView Implements ICommitteeMemberListHouseholdMemberViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of raising an error. With three
                ' items, indexes 0 to 2 return items, while 3 or -1 return Nothing, so callers
                ' must check the result for Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base element is cast to the view interface; an element of any other type
                    ' would make CType throw an InvalidCastException.
                    Return CType(MyBase.Item(nIndex), ICommitteeMemberListHouseholdMemberView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Adds an existing CommitteeMemberListHouseholdMemberView object to the collection
        ''' </summary>
        Public Function Add(Item As ICommitteeMemberListHouseholdMemberView) As Integer Implements ICommitteeMemberListHouseholdMemberViewList.Add
            ' The item goes through the base Add so the base collection's own handling applies;
            ' the typed parameter limits callers to view items.
            MyBase.Add(Item)
            ' Returns Count - 1 after the add, which is the index of the last element. With two
            ' items present, Count becomes 3 and 2 is returned; this is the new item's index when
            ' the base appends at the end.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creates a new Committee Member List Household Member View object and adds it to the collection
        ''' </summary>
        Public Function AddNew() As ICommitteeMemberListHouseholdMemberView Implements ICommitteeMemberListHouseholdMemberViewList.AddNew
            ' Both creation and insertion happen in the base AddNew; this member only casts the
            ' result to the item interface.
            Return CType(MyBase.AddNew(), ICommitteeMemberListHouseholdMemberView)
        End Function

        ''' <summary>
        ''' Creates a new Committee Member List Household Member View object
        ''' </summary>
        Public Function CreateNew() As ICommitteeMemberListHouseholdMemberView Implements ICommitteeMemberListHouseholdMemberViewList.CreateNew
            ' Unlike AddNew, nothing in this method puts the object into the collection, so pass
            ' it to Add to include it.
            Dim BO As IBusinessObject
            BO = MyBase.BaseCreateNew
            ' The new-object flag is set explicitly because the object is built directly by the
            ' base and was not read from the view.
            BO.IsNewObjectFlag = True
            Return CType(BO, ICommitteeMemberListHouseholdMemberView)
        End Function

        ''' <summary>
        ''' Removes a Committee Member List Household Member View object from the collection
        ''' </summary>
        Public Sub Remove(Item As ICommitteeMemberListHouseholdMemberView) Implements ICommitteeMemberListHouseholdMemberViewList.Remove
            ' Removal is delegated to the base; the typed signature only restricts the argument to
            ' view items.
            MyBase.Remove(Item)
        End Sub

        '''<exclude/>
        Protected Overrides Sub InitializeSchema()
            ' Builds one Schema describing the view. Each property info ties a property name to a
            ' view column, its .NET type, limits and formatting rules. The finished schema is
            ' registered in Schemas only at the end.
            Dim Schema As ISchema
            Dim vpiCustomerHouseholdMemberId As LongValuePropertyInfo
            Dim vpiCustomerHouseholdId As StringValuePropertyInfo
            Dim vpiCommitteeMemberId As LongValuePropertyInfo
            Dim vpiCommitteeCustomerId As StringValuePropertyInfo
            Dim vpiCommitteeSubId As IntegerValuePropertyInfo
            Dim vpiMemberMasterCustomerId As StringValuePropertyInfo
            Dim vpiMemberSubCustomerId As IntegerValuePropertyInfo
            Dim vpiMemberName As StringValuePropertyInfo
            Dim vpiCommitteeName As StringValuePropertyInfo
            Dim vpiComments As StringValuePropertyInfo
            Dim vpiPrimaryEmailAddress As StringValuePropertyInfo
            Dim vpiFormattedAddress As StringValuePropertyInfo
            Dim vpiCity As StringValuePropertyInfo
            Dim vpiState As StringValuePropertyInfo
            Dim vpiPostalCode As StringValuePropertyInfo
            Dim vpiPositionDesc As StringValuePropertyInfo
            Dim vpiBeginDate As DateValuePropertyInfo
            Dim vpiEndDate As DateValuePropertyInfo
            Dim vpiRepresentingMasterCustomer As StringValuePropertyInfo
            Dim vpiRepresentingSubCustomer As IntegerValuePropertyInfo
            Dim vpiParticipationStatusDesc As StringValuePropertyInfo
            Dim vpiCommitteeLastFirstName As StringValuePropertyInfo
            Dim vpiLastFirstName As StringValuePropertyInfo
            Dim vpiOrganizationId As StringValuePropertyInfo
            Dim vpiOrganizationUnitId As StringValuePropertyInfo
            Dim vpiVipCommitteePriority As IntegerValuePropertyInfo
            Dim vpiRepresentName As StringValuePropertyInfo
            Dim cpiPositionCode As CodePropertyInfo
            Dim cpiParticipationStatusCode As CodePropertyInfo
            Dim cpiPositionSubcode As CodePropertyInfo
            Dim cpiVotingStatusCode As CodePropertyInfo
            Dim lpiCommitteeInfo As ListPropertyInfo
            Dim lpiMemberCustomerInfo As ListPropertyInfo
            Dim lpiRepresentingCustomerInfo As ListPropertyInfo
            Dim vpiEndDateString As StringValuePropertyInfo
            ' The schema is named after the full name of the list interface, which InitializeClass
            ' must already have assigned.
            Schema = New Schema
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Committee Member List Household Member View"
            ' Rows come from the view COM_MEMBER_LIST_HH_MEMBER_VW, marked as a View object type
            ' just below. Every property added in this method is declared PublicReadOnly.
            Schema.TableName = "COM_MEMBER_LIST_HH_MEMBER_VW"
            Schema.UsePrimarySearchGroup = "False"
            Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View
            ' CustomerHouseholdMemberId is a required Int64 whose upper bound is set through
            ' MaxValue.
            vpiCustomerHouseholdMemberId = New LongValuePropertyInfo
            With vpiCustomerHouseholdMemberId
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(vpiCustomerHouseholdMemberId)
            ' This property and the other CUSTOMER_ID strings take their MaxLength from the
            ' runtime parameter CustomerIDLength, so the allowed length depends on configuration.
            ' Each is configured with Numeric capitalization, left padding with the character '0'
            ' and an empty padding prefix.
            vpiCustomerHouseholdId = New StringValuePropertyInfo
            With vpiCustomerHouseholdId
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Numeric
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(vpiCustomerHouseholdId)
            vpiCommitteeMemberId = New LongValuePropertyInfo
            With vpiCommitteeMemberId
                .Name = "CommitteeMemberId"
                .ColumnName = "COM_COMMITTEE_MEMBER_ID"
                .Type = GetType(Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Committee Member Id"
                .Description = "Committee Member Id"
                .IsValueType = True
                .IsRequired = True
                ' CommitteeMemberId is the only property given a KeyPosition, so it is the single
                ' key of these rows; Fill filters on this property by name.
                .KeyPosition = 1
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(vpiCommitteeMemberId)
            ' CommitteeCustomerId and CommitteeSubId together form the committee's customer key,
            ' which the CommitteeInfo relationship further down matches.
            vpiCommitteeCustomerId = New StringValuePropertyInfo
            With vpiCommitteeCustomerId
                .Name = "CommitteeCustomerId"
                .ColumnName = "Committee_Customer_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Committee ID"
                .Description = "Committee Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Numeric
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(vpiCommitteeCustomerId)
            vpiCommitteeSubId = New IntegerValuePropertyInfo
            With vpiCommitteeSubId
                .Name = "CommitteeSubId"
                .ColumnName = "Committee_Sub_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "Committee Sub Id"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(vpiCommitteeSubId)
            ' MemberMasterCustomerId and MemberSubCustomerId likewise pair up as the member's
            ' customer key for the MemberCustomerInfo relationship.
            vpiMemberMasterCustomerId = New StringValuePropertyInfo
            With vpiMemberMasterCustomerId
                .Name = "MemberMasterCustomerId"
                .ColumnName = "Member_Master_Customer_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Member ID"
                .Description = "Member Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Numeric
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(vpiMemberMasterCustomerId)
            vpiMemberSubCustomerId = New IntegerValuePropertyInfo
            With vpiMemberSubCustomerId
                .Name = "MemberSubCustomerId"
                .ColumnName = "Member_Sub_Customer_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "Member Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(vpiMemberSubCustomerId)
            ' Name and address text columns such as this one use MaxLength 8000 with the generic
            ' varchar type reference. City, state and postal code below use much tighter limits.
            vpiMemberName = New StringValuePropertyInfo
            With vpiMemberName
                .Name = "MemberName"
                .ColumnName = "Member_Name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Member Name"
                .Description = "Member Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(vpiMemberName)
            vpiCommitteeName = New StringValuePropertyInfo
            With vpiCommitteeName
                .Name = "CommitteeName"
                .ColumnName = "Committee_Name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Committee Name"
                .Description = "Committee Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(vpiCommitteeName)
            ' Comments is not marked required, unlike the key and name columns above, and is
            ' capped at 2000 characters.
            vpiComments = New StringValuePropertyInfo
            With vpiComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "COMMENTS_LONG"
            End With
            Schema.Add(vpiComments)
            vpiPrimaryEmailAddress = New StringValuePropertyInfo
            With vpiPrimaryEmailAddress
                .Name = "PrimaryEmailAddress"
                .ColumnName = "PRIMARY_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Primary Email"
                .Description = "Primary Email Address"
                .IsValueType = True
                .MaxLength = 100
                ' The pattern needs at least one character, an at-sign, a run of word characters
                ' or hyphens, a dot, and at least one word character. It has no end anchor, so
                ' text after that run does not prevent a match.
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "EMAIL_ADDRESS"
            End With
            Schema.Add(vpiPrimaryEmailAddress)
            vpiFormattedAddress = New StringValuePropertyInfo
            With vpiFormattedAddress
                .Name = "FormattedAddress"
                .ColumnName = "FORMATTED_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Formatted Address"
                .Description = "Formatted Address"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(vpiFormattedAddress)
            ' City uses Titlecase capitalization and a 40-character limit.
            vpiCity = New StringValuePropertyInfo
            With vpiCity
                .Name = "City"
                .ColumnName = "CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "City"
                .Description = "City"
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.Titlecase
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "ADDRESS_CITY"
            End With
            Schema.Add(vpiCity)
            ' State is configured with Numeric capitalization, like the id columns, and has the
            ' same 40-character limit as City.
            vpiState = New StringValuePropertyInfo
            With vpiState
                .Name = "State"
                .ColumnName = "STATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "State"
                .Description = "State"
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.Numeric
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "STATE_CODE"
            End With
            Schema.Add(vpiState)
            vpiPostalCode = New StringValuePropertyInfo
            With vpiPostalCode
                .Name = "PostalCode"
                .ColumnName = "POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Postal"
                .Description = "Postal"
                .IsValueType = True
                .MaxLength = 15
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "POSTAL_CODE"
            End With
            Schema.Add(vpiPostalCode)
            ' PositionDesc and ParticipationStatusDesc hold 50-character description text beside
            ' the PositionCode and ParticipationStatusCode code properties defined further down.
            vpiPositionDesc = New StringValuePropertyInfo
            With vpiPositionDesc
                .Name = "PositionDesc"
                .ColumnName = "Position_Desc"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Position"
                .Description = "Position Description"
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(vpiPositionDesc)
            ' BeginDate is required, while EndDate below is optional. EndDateString at the end of
            ' the schema is a separate string property.
            vpiBeginDate = New DateValuePropertyInfo
            With vpiBeginDate
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Begin Date"
                .Description = "Begin Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(vpiBeginDate)
            vpiEndDate = New DateValuePropertyInfo
            With vpiEndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "End Date"
                .Description = "End Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(vpiEndDate)
            ' RepresentingMasterCustomer and RepresentingSubCustomer are the only customer key
            ' pair not marked required, so a row may carry no representing customer. They feed the
            ' RepresentingCustomerInfo relationship.
            vpiRepresentingMasterCustomer = New StringValuePropertyInfo
            With vpiRepresentingMasterCustomer
                .Name = "RepresentingMasterCustomer"
                .ColumnName = "REPRESENTING_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Representing"
                .Description = "Representing Master Customer"
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Numeric
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(vpiRepresentingMasterCustomer)
            vpiRepresentingSubCustomer = New IntegerValuePropertyInfo
            With vpiRepresentingSubCustomer
                .Name = "RepresentingSubCustomer"
                .ColumnName = "REPRESENTING_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Representing Sub Customer"
                .Description = "Representing Sub Customer"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(vpiRepresentingSubCustomer)
            vpiParticipationStatusDesc = New StringValuePropertyInfo
            With vpiParticipationStatusDesc
                .Name = "ParticipationStatusDesc"
                .ColumnName = "Participation_Status"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Status"
                .Description = "Participation Status"
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(vpiParticipationStatusDesc)
            ' CommitteeLastFirstName applies Titlecase capitalization, but LastFirstName below
            ' does not; both are limited to 80 characters.
            vpiCommitteeLastFirstName = New StringValuePropertyInfo
            With vpiCommitteeLastFirstName
                .Name = "CommitteeLastFirstName"
                .ColumnName = "COM_LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Name"
                .Description = "Committee Last First Name"
                .IsValueType = True
                .MaxLength = 80
                .Capitalization = CapitalizationRuleEnum.Titlecase
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "LAST_NAME"
            End With
            Schema.Add(vpiCommitteeLastFirstName)
            vpiLastFirstName = New StringValuePropertyInfo
            With vpiLastFirstName
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Name"
                .Description = "Last First Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(vpiLastFirstName)
            ' The organization and organization unit ids are limited to 8 characters each and
            ' share the ORG type reference.
            vpiOrganizationId = New StringValuePropertyInfo
            With vpiOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Numeric
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(vpiOrganizationId)
            vpiOrganizationUnitId = New StringValuePropertyInfo
            With vpiOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Numeric
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(vpiOrganizationUnitId)
            ' VipCommitteePriority is an optional integer capped at 999 by MaxValue.
            vpiVipCommitteePriority = New IntegerValuePropertyInfo
            With vpiVipCommitteePriority
                .Name = "VipCommitteePriority"
                .ColumnName = "VIP_COMMITTEE_PRIORITY"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Committee Priority"
                .Description = "Vip Committee Priority"
                .IsValueType = True
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(vpiVipCommitteePriority)
            vpiRepresentName = New StringValuePropertyInfo
            With vpiRepresentName
                .Name = "RepresentName"
                .ColumnName = "Represent_Name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Represent Name"
                .Description = "Represent Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(vpiRepresentName)
            ' Code properties hold AppCode values described by Type and Subsystem parameters. Here
            ' the type is POSITION in the COM subsystem, and both parameters carry the flag False.
            cpiPositionCode = New CodePropertyInfo()
            With cpiPositionCode
                .Name = "PositionCode"
                .ColumnName = "POSITION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Position"
                .Description = "Position"
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "POSITION", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
            End With
            Schema.Add(cpiPositionCode)
            cpiParticipationStatusCode = New CodePropertyInfo()
            With cpiParticipationStatusCode
                .Name = "ParticipationStatusCode"
                .ColumnName = "PARTICIPATION_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Participation Status"
                .Description = "Participation Status"
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PARTICIPATION_STATUS", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
            End With
            Schema.Add(cpiParticipationStatusCode)
            ' PositionSubcode is the only code property of type AppSubcode, the only one with a
            ' third parameter, and the only one not marked required. That parameter's value names
            ' the PositionCode column and is the only parameter flagged True, which ties the
            ' subcode to the row's position code.
            cpiPositionSubcode = New CodePropertyInfo()
            With cpiPositionSubcode
                .Name = "PositionSubcode"
                .ColumnName = "POSITION_SUBCODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubcode)
                .Caption = "Position Subcode"
                .Description = "Position Subcode"
                .AccessModifier = AccessModifiers.PublicReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "POSITION", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Code", "POSITION_CODE", True))
            End With
            Schema.Add(cpiPositionSubcode)
            ' VotingStatusCode is a required code with no matching description column in this
            ' schema. Position and participation status each also have a Desc property.
            cpiVotingStatusCode = New CodePropertyInfo()
            With cpiVotingStatusCode
                .Name = "VotingStatusCode"
                .ColumnName = "VOTING_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Voting Status"
                .Description = "Voting Status"
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOTING_STATUS", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
            End With
            Schema.Add(cpiVotingStatusCode)
            ' Each of the three list properties links a row to at most one ICustomer (MinOccurs 0,
            ' MaxOccurs 1) in an ICustomers collection. The link matches a master id and a sub id
            ' against MasterCustomerId and SubCustomerId.
            lpiCommitteeInfo = New ListPropertyInfo
            With lpiCommitteeInfo
                .Name = "CommitteeInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "CommitteeInfo"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The first string of each pair names a property defined above in this schema, so
                ' renaming CommitteeCustomerId or CommitteeSubId there requires the same change
                ' here.
                .Relationship.Add(New RelationshipPair("CommitteeCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("CommitteeSubId", "SubCustomerId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.PublicReadOnly
            End With
            Schema.Add(lpiCommitteeInfo)
            ' MemberCustomerInfo follows the same two-pair pattern using the member's master and
            ' sub customer ids.
            lpiMemberCustomerInfo = New ListPropertyInfo
            With lpiMemberCustomerInfo
                .Name = "MemberCustomerInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Member Customer Info"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MemberMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("MemberSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.PublicReadOnly
            End With
            Schema.Add(lpiMemberCustomerInfo)
            ' RepresentingCustomerInfo is keyed on the optional representing customer columns, so
            ' a row may have nothing to match; its Caption is left empty.
            lpiRepresentingCustomerInfo = New ListPropertyInfo
            With lpiRepresentingCustomerInfo
                .Name = "RepresentingCustomerInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("RepresentingMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("RepresentingSubCustomer", "SubCustomerId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.PublicReadOnly
            End With
            Schema.Add(lpiRepresentingCustomerInfo)
            ' EndDateString is the only data property with no ColumnName, so it is not mapped to a
            ' view column; its Description is empty.
            vpiEndDateString = New StringValuePropertyInfo
            With vpiEndDateString
                .Name = "EndDateString"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "End Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
            End With
            Schema.Add(vpiEndDateString)
            ' The schema is added to Schemas only after all property infos have been attached to
            ' it.
            Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Shared, so binding code can get the item property descriptors from the type without
        ''' creating a list. Shadows hides the base member of the same name instead of overriding
        ''' it.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ItemType As System.Type
            Dim MI As System.Reflection.MethodInfo
            ' Resolves the concrete item type through the same App interface mapping that
            ' InitializeClass uses for _ItemType.
            ItemType = App.GetAPITypeForInterface(GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberView))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base of the
            ' item type be found too. The lookup is by name only, so the item type must expose a
            ' single such method that can be called with no arguments.
            MI = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, the reflection-based descriptors from
            ' TypeDescriptor.GetProperties are returned instead.
            If MI Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
            Else
                ' The found method is static, so it is invoked with no target and no arguments,
                ' and its result is cast to PropertyDescriptorCollection.
                Return CType(MI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
