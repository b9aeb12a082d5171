' Holds marketing prospect activities as a bindable, serializable collection, and declares in a
' schema how each item maps to the MKT_PROSPECT_ACTIVITY table: its columns, its key, its defaults
' and its lookup codes. Loading, storage and removal are passed on to BusinessObjectCollection,
' and the typed members here cast items to or from IMarketingProspectActivity around those base
' calls. InitializeClass records the list and item interfaces and resolves them to concrete types
' through [Global].App. InitializeSchema reads _ListInterface to name the schema, so the class
' setup has to run before the schema setup. The shared PropertyDescriptors describes item
' properties for binding code without needing an instance.
Option Strict On
Option Explicit On

#Region " Imports "

Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.Core.Helpers

#End Region

Namespace MarketingInfo

''' <summary>
''' The ComponentModel ListBindable and Bindable attributes let designers and binding frameworks
''' treat this collection as a list data source, and Serializable allows it to be serialized through
''' the constructor that takes SerializationInfo.
''' </summary>
<ListBindable(True), Bindable(True)>
<Serializable()>
<Description("A collection of Marketing Prospect Activity objects")>
Public Class MarketingProspectActivities
Inherits BusinessObjectCollection
Implements IMarketingProspectActivities

#Region " Constructors "

    ''' <summary>
    ''' Every constructor only forwards its arguments to BusinessObjectCollection, so any setup
    ''' beyond that comes from the base class and from the overrides below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the collection scoped to an organisation and an organisation unit given as strings.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named collection attached to a parent business object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: it rebuilds the collection from serialized state through the
    ''' matching base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " InitializeClass "

    ''' <summary>
    ''' Sets the identity that the base class and InitializeSchema depend on: the default name, the
    ''' namespace and the interface-to-type mapping for both the list and its items.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name that is already set, for example one passed to the constructor that takes Name,
        ' is kept; only an empty name is replaced by the class default.
        If Name.Length = 0 Then
            Name = "MarketingProspectActivities"
        End If
        CALNENIXNamespace = NamespaceEnum.MarketingInfo
        _ListInterface = GetType(IMarketingProspectActivities)
        ' The concrete list type is looked up from the interface at run time instead of being
        ' hard-coded, so whatever [Global].App registers for IMarketingProspectActivities is the
        ' type used.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IMarketingProspectActivity)
        ' The item type is resolved the same way, so new items are whatever concrete type
        ' [Global].App registers for IMarketingProspectActivity.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Default Item Property "

    ''' <summary>
    ''' Typed indexer: an index outside 0 to Items.Count - 1 returns Nothing rather than raising an
    ''' error. With 3 items, indexes 0 to 2 return items, while -1 and 3 both return Nothing, so
    ''' callers must check for Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IMarketingProspectActivity Implements IMarketingProspectActivities.Item
        Get
            ' And evaluates both comparisons every time; the result is True only when the index is
            ' non-negative and also below the count.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), IMarketingProspectActivity)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Fill "

    ''' <summary>
    ''' Loads the activities that match a single activity ID by replacing the whole filter and then
    ''' running the general parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProspectActivityId As Int64)
        ' Any earlier filter criteria are cleared first, so only the ID condition applies; without
        ' the reset, older criteria would still be combined with the new one.
        Filter.Reset()
        ' The criterion is keyed by the schema property name ProspectActivityId, not by the column
        ' name, and the Int64 is turned into its string form, so 42 becomes "42".
        Filter.Add("ProspectActivityId", CStr(ProspectActivityId))
        Fill()
    End Sub

#End Region

#Region " Add "

    ''' <summary>
    ''' Adds an existing item through the base collection and returns an index computed from the
    ''' count afterwards.
    ''' </summary>
    Public Function Add(ByVal Item As IMarketingProspectActivity) As Integer Implements IMarketingProspectActivities.Add
        MyBase.Add(Item)
        ' Count is read after the base Add, so if the base appends to the end, the result is the
        ' new item's position; with 2 items already present, the call returns 2.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows hides the untyped base AddNew for callers that use this class, and returns the base
    ''' result cast to the item interface; DirectCast throws if the created object does not
    ''' implement IMarketingProspectActivity.
    ''' </summary>
    Public Shadows Function AddNew() As IMarketingProspectActivity Implements IMarketingProspectActivities.AddNew
        Return DirectCast(MyBase.AddNew(), IMarketingProspectActivity)
    End Function

