' Defines a typed, bindable collection of household-member view records linked to one fund-raising
' customer capability score, built on the framework's BusinessObjectCollection. InitializeClass
' resolves the concrete list and item types from their interfaces through App. InitializeSchema
' then describes the database view's columns, its key and its code lookups, and it names the
' schema from _ListInterface, so it depends on InitializeClass having run first. Fill(id) replaces
' the filter with a single score id and hands loading to the base Fill. The add, create and remove
' members only forward to the base and cast between IBusinessObject and the item interface.
Imports TIMSSAPI = CALNENIX.API.Core
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Interfaces.SharedTables
Imports CALNENIX.API.SharedTables
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    ''' <summary>
    ''' A collection of Fund Raising Capability Score Household Member View objects
    ''' </summary>
    <Serializable(), Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description(
         "A collection of Fund Raising Capability Score Household Member View objects")>
    Public Class FundRaisingCapabilityScoreHouseholdMemberViewList
        Inherits TIMSSAPI.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList

#Region "    Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Forwards the organization and organization unit ids unchanged to the base constructor;
        ''' nothing else is set here.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a named collection under a parent business object. A non-empty name given here is
        ''' the one InitializeClass keeps instead of applying its default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Has the signature used when restoring ISerializable types from serialized data, and
        ''' passes both arguments straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "    Protected Methods "
        ''' <summary>
        ''' Initialize class definition
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Supplies a default collection name only when none is set yet, so a name already
            ' given to the instance is left alone.
            If Name.Length = 0 Then Name = "FundRaisingCapabilityScoreHouseholdMemberViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            ' The interfaces are assigned before the concrete types because each
            ' App.GetAPITypeForInterface call reads the interface stored just above it.
            _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region

#Region "    Default Property "
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView _
            Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList.Item
            Get
                ' An index outside 0 to Count - 1 returns Nothing instead of throwing; with three
                ' items, indexes 3 and -1 both give Nothing, and callers must check for it.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base returns an untyped item, so it is cast to the household-member view
                    ' interface that this list exposes.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView)
                Else
                    Return Nothing
                End If
            End Get
        End Property
#End Region

#Region "    Fill "
        ''' <summary>
        ''' Fill collection of sub objects by filter
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingCustomerCapabilityScoreId As Long)
            ' Clears any earlier criteria so that a repeated call loads rows for the new score id
            ' only, not for a mix of old and new conditions.
            Filter.Reset()
            ' The filter key must match the schema property name
            ' FundRaisingCustomerCapabilityScoreId, the one property given KeyPosition 1. The Long
            ' is passed as text, so 42 becomes "42".
            Filter.Add("FundRaisingCustomerCapabilityScoreId", CStr(FundRaisingCustomerCapabilityScoreId))
            ' The parameterless base Fill runs the load with the filter that was just built.
            Me.Fill()
        End Sub

#End Region

