' Defines the collection type for award program master records: it tells the inherited collection
' machinery which interfaces and concrete types it holds, and describes the AWD_PROGRAM_MASTER
' table as a schema of property descriptions. The constructors forward to the base class.
' InitializeClass sets the name and the list and item types. InitializeSchema builds the column,
' code and relationship metadata and registers it in Schemas. The typed members Item, Add, AddNew,
' CreateNew, Remove and Fill wrap base methods so callers work with IAwardProgramMaster, and Fill
' narrows loading to one program by resetting the shared Filter first.
Imports System.ComponentModel
Namespace AwardInfo
''' <summary>
''' Bindable and ListBindable mark the collection as usable as a data-binding list in designers, and
''' Serializable lets it take part in .NET runtime serialization together with the info/context
''' constructor below.
''' </summary>
<Serializable, Bindable(True), ListBindable(True), Description("A collection of Award Program Master objects")>
Public Class AwardProgramMasters
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AwardInfo.IAwardProgramMasters

#Region " Constructors "

    ''' <summary>
    ''' Lets the type be created through reflection without arguments, as Activator.CreateInstance
    ''' does; the base parameterless constructor runs implicitly.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit; both strings go to the base
    ''' unchanged, and the schema below limits each id to 8 characters with an uppercase rule.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a name and owning object to the base; because InitializeClass only overwrites an
    ''' empty Name, a name given here is kept if it is set before that method runs.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Has the signature the .NET serialization formatters call to rebuild an ISerializable object;
    ''' all restoring is left to the base constructor.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets identity and type metadata the rest of the class depends on; InitializeSchema reads
    ''' _ListInterface.FullName, so this method has to have run before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so an explicit name survives and the default equals the
        ' class name.
        If Me.Name.Length = 0 Then Me.Name = "AwardProgramMasters"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AwardInfo
        Me._ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramMasters)
        ' Concrete list and item classes are looked up from their interfaces at run time through
        ' App.GetAPITypeForInterface rather than named directly, so _ListType and _ItemType hold
        ' whatever classes that mapping returns.
        Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramMaster)
        Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region "Schema"

    ''' <summary>
    ''' Typed indexer over the base items that returns Nothing for an out-of-range index instead of
    ''' throwing: with three items, indexes 0 to 2 return items while -1 or 3 return Nothing.
    ''' DirectCast throws InvalidCastException if a stored item does not implement
    ''' IAwardProgramMaster.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramMaster Implements API.AwardInfo.IAwardProgramMasters.Item
        Get
            Return If(nIndex >= 0 And nIndex < Me.Items.Count, DirectCast(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardProgramMaster), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Loads the programs matching one AwardProgramId. Reset comes first so criteria left from an
    ''' earlier Fill or set by the caller do not combine with this one, and the parameterless Fill
    ''' then runs with only this criterion. Because Filter is shared state, any filter the caller
    ''' had built is gone after this call.
    ''' </summary>
    Public Overridable Overloads Sub Fill(AwardProgramId As Long) Implements API.AwardInfo.IAwardProgramMasters.Fill
        Me.Filter.Reset()
        ' The key matches the schema property name AwardProgramId rather than its column name
        ' AWD_PROGRAM_ID.
        Me.Filter.Add("AwardProgramId", AwardProgramId)
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the new item's index when the base appends at
    ''' the end: adding to a list of two items returns 2.
    ''' </summary>
    Public Overloads Function Add(Item As CALNENIX.API.AwardInfo.IAwardProgramMaster) As Integer Implements API.AwardInfo.IAwardProgramMasters.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew; CType throws InvalidCastException if the base returns an
    ''' object that does not implement IAwardProgramMaster.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramMaster Implements API.AwardInfo.IAwardProgramMasters.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.AwardInfo.IAwardProgramMaster)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and marks it new with IsNewObjectFlag; this method
    ''' itself makes no call to Add. The return converts IBusinessObject to IAwardProgramMaster
    ''' implicitly, so the created object must implement that interface or the conversion fails at
    ''' run time.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramMaster Implements API.AwardInfo.IAwardProgramMasters.CreateNew
        Dim NewItem As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew()
        NewItem.IsNewObjectFlag = True
        Return NewItem
    End Function

    Public Overloads Sub Remove(Item As CALNENIX.API.AwardInfo.IAwardProgramMaster) Implements API.AwardInfo.IAwardProgramMasters.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Describes each column and relationship of AWD_PROGRAM_MASTER as a PropertyInfo in one Schema
    ''' named by the list interface's full name. Each block creates a typed PropertyInfo, sets its
    ''' name, column, type and rules, and adds it to the local Schema; the collection sees none of
    ''' it until Schemas.Add at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Award Program Master"
        Schema.TableName = "AWD_PROGRAM_MASTER"
        Schema.UsePrimarySearchGroup = "False"
        Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        Dim PropInfo As CALNENIX.API.Core.PropertyInfo
        ' OrganizationId and OrganizationUnitId are both required, capped at 8 characters and
        ' uppercased; they are also the first two of the three fields paired with Details rows
        ' below.
        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 8
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        Schema.Add(PropInfo)

        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 8
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        Schema.Add(PropInfo)


        ' AwardProgramId is the key (KeyPosition 1), auto-numbered with the number generated up
        ' front, and read-only on update, so a saved program keeps its id. The range 0 to
        ' 999999999999 allows up to twelve digits, far inside the Int64 limit.
        PropInfo = New CALNENIX.API.Core.LongValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo)
            .Name = "AwardProgramId"
            .ColumnName = "AWD_PROGRAM_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Award Program Id"
            .Description = "Award Program Id"
            .IsValueType = True
            DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo).IsAutoNumbered = True
            DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo).IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo).KeyPosition = 1
            DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo).MinValue = 0
            DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo).MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(PropInfo)

        ' The program name is required and capped at 255 characters; unlike the id and code
        ' fields, it has no capitalization rule.
        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "AwardsProgramName"
            .ColumnName = "AWARDS_PROGRAM_NAME"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Program Name"
            .Description = "Awards Program Name"
            .IsValueType = True
            .IsRequired = True
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 255
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(PropInfo)


        ' ActiveFlag and WebEnabledFlag both default to True, so a new program starts active and
        ' web-enabled unless set otherwise; neither is marked required.
        PropInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.BooleanValuePropertyInfo)
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Active"
            .Description = "Active"
            .IsValueType = True
            DirectCast(PropInfo, CALNENIX.API.Core.BooleanValuePropertyInfo).DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        Schema.Add(PropInfo)

        PropInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.BooleanValuePropertyInfo)
            .Name = "WebEnabledFlag"
            .ColumnName = "WEB_ENABLED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Web Enabled"
            .Description = "Web Enabled"
            .IsValueType = True
            DirectCast(PropInfo, CALNENIX.API.Core.BooleanValuePropertyInfo).DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        Schema.Add(PropInfo)

        ' The two web descriptions are optional and differ in their length limits: 2000 characters
        ' for the short text and 4000 for the long.
        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "WebShortDescription"
            .ColumnName = "WEB_SHORT_DESCR"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Web Short Description"
            .Description = "Web Short Description"
            .IsValueType = True
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "COMMENTS_LONG"
        End With
        Schema.Add(PropInfo)

        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "WebLongDescription"
            .ColumnName = "WEB_LONG_DESCR"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Web Long Description"
            .Description = "Web Long Description"
            .IsValueType = True
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 4000
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "LONG_MESSAGE_TEXT"
        End With
        Schema.Add(PropInfo)


        ' ResourceId is optional, shares the 0 to 999999999999 range of AwardProgramId, and is the
        ' link field for the ResourceInfo relationship below.
        PropInfo = New CALNENIX.API.Core.LongValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo)
            .Name = "ResourceId"
            .ColumnName = "RESOURCE_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Resource Id"
            .Description = "Resource Id"
            .IsValueType = True
            DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo).MinValue = 0
            DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo).MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(PropInfo)

        ' Audit columns
        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        ' Of the audit columns, only the added pair (AddedBy, AddedOn) is required; ChangedBy and
        ' ChangedOn are optional. Both user id fields are capped at 20 characters and uppercased.
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 20
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        Schema.Add(PropInfo)

        PropInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' DateTime.Today.Date is evaluated when this schema is built, not when an item is
            ' created, so the default is that day's date at midnight; a schema kept past midnight
            ' still supplies the earlier date.
            DirectCast(PropInfo, CALNENIX.API.Core.DateValuePropertyInfo).DefaultValue = System.DateTime.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        Schema.Add(PropInfo)

        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 20
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        Schema.Add(PropInfo)

        PropInfo = New CALNENIX.API.Core.DateValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        Schema.Add(PropInfo)

        ' ConcurrencyId is required and defaults to 0 when no value is set.
        PropInfo = New CALNENIX.API.Core.LongValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            DirectCast(PropInfo, CALNENIX.API.Core.LongValuePropertyInfo).DefaultValue = 0
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(PropInfo)

        ' AwardsProgramCode is required, uppercased, capped at 24 characters and, like
        ' AwardProgramId, read-only on update, so the code cannot be changed through an update
        ' once the program is stored.
        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "AwardsProgramCode"
            .ColumnName = "AWARDS_PROGRAM_CODE"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Awards Program Code"
            .Description = ""
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 24
            DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CODE_CODE"
        End With
        Schema.Add(PropInfo)

        ' A code property rather than a plain string: its value type is AppCode, and the Type and
        ' Subsystem parameters restrict it to AWARD_PROGRAM_TYPE in AWD.
        PropInfo = New CALNENIX.API.Core.CodePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.CodePropertyInfo)
            .Name = "AwardProgramTypeCode"
            .ColumnName = "AWARD_PROGRAM_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(Core.AppCode)
            .Caption = "Program Type"
            .Description = "Award Program Type"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New Core.CodeParameter("Type", "AWARD_PROGRAM_TYPE", False))
            .Parameters.Add(New Core.CodeParameter("Subsystem", "AWD", False))
        End With
        Schema.Add(PropInfo)

        ' Details links to IAwardPrograms rows through the three-part key OrganizationId,
        ' OrganizationUnitId and AwardProgramId, each paired with the same-named property and
        ' flagged ValuePropogationFlags.Create. MinOccurs 0 allows a program with no detail rows.
        PropInfo = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "Details"
            .Type = GetType(CALNENIX.API.AwardInfo.IAwardPrograms)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Details"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardPrograms)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Create))
            .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Create))
            .Relationship.Add(New Core.RelationshipPair("AwardProgramId", "AwardProgramId", True, Enumerations.ValuePropogationFlags.Create))
            ' The program owns its details: they are saved with it.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        Schema.Add(PropInfo)

        ' ResourceInfo is a one-to-one link on ResourceId with at most one related resource and
        ' none required; its pair is flagged ValuePropogationFlags.None, unlike the Create flag on
        ' the Details pairs.
        PropInfo = New CALNENIX.API.Core.ListPropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.ListPropertyInfo)
            .Name = "ResourceInfo"
            .Type = GetType(API.ApplicationInfo.IApplicationResource)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Resource Info"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationResources)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New Core.RelationshipPair("ResourceId", "ResourceId", True, Enumerations.ValuePropogationFlags.None))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        Schema.Add(PropInfo)

        ' ***************************************************************************************************
        ' *                                 intrinsic values - do not persist
        ' ***************************************************************************************************

        PropInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
        ' IgnoreDetailsValidation, FullLocalPath and ImageResizeCode get no ColumnName, unlike
        ' every value and code property above, so none maps to a column of AWD_PROGRAM_MASTER;
        ' IgnoreDetailsValidation defaults to False.
        With DirectCast(PropInfo, CALNENIX.API.Core.BooleanValuePropertyInfo)
            .Name = "IgnoreDetailsValidation"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Ignore Details Validation"
            .Description = "Set it to True, if you want to ignore validation for details should exist"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            DirectCast(PropInfo, CALNENIX.API.Core.BooleanValuePropertyInfo).DefaultValue = False
        End With
        Schema.Add(PropInfo)

        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "FullLocalPath"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Full Local Path"
            .Description = "Full Local Path"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        Schema.Add(PropInfo)

        PropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
        With DirectCast(PropInfo, CALNENIX.API.Core.StringValuePropertyInfo)
            .Name = "ImageResizeCode"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Image Resize Code"
            .Description = "Image Resize Code"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        Schema.Add(PropInfo)


        ' Registering happens only after every property is added, so the schema is complete by the
        ' time the collection holds it.
        Me.Schemas.Add(Schema)
    End Sub

#End Region

#Region "PropertyDescriptors"

    ''' <summary>
    ''' Shared, so binding descriptors are available without an instance. It resolves the concrete
    ''' item type and looks for a public static PropertyDescriptors method on it or, through
    ''' FlattenHierarchy, on its base classes; that method's result is used when found, and
    ''' otherwise the descriptors TypeDescriptor reflects from the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim ObjType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgramMaster))
        ' GetMethod by name alone throws AmbiguousMatchException if more than one public static
        ' method named PropertyDescriptors matches.
        Dim methodInfo As System.Reflection.MethodInfo = ObjType.GetMethod("PropertyDescriptors",
                Reflection.BindingFlags.Static _
                Or Reflection.BindingFlags.Public _
                Or Reflection.BindingFlags.FlattenHierarchy)

        If methodInfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(ObjType)
        Else
            ' Invoke passes no target and no arguments, so the found method must take no
            ' parameters and return a PropertyDescriptorCollection for the CType to succeed.
            Return CType(
                methodInfo.Invoke(Nothing, Nothing),
                System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
End Namespace