#End Region

#Region " CreateNew "

    ''' <summary>
    ''' Builds an item through BaseCreateNew and marks it as new before returning it typed, so code
    ''' that checks IsNewObjectFlag treats it as not yet saved.
    ''' </summary>
    Public Function CreateNew() As IMarketingProspectActivity Implements IMarketingProspectActivities.CreateNew
        Dim Item As IBusinessObject = BaseCreateNew()
        ' The flag is set here explicitly on the returned object, and it is the only change this
        ' method makes to the item.
        Item.IsNewObjectFlag = True
        Return DirectCast(Item, IMarketingProspectActivity)
    End Function

#End Region

#Region " Remove "

    ''' <summary>
    ''' Typed removal that passes the item straight to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IMarketingProspectActivity) Implements IMarketingProspectActivities.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema Initialization "

    ''' <summary>
    ''' Builds the schema that maps each item property to a column, and registers it on the
    ''' collection. The schema is named after the list interface's full name, so _ListInterface must
    ''' already be set by InitializeClass, or reading FullName fails with a null reference.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema = New Schema
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Marketing Prospect Activity"
        Schema.TableName = "MKT_PROSPECT_ACTIVITY"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " Property Definitions "
        ' The key property: KeyPosition 1 makes it the first key part. It is auto-numbered, its
        ' number is flagged to be generated up front, and its range is set to twelve nines on
        ' either side of zero.
        Dim ProspectActivityIdPI As New LongValuePropertyInfo With {.Name = "ProspectActivityId", _
                                   .ColumnName = "PROSPECT_ACTIVITY_ID", _
                                   .Type = GetType(Long), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Activity ID", _
                                   .Description = "This value property displays the prospect activity ID.", _
                                   .IsValueType = True, _
                                   .IsAutoNumbered = True, _
                                   .IsNumberGeneratedUpfront = True, _
                                   .IsRequired = True, _
                                   .KeyPosition = 1, _
                                   .MinValue = -999999999999, _
                                   .MaxValue = 999999999999, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "NUMERIC_ID"}
        Schema.Add(ProspectActivityIdPI)

        ' Required prospect reference set to uppercase, with left padding using the character 0
        ' and an empty prefix. Its MaxLength is read from the runtime parameters each time the
        ' schema is built, so it follows the configured customer ID length rather than a fixed
        ' number.
        Dim ProspectIdPI As New StringValuePropertyInfo With {.Name = "ProspectId", _
                                   .ColumnName = "PROSPECT_ID", _
                                   .Type = GetType(String), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Prospect ID", _
                                   .Description = "This value property displays the prospect ID.", _
                                   .IsValueType = True, _
                                   .IsRequired = True, _
                                   .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength, _
                                   .Capitalization = CapitalizationRuleEnum.Uppercase, _
                                   .PaddingDirection = StringPaddingDirectionEnum.Left, _
                                   .PaddingCharacter = "0"c, _
                                   .PaddingPrefix = String.Empty, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "CUSTOMER_ID"}
        Schema.Add(ProspectIdPI)

        ' The default is the server date with its time part removed. It is taken once, when
        ' InitializeSchema runs, so a schema built before midnight keeps that day's date as its
        ' default.
        Dim ActivityDatePI As New DateValuePropertyInfo With {.Name = "ActivityDate", _
                                    .ColumnName = "ACTIVITY_DATE", _
                                    .Type = GetType(Date), _
                                    .PropertyType = PropertyTypeEnum.ValueProperty, _
                                    .Caption = "Activity Date", _
                                    .Description = "This value property displays the activity date.", _
                                    .IsValueType = True, _
                                    .IsRequired = True, _
                                    .DefaultValue = [Global].App.ServerDateTime.Date, _
                                    .AccessModifier = AccessModifiers.Public, _
                                    .TypeRef = "datetime"}
        Schema.Add(ActivityDatePI)

        ' Free-text fields ActivityText, Topic, KeyCode and AttachedFile all allow up to 8000
        ' characters and are optional.
        Dim ActivityTextPI As New StringValuePropertyInfo With {.Name = "ActivityText", _
                                   .ColumnName = "ACTIVITY_TEXT", _
                                   .Type = GetType(String), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Activity Text", _
                                   .Description = "This value property displays the activity text.", _
                                   .IsValueType = True, _
                                   .MaxLength = 8000, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "varchar"}
        Schema.Add(ActivityTextPI)

        ' Topic is a plain string whose default is the literal MARKETING; it is separate from the
        ' SubTopic code property further down, which also defaults to MARKETING.
        Dim TopicPI As New StringValuePropertyInfo With {.Name = "Topic", _
                                   .ColumnName = "TOPIC", _
                                   .Type = GetType(String), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Topic", _
                                   .Description = "This value property displays the text.", _
                                   .IsValueType = True, _
                                   .DefaultValue = "MARKETING", _
                                   .MaxLength = 8000, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "varchar"}
        Schema.Add(TopicPI)

        Dim FollowupDatePI As New DateValuePropertyInfo With {.Name = "FollowupDate", _
                                    .ColumnName = "FOLLOWUP_DATE", _
                                    .Type = GetType(Date), _
                                    .PropertyType = PropertyTypeEnum.ValueProperty, _
                                    .Caption = "Follow-up", _
                                    .Description = "This value property displays the date of the follow-up contact.", _
                                    .IsValueType = True, _
                                    .AccessModifier = AccessModifiers.Public, _
                                    .TypeRef = "datetime"}
        Schema.Add(FollowupDatePI)

        Dim KeyCodePI As New StringValuePropertyInfo With {.Name = "KeyCode", _
                                   .ColumnName = "KEY_CODE", _
                                   .Type = GetType(String), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Key Code", _
                                   .Description = "This value property displays the key code.", _
                                   .IsValueType = True, _
                                   .MaxLength = 8000, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "varchar"}
        Schema.Add(KeyCodePI)

        ' Resolved defaults to True, so a new activity starts out resolved unless it is changed.
        Dim ResolvedFlagPI As New BooleanValuePropertyInfo With {.Name = "ResolvedFlag", _
                                   .ColumnName = "RESOLVED_FLAG", _
                                   .Type = GetType(Boolean), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Resolved", _
                                   .Description = "This value property allows for the setting of the Resolved flag.", _
                                   .IsValueType = True, _
                                   .DefaultValue = True, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "YES_NO"}
        Schema.Add(ResolvedFlagPI)

        Dim AttachedFilePI As New StringValuePropertyInfo With {.Name = "AttachedFile", _
                                   .ColumnName = "ATTACHED_FILE", _
                                   .Type = GetType(String), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Attached File", _
                                   .Description = "This value property displays the attached file.", _
                                   .IsValueType = True, _
                                   .MaxLength = 8000, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "varchar"}
        Schema.Add(AttachedFilePI)

        ' Priority is a decimal with default 99999 and a range of eighteen nines on either side of
        ' zero, wider than the twelve-digit range used for the Long properties.
        Dim PriorityPI As New DecimalValuePropertyInfo With {.Name = "Priority", _
                                   .ColumnName = "PRIORITY", _
                                   .Type = GetType(Decimal), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Priority", _
                                   .Description = "This value property displays the priority of the contact.", _
                                   .IsValueType = True, _
                                   .DefaultValue = 99999, _
                                   .MinValue = -999999999999999999D, _
                                   .MaxValue = 999999999999999999D, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "numeric"}
        Schema.Add(PriorityPI)

        ' Audit user fields map to the ADDOPER and MODOPER columns, are uppercased, and are
        ' limited to 20 characters.
        Dim AddedByPI As New StringValuePropertyInfo With {.Name = "AddedBy", _
                                   .ColumnName = "ADDOPER", _
                                   .Type = GetType(String), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Added by", _
                                   .Description = "This value property displays the name of the person who added the record.", _
                                   .IsValueType = True, _
                                   .MaxLength = 20, _
                                   .Capitalization = CapitalizationRuleEnum.Uppercase, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "USER_ID"}
        Schema.Add(AddedByPI)

        ' Audit dates AddedOn and ChangedOn have no default and are not required.
        Dim AddedOnPI As New DateValuePropertyInfo With {.Name = "AddedOn", _
                                    .ColumnName = "ADDDATE", _
                                    .Type = GetType(Date), _
                                    .PropertyType = PropertyTypeEnum.ValueProperty, _
                                    .Caption = "Added on", _
                                    .Description = "This value property displays the date the record was added.", _
                                    .IsValueType = True, _
                                    .AccessModifier = AccessModifiers.Public, _
                                    .TypeRef = "datetime"}
        Schema.Add(AddedOnPI)

        Dim ChangedByPI As New StringValuePropertyInfo With {.Name = "ChangedBy", _
                                   .ColumnName = "MODOPER", _
                                   .Type = GetType(String), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Modified by", _
                                   .Description = "This value property displays the name of the person who last modified the record.", _
                                   .IsValueType = True, _
                                   .MaxLength = 20, _
                                   .Capitalization = CapitalizationRuleEnum.Uppercase, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "USER_ID"}
        Schema.Add(ChangedByPI)

        Dim ChangedOnPI As New DateValuePropertyInfo With {.Name = "ChangedOn", _
                                    .ColumnName = "MODDATE", _
                                    .Type = GetType(Date), _
                                    .PropertyType = PropertyTypeEnum.ValueProperty, _
                                    .Caption = "Modified on", _
                                    .Description = "This value property displays the date the record was last modified.", _
                                    .IsValueType = True, _
                                    .AccessModifier = AccessModifiers.Public, _
                                    .TypeRef = "datetime"}
        Schema.Add(ChangedOnPI)

        ' Concurrency value uses the same twelve-digit range as the key, but it is neither
        ' required nor auto-numbered.
        Dim ConcurrencyIdPI As New LongValuePropertyInfo With {.Name = "ConcurrencyId", _
                                   .ColumnName = "CONCURRENCY_ID", _
                                   .Type = GetType(Long), _
                                   .PropertyType = PropertyTypeEnum.ValueProperty, _
                                   .Caption = "Concurrency ID", _
                                   .Description = "This value property displays the concurrency ID.", _
                                   .IsValueType = True, _
                                   .MinValue = -999999999999, _
                                   .MaxValue = 999999999999, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .TypeRef = "CONCURRENCY_ID"}
        Schema.Add(ConcurrencyIdPI)


        ' Code property typed as AppSubsystem. It is required and defaults to the code MKT.
        Dim SubsystemPI As New CodePropertyInfo With {.Name = "Subsystem", _
                                   .ColumnName = "SUBSYSTEM", _
                                   .IsValueType = True, _
                                   .PropertyType = PropertyTypeEnum.CodeProperty, _
                                   .Type = GetType(AppSubsystem), _
                                   .Caption = "Subsystem", _
                                   .Description = "Subsystem", _
                                   .IsRequired = True, _
                                   .AccessModifier = AccessModifiers.Public, _
                                   .DefaultValue = "MKT"}
        Schema.Add(SubsystemPI)

        ' Required activity type code. Its Parameters narrow the code lookup, and the default is
        ' assigned after the initializer, so it is in place before the property is added to the
        ' schema.
        Dim ActivityCodePI As New CodePropertyInfo With {.Name = "ActivityCode", _
                                   .ColumnName = "ACTIVITY_CODE", _
                                   .IsValueType = True, _
                                   .PropertyType = PropertyTypeEnum.CodeProperty, _
                                   .Type = GetType(AppCode), _
                                   .Caption = "Activity Type", _
                                   .Description = "Activity Code", _
                                   .IsRequired = True, _
                                   .AccessModifier = AccessModifiers.Public}
        ActivityCodePI.Parameters.Add(New CodeParameter("Type", "ACTIVITY", False))
        ' This lookup parameter names the CUS subsystem, while the Subsystem property above
        ' defaults to MKT, so activity codes are filtered by CUS no matter what the record's own
        ' subsystem is.
        ActivityCodePI.Parameters.Add(New CodeParameter("SUBSYSTEM", "CUS", False))
        ActivityCodePI.DefaultValue = "COMMUNICATION"
        Schema.Add(ActivityCodePI)

        ' Optional sub-activity code, filtered only by the ACTIVITY_SUB type, with no subsystem
        ' parameter and no default.
        Dim ActivitySubCodePI As New CodePropertyInfo With {.Name = "ActivitySubCode", _
                                   .ColumnName = "ACTIVITY_SUB_CODE", _
                                   .IsValueType = True, _
                                   .PropertyType = PropertyTypeEnum.CodeProperty, _
                                   .Type = GetType(AppCode), _
                                   .Caption = "Sub-Activity", _
                                   .Description = "Sub-Activity", _
                                   .AccessModifier = AccessModifiers.Public}
        ActivitySubCodePI.Parameters.Add(New CodeParameter("Type", "ACTIVITY_SUB", False))
        Schema.Add(ActivitySubCodePI)


        ' Optional sub-topic code filtered by type SUB_TOPIC, with MARKETING as its default.
        Dim SubTopicPI As New CodePropertyInfo With {.Name = "SubTopic", _
                                   .ColumnName = "SUB_TOPIC", _
                                   .IsValueType = True, _
                                   .PropertyType = PropertyTypeEnum.CodeProperty, _
                                   .Type = GetType(AppCode), _
                                   .Caption = "Sub Topic", _
                                   .Description = "Sub Topic", _
                                   .AccessModifier = AccessModifiers.Public}
        SubTopicPI.Parameters.Add(New CodeParameter("Type", "SUB_TOPIC", False))
        SubTopicPI.DefaultValue = "MARKETING"
        Schema.Add(SubTopicPI)

        ' Optional list code filtered by type LIST, with no default.
        Dim ListCodePI As New CodePropertyInfo With {.Name = "ListCode", _
                                   .ColumnName = "LIST_CODE", _
                                   .IsValueType = True, _
                                   .PropertyType = PropertyTypeEnum.CodeProperty, _
                                   .Type = GetType(AppCode), _
                                   .Caption = "List Code", _
                                   .Description = "List Code", _
                                   .AccessModifier = AccessModifiers.Public}
        ListCodePI.Parameters.Add(New CodeParameter("Type", "LIST", False))
        Schema.Add(ListCodePI)

#End Region

    ' The schema takes effect only once it is added to Schemas; every property defined above must
    ' be added before this line.
    Schemas.Add(Schema)
    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Gives binding code the property descriptors for the item type without needing an instance.
    ''' If the resolved item type exposes a public shared PropertyDescriptors method, directly or
    ''' inherited, that method supplies the result; otherwise the standard TypeDescriptor properties
    ''' of the type are returned.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(IMarketingProspectActivity))
        ' FlattenHierarchy together with Static lets the lookup find a shared method declared on a
        ' base class of the item type. A lookup by name alone throws AmbiguousMatchException if
        ' more than one public shared overload with that name exists.
        Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", _
            Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            Return TypeDescriptor.GetProperties(t)
        Else
            ' The method is invoked with no target and no arguments, and CType throws if it
            ' returns something that is not a PropertyDescriptorCollection.
            Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

End Namespace
