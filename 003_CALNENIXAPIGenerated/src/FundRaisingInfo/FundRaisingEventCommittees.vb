' Provides a typed, serializable, bindable collection of fund-raising event committee objects on
' top of BusinessObjectCollection. InitializeClass sets the collection's name and namespace,
' stores the list and item interfaces, and resolves their concrete API types through Global.App.
' InitializeSchema depends on that first step, because it names its schema after the stored list
' interface. The schema maps each property to a column of FND_EVENT_COMMITTEE, adds three code
' lookups, and declares three child relationships. The typed Item, Add, AddNew, CreateNew, Remove
' and Fill members wrap base calls so callers work with IFundRaisingEventCommittee rather than
' untyped objects.
Imports System.ComponentModel

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo


Namespace FundRaisingInfo



  ''' <summary>
  ''' Serializable goes with the constructor that takes SerializationInfo and StreamingContext;
  ''' Bindable and ListBindable mark the class for data binding.
  ''' </summary>
  <Serializable()> _
  <Bindable(True)> _
  <ListBindable(True)> _
  <ComponentModel.Description("A collection of Fund Raising Event Committee objects")> _
  Public Class FundRaisingEventCommittees
    Inherits BusinessObjectCollection
    Implements IFundRaisingEventCommittees

    Public Sub New()
      MyBase.New()

    End Sub

    ''' <summary>
    ''' Only forwards the organisation and unit ids; storing or using them is left to the base
    ''' class.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Forwards the name and parent object. InitializeClass later keeps any non-empty Name rather
    ''' than replacing it.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Has the signature .NET serialization calls to rebuild an object, and hands info and context
    ''' straight to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Fills in the identity the base collection works from: name, namespace, and the list and item
    ''' interfaces with their concrete types.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      'Override this function in generated child classes
      'Initialize values for Name Type ListType   ItemType ParentObjectName CALNENIXNameSpace properties

      If Me.Name.Length = 0 Then
        Me.Name = "FundRaisingEventCommittees"
      End If

      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo

      ' The interface is kept in _ListInterface because InitializeSchema later reads its FullName
      ' as the schema name.
      Me._ListInterface = GetType(IFundRaisingEventCommittees)
      ' Global.App maps the interface to the concrete API type that implements it; the item type
      ' on the next lines is resolved the same way.
      Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)

      Me._ItemInterface = GetType(IFundRaisingEventCommittee)
      Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub
    ''' <summary>
    ''' Returns Nothing for an out-of-range index instead of throwing. With 3 items, indexes 0 to 2
    ''' return items, while 3 or -1 return Nothing. The non-short-circuit And is harmless here,
    ''' because both tests can always be evaluated.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventCommittee Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommittees.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return MyBase.Item(nIndex)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the committee with the given id. Reset comes first so conditions from any earlier fill
    ''' are not combined with this one. The id is passed as text, so 42 becomes "42", and the
    ''' parameterless Fill then does the load with that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventCommitteeId As Long)
      Filter.Reset()
      Filter.Add("FundRaisingEventCommitteeId", CStr(FundRaisingEventCommitteeId))
      Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 on the basis that the base Add appends at the end. If the list held 2
    ''' items before the call, the result is 2.
    ''' </summary>
    Overloads Function Add(ByVal Item As IFundRaisingEventCommittee) As Integer
      MyBase.Add(Item)
      Return Count - 1 'Return the index of the new item
    End Function

    ''' <summary>
    ''' Shadows hides the base AddNew so callers get the typed interface; the base result is
    ''' converted to IFundRaisingEventCommittee on return.
    ''' </summary>
    Shadows Function AddNew() As IFundRaisingEventCommittee Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommittees.AddNew
      Return MyBase.AddNew
    End Function

    ''' <summary>
    ''' Sets IsNewObjectFlag on the object from BaseCreateNew before returning it as the typed
    ''' interface.
    ''' </summary>
    Shadows Function CreateNew() As IFundRaisingEventCommittee
      Dim newObj As IBusinessObject = MyBase.BaseCreateNew()
      newObj.IsNewObjectFlag = True
      Return newObj
    End Function

    Overloads Sub Remove(ByVal Item As IFundRaisingEventCommittee)
      MyBase.Remove(Item)
    End Sub




    ''' <summary>
    ''' Builds the single schema for this collection, adding every property to it before registering
    ''' it in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim schema As ISchema
      schema = New Schema
      ' _ListInterface is set in InitializeClass, so this method depends on InitializeClass having
      ' already run.
      schema.Name = Me._ListInterface.FullName 'Use the same name
      ' This caption is the object name used in validation messages shown to users.
      schema.ItemCaption = "Fund Raising Event Committee" 'Name of object to be used on user messages on validations
      schema.TableName = "FND_EVENT_COMMITTEE"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


      Dim vProp As ValuePropertyInfo

      Dim cProp As CodePropertyInfo
      Dim lProp As ListPropertyInfo

      ' The primary key is auto-numbered with its number generated upfront, sits at key position
      ' 1, and is read-only on update. Its range is -999999999999 to 999999999999.
      vProp = New LongValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "FundRaisingEventCommitteeId"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "FND_EVENT_COMMITTEE_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Committee Id"
        .Description = "Fund Raising Event Committee Id"
        .IsValueType = True
        DirectCast(vProp, ValuePropertyInfo).IsAutoNumbered = True
        DirectCast(vProp, ValuePropertyInfo).IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        DirectCast(vProp, ValuePropertyInfo).KeyPosition = 1
        DirectCast(vProp, LongValuePropertyInfo).MinValue = -999999999999
        DirectCast(vProp, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "BIGINT"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.Add(vProp)

      ' Holds the event detail id. The EventDetails relationship below joins on this property.
      vProp = New LongValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "FundRaisingEventDetailId"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "FND_EVENT_DETAIL_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Fund Raising Event Detail Id"
        .Description = "Fund Raising Event Detail Id"
        .IsValueType = True
        .IsRequired = True
        DirectCast(vProp, LongValuePropertyInfo).MinValue = -999999999999
        DirectCast(vProp, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "BIGINT"
      End With
      schema.Add(vProp)

      ' Required text of up to 255 characters, and offered in advanced search.
      vProp = New StringValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "CommitteeName"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "COMMITTEE_NAME"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Committee Name"
        .Description = "Committee Name"
        .IsValueType = True
        .IsRequired = True
        DirectCast(vProp, StringValuePropertyInfo).MaxLength = 255
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "LONG_DESCRIPTION"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.Add(vProp)

      ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn further down are not. Both
      ' user columns allow 20 characters under the UCASE capitalization rule.
      vProp = New StringValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "AddedBy"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        DirectCast(vProp, StringValuePropertyInfo).MaxLength = 20
        DirectCast(vProp, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UCASE
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "USER_ID"
      End With
      schema.Add(vProp)

      vProp = New DateValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "AddedOn"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "datetime"
      End With
      schema.Add(vProp)

      vProp = New StringValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "ChangedBy"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        DirectCast(vProp, StringValuePropertyInfo).MaxLength = 20
        DirectCast(vProp, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UCASE
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "USER_ID"
      End With
      schema.Add(vProp)


      vProp = New DateValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "ChangedOn"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "datetime"
      End With
      schema.Add(vProp)

      ' Required property mapped to CONCURRENCY_ID, with the same numeric range as the key.
      vProp = New LongValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "ConcurrencyId"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        DirectCast(vProp, LongValuePropertyInfo).MinValue = -999999999999
        DirectCast(vProp, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(vProp)

      ' Optional text of up to 2000 characters.
      vProp = New StringValuePropertyInfo
      With DirectCast(vProp, PropertyInfo)
        .Name = "Comments"
        DirectCast(vProp, ValuePropertyInfo).ColumnName = "COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "Comments"
        .IsValueType = True
        DirectCast(vProp, StringValuePropertyInfo).MaxLength = 2000
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "COMMENTS_LONG"
      End With
      schema.Add(vProp)

      ' Read-only on both insert and update and defaulting to False, so the schema never lets a
      ' caller set it on insert or update.
      Dim bProp As BooleanValuePropertyInfo
      bProp = New BooleanValuePropertyInfo
      With DirectCast(bProp, PropertyInfo)
        .Name = "NationalFlag"
        DirectCast(bProp, ValuePropertyInfo).ColumnName = "NATIONAL_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "National"
        .Description = "National Flag"
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        bProp.DefaultValue = False
        .AccessModifier = AccessModifiers.ReadWritePublic
        .TypeRef = "YES_NO"
      End With
      schema.Add(bProp)


      ' Each code property holds an AppCode. Its lookup is narrowed by a Type parameter and by
      ' SUBSYSTEM FND. Here Type is COMMITTEE_CLASS; the two below use COMMITTEE_TYPE and
      ' COMMITTEE_STATUS.
      cProp = New CodePropertyInfo
      With DirectCast(cProp, PropertyInfo)
        .Name = "CommitteeClass"
        DirectCast(cProp, ValuePropertyInfo).ColumnName = "COMMITTEE_CLASS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Committee Class"
        .Description = "Committee Class"
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.ReadWritePublic
        cProp.Parameters.Add(New CodeParameter("Type", "COMMITTEE_CLASS", False))
        cProp.Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
      End With
      schema.Add(cProp)


      ' Unlike CommitteeClass and CommitteeStatusCode, this code is not required and is not
      ' offered in advanced search.
      cProp = New CodePropertyInfo
      With DirectCast(cProp, PropertyInfo)
        .Name = "CommitteeTypeCode"
        DirectCast(cProp, ValuePropertyInfo).ColumnName = "COMMITTEE_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Committee Type "
        .Description = "Committee Type Code"
        .AccessModifier = AccessModifiers.ReadWritePublic
        cProp.Parameters.Add(New CodeParameter("Type", "COMMITTEE_TYPE", False))
        cProp.Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
      End With
      schema.Add(cProp)


      cProp = New CodePropertyInfo
      With DirectCast(cProp, PropertyInfo)
        .Name = "CommitteeStatusCode"
        DirectCast(cProp, ValuePropertyInfo).ColumnName = "COMMITTEE_STATUS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Committee Status "
        .Description = "Committee Status Code"
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.ReadWritePublic
        cProp.Parameters.Add(New CodeParameter("Type", "COMMITTEE_STATUS", False))
        cProp.Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
      End With
      schema.Add(cProp)


      ' Composite child collection of committee members. On insert, this committee's
      ' FundRaisingEventCommitteeId is carried into the members' field of the same name. MaxOccurs
      ' is 0 here, against 1 for EventDetails.
      lProp = New ListPropertyInfo
      With DirectCast(lProp, PropertyInfo)
        .Name = "EventCommitteeMembers"
        .Type = GetType(IFundRaisingEventCommitteeMembers)
        .PropertyType = PropertyTypeEnum.ChildCollection
        .Caption = "EventCommitteeMembers"
        .Description = ""
        .IsValueType = False
        DirectCast(lProp, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(IFundRaisingEventCommitteeMembers)
        DirectCast(lProp, ListPropertyInfo).Relationship.MinOccurs = 0
        DirectCast(lProp, ListPropertyInfo).Relationship.MaxOccurs = 0
        DirectCast(lProp, ListPropertyInfo).Relationship.Add(New RelationshipPair("FundRaisingEventCommitteeId", "FundRaisingEventCommitteeId", True, ValuePropogationFlags.Insert))
        DirectCast(lProp, ListPropertyInfo).Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composite
        .AccessModifier = AccessModifiers.ReadWritePublic
      End With
      schema.Add(lProp)


      ' An association rather than a composite, joined on FundRaisingEventDetailId with MinOccurs
      ' 0 and MaxOccurs 1. Its Type is the item interface, while the target is the collection
      ' interface.
      lProp = New ListPropertyInfo
      With DirectCast(lProp, PropertyInfo)
        .Name = "EventDetails"
        .Type = GetType(IFundRaisingEventDetail)
        .PropertyType = PropertyTypeEnum.ChildCollection
        .Caption = "Event Details"
        .Description = ""
        .IsValueType = False
        DirectCast(lProp, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(IFundRaisingEventDetails)
        DirectCast(lProp, ListPropertyInfo).Relationship.MinOccurs = 0
        DirectCast(lProp, ListPropertyInfo).Relationship.MaxOccurs = 1
        DirectCast(lProp, ListPropertyInfo).Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.Insert))
        DirectCast(lProp, ListPropertyInfo).Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = AccessModifiers.ReadWritePublic
      End With
      schema.Add(lProp)


      ' Composite child collection of tasks, keyed and propagated on insert exactly like
      ' EventCommitteeMembers.
      lProp = New ListPropertyInfo
      With DirectCast(lProp, PropertyInfo)
        .Name = "Tasks"
        .Type = GetType(IFundRaisingEventTasks)
        .PropertyType = PropertyTypeEnum.ChildCollection
        .IsValueType = False
        DirectCast(lProp, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(IFundRaisingEventTasks)
        DirectCast(lProp, ListPropertyInfo).Relationship.MinOccurs = 0
        DirectCast(lProp, ListPropertyInfo).Relationship.MaxOccurs = 0
        DirectCast(lProp, ListPropertyInfo).Relationship.Add(New RelationshipPair("FundRaisingEventCommitteeId", "FundRaisingEventCommitteeId", True, ValuePropogationFlags.Insert))
        DirectCast(lProp, ListPropertyInfo).Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composite
        .AccessModifier = AccessModifiers.ReadWritePublic
      End With
      schema.Add(lProp)

      ' The schema is registered only after all of its properties are in place.
      Schemas.Add(schema)

    End Sub

    ''' <summary>
    ''' Returns the property descriptors of the concrete item type, which binding code can use
    ''' without an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim tAPItype As System.Type
      Dim method As System.Reflection.MethodInfo
      tAPItype = [Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventCommittee))
      ' FlattenHierarchy lets a public static PropertyDescriptors defined on a base class of the
      ' item type be found as well.
      method = tAPItype.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static)
      ' If the item type has no such method, standard TypeDescriptor reflection over the type
      ' supplies the descriptors.
      If method Is Nothing Then
        Return TypeDescriptor.GetProperties(tAPItype)
      Else
        ' The target is Nothing because the method is static, and it is called with no arguments.
        Return method.Invoke(Nothing, Nothing)
      End If
    End Function

  End Class


End Namespace
