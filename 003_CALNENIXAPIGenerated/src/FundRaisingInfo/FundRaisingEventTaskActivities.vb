' Defines the typed collection of fund-raising event task activities on top of
' BusinessObjectCollection, and describes how each activity maps to the FND_EVENT_TASK_ACTIVITY
' table. InitializeClass records the list and item interfaces and resolves their concrete types
' through App.GetAPITypeForInterface. InitializeSchema then builds one schema named after the list
' interface, covering every column, the activity type code and the containment link to the parent
' task. The typed accessors cast between the item interface and the base's untyped members, and
' the base class does the actual storage. Fill(Long) narrows the shared Filter before loading, and
' the shared PropertyDescriptors chooses the binding properties for the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
<Serializable()>
<ComponentModel.ListBindable(True)>
<ComponentModel.Bindable(True)>
<ComponentModel.Description("A collection of Fund Raising Event Task Activity objects")>
Public Class FundRaisingEventTaskActivities
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivities

    ' Constructors
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation-unit identifiers straight to the base constructor;
    ''' nothing here checks them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' A Name given here is kept, because InitializeClass assigns the default name only when Name
    ''' is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard SerializationInfo/StreamingContext signature;
    ''' the base does all of the restoring.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    Protected Overrides Sub InitializeClass()

        ' Initialize the collection class-specific information
        If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventTaskActivities"
        CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
        _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivities)
        ' _ListInterface must be assigned before this line because the lookup reads it; the
        ' concrete list and item types come from App's interface mapping rather than being named
        ' here.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ' IList
    ' Delegation methods and properties from MyBase
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity Implements IFundRaisingEventTaskActivities.Item
        Get
            ' An out-of-range index yields Nothing rather than an exception: with three items, -1
            ' and 3 both return Nothing, while 0 to 2 return the cast item.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ' IBindingList
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventTaskActivityId As Long)

        ' Create Filter
        Filter.Reset()
        ' Reset clears earlier criteria, so only this identifier filters the load; the Long is
        ' passed as text, for example 42 becomes "42".
        Filter.Add("FundRaisingEventTaskActivityId", CStr(FundRaisingEventTaskActivityId))

        ' Fill the collection
        Me.Fill()

    End Sub

    ' ICollection
    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity) As Integer Implements IFundRaisingEventTaskActivities.Add

        ' Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivities.Add
        MyBase.Add(Item)
        ' Returns the new index on the basis that the base appends at the end: after adding to a
        ' list of 4 items, Count is 5 and 4 is returned.
        Return Me.Count - 1

    End Function


    ''' <summary>
    ''' Shadows the base AddNew only so that the return type is the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity Implements IFundRaisingEventTaskActivities.AddNew

        ' Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivities.AddNew
        Return CType(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity)

    End Function


    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity Implements IFundRaisingEventTaskActivities.CreateNew

        ' Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivities.CreateNew
        Dim NewBO As IBusinessObject = MyBase.BaseCreateNew
        ' Flags the created object as new before returning it; the CType below throws
        ' InvalidCastException if the base produced an object that does not implement the item
        ' interface.
        NewBO.IsNewObjectFlag = True
        Return CType(NewBO, CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity)

    End Function

    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity) Implements IFundRaisingEventTaskActivities.Remove

        ' Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivities.Remove
        MyBase.Remove(Item)

    End Sub

    ' Schema
    Protected Overrides Sub InitializeSchema()

        ' Initialize the schema for this collection object type
        ' Add a new schema to the schema list
        Dim sch As ISchema = New Schema()
        ' The schema is keyed by the list interface's full name, so this depends on
        ' InitializeClass having already set _ListInterface.
        sch.Name = _ListInterface.FullName
        sch.ItemCaption = "Fund Raising Event Task Activity"
        sch.TableName = "FND_EVENT_TASK_ACTIVITY"
        sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Scalar Properties
        ' Identifier
        Dim PropFundRaisingEventTaskActivityId As New LongValuePropertyInfo()
        With PropFundRaisingEventTaskActivityId
            .Name = "FundRaisingEventTaskActivityId"
            .ColumnName = "FND_EVENT_TASK_ACTIVITY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Fund Raising Event Task Activity Id"
            .Description = "Fund Raising Event Task Activity Id"
            .IsValueType = True
            ' The identifier is key position 1, auto-numbered with the number generated up front,
            ' and read-only on update; its range is 0 to 999999999999.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "BIGINT"
            .IsAvailableforAdvancedSearch = True
        End With
        sch.Add(PropFundRaisingEventTaskActivityId)

        ' Task ID
        Dim PropFundRaisingEventTaskId As New LongValuePropertyInfo()
        With PropFundRaisingEventTaskId
            .Name = "FundRaisingEventTaskId"
            ' Links each activity to its task; it is required, uses the same 0 to 999999999999
            ' range as the identifier, and is the column the ParentTask relationship pairs on.
            .ColumnName = "FND_EVENT_TASK_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Fund Raising Event Task Id"
            .Description = "Fund Raising Event Task Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "BIGINT"
        End With
        sch.Add(PropFundRaisingEventTaskId)

        ' Activity Date
        Dim PropActivityDate As New DateValuePropertyInfo()
        With PropActivityDate
            .Name = "ActivityDate"
            .ColumnName = "ACTIVITY_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Activity Date"
            .Description = "Activity Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "datetime"
        End With
        sch.Add(PropActivityDate)

        ' Short Description
        Dim PropShortDescription As New StringValuePropertyInfo()
        With PropShortDescription
            .Name = "ShortDescription"
            .ColumnName = "SHORT_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Activity"
            .Description = "Short Description"
            .IsValueType = True
            .IsRequired = True
            ' Required and capped at 24 characters; forms show it under the caption "Activity"
            ' rather than its description.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "SHORT_DESCRIPTION"
        End With
        sch.Add(PropShortDescription)

        ' Comments
        Dim PropComments As New StringValuePropertyInfo()
        With PropComments
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = True
            ' Optional free text of up to 255 characters.
            .MaxLength = 255
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "LONG_DESCRIPTION"
        End With
        sch.Add(PropComments)

        ' AddedBy
        Dim PropAddedBy As New StringValuePropertyInfo()
        With PropAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' Audit user names are held upper-cased, at most 20 characters; ChangedBy below
            ' follows the same rule but is not required.
            .Capitalization = CapitalizationRuleEnum.ToUpper
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "USER_ID"
        End With
        sch.Add(PropAddedBy)

        ' AddedOn
        Dim PropAddedOn As New DateValuePropertyInfo()
        With PropAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is evaluated when this schema is built, so the default is the date of
            ' that call, not the date of each later insert.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "datetime"
        End With
        sch.Add(PropAddedOn)

        ' ChangedBy
        Dim PropChangedBy As New StringValuePropertyInfo()
        With PropChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ToUpper
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "USER_ID"
        End With
        sch.Add(PropChangedBy)

        ' ChangedOn
        Dim PropChangedOn As New DateValuePropertyInfo()
        With PropChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "datetime"
        End With
        sch.Add(PropChangedOn)

        ' ConcurrencyId
        Dim PropConcurrencyId As New LongValuePropertyInfo()
        With PropConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Scalar
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            ' Unlike the other Long columns, the concurrency value may be negative, ranging from
            ' -999999999999 to 999999999999.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            .TypeRef = "CONCURRENCY_ID"
        End With
        sch.Add(PropConcurrencyId)


        ' Activity Type Code
        Dim PropActivityTypeCode As New CodePropertyInfo()
        With PropActivityTypeCode
            .Name = "ActivityTypeCode"
            .ColumnName = "ACTIVITY_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(AppCode)
            .Caption = "Activity Type"
            .Description = "Activity Type Code"
            .IsRequired = True
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
            ' Valid codes come from the ACTIVITY_TYPE list of the FND subsystem, and the property
            ' is required.
            .Parameters.Add(New CodeParameter("Type", "ACTIVITY_TYPE", False))
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
        End With
        sch.Add(PropActivityTypeCode)
        ' Parent Fund Raising Event Task
        Dim PropParentTask As New ListPropertyInfo()
        With PropParentTask
            .Name = "ParentTask"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask)
            ' ParentTask has no column. It is a containment relationship to at most one task in
            ' IFundRaisingEventTasks, matched on FundRaisingEventTaskId on both sides, with values
            ' flowing from parent to child. MinOccurs 0 permits an activity with no parent.
            .PropertyType = PropertyTypeEnum.ContainmentRelationship
            .Caption = "Parent Task"
            .Description = "Parent Task"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasks)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("FundRaisingEventTaskId", "FundRaisingEventTaskId", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = RelationshipTypeEnum.Aggregate
            .AccessModifier = AccessModifiers.PUBLIC_RDWR
        End With
        sch.Add(PropParentTask)


        ' Add the schema to the collection
        Me.Schemas.Add(sch)

    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Resolves the concrete item type, then prefers a public static PropertyDescriptors
        ' declared on it or on any base type (FlattenHierarchy), such as the one
        ' FundRaisingEventTaskActivity declares. Only when no such method exists does it fall back
        ' to every property that TypeDescriptor reports.
        Dim objType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity))

        'First look for public static method (with base) PropertyDescriptors
        'get the method set in the class
        Dim aMethod As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

        'if the class has its own function then run that.  No need for looking for properties marked as bindable
        If aMethod IsNot Nothing Then
            ' Invoked with no target and no arguments, because the method found is static and
            ' parameterless.
            Return CType(aMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        Else 'no public static method was declared, so look for and add prop descr for the bindable properties only
            Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
        End If

    End Function
End Class
End Namespace
