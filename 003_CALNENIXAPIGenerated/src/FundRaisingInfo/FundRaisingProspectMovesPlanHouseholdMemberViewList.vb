' Loads and holds the household member rows tied to one fund raising prospect moves plan, read
' from the database view FND_PROSPECT_MOVES_PLAN_HH_MEMBER_VW. InitializeClass records the list
' and item interfaces and resolves their concrete types through App. InitializeSchema reads
' _ListInterface, so it depends on InitializeClass having run first. Fill(planId) narrows the base
' collection's filter to a single plan before loading. The Item, Add, AddNew, CreateNew and Remove
' members wrap the base collection with casts to the item interface, and PropertyDescriptors
' borrows the item type's own descriptor list when one exists.
Option Explicit On


Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Shared.Application
Namespace FundRaisingInfo

    <Serializable()> _
    <Description("A collection of Fund Raising Prospect Moves Plan Household Member View objects")> _
    <ListBindableAttribute(True)> _
    <Bindable(True)> _
    Public Class FundRaisingProspectMovesPlanHouseholdMemberViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList

#Region " Class Foundation code "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced with the class name, so a name that is already set is
            ' kept.
            If Me.Name.Length = 0 Then
                Me.Name = "FundRaisingProspectMovesPlanHouseholdMemberViewList"
            End If
            ' These four fields are read later: _ListInterface by InitializeSchema for the schema
            ' name, and the item type by the base collection.
            CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingProspectMovesPlanHouseholdMemberViewList)
            ' The concrete types come from App's interface-to-type mapping rather than from
            ' GetType on this class, so a different registered implementation can take their
            ' place.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingProspectMovesPlanHouseholdMemberView)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Class Interface "

        ''' <summary>
        ''' Returns Nothing instead of throwing for any index outside 0 to Count - 1. With three
        ''' items, Item(3) and Item(-1) both give Nothing, so callers must check the result.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingProspectMovesPlanHouseholdMemberView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList.Item
            Get
                Dim response As IFundRaisingProspectMovesPlanHouseholdMemberView = Nothing
                If nIndex >= 0 And nIndex < Items.Count Then
                    response = CType(MyBase.Item(nIndex), IFundRaisingProspectMovesPlanHouseholdMemberView)
                End If
                Return response
            End Get
        End Property

        ''' <summary>
        ''' Resets the filter, adds the plan id as the sole criterion, then calls the base Fill.
        ''' Resetting first stops criteria from an earlier call from carrying into this load.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingProspectMovesPlanId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList.Fill
            Filter.Reset()
            ' The criterion uses the schema property Name, not the view column
            ' FND_PROSPECT_MOVES_PLAN_ID. CStr turns the Long into its digits, so 1234 becomes
            ' "1234".
            Filter.Add("FundRaisingProspectMovesPlanId", CStr(FundRaisingProspectMovesPlanId))
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base Add, which is the last index. For a list that held 4
        ''' items before the call, the result is 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IFundRaisingProspectMovesPlanHouseholdMemberView) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As IFundRaisingProspectMovesPlanHouseholdMemberView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList.AddNew
            ' Casts to BindingList(Of IBusinessObject) to reach the base AddNew. This method hides
            ' that AddNew with the same signature, so calling Me.AddNew() here would call itself
            ' again.
            Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), IFundRaisingProspectMovesPlanHouseholdMemberView)
        End Function


        ''' <summary>
        ''' Takes the object from BaseCreateNew and sets IsNewObjectFlag on it before returning it
        ''' typed. AddNew does not set the flag itself and relies on the BindingList path instead.
        ''' </summary>
        Public Overloads Function CreateNew() As IFundRaisingProspectMovesPlanHouseholdMemberView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList.CreateNew
            Dim Item As IBusinessObject = BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return CType(Item, IFundRaisingProspectMovesPlanHouseholdMemberView)
        End Function

        ''' <summary>
        ''' Shadows hides every base Remove overload by name, so through a variable of this class
        ''' only this typed overload is visible.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IFundRaisingProspectMovesPlanHouseholdMemberView) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema Definition "

        ''' <summary>
        ''' Describes each view column for the base collection. Every property info maps a property
        ''' Name to a ColumnName and gives its type, caption, required flag and limits. The schema
        ''' is named after the list interface's full name.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema = New Schema()
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Fund Raising Prospect Moves Plan Household Member View"
            schema.TableName = "FND_PROSPECT_MOVES_PLAN_HH_MEMBER_VW"
            schema.UsePrimarySearchGroup = "False"
            ' Marks the source as a view rather than a table.
            schema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.View

            Dim customerhouseholdmemberid As LongValuePropertyInfo = New LongValuePropertyInfo()
            With customerhouseholdmemberid
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                ' 999999999999 is the largest twelve-digit number, so ids are limited to twelve
                ' digits. The same limit is used for FundRaisingProspectMovesPlanId.
                .MaxValue = 999999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(customerhouseholdmemberid)

            Dim customerhouseholdid As StringValuePropertyInfo = New StringValuePropertyInfo()
            With customerhouseholdid
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                ' The length comes from the runtime parameter CustomerIDLength at the time the
                ' schema is built, not from a fixed number. MasterCustomerId uses the same setting
                ' and padding rules.
                .MaxLength = CType(Global.App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
                .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(customerhouseholdid)

            Dim lastfirstname As StringValuePropertyInfo = New StringValuePropertyInfo()
            With lastfirstname
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Household Member"
                .Description = "Last First Name"
                .IsValueType = True
                ' Not marked required, unlike the id columns, and capped at 80 characters.
                .MaxLength = 80
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "FULL_NAME"
            End With
            schema.Add(lastfirstname)

            Dim FundRaisingProspectMovesPlanId As LongValuePropertyInfo = New LongValuePropertyInfo()
            With FundRaisingProspectMovesPlanId
                .Name = "FundRaisingProspectMovesPlanId"
                .ColumnName = "FND_PROSPECT_MOVES_PLAN_ID"
                .Type = GetType(Long)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Prospect Moves Plan Id"
                .Description = "Fund Raising Prospect Moves Plan Id"
                .IsValueType = True
                .IsRequired = True
                ' The only property in this schema given a KeyPosition, and it is the value that
                ' Fill filters on.
                .KeyPosition = 1
                .MaxValue = 999999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(FundRaisingProspectMovesPlanId)

            Dim mastercustomerid As StringValuePropertyInfo = New StringValuePropertyInfo()
            With mastercustomerid
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CType(Global.App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
                .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(mastercustomerid)

            Dim subcustomerid As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With subcustomerid
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' SubCustomerId is an Integer capped at 999, so it has at most three digits.
                .MaxValue = 999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(subcustomerid)

            Dim organizationid As StringValuePropertyInfo = New StringValuePropertyInfo()
            With organizationid
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Organization and unit ids are both limited to 8 characters and share the ORG
                ' type reference.
                .MaxLength = 8
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            schema.Add(organizationid)

            Dim organizationunitid As StringValuePropertyInfo = New StringValuePropertyInfo()
            With organizationunitid
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            schema.Add(organizationunitid)

            Dim movesplanstartdate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With movesplanstartdate
                .Name = "MovesPlanStartDate"
                .ColumnName = "MOVES_PLAN_START_DATE"
                .Type = GetType(Date)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Moves Plan Start Date"
                .Description = "Moves Plan Start Date"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is evaluated once, when InitializeSchema runs, so the default is
                ' fixed at the date the schema was built, not the date each item is created.
                .DefaultValue = Date.Today.Date
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            schema.Add(movesplanstartdate)

            Dim giftgoalamount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With giftgoalamount
                .Name = "GiftGoalAmount"
                .ColumnName = "GIFT_GOAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Gift Goal Amount"
                .Description = "Gift Goal Amount"
                .IsValueType = True
                .IsRequired = True
                ' Both amounts are required and default to 0, whereas GiftDate below has no
                ' default and is not required.
                .DefaultValue = 0
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "AMOUNT"
            End With
            schema.Add(giftgoalamount)

            Dim giftamount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With giftamount
                .Name = "GiftAmount"
                .ColumnName = "GIFT_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Gift Amount"
                .Description = "Gift Amount"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "AMOUNT"
            End With
            schema.Add(giftamount)

            Dim giftdate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With giftdate
                .Name = "GiftDate"
                .ColumnName = "GIFT_DATE"
                .Type = GetType(Date)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Gift Date"
                .Description = "Gift Date"
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            schema.Add(giftdate)

            ' The stage lookup lists FndMovesPlanTypeStage values. Its three parameters name the
            ' row's org_id, org_unit_id and moves_plan_type columns, so the choices depend on each
            ' row's organization, unit and plan type.
            Dim MovesStageCode = New CodePropertyInfo
            With MovesStageCode
                .Name = "MovesStageCode"
                .ColumnName = "MOVES_STAGE_CODE"
                .IsValueType = True
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.LookupList
                .Type = GetType(CALNENIX.API.Core.FndMovesPlanTypeStage)
                .Caption = "Moves Stage"
                .Description = "Moves Stage"
                .IsRequired = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                .Parameters.Add(New CodeParameter("org_id", "org_id", True))
                .Parameters.Add(New CodeParameter("org_unit_id", "org_unit_id", True))
                .Parameters.Add(New CodeParameter("moves_plan_type", "moves_plan_type", True))
            End With
            schema.Add(MovesStageCode)

            Dim MovesPlanStatusCode = New CodePropertyInfo
            With MovesPlanStatusCode
                .Name = "MovesPlanStatusCode"
                .ColumnName = "MOVES_PLAN_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.LookupList
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Moves Plan Status"
                .Description = "Moves Plan Status"
                .IsRequired = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
                ' Unlike the stage lookup, these parameters carry fixed text, MOVES_PLAN_STATUS
                ' and FND, with the flag set to False.
                .Parameters.Add(New CodeParameter("Type", "MOVES_PLAN_STATUS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With
            schema.Add(MovesPlanStatusCode)

            ' The plan type lookup has no parameters, is not marked required, and has an empty
            ' Description.
            Dim MovesPlanType = New CodePropertyInfo
            With MovesPlanType
                .Name = "MovesPlanType" ''Entity Name
                .ColumnName = "MOVES_PLAN_TYPE"
                .IsValueType = True
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.LookupList
                .Type = GetType(CALNENIX.API.Core.MovesPlanType) ''Lookup list item type
                .Caption = "Moves Plan Type"
                .Description = ""
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Private
            End With
            schema.Add(MovesPlanType)

            ' The schema takes effect only once it is added to Schemas, so every property must be
            ' added before this line.
            Schemas.Add(schema)
        End Sub

#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' Uses reflection to find a public shared PropertyDescriptors on the item type.
        ''' FlattenHierarchy lets an inherited shared method count. If there is more than one public
        ''' shared overload with that name, GetMethod throws AmbiguousMatchException.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim toolBoxType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView))
            Dim sharedMethod As MethodInfo = toolBoxType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If Not sharedMethod Is Nothing Then
                ' Invoke receives Nothing as the target because the method is shared, and Nothing
                ' as the arguments because it takes none.
                Return CType(sharedMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            Else
                ' Fallback used when no such method exists. It returns the type's properties as
                ' TypeDescriptor reports them, without the Bindable filter or custom sort order.
                Return TypeDescriptor.GetProperties(toolBoxType)
            End If
        End Function

#End Region

    End Class
End Namespace
