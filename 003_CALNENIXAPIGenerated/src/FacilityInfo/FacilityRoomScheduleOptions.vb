' Provides a typed collection of facility room schedule options and describes their table,
' FAC_ROOM_SCHEDULE_OPTION, to the inherited collection machinery. InitializeClass names the
' collection and resolves the list and item types from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema builds one Schema holding a PropertyInfo for each
' column and registers it in Schemas. Typed wrappers cast between IBusinessObject and
' IFacilityRoomScheduleOption around the base add, create, remove and index calls, and Fill
' narrows the shared Filter to a single id before loading. PropertyDescriptors defers to a static
' method on the item type when one exists.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FacilityInfo
Imports CALNENIX.API.CodeTables
Imports CALNENIX.Enumerations
Imports [Global]

Namespace FacilityInfo
''' <summary>
''' A collection of Facility Room Schedule Option objects
''' </summary>
<Serializable(), _
 ListBindable(True), _
 Description("A collection of Facility Room Schedule Option objects"), _
 Bindable(True)> Public Class FacilityRoomScheduleOptions
    Inherits BusinessObjectCollection
    Implements IFacilityRoomScheduleOptions

#Region "    '   Boilerplate code"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A collection built with a name keeps it, because InitializeClass only supplies the default
    ''' name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    '   DESerialization Constructor
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the name, namespace and the list and item interfaces with their resolved types; the
    ''' typed members below cast to these interfaces.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then Me.Name = "FacilityRoomScheduleOptions"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FacilityInfo
        Me._ListInterface = GetType(IFacilityRoomScheduleOptions)
        ' The concrete list and item types come from App.GetAPITypeForInterface rather than being
        ' named directly, so they follow whatever type the App maps to each interface.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(IFacilityRoomScheduleOption)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region "   ' Public static functions"

    ''' <summary>
    ''' Shadows the base indexer to return the typed interface, and returns Nothing instead of
    ''' throwing for any index outside the valid range.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFacilityRoomScheduleOption
        Get
            ' With 3 items, index 2 returns the third item, while 3 or -1 returns Nothing. Using
            ' And instead of AndAlso evaluates both comparisons, which is harmless here because
            ' neither has side effects.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), IFacilityRoomScheduleOption)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Filter.Reset runs first so that criteria left over from an earlier fill do not further
    ''' narrow this one; the id goes in as text, for example 42 becomes "42".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FacilityRoomScheduleOptionId As Long)
        Filter.Reset()
        Filter.Add("FacilityRoomScheduleOptionId", CStr(FacilityRoomScheduleOptionId))
        Me.Fill()
    End Sub

#End Region

#Region "        ' Public rountines"

    ''' <summary>
    ''' Reports the position as Count - 1, the last index after the base add; if the collection
    ''' holds 4 items afterwards, it returns 3.
    ''' </summary>
    Public Function Add(ByVal Item As IFacilityRoomScheduleOption) As Integer Implements IFacilityRoomScheduleOptions.Add
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As IFacilityRoomScheduleOption Implements IFacilityRoomScheduleOptions.AddNew
        Return CType(MyBase.AddNew(), IFacilityRoomScheduleOption)
    End Function

    ''' <summary>
    ''' Marks the object from BaseCreateNew as new through IsNewObjectFlag before returning it,
    ''' whereas AddNew returns MyBase.AddNew's result without touching that flag.
    ''' </summary>
    Public Function CreateNew() As IFacilityRoomScheduleOption Implements IFacilityRoomScheduleOptions.CreateNew
        Dim obj As IBusinessObject = CType(MyBase.BaseCreateNew(), IBusinessObject)
        obj.IsNewObjectFlag = True
        Return CType(obj, IFacilityRoomScheduleOption)
    End Function

    ''' <summary>
    ''' DirectCast requires the item to be an IBusinessObject; any other implementation of the
    ''' interface raises InvalidCastException.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IFacilityRoomScheduleOption) Implements IFacilityRoomScheduleOptions.Remove
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#Region "    '  Protected routines"

    ''' <summary>
    ''' Builds the table's metadata. Each block below creates a PropertyInfo, sets it inside a With
    ''' on its concrete type, and adds it to the schema. The schema joins Schemas only at the end,
    ''' once every property is in place.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim schema As ISchema = New Schema()
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Facility Room Schedule Option"
        schema.TableName = "FAC_ROOM_SCHEDULE_OPTION"
        ' CBool("False") evaluates to False, so the primary search group is switched off.
        schema.UsePrimarySearchGroup = CBool("False")        ' Workaround to force use of CBool
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Create PropertyInfo objects
        Dim oPropertyInfo As PropertyInfo
        Dim FacilityRoomScheduleOptionIdInfo As LongValuePropertyInfo
        oPropertyInfo = New LongValuePropertyInfo
        With CType(oPropertyInfo, LongValuePropertyInfo)
            .Name = "FacilityRoomScheduleOptionId"
            .ColumnName = "FAC_ROOM_SCHEDULE_OPTION_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Facility Room Schedule Option Id"
            .Description = "Facility Room Schedule Option Id"
            .IsValueType = True
            ' Key column: auto-numbered, with the number generated up front, required, and first
            ' in key order (KeyPosition 1).
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            ' The id range runs from 0 to 999999999999 (twelve nines), so a negative id is outside
            ' it. MeetingRoomScheduleMasterId below allows down to -999999999999.
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(oPropertyInfo)
        FacilityRoomScheduleOptionIdInfo = CType(oPropertyInfo, LongValuePropertyInfo)

        Dim MeetingRoomScheduleMasterIdInfo As LongValuePropertyInfo
        oPropertyInfo = New LongValuePropertyInfo
        With CType(oPropertyInfo, LongValuePropertyInfo)
            .Name = "MeetingRoomScheduleMasterId"
            .ColumnName = "MTG_ROOM_SCHEDULE_MASTER_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Meeting Room Schedule Master Id"
            .Description = "Meeting Room Schedule Master Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(oPropertyInfo)
        MeetingRoomScheduleMasterIdInfo = CType(oPropertyInfo, LongValuePropertyInfo)

        Dim QuantityInfo As LongValuePropertyInfo
        oPropertyInfo = New LongValuePropertyInfo
        With CType(oPropertyInfo, LongValuePropertyInfo)
            .Name = "Quantity"
            .ColumnName = "QUANTITY"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Quantity"
            .Description = "Quantity"
            .IsValueType = True
            ' Quantity allows ten digits each side of zero, which is narrower than the
            ' twelve-digit ids. It is also not marked required, so a row may omit it.
            .MinValue = -9999999999L
            .MaxValue = 9999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "QUANTITY"
        End With
        schema.Add(oPropertyInfo)
        QuantityInfo = CType(oPropertyInfo, LongValuePropertyInfo)

        Dim OptionStartDateInfo As DateValuePropertyInfo
        oPropertyInfo = New DateValuePropertyInfo
        With CType(oPropertyInfo, DateValuePropertyInfo)
            .Name = "OptionStartDate"
            .ColumnName = "OPTION_START_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            ' Users see the caption "Option Begin Date", while code and the column use
            ' OptionStartDate and OPTION_START_DATE.
            .Caption = "Option Begin Date"
            .Description = "Option Begin Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        schema.Add(oPropertyInfo)
        OptionStartDateInfo = CType(oPropertyInfo, DateValuePropertyInfo)

        Dim OptionEndDateInfo As DateValuePropertyInfo
        oPropertyInfo = New DateValuePropertyInfo
        With CType(oPropertyInfo, DateValuePropertyInfo)
            .Name = "OptionEndDate"
            .ColumnName = "OPTION_END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Option End Date"
            .Description = "Option End Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        schema.Add(oPropertyInfo)
        OptionEndDateInfo = CType(oPropertyInfo, DateValuePropertyInfo)

        Dim CommentsInfo As StringValuePropertyInfo
        oPropertyInfo = New StringValuePropertyInfo
        With CType(oPropertyInfo, StringValuePropertyInfo)
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = True
            ' Comments are limited to 100 characters under the COMMENTS_SHORT type reference.
            .MaxLength = 100
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COMMENTS_SHORT"
        End With
        schema.Add(oPropertyInfo)
        CommentsInfo = CType(oPropertyInfo, StringValuePropertyInfo)

        Dim AddedByInfo As StringValuePropertyInfo
        oPropertyInfo = New StringValuePropertyInfo
        With CType(oPropertyInfo, StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            ' AddedBy is required and ChangedBy is not. Both are held to 20 characters and the
            ' uppercase capitalization rule.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        schema.Add(oPropertyInfo)
        AddedByInfo = CType(oPropertyInfo, StringValuePropertyInfo)

        Dim AddedOnInfo As DateValuePropertyInfo
        oPropertyInfo = New DateValuePropertyInfo
        With CType(oPropertyInfo, DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        schema.Add(oPropertyInfo)
        AddedOnInfo = CType(oPropertyInfo, DateValuePropertyInfo)

        Dim ChangedByInfo As StringValuePropertyInfo
        oPropertyInfo = New StringValuePropertyInfo
        With CType(oPropertyInfo, StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        schema.Add(oPropertyInfo)
        ChangedByInfo = CType(oPropertyInfo, StringValuePropertyInfo)

        Dim ChangedOnInfo As DateValuePropertyInfo
        oPropertyInfo = New DateValuePropertyInfo
        With CType(oPropertyInfo, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        schema.Add(oPropertyInfo)
        ChangedOnInfo = CType(oPropertyInfo, DateValuePropertyInfo)

        Dim ConcurrencyIdInfo As LongValuePropertyInfo
        oPropertyInfo = New LongValuePropertyInfo
        With CType(oPropertyInfo, LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            ' ConcurrencyId is required, with the same twelve-digit signed range as
            ' MeetingRoomScheduleMasterId.
            .IsRequired = True
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(oPropertyInfo)
        ConcurrencyIdInfo = CType(oPropertyInfo, LongValuePropertyInfo)

        Dim RequirementCodeInfo As CodePropertyInfo
        oPropertyInfo = New CodePropertyInfo
        With CType(oPropertyInfo, CodePropertyInfo)
            .Name = "RequirementCode"
            .ColumnName = "REQUIREMENT_CODE"
            .IsValueType = True
            ' This is an application code rather than a plain data value: its type is AppCode, and
            ' the single parameter Type = "REQUIREMENT" is passed with False.
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AppCode)
            .Caption = "Requirement"
            .Description = "Requirement"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "REQUIREMENT", False))
        End With
        schema.Add(oPropertyInfo)
        RequirementCodeInfo = CType(oPropertyInfo, CodePropertyInfo)

        Dim RequirementSubcodeInfo As CodePropertyInfo
        oPropertyInfo = New CodePropertyInfo
        With CType(oPropertyInfo, CodePropertyInfo)
            .Name = "RequirementSubcode"
            .ColumnName = "REQUIREMENT_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            ' The subcode uses AppSubcode and three parameters. Subsystem "MTG" and TYPE
            ' "REQUIREMENT" are passed with False.
            .Type = GetType(AppSubcode)
            .Caption = "Requirement Subcode"
            .Description = "Requirement Subcode"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
            .Parameters.Add(New CodeParameter("TYPE", "REQUIREMENT", False))
            ' Only this parameter is passed True, and its value matches the ColumnName given to
            ' RequirementCode above.
            .Parameters.Add(New CodeParameter("CODE", "REQUIREMENT_CODE", True))
        End With
        schema.Add(oPropertyInfo)
        RequirementSubcodeInfo = CType(oPropertyInfo, CodePropertyInfo)

        Me.Schemas.Add(schema)
    End Sub

#End Region

#Region "    '   PropertyDescriptors"

    ''' <summary>
    ''' Looks up a public static PropertyDescriptors method on the resolved item type, including
    ''' inherited static members through FlattenHierarchy.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(IFacilityRoomScheduleOption))
        Dim propertiesMethod As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public)
        If propertiesMethod Is Nothing Then
            ' When the item type has no such method, falls back to the standard TypeDescriptor
            ' property list, which has no custom ordering.
            Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        Else
            ' Invokes the method with no target, as it is static, and no arguments, then casts the
            ' result to PropertyDescriptorCollection.
            Return CType(propertiesMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
End Namespace
