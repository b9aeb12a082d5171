' Defines a typed collection of application event control base records, stored in the
' APP_EVENT_CONTROL_BASE table and keyed by Subsystem plus EventCode. InitializeClass resolves the
' list and item interfaces to concrete API types through Global.App, so the objects actually
' created may be of a type other than this class. InitializeSchema describes every column, the
' composite key and a parent-to-child link to IApplicationEventControls, and adds that schema to
' the base class's Schemas. Fill(Subsystem, EventCode) rebuilds the shared Filter and then loads
' through the base Fill. The remaining members wrap base collection calls with casts between
' IBusinessObject and the item interface.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Utility
Imports CALNENIX.Data
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Utility


Namespace ApplicationInfo

  ''' <summary>
  ''' Serializable works together with the SerializationInfo constructor below, which hands
  ''' restoration to the base collection. Bindable and ListBindable mark the collection as usable as
  ''' a data-binding source.
  ''' </summary>
  <System.Serializable()> _
  <Bindable(True)> _
  <ListBindable(True)> _
  <Description("A collection of ApplicationEventControlBase objects.")> _
  Public Class ApplicationEventControlBases

    Inherits BusinessObjectCollection
    Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBases

    '**************************************************
    '*** Constructors
    '**************************************************
#Region "Constructors"

    ''' <summary>
    ''' The body is empty, so all setup comes from the implicit base parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base. This class
    ''' does not store them itself.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a name and an owning business object to the base. This is the form used when the
    ''' collection hangs under a parent object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. The base rebuilds the collection's state from the serialized
    ''' data, and this class adds nothing of its own.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region '  Constructors

    '**************************************************************
    '*** InitializeClass
    '**************************************************************
#Region "InitializeClass"

    ''' <summary>
    ''' Sets the identity and type information the base needs for this collection. A non-empty Name
    ''' that is already set is kept, and only an empty one is replaced with the default.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then
        Name = "ApplicationEventControlBases"
      End If
      CALNENIXNamespace = NamespaceEnum.ApplicationInfo

      ' The interface types are fixed here, but the concrete list and item types come from the
      ' Global.App mapping at run time. Changing that mapping changes what gets created without
      ' touching this file.
      _ListInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBases)
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region '  InitializeClass

    '**************************************************
    '*** Collection Specific
    '**************************************************
#Region "Collection Specific"

    ''' <summary>
    ''' Shadows the base indexer to return the item interface. An index outside 0 to Count-1 gives
    ''' Nothing instead of an exception: with 3 items, indexes -1 and 3 both return Nothing, while 2
    ''' returns the last item.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase)
        End If
        Return Nothing
      End Get
    End Property
    ''' <summary>
    ''' Reset comes first so criteria from an earlier fill are not carried into this one. The two
    ''' criteria match the schema's key positions 1 and 2, so one call selects by the full composite
    ''' key. The parameterless Fill then runs with this filter in place.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal EventCode As String) Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBases.Fill
      Filter.Reset()
      Filter.Add("Subsystem", Subsystem)
      Filter.Add("EventCode", EventCode)
      Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base and reports the index as Count - 1, the last position. For example,
    ''' with 2 items already present Count becomes 3 and 2 is returned.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase) As Integer Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBases.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew so callers get the item interface without a cast of their own. The
    ''' object is created by the base.
    ''' </summary>
    Public Shadows Function AddNew() As Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBases.AddNew
      Return CType(MyBase.AddNew(), Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase)
    End Function

    ''' <summary>
    ''' Uses BaseCreateNew and then sets IsNewObjectFlag on the result before returning it. This
    ''' marks the object as new, distinct from one loaded by Fill.
    ''' </summary>
    Public Function CreateNew() As Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBases.CreateNew
      Dim oBusObj As IBusinessObject = MyBase.BaseCreateNew()
      oBusObj.IsNewObjectFlag = True
      Return CType(oBusObj, Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase)
    End Function

    ''' <summary>
    ''' Removal is by object reference through the base, after casting the item to IBusinessObject.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase) Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBases.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region '  Collection Specific

    '**************************************************************
    '*** Schema
    '**************************************************************
