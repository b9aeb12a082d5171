' Defines a typed, bindable, serializable collection of committee member list view items, read
' from the database view COM_MEMBER_LIST_VW. InitializeClass records the list and item interfaces
' and resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema then
' builds a schema describing every view column, key part, code lookup and lazy customer
' relationship, and registers it in Schemas. InitializeSchema reads _ListInterface, so
' InitializeClass must have run before it. Fill takes the five key values, writes them into the
' shared Filter and runs the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members
' wrap the untyped base collection by casting between ICommitteeMemberListView and
' IBusinessObject.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CommitteeInfo

Namespace CommitteeInfo
  ''' <summary>
  ''' Serializable pairs with the SerializationInfo constructor below, and ListBindable and Bindable
  ''' let ComponentModel-aware data binding treat the collection as a bindable list.
  ''' </summary>
  <Serializable()>
  <ListBindable(True)>
  <Bindable(True)>
  <Description("A collection of Committee Member List View objects")>
  Public Class CommitteeMemberListViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList

#Region " Public Events "

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor that passes straight to the base collection, with no organization,
    ''' name or parent given here.
    ''' </summary>
    Public Sub New()
      MyBase.new()

    End Sub

    ''' <summary>
    ''' Builds the collection for a given organization and organization unit, handing both IDs
    ''' unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.new(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Builds the collection under a name and a parent business object, both handed to the base
    ''' constructor; a name set here is kept by InitializeClass, which only fills in a default when
    ''' Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable pattern; all restoring of state is
    ''' left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the class-level metadata that the rest of the collection reads: default name,
    ''' namespace, list and item interfaces, and their resolved concrete types.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' The default name is applied only when Name has zero length, so a name passed to the (Name,
      ' ParentObject) constructor is not overwritten; a Nothing Name would throw here on .Length
      ' instead of taking the default.
      If Me.Name.Length = 0 Then
        Name = "CommitteeMemberListViewList"
      End If
      ' Tags the collection as belonging to the CommitteeInfo namespace of the API.
      CalnenixNamespace = Enumerations.NamespaceEnum.CommitteeInfo
      ' _ListInterface is stored first because the next line resolves _ListType from it, and
      ' InitializeSchema later uses its FullName as the schema name.
      _ListInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList)
      ' Interfaces are mapped to runtime types through App rather than with GetType on a concrete
      ' class, so whichever type App registers for the interface is the one used for the list and
      ' its items.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Framework Code "

    ''' <summary>
    ''' Typed indexer that shadows the base Item and returns the element as ICommitteeMemberListView
    ''' instead of the base item type.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICommitteeMemberListView
      Get
        ' Both bounds are checked against Items.Count; with 3 items, indexes 0 to 2 pass, while 3
        ' or -1 fall through to the Else branch. And does not short-circuit, but both comparisons
        ' are plain integer tests, so evaluating both is harmless.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), ICommitteeMemberListView)
        Else
          ' Out-of-range indexes return Nothing rather than raising, so callers must test the
          ' result for Nothing.
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the rows matching one committee member, with the five arguments being the same five
    ''' columns the schema marks as key positions 1 to 5.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CommitteeMemberId As Long,
            ByVal CommitteeCustomerId As String, ByVal CommitteeSubId As Integer, ByVal MemberMasterCustomerId As String,
            ByVal MemberSubCustomerId As Integer)


      ' Reset runs before the five Add calls so that the base Fill call below sees this call's
      ' criteria, added on a fresh filter.
      Filter.Reset()
      Filter.Add("CommitteeCustomerId", CommitteeCustomerId)
      Filter.Add("CommitteeSubId", CommitteeSubId)
      Filter.Add("MemberMasterCustomerId", MemberMasterCustomerId)
      Filter.Add("MemberSubCustomerId", MemberSubCustomerId)
      Filter.Add("CommitteeMemberId", CommitteeMemberId)
      ' Calls the parameterless base Fill, which runs with the Filter just built.
      Fill()

    End Sub


    ''' <summary>
    ''' Typed Add that casts the item to IBusinessObject for the base collection and returns a
    ''' position.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As ICommitteeMemberListView) As Integer
      MyBase.Add(CType(Item, IBusinessObject))
      ' The result is Count minus one, read after the base call; if the list held 4 items and the
      ' base Add appended one, Count is 5 and 4 is returned, the index of the new last item.
      Add = Count - 1
    End Function


    ''' <summary>
    ''' Typed wrapper over the base AddNew; the CType cast relies on the base producing an object of
    ''' the item type resolved in InitializeClass.
    ''' </summary>
    Public Overloads Function AddNew() As ICommitteeMemberListView

      AddNew = CType(MyBase.AddNew(), ICommitteeMemberListView)

    End Function


    ''' <summary>
    ''' Creates an item through BaseCreateNew and marks it as new before returning it in its typed
    ''' form.
    ''' </summary>
    Public Overloads Function CreateNew() As ICommitteeMemberListView

      Dim o As IBusinessObject

      o = BaseCreateNew()
      ' IsNewObjectFlag is set explicitly on the created object so it is marked as new before the
      ' caller receives it.
      o.IsNewObjectFlag = True
      Return CType(o, ICommitteeMemberListView)

    End Function

    ''' <summary>
    ''' Typed Remove that casts to IBusinessObject and hands the item to the base collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ICommitteeMemberListView)

      MyBase.Remove(CType(Item, IBusinessObject))

    End Sub

    ''' <summary>
    ''' Builds the one schema for this collection: table-level settings first, then one property
    ''' info per column, code lookup, relationship and transient field, and finally registers it
    ''' with Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim info As Core.ISchema

      ' info.Name comes from _ListInterface.FullName, so InitializeClass must already have set
      ' _ListInterface; if it is Nothing, reading FullName throws.
      info = New Core.Schema
      info.Name = _ListInterface.FullName
      info.ItemCaption = "Committee Member List View"
      ' TableName names the database view that each ColumnName below refers to.
      info.TableName = "COM_MEMBER_LIST_VW"
      ' DatabaseObjectType is View, matching the COM_MEMBER_LIST_VW name.
      info.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

      'CommitteeCustomerId
      Dim prop_CommitteeCustomerId As New Core.StringValuePropertyInfo
      ' Every property in this schema is ReadOnly, in keeping with the View setting above.
      With prop_CommitteeCustomerId
        .Name = "CommitteeCustomerId"
        .ColumnName = "Committee_Customer_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Committee ID"
        .Description = "This value property displays the committee's customer ID."
        .IsValueType = True
        ' KeyPosition orders the key columns: CommitteeMemberId is 1, then CommitteeCustomerId 2,
        ' CommitteeSubId 3, MemberMasterCustomerId 4 and MemberSubCustomerId 5, the same five
        ' columns Fill filters on.
        .KeyPosition = 2
        ' MaxLength is read from the runtime CustomerIDLength parameter and converted with CInt,
        ' so the allowed length follows configuration rather than a fixed number.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        ' The padding settings declare a left fill with '0' and an empty prefix; with a configured
        ' length of 8, the value 123 would be described as 00000123. The same settings recur on
        ' MemberMasterCustomerId and RepresentingMasterCustomer.
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      info.Add(prop_CommitteeCustomerId)
      'CommitteeSubId
      Dim prop_CommitteeSubId As New Core.IntegerValuePropertyInfo
      ' Sub IDs are integers with TypeRef SUB_SEQUENCE and carry no length or padding settings,
      ' unlike their string customer ID partners.
      With prop_CommitteeSubId
        .Name = "CommitteeSubId"
        .ColumnName = "Committee_Sub_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub ID"
        .Description = "This value property displays the committee's subcustomer ID."
        .IsValueType = True
        .KeyPosition = 3
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      info.Add(prop_CommitteeSubId)
      'MemberMasterCustomerId
      Dim prop_MemberMasterCustomerId As New Core.StringValuePropertyInfo
      With prop_MemberMasterCustomerId
        .Name = "MemberMasterCustomerId"
        .ColumnName = "Member_Master_Customer_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Member ID"
        .Description = "This value property displays the member's customer ID."
        .IsValueType = True
        .KeyPosition = 4
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      info.Add(prop_MemberMasterCustomerId)
      'MemberSubCustomerId
      Dim prop_MemberSubCustomerId As New Core.IntegerValuePropertyInfo
      With prop_MemberSubCustomerId
        .Name = "MemberSubCustomerId"
        .ColumnName = "Member_Sub_Customer_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub ID"
        .Description = "This value property displays the member's subcustomer ID."
        .IsValueType = True
        .KeyPosition = 5
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      info.Add(prop_MemberSubCustomerId)
      'MemberName
      Dim prop_MemberName As New Core.StringValuePropertyInfo
      ' The name, address and email columns share MaxLength 8000 and TypeRef varchar, while
      ' Comments below uses 2000 and COMMENTS_LONG.
      With prop_MemberName
        .Name = "MemberName"
        .ColumnName = "Member_Name"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Member"
        .Description = "This value property displays the member's name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      info.Add(prop_MemberName)

      'CommitteeName 
      Dim prop_CommitteeName As New Core.StringValuePropertyInfo
      With prop_CommitteeName
        .Name = "CommitteeName"
        .ColumnName = "Committee_Name"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Committee"
        .Description = "This value property displays the name of the committee."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      info.Add(prop_CommitteeName)

      'Comments
      Dim prop_Comments As New Core.StringValuePropertyInfo
      With prop_Comments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Comments"
        .Description = "This value property displays any facility comments."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "COMMENTS_LONG"

      End With
      info.Add(prop_Comments)

      'PrimaryEmailAddress 
      Dim prop_PrimaryEmailAddress As New Core.StringValuePropertyInfo
      With prop_PrimaryEmailAddress
        .Name = "PrimaryEmailAddress"
        .ColumnName = "PRIMARY_EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Primary Email"
        .Description = "This value property displays the primary email address for the committee."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      info.Add(prop_PrimaryEmailAddress)
      'FormattedAddress 
      Dim prop_FormattedAddress As New Core.StringValuePropertyInfo
      With prop_FormattedAddress
        .Name = "FormattedAddress"
        .ColumnName = "FORMATTED_ADDRESS"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Formatted Address"
        .Description = "This value property displays the formatted address for the committee."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      info.Add(prop_FormattedAddress)
      'City  
      Dim prop_City As New Core.StringValuePropertyInfo
      With prop_City
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "City"
        .Description = "This value property displays the committee's city."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      info.Add(prop_City)
      'State 


      Dim prop_State As New Core.StringValuePropertyInfo
      With prop_State
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "State"
        .Description = "This value property displays the committee's state."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      info.Add(prop_State)
      'PostalCode 
      Dim prop_PostalCode As New Core.StringValuePropertyInfo
      With prop_PostalCode
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Postal Code"
        .Description = "This value property displays the committee's postal code."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      info.Add(prop_PostalCode)
      'BeginDate 
      Dim prop_BeginDate As New Core.DateValuePropertyInfo
      ' BeginDate is one of only three properties marked IsRequired, with PositionCode and
      ' PositionSubCode... PositionCode being the other, so validation built on this schema treats
      ' a missing begin date differently from a missing end date.
      With prop_BeginDate
        .Name = "BeginDate"
        .ColumnName = "BEGIN_DATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Begin Date"
        .Description = "This value property displays the begin date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      info.Add(prop_BeginDate)
      'EndDate 
      Dim prop_EndDate As New Core.DateValuePropertyInfo
      ' EndDate has no IsRequired setting, unlike BeginDate; its string form is exposed separately
      ' as the transient EndDateString at the end of the schema.
      With prop_EndDate
        .Name = "EndDate"
        .ColumnName = "END_DATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "End Date"
        .Description = "This value property displays the end date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      info.Add(prop_EndDate)
      'OrganizationId
      Dim prop_OrganizationId As New Core.StringValuePropertyInfo
      ' OrganizationId and OrganizationUnitId both use TypeRef ORG and upper-case capitalization
      ' but set no MaxLength.
      With prop_OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      info.Add(prop_OrganizationId)
      'OrganizationUnitId
      Dim prop_OrganizationUnitId As New Core.StringValuePropertyInfo
      With prop_OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Org Unit"
        .Description = "This value property displays th Org Unit ID."
        .IsValueType = True
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      info.Add(prop_OrganizationUnitId)

      'LastFirstName 
      Dim prop_LastFirstName As New Core.StringValuePropertyInfo
      ' Name columns use MixedCase capitalization, unlike the ID columns, which use UpperCase.
      With prop_LastFirstName
        .Name = "LastFirstName"
        .ColumnName = "LAST_FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Name"
        .Description = "This value property displays the first and last name."
        .IsValueType = True
        .Capitalization = Enumerations.CapitalizationRuleEnum.MixedCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "LAST_NAME"
      End With
      info.Add(prop_LastFirstName)

      'PositionDesc
      Dim prop_PositionDesc As New Core.StringValuePropertyInfo
      ' PositionDesc and ParticipationStatusDesc hold the description text, alongside the
      ' PositionCode and ParticipationStatusCode lookup properties declared further down.
      With prop_PositionDesc
        .Name = "PositionDesc"
        .ColumnName = "Position_Desc"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Position"
        .Description = "This value property displasy a description of the position."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      info.Add(prop_PositionDesc)
      'ParticipationStatusDesc
      Dim prop_ParticipationStatusDesc As New Core.StringValuePropertyInfo
      With prop_ParticipationStatusDesc
        .Name = "ParticipationStatusDesc"
        .ColumnName = "Participation_Status"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Status"
        .Description = "This value property displays a description of the participation status."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      info.Add(prop_ParticipationStatusDesc)

      'RepresentingMasterCustomer
      Dim prop_RepresentingMasterCustomer As New Core.StringValuePropertyInfo
      With prop_RepresentingMasterCustomer
        .Name = "RepresentingMasterCustomer"
        .ColumnName = "REPRESENTING_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Representing"
        .Description = "This value property displays the representing customer ID."
        .IsValueType = True
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      info.Add(prop_RepresentingMasterCustomer)

      'RepresentingSubCustomer 
      Dim prop_RepresentingSubCustomer As New Core.IntegerValuePropertyInfo
      With prop_RepresentingSubCustomer
        .Name = "RepresentingSubCustomer"
        .ColumnName = "REPRESENTING_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Representing Sub Customer"
        .Description = "This value property displays the representing subcustomer ID."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      info.Add(prop_RepresentingSubCustomer)

      'CommitteeMemberId 
      Dim prop_CommitteeMemberId As New Core.LongValuePropertyInfo
      ' The first key part is a Long, so this property uses LongValuePropertyInfo rather than the
      ' integer variant used for the sub IDs.
      With prop_CommitteeMemberId
        .Name = "CommitteeMemberId"
        .ColumnName = "COM_COMMITTEE_MEMBER_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Committee Member Id"
        .Description = "This value property displays the committee member ID."
        .IsValueType = True
        .KeyPosition = 1
        .MinValue = 0
        ' The range 0 to 999999999999 (twelve nines) fits well within Long, so the bounds hold
        ' without overflow.
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"

      End With
      info.Add(prop_CommitteeMemberId)
      'CommitteeLastFirstName 
      Dim prop_CommitteeLastFirstName As New Core.StringValuePropertyInfo
      With prop_CommitteeLastFirstName
        .Name = "CommitteeLastFirstName"
        .ColumnName = "COM_LAST_FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Name"
        .Description = "This value property displays the committee's first and last name."
        .IsValueType = True
        .Capitalization = Enumerations.CapitalizationRuleEnum.MixedCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "LAST_NAME"
      End With
      info.Add(prop_CommitteeLastFirstName)


      ' VipCommitteePriority 
      Dim prop_VipCommitteePriority As New Core.IntegerValuePropertyInfo
      ' VipCommitteePriority is bounded to 0 through 999 and has an empty Description and empty
      ' Caption-free help text, so any UI built from the schema shows no description for it.
      With prop_VipCommitteePriority
        .Name = "VipCommitteePriority"
        .ColumnName = "VIP_COMMITTEE_PRIORITY"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Committee Priority"
        .Description = ""
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"

      End With
      info.Add(prop_VipCommitteePriority)

      'RepresentName
      Dim prop_RepresentName As New Core.StringValuePropertyInfo
      With prop_RepresentName
        .Name = "RepresentName"
        .ColumnName = "Represent_Name"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Represent Name"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      info.Add(prop_RepresentName)

      'PositionCode 
      Dim prop_PositionCode As New Core.CodePropertyInfo
      ' Code properties use PropertyType Code and type Core.AppCode; their Parameters name the
      ' Subsystem and Type that select the list of valid codes, here COM and POSITION.
      With prop_PositionCode
        .Name = "PositionCode"
        .ColumnName = "POSITION_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(Core.AppCode)
        .Caption = "Position"
        .Description = "Position"
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        ' The third argument is False for both parameters here, so each is passed as the literal
        ' value given.
        .Parameters.Add(New Core.CodeParameter("Subsystem", "COM", False))
        .Parameters.Add(New Core.CodeParameter("Type", "POSITION", False))


      End With
      info.Add(prop_PositionCode)

      'PositionSubCode 
      Dim prop_PositionSubCode As New Core.CodePropertyInfo
      ' PositionSubCode uses Core.AppSubcode with the same Subsystem and Type as PositionCode,
      ' plus a Code parameter.
      With prop_PositionSubCode
        .Name = "PositionSubCode"
        .ColumnName = "POSITION_SUBCODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(Core.AppSubcode)
        .Caption = "Sub-Position"
        .Description = "Sub-Position"
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New Core.CodeParameter("Subsystem", "COM", False))
        .Parameters.Add(New Core.CodeParameter("Type", "POSITION", False))
        ' Unlike the other parameters, this one is flagged True and its value POSITION_CODE
        ' matches the ColumnName of PositionCode, tying the sub-position lookup to the position
        ' code chosen on the same row.
        .Parameters.Add(New Core.CodeParameter("Code", "POSITION_CODE", True))

      End With
      info.Add(prop_PositionSubCode)

      'VotingStatusCode 
      Dim prop_VotingStatusCode As New Core.CodePropertyInfo
      ' The voting status lookup uses the same COM subsystem with type Voting_Status and is not
      ' required.
      With prop_VotingStatusCode
        .Name = "VotingStatusCode"
        .ColumnName = "VOTING_STATUS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(Core.AppCode)
        .Caption = "Voting Status"
        .Description = "Voting Status"
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New Core.CodeParameter("Subsystem", "COM", False))
        .Parameters.Add(New Core.CodeParameter("Type", "Voting_Status", False))


      End With
      info.Add(prop_VotingStatusCode)
      'ParticipationStatusCode
      Dim prop_ParticipationStatusCode As New Core.CodePropertyInfo
      With prop_ParticipationStatusCode
        .Name = "ParticipationStatusCode"
        .ColumnName = "PARTICIPATION_STATUS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(Core.AppCode)
        .Caption = "Status"
        .Description = "Status"
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New Core.CodeParameter("Subsystem", "COM", False))
        .Parameters.Add(New Core.CodeParameter("Type", "PARTICIPATION_STATUS", False))

      End With
      info.Add(prop_ParticipationStatusCode)

      ' MemberCustomerInfo
      Dim prop_MemberCustomerInfo As New Core.ListPropertyInfo
      ' MemberCustomerInfo, RepresentingCustomerInfo and CommitteeInfo are relationship
      ' properties, not columns: they carry no ColumnName and each points at the ICustomers
      ' collection of ICustomer items.
      With prop_MemberCustomerInfo
        .Name = "MemberCustomerInfo"
        .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Member Customer Info"
        .Description = "This list property displays customer information about the members."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Each relationship joins on two pairs, the local master ID to MasterCustomerId and the
        ' local sub ID to SubCustomerId, so a customer matches only when both parts agree;
        ' ValuePropogationFlags.None is given for each pair.
        .Relationship.Add(New Core.RelationshipPair("MemberMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.Add(New Core.RelationshipPair("MemberSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
        ' MinOccurs 0 and MaxOccurs 1 allow at most one related customer, possibly none, and Lazy
        ' marks the relationship as loaded on demand rather than with the list.
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Lazy
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly

      End With
      info.Add(prop_MemberCustomerInfo)

      ' RepresentingCustomerInfo
      Dim prop_RepresentingCustomerInfo As New Core.ListPropertyInfo
      ' Same shape as MemberCustomerInfo but joined on RepresentingMasterCustomer and
      ' RepresentingSubCustomer; its Caption is empty.
      With prop_RepresentingCustomerInfo
        .Name = "RepresentingCustomerInfo"
        .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays customer information about the representing customer."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("RepresentingMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.Add(New Core.RelationshipPair("RepresentingSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Lazy
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly

      End With
      info.Add(prop_RepresentingCustomerInfo)

      ' CommitteeInfo
      Dim prop_CommitteeInfo As New Core.ListPropertyInfo
      ' Joins on CommitteeCustomerId and CommitteeSubId, so the committee itself is looked up as
      ' an ICustomer record.
      With prop_CommitteeInfo
        .Name = "CommitteeInfo"
        .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "CommitteeInfo"
        .Description = "This list property displays information about the committee."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("CommitteeCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.Add(New Core.RelationshipPair("CommitteeSubId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Lazy
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      info.Add(prop_CommitteeInfo)
      'EndDateString
      Dim prop_EndDateString As New Core.StringValuePropertyInfo
      ' EndDateString is the only value property in the schema with no ColumnName, so it is not
      ' mapped to a column of the view.
      With prop_EndDateString
        .Name = "EndDateString"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "End Date"
        .Description = "This transient property displays the end date string."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      info.Add(prop_EndDateString)


      ' The finished schema is registered only after all properties are added, so anything reading
      ' Schemas sees the complete property set.
      Schemas.Add(info)

    End Sub

    ''' <summary>
    ''' Shared member that returns the property descriptors for the item type without needing a
    ''' collection instance, for use in data binding.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim mi As MethodInfo
      Dim t As Type

      ' Resolves the concrete item type through App, the same mapping InitializeClass uses for
      ' _ItemType.
      t = App.GetAPITypeForInterface(GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListView))

      ' FlattenHierarchy lets GetMethod find a public static PropertyDescriptors declared on a
      ' base class of the item type, not only on the type itself.
      mi = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        ' When the item type has no such method, ComponentModel's TypeDescriptor supplies the
        ' descriptors from the type's own properties.
        Return TypeDescriptor.GetProperties(t)
      Else
        ' Invoke is called with no target because the method is static and with no arguments, so
        ' the found method must take no parameters; its result is cast to
        ' PropertyDescriptorCollection.
        Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

End Namespace