#Region "    Add Methods "
        ''' <summary>
        ''' Add a new FundRaisingCapabilityScoreHouseholdMemberView object to the FundRaisingCapabilityScoreHouseholdMemberViewList
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView) As Integer _
            Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList.Add
            ' The item is passed on as a plain IBusinessObject, and the function returns Count -
            ' 1, the last index after the add; a list that held two items returns 2.
            MyBase.Add(CType(Item, TIMSSAPI.IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Create a new Fund Raising Capability Score Household Member View object and add it to the FundRaisingCapabilityScoreHouseholdMemberViewList
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView _
            Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList.AddNew
            ' The base creates and adds the item, and this overload only narrows the result to the
            ' item interface.
            Return CType(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView)
        End Function

        Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView _
            Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList.CreateNew
            ' Unlike AddNew, this method does not call Add itself. It builds the object through
            ' BaseCreateNew and marks it as new.
            Dim obj As TIMSSAPI.IBusinessObject = BaseCreateNew()
            ' Sets the flag that marks the object as a new record and not one loaded from the
            ' view.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView)
        End Function

        Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList.Remove
            MyBase.Remove(CType(Item, TIMSSAPI.IBusinessObject))
        End Sub

#End Region

#Region "    Schema "
        ''' <summary>
        ''' Initialize class schema and properties collection
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As TIMSSAPI.ISchema
            Dim localProperty As TIMSSAPI.PropertyInfo

            ' Builds the one schema for this list. Its name is the full name of the list
            ' interface, so InitializeClass must have set _ListInterface before this runs.
            oSchema = New TIMSSAPI.Schema()
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Fund Raising Capability Score Household Member View"
            oSchema.TableName = "FND_CAPABILITY_SCORE_HH_MEMBER_VW"
            ' CBool("False") evaluates to False, so the primary search group is turned off for
            ' this schema.
            oSchema.UsePrimarySearchGroup = CBool("False")
            ' The data source is declared as a database view rather than a table, and the table
            ' name above is the view's name.
            oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

            ' The numeric id properties cap their value at 999999999999, the largest 12-digit
            ' number.
            localProperty = New TIMSSAPI.LongValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.LongValuePropertyInfo)
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(localProperty)

            ' The customer-id strings are required and take their maximum length from the runtime
            ' parameter CustomerIDLength. They are set for upper case and left padding with the
            ' '0' character and have no prefix.
            localProperty = New TIMSSAPI.StringValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.StringValuePropertyInfo)
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadWithZeros
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(localProperty)

            ' LastFirstName has no IsRequired setting and is limited to 80 characters.
            localProperty = New TIMSSAPI.StringValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.StringValuePropertyInfo)
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Last First Name"
                .Description = "Last First Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(localProperty)

            localProperty = New TIMSSAPI.LongValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.LongValuePropertyInfo)
                .Name = "FundRaisingCustomerCapabilityScoreId"
                .ColumnName = "FND_CUSTOMER_CAPABILITY_SCORE_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Fund Raising Customer Capability Score Id"
                .Description = "Fund Raising Customer Capability Score Id"
                .IsValueType = True
                .IsRequired = True
                ' Only this property in the schema gets a KeyPosition, and it is the column that
                ' Fill(id) filters on.
                .KeyPosition = 1
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(localProperty)

            ' Both organization properties are required, limited to 8 characters and set for upper
            ' case.
            localProperty = New TIMSSAPI.StringValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            oSchema.Add(localProperty)

            localProperty = New TIMSSAPI.StringValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            oSchema.Add(localProperty)

            localProperty = New TIMSSAPI.StringValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.StringValuePropertyInfo)
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadWithZeros
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(localProperty)

            ' The sub-customer number is an Integer with a MaxValue of 999.
            localProperty = New TIMSSAPI.IntegerValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.IntegerValuePropertyInfo)
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(localProperty)

            ' DateFrom is required, but DateTo below has no IsRequired setting.
            localProperty = New TIMSSAPI.DateValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.DateValuePropertyInfo)
                .Name = "DateFrom"
                .ColumnName = "DATE_FROM"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Date From"
                .Description = "Date From"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            oSchema.Add(localProperty)

            localProperty = New TIMSSAPI.DateValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.DateValuePropertyInfo)
                .Name = "DateTo"
                .ColumnName = "DATE_TO"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Date To"
                .Description = "Date To"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            oSchema.Add(localProperty)

            localProperty = New TIMSSAPI.StringValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.StringValuePropertyInfo)
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            oSchema.Add(localProperty)

            ' ActiveFlag has no IsRequired setting and is typed with the YES_NO reference.
            localProperty = New TIMSSAPI.BooleanValuePropertyInfo()
            With CType(localProperty, TIMSSAPI.BooleanValuePropertyInfo)
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.GeneralProperty
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(localProperty)

            ' The four code properties are object properties of type AppCode. Their "Type" and
            ' subsystem parameters choose which code list supplies their values, and only
            ' CapabilityCode is marked required.
            localProperty = New TIMSSAPI.CodePropertyInfo()
            With CType(localProperty, TIMSSAPI.CodePropertyInfo)
                .Name = "CapabilityCode"
                .ColumnName = "CAPABILITY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.ObjectProperty
                .Type = GetType(TIMSSAPI.AppCode)
                .Caption = "Capability"
                .Description = "Capability"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New TIMSSAPI.CodeParameter("Type", "CAPABILITY", False))
                .Parameters.Add(New TIMSSAPI.CodeParameter("Subsystem", "FND", False))
            End With
            oSchema.Add(localProperty)

            ' InclinationCode draws its values from the INCLINATION code type, with no IsRequired
            ' setting.
            localProperty = New TIMSSAPI.CodePropertyInfo()
            With CType(localProperty, TIMSSAPI.CodePropertyInfo)
                .Name = "InclinationCode"
                .ColumnName = "INCLINATION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.ObjectProperty
                .Type = GetType(TIMSSAPI.AppCode)
                .Caption = "Inclination"
                .Description = "Inclination"
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New TIMSSAPI.CodeParameter("Type", "INCLINATION", False))
                .Parameters.Add(New TIMSSAPI.CodeParameter("SUBSYSTEM", "FND", False))
            End With
            oSchema.Add(localProperty)

            ' The calculated and assigned score properties use the same CAPABILITY_SCORE code
            ' type, so both take their values from the same code list.
            localProperty = New TIMSSAPI.CodePropertyInfo()
            With CType(localProperty, TIMSSAPI.CodePropertyInfo)
                .Name = "CalculatedCapabilityScoreCode"
                .ColumnName = "CALCULATED_CAPABILITY_SCORE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.ObjectProperty
                .Type = GetType(TIMSSAPI.AppCode)
                .Caption = "Calculated Capability Score"
                .Description = "Calculated Capability Score"
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New TIMSSAPI.CodeParameter("Type", "CAPABILITY_SCORE", False))
                .Parameters.Add(New TIMSSAPI.CodeParameter("Subsystem", "FND", False))
            End With
            oSchema.Add(localProperty)

            ' The assigned score mirrors the calculated score in type, parameters and access, and
            ' differs only in its column and caption.
            localProperty = New TIMSSAPI.CodePropertyInfo()
            With CType(localProperty, TIMSSAPI.CodePropertyInfo)
                .Name = "AssignedCapabilityScoreCode"
                .ColumnName = "ASSIGNED_CAPABILITY_SCORE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.ObjectProperty
                .Type = GetType(TIMSSAPI.AppCode)
                .Caption = "Assigned Capability Score"
                .Description = "Assigned Capability Score"
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New TIMSSAPI.CodeParameter("Type", "CAPABILITY_SCORE", False))
                .Parameters.Add(New TIMSSAPI.CodeParameter("Subsystem", "FND", False))
            End With
            oSchema.Add(localProperty)

            ' The finished schema is registered only after every property has been added to it.
            Schemas.Add(oSchema)
        End Sub
#End Region

        ''' <summary>
        ''' Returns a PropertyDescriptorCollection that represents the properties for 
        ''' CALNENIX.API.FundRaisingInfo.FundRaisingCapabilityScoreHouseholdMemberView
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Resolves the concrete item type from its interface through App, the same way
            ' InitializeClass sets _ItemType, so it works without an instance of this list.
            Dim BusinessType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView))
            ' Looks for a public static method named PropertyDescriptors on the item type.
            ' FlattenHierarchy lets a static method declared on a base type be found as well.
            Dim method As System.Reflection.MethodInfo = BusinessType.GetMethod("PropertyDescriptors",
                System.Reflection.BindingFlags.Public Or
                System.Reflection.BindingFlags.Static Or
                System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, the standard TypeDescriptor reflection over
            ' its properties is returned instead.
            If (method Is Nothing) Then
                Return ComponentModel.TypeDescriptor.GetProperties(BusinessType)
            End If
            ' The method is static and takes no parameters, so it is invoked with no target and no
            ' arguments, and its result is cast to the collection type.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function
    End Class
End Namespace