#Region "Schema"

    ''' <summary>
    ''' Builds a single schema named after the list interface's full name and mapped to one table.
    ''' Properties are added in this order, each an info object set up in a With block and then
    ''' added, and the finished schema is registered at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema = New Schema
      Dim oProp As Core.PropertyInfo
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Application Event Control Base"
      oSchema.TableName = "APP_EVENT_CONTROL_BASE"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Subsystem"
        .Description = "This value property displays the subsystem."
        .IsValueType = True
        .IsRequired = True
        ' Key position 1 here and key position 2 on EventCode form the composite key. The same two
        ' fields are filtered on in Fill and copied in the child relationship.
        .KeyPosition = 1
        .MaxLength = 4
        ' Values are held uppercase, with a limit of 4 characters.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(oProp)
      oProp = New BooleanValuePropertyInfo()
      With CType(oProp, BooleanValuePropertyInfo)
        .Name = "SendEmailFlag"
        .ColumnName = "SEND_EMAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Send Email"
        .Description = "This value property allows for the setting of the Send Email flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "EmailFromAddress"
        .ColumnName = "EMAIL_FROM_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "From"
        .Description = "This value property displays the email sender's address."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "EMAIL_ADDRESS"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "EmailSubject"
        .ColumnName = "EMAIL_SUBJECT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Subject"
        .Description = "This value property displays the email's subject."
        .IsValueType = True
        ' Subject and body limits (200 and 2000) are repeated for the internal email fields
        ' further down.
        .MaxLength = 200
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "EMAIL_SUBJECT"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "EmailBody"
        .ColumnName = "EMAIL_BODY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Body"
        .Description = "This value property displays the email's body."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COMMENTS_LONG"
      End With
      oSchema.Add(oProp)
      oProp = New BooleanValuePropertyInfo()
      With CType(oProp, BooleanValuePropertyInfo)
        .Name = "InternalOnlyFlag"
        .ColumnName = "INTERNAL_ONLY_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Internal Only"
        .Description = "This value property allows for the setting of the Internal Only flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "InternalEmailSubject"
        .ColumnName = "INTERNAL_EMAIL_SUBJECT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Subject"
        .Description = "This value property displays the internal email's subject."
        .IsValueType = True
        .MaxLength = 200
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "EMAIL_SUBJECT"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "InternalEmailBody"
        .ColumnName = "INTERNAL_EMAIL_BODY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Body"
        .Description = "This value property displays the internal email's body."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COMMENTS_LONG"
      End With
      oSchema.Add(oProp)
      oProp = New BooleanValuePropertyInfo()
      With CType(oProp, BooleanValuePropertyInfo)
        .Name = "CreateActivityFlag"
        .ColumnName = "CREATE_ACTIVITY_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Create Activity"
        .Description = "This value property allows for the setting of the Create Activity flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "ActivityText"
        .ColumnName = "ACTIVITY_TEXT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Activity Text"
        .Description = "This value property displays the activity text."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COMMENTS_LONG"
      End With
      oSchema.Add(oProp)
      oProp = New BooleanValuePropertyInfo()
      With CType(oProp, BooleanValuePropertyInfo)
        .Name = "CreateContactTrackingFlag"
        .ColumnName = "CREATE_CONTACT_TRACKING_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Create Contact Tracking"
        .Description = "This value property allows for the setting of the Create Contact Tracking flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oProp)
      oProp = New IntegerValuePropertyInfo()
      With CType(oProp, IntegerValuePropertyInfo)
        .Name = "FollowupDays"
        .ColumnName = "FOLLOWUP_DAYS"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Follow-up Days"
        .Description = "This value property displays the amount of follow-up days."
        .IsValueType = True
        ' The range runs from -99 to 99, so negative follow-up day counts are allowed by the
        ' schema.
        .MinValue = -99
        .MaxValue = 99
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "StaffUserId"
        .ColumnName = "STAFF_USER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Staff Assigned"
        .Description = "This value property displays the staff assigned's user ID."
        .IsValueType = True
        ' Shares the USER_ID type reference, the 20-character limit and uppercase rule with the
        ' AddedBy and ChangedBy audit columns.
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oProp)
      oProp = New BooleanValuePropertyInfo()
      With CType(oProp, BooleanValuePropertyInfo)
        .Name = "DetailDisplayFlag"
        .ColumnName = "DETAIL_DISPLAY_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Display Detail"
        .Description = "This value property allows for the setting of the Detail Display flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        ' AddedBy, AddedOn, ChangedBy and ChangedOn map to the ADDOPER/ADDDATE/MODOPER/MODDATE
        ' columns. Of these four, only AddedBy is marked required.
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oProp)
      oProp = New DateValuePropertyInfo()
      With CType(oProp, DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oProp)
      oProp = New StringValuePropertyInfo()
      With CType(oProp, StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oProp)
      oProp = New DateValuePropertyInfo()
      With CType(oProp, DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oProp)
      oProp = New LongValuePropertyInfo()
      With CType(oProp, LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' Bounded from 0 to 999999999999, twelve nines, which fits well within a Long.
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oProp)
      ' EventCode is a code property holding an AppCode rather than a plain string. Its parameters
      ' tie lookups to subsystem "APP" and type "EVENT", and it is the second key part.
      oProp = New CodePropertyInfo()
      With CType(oProp, CodePropertyInfo)
        .Name = "EventCode"
        .ColumnName = "EVENT_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(Global.CALNENIX.API.Core.AppCode)
        .Caption = "Event"
        .Description = "This code property displays the Event code."
        .KeyPosition = 2
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New Core.CodeParameter("Subsystem", "APP", False))
        .Parameters.Add(New Core.CodeParameter("Type", "EVENT", False))
      End With
      oSchema.Add(oProp)
      ' CallTopicCode is looked up the same way with type "CALL_TOPIC". Unlike EventCode it is
      ' neither required nor part of the key.
      oProp = New CodePropertyInfo()
      With CType(oProp, CodePropertyInfo)
        .Name = "CallTopicCode"
        .ColumnName = "CALL_TOPIC_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(Global.CALNENIX.API.Core.AppCode)
        .Caption = "Call Topic"
        .Description = "This code property displays the Call Topic code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New Core.CodeParameter("Subsystem", "APP", False))
        .Parameters.Add(New Core.CodeParameter("Type", "CALL_TOPIC", False))
      End With
      oSchema.Add(oProp)
      ' Declares the child collection of IApplicationEventControls. It carries no column and is
      ' not a value type, and its caption is left empty.
      oProp = New ListPropertyInfo()
      With CType(oProp, ListPropertyInfo)
        .Name = "ApplicationEventControls"
        .Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventControls)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the application event controls."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventControls)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Each pair matches a field on this record to the same-named field on the child records.
        ' Together the two pairs join children on the full Subsystem plus EventCode key.
        .Relationship.Add(New Core.RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.Default))
        .Relationship.Add(New Core.RelationshipPair("EventCode", "EventCode", True, ValuePropogationFlags.Default))
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentToChild
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oProp)
      ' The schema is registered only after every property has been added.
      Schemas.Add(oSchema)
    End Sub

#End Region '  Schema

    '**************************************************************
    '*** Generated Utilities
    '**************************************************************
#Region "Generated Utilities"

    ''' <summary>
    ''' Returns the property descriptors for the item type that Global.App maps the item interface
    ''' to. It looks for a public static PropertyDescriptors method on that type, including
    ''' inherited ones because of FlattenHierarchy.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim method As MethodInfo
      Dim oType As Type = Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventControlBase))
      method = oType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

      ' When the resolved type has no such method, the standard TypeDescriptor properties of that
      ' type are returned instead.
      If method Is Nothing Then
        Return TypeDescriptor.GetProperties(oType)
      End If
      ' The method is static, so it is invoked with no target and no arguments, and its result is
      ' cast to the descriptor collection.
      Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

#End Region '  Generated Utilities


  End Class


End Namespace
