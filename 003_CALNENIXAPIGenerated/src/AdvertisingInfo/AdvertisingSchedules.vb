' Holds a list of advertising schedules and declares in code how they map to the ADV_SCHEDULE
' table and to their child detail years. InitializeClass sets the list name and resolves the
' concrete list and item types from their interfaces. InitializeSchema reads _ListInterface, which
' InitializeClass sets, so InitializeClass must have run before it. Typed wrappers over the base
' collection return items as IAdvertisingSchedule, and Fill narrows the base load by the three key
' columns. The shared PropertyDescriptors forwards to the item type's own descriptor method when
' one exists.
Option Explicit On
Option Strict On

Namespace AdvertisingInfo
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of Advertising Schedule objects")>
Public Class AdvertisingSchedules
    Inherits Core.BusinessObjectCollection
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisingSchedules

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Organization and org unit go straight to the base constructor.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Named form used when the list hangs off a parent object; a non-empty name survives
    ''' InitializeClass.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Keeps any name already set and falls back to "AdvertisingSchedules" only when the name
        ' is empty.
        If Me.Name.Length = 0 Then
            Me.Name = "AdvertisingSchedules"
        End If
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
        _ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingSchedules)
        ' The concrete list and item types come from App's interface-to-type lookup, so whatever
        ' type App maps to each interface is what the collection uses.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule Implements CALNENIX.API.AdvertisingInfo.IAdvertisingSchedules.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0
            ' to 2 return schedules, while -1 and 3 both return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, OrganizationUnitId As String, AdvertisingScheduleId As String)
        ' Reset runs first so criteria left from an earlier Fill are not combined with the new
        ' keys.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("AdvertisingScheduleId", AdvertisingScheduleId)
        ' The parameterless base Fill loads using the filter built above, which matches all three
        ' key columns (key positions 1 to 3 in the schema).
        Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule) As Integer
        MyBase.Add(Item)
        ' Count - 1 is the last index, which is the new item's position when the base Add appends.
        ' For example, adding to an empty list returns 0 and adding to a list of four returns 4.
        Return Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule
        Return CType(MyBase.AddNew(), CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule
        Dim NewItem As Core.IBusinessObject = BaseCreateNew()
        ' Unlike AddNew, which returns what the base AddNew produces, this builds through
        ' BaseCreateNew and sets IsNewObjectFlag before handing the object back.
        NewItem.IsNewObjectFlag = True
        Return CType(NewItem, CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule)
        MyBase.Remove(Item)
    End Sub

    Public Overridable Overloads Function CopyAdvertisingSchedule(SourceADVSchedule As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule, NewScheduleID As String, Description As String) As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule
        Throw New System.NotImplementedException(" CopyAdvertisingSchedule is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Protected Overrides Sub InitializeSchema()
        Dim S As Core.ISchema = New Core.Schema()
        ' The schema is named by the full interface name taken from _ListInterface.
        S.Name = _ListInterface.FullName
        S.ItemCaption = "Advertising Schedule"
        ' Maps the collection to the ADV_SCHEDULE table, declared as a table database object.
        S.TableName = "ADV_SCHEDULE"
        S.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        ' If there are two properties that are namespace codes, such as "OrganizationId" and "OrganizationUnitId" AND there is a parent, we must make sure that
        ' the order corresponds to that parent. The parent sypercedes the default key order for namespace codes. This is true for all obects in the CALNENIX system, NO
        ' EXCEPTIONS. This becomes evident when attempting to read data from the database.

        Dim propOrg As New Core.StringValuePropertyInfo
        With propOrg
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Read-only on update, as are the other two key properties and ScheduleTypeCode.
            .IsReadOnly.OnUpdate = True
            ' Key position 1. OrganizationUnitId and AdvertisingScheduleId follow as 2 and 3, and
            ' the DetailYears relationship copies all three to each child.
            .KeyPosition = 1
            .MaxLength = 8
            ' Values are held to upper case and at most 8 characters, the same limits used for
            ' OrganizationUnitId.
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "ORG"
        End With
        S.Add(propOrg)

        Dim propOrgUnit As New Core.StringValuePropertyInfo
        With propOrgUnit
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "ORG"
        End With
        S.Add(propOrgUnit)

        Dim propScheduleID As New Core.StringValuePropertyInfo
        With propScheduleID
            .Name = "AdvertisingScheduleId"
            .ColumnName = "ADV_SCHEDULE_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Rate Card Schedule"
            .Description = "This value property displays the advertising schedule ID."
            .IsValueType = True
            ' Only this key property is auto-numbered, with the number generated upfront. Its
            ' 12-character limit is wider than the 8 allowed for the organization keys.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MaxLength = 12
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "varchar"
        End With
        S.Add(propScheduleID)

        Dim propActiveFlag As New Core.BooleanValuePropertyInfo
        With propActiveFlag
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            ' ActiveFlag is not marked required but defaults to True.
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "YES_NO"
        End With
        S.Add(propActiveFlag)

        Dim propDescription As New Core.StringValuePropertyInfo
        With propDescription
            .Name = "Description"
            .ColumnName = "DESCR"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        S.Add(propDescription)

        Dim propAddedBy As New Core.StringValuePropertyInfo
        With propAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy is required while ChangedBy is not; both share the 20-character, upper-case
            ' limits.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        S.Add(propAddedBy)

        Dim propAddedOn As New Core.DateValuePropertyInfo
        With propAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            ' AddedOn is required while ChangedOn carries no required flag.
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        S.Add(propAddedOn)

        Dim propChangedBy As New Core.StringValuePropertyInfo
        With propChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpperCase
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "USER_ID"
        End With
        S.Add(propChangedBy)

        Dim propChangedOn As New Core.DateValuePropertyInfo
        With propChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "datetime"
        End With
        S.Add(propChangedOn)

        Dim propConcurrencyId As New Core.LongValuePropertyInfo
        With propConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            ' The bounds are plus or minus 999,999,999,999 (twelve nines), well inside the Long
            ' range, and the default is 0.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .TypeRef = "CONCURRENCY_ID"
        End With
        S.Add(propConcurrencyId)

        Dim propScheduleTypeCode As New Core.CodePropertyInfo
        With propScheduleTypeCode
            .Name = "ScheduleTypeCode"
            .ColumnName = "SCHEDULE_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            ' Stored as an AppCode. The two CodeParameter entries supply Type SCHEDULE_TYPE and
            ' Subsystem ADV for the code lookup.
            .Type = GetType(Core.AppCode)
            .Caption = "Schedule Type"
            .Description = "This code property displays a list of Schedule Type codes."
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = Enumerations.AccessModifiers.Internal
            .Parameters.Add(New Core.CodeParameter("Type", "SCHEDULE_TYPE", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "ADV", False))
        End With
        S.Add(propScheduleTypeCode)

        Dim propDetailYears As New Core.ListPropertyInfo
        With propDetailYears
            .Name = "DetailYears"
            ' The list type and the relationship's target collection are both set to
            ' IAdvertisingScheduleDetailYears.
            .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears)
            .PropertyType = Enumerations.PropertyTypeEnum.List

            .Caption = ""
            .Description = "This list property displays the detail years."
            ' No ColumnName is set, because this property is a child list rather than a column of
            ' ADV_SCHEDULE.
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Each pair maps a parent property to the same-named child property, one way. The
            ' three pairs are the schedule's full key, so children match on OrganizationId,
            ' OrganizationUnitId and AdvertisingScheduleId, the fields
            ' AdvertisingScheduleDetailYear exposes.
            .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Unidirectional))
            .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Unidirectional))
            .Relationship.Add(New Core.RelationshipPair("AdvertisingScheduleId", "AdvertisingScheduleId", True, Enumerations.ValuePropogationFlags.Unidirectional))
            ' Declares the detail years as children of the schedule.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
            .AccessModifier = Enumerations.AccessModifiers.Internal
        End With
        S.Add(propDetailYears)

        ' The finished schema is registered only here, after every property has been added to it.
        Schemas.Add(S)
    End Sub


    ' Create a shared class method that allows the user to obtain the object or property descriptors needed to bind this object to controls and lists
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Descriptors come from the concrete item type App maps to IAdvertisingSchedule, not from
        ' this collection type.
        Dim MyCachedListObject As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule))
        ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of
        ' the item type be found as well.
        Dim MyMethod As System.Reflection.MethodInfo = MyCachedListObject.GetMethod("PropertyDescriptors", _
            Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If MyMethod Is Nothing Then
            ' Fallback when the item type has no such method: the standard TypeDescriptor
            ' properties of that type, with no bindable filter and no set order.
            Return System.ComponentModel.TypeDescriptor.GetProperties(MyCachedListObject)
        Else
            ' Invoked with no target and no arguments, since the method sought is shared and
            ' parameterless, like AdvertisingScheduleDetailYear's own PropertyDescriptors.
            Return CType(MyMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
