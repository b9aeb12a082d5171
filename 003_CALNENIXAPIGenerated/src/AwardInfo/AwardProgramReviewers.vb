' Holds a typed, bindable list of award program reviewer records on top of a generic business
' object collection base, which does the storing, loading and saving. InitializeClass names the
' collection and finds the concrete list and item types by passing the reviewer interfaces to the
' application's interface-to-type lookup. InitializeSchema then describes the backing table: its
' columns, key, code lookups, display-only fields and links to customers, review processes and
' award programs. The typed members cast between the reviewer interface and IBusinessObject and
' hand the real work to the base class. InitializeSchema reads _ListInterface, so it relies on
' InitializeClass having set it first.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel



Namespace AwardInfo

  ''' <summary>
  ''' A collection of Award Program Reviewer objects
  ''' </summary>
  <Serializable(),
  System.ComponentModel.Description("A collection of Award Program Reviewer objects"),
   ComponentModel.ListBindable(True), ComponentModel.Bindable(True)>
  Public Class AwardProgramReviewers
    Inherits BusinessObjectCollection
    Implements API.AwardInfo.IAwardProgramReviewers


#Region " Constructors "


    ''' <summary>
    ''' Adds no logic of its own, so only the base class's parameterless constructor runs.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Passes the organization and organization unit straight to the base class, which decides how
    ''' they scope the collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    ''' <summary>
    ''' Builds the collection as a named member of a parent business object; the name given here is
    ''' kept because InitializeClass only sets a name when none was given.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub


    ''' <summary>
    ''' Deserialization constructor, used by the Serializable attribute together with the base
    ''' class's serialization support; the base restores all state from info.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region


    ''' <summary>
    ''' Defines the type being created (required) and sets intial property values (optional)
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' The default name is applied only when Name is empty, so a name passed in by the
      ' Name/ParentObject constructor is not overwritten.
      If Name.Length = 0 Then
        Name = "AwardProgramReviewers"
      End If

      CALNENIXNamespace = NamespaceEnum.AwardInfo
      _ListInterface = GetType(API.AwardInfo.IAwardProgramReviewers)
      ' The concrete list and item classes are not fixed here; they are looked up at run time from
      ' the interfaces, so later reflection and schema work uses whatever class the lookup returns
      ' for each interface.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.AwardInfo.IAwardProgramReviewer)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub


#Region " Generated Methods "


    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.AwardInfo.IAwardProgramReviewer Implements API.AwardInfo.IAwardProgramReviewers.Item
      Get
        ' An index out of range gives Nothing instead of an exception: with 3 items, indexes 0 to
        ' 2 return items, while -1 or 3 return Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), API.AwardInfo.IAwardProgramReviewer)
        Else
          Return Nothing
        End If
      End Get
    End Property


    ''' <summary>
    ''' Overload - takes one argument - the system identifier of the selected Award Program Reviewer item.
    ''' </summary>
    ''' <param name="AwardReviewerId">The Award Program Reviewer.Award Reviewer Id</param>
    Public Overridable Overloads Sub Fill(ByVal AwardReviewerId As Long)

      ' Reset clears any criteria set before, so AwardReviewerId becomes the only condition for
      ' this load; the id is passed as text, for example 42 becomes "42".
      Filter.Reset()
      Filter.Add("AwardReviewerId", CStr(AwardReviewerId))
      ' The parameterless Fill from the base class runs the load using the filter just built.
      Fill()

    End Sub


    Public Function Add(ByVal Item As API.AwardInfo.IAwardProgramReviewer) As Integer Implements API.AwardInfo.IAwardProgramReviewers.Add
      ' The item is cast to IBusinessObject, so a reviewer object that does not also implement
      ' IBusinessObject fails here with an InvalidCastException.
      MyBase.Add(CType(Item, IBusinessObject))
      ' Count - 1 is the position of the new item when the base Add puts it at the end: adding to
      ' a list of 2 returns 2.
      Return Me.Count - 1
    End Function


    Public Overloads Function AddNew() As API.AwardInfo.IAwardProgramReviewer Implements API.AwardInfo.IAwardProgramReviewers.AddNew
      ' The base AddNew creates the item, and the result is cast to the reviewer interface for
      ' callers.
      Return CType(MyBase.AddNew, API.AwardInfo.IAwardProgramReviewer)
    End Function


    Public Function CreateNew() As API.AwardInfo.IAwardProgramReviewer Implements API.AwardInfo.IAwardProgramReviewers.CreateNew
      Dim NewItem As IBusinessObject
      ' The object comes from BaseCreateNew. Unlike AddNew, this path sets IsNewObjectFlag to True
      ' itself before handing back the reviewer.
      NewItem = MyBase.BaseCreateNew()
      NewItem.IsNewObjectFlag = True
      Return CType(NewItem, API.AwardInfo.IAwardProgramReviewer)
    End Function


    Public Sub Remove(ByVal Item As API.AwardInfo.IAwardProgramReviewer) Implements API.AwardInfo.IAwardProgramReviewers.Remove
      ' Removal goes to the base class by IBusinessObject reference, so the cast rules from Add
      ' apply here too.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region


#Region " Schema "


    ''' <summary>
    ''' Initializes the Schema for the Extended class.
    ''' The schema for the base class (when exists) is loaded and then extended with additional
    ''' values, references or collecitons in this method.
    '''
    ''' All object models (business objects, business object collections, transactions, code tables)
    ''' implement this method to define the Schema based on values defined in the Model
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim DateValueProperty As DateValuePropertyInfo
      Dim LongValueProperty As LongValuePropertyInfo
      Dim ReviewProcessId As LongValuePropertyInfo
      Dim Schema As ISchema

      '
      ' define schema and properties
      '
      Schema = New Core.Schema
      ' Uses the FullName of the list interface, which InitializeClass sets; if InitializeClass
      ' has not run, _ListInterface is Nothing and this line throws.
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Award Program Reviewer"
      ' Every column name set below belongs to this table, and the schema marks it as a table
      ' rather than another database object type.
      Schema.TableName = "AWD_PROGRAM_REVIEWER"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim StringProperty As StringValuePropertyInfo
      Dim ListPropertyInfo As ListPropertyInfo
      Dim ValuePropertyInfo As StringValuePropertyInfo, OrgUnitIdValuePropertyInfo As StringValuePropertyInfo
      Dim ReviewerStatusProperty As CodePropertyInfo
      Dim ReviewStageProperty As CodePropertyInfo
      Dim SubCustomerIdProperty As IntegerValuePropertyInfo

      ' The organization column is required and allows at most 8 characters; the organization unit
      ' column below follows the same rules.
      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Organization Id"
        .Description = "This value property displays the name of the organization."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.None
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ORG"
      End With
      Schema.Add(StringProperty)


      OrgUnitIdValuePropertyInfo = New StringValuePropertyInfo
      With OrgUnitIdValuePropertyInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Organization Unit."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.None
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ORG"
      End With
      Schema.Add(OrgUnitIdValuePropertyInfo)

      '
      ' Unique Identification Information
      '
      ReviewProcessId = New LongValuePropertyInfo
      ' The record key is AwardReviewerId, key position 1, the same name that Fill(Long) filters
      ' on. It is auto-numbered, with the number generated up front, and limited to the range 0 to
      ' 999999999999.
      With ReviewProcessId
        .Name = "AwardReviewerId"
        .ColumnName = "AWARD_REVIEWER_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Award Reviewer Id"
        .Description = "This value property displays the Award Reviewer Id."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(ReviewProcessId)


      ' AwardId is required and is the column matched by the AwardInfo link further down.
      LongValueProperty = New LongValuePropertyInfo
      With LongValueProperty
        .Name = "AwardId"
        .ColumnName = "AWARD_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Award Id"
        .Description = "This value property displays the Award Id."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(LongValueProperty)


      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Master Customer Id"
        .Description = "This value property displays the Customer ID."
        .IsValueType = True
        .IsRequired = True
        ' The maximum length comes from a runtime setting, not a constant. Left padding with the
        ' character "0" is declared, so with a length of 8 the value 123 would be described as
        ' 00000123.
        .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.None
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "CUSTOMER_ID"
      End With
      Schema.Add(StringProperty)

      ' SubCustomerId defaults to 0 and must lie between -999 and 999. With MasterCustomerId it
      ' forms the pair of columns matched by the Reviewer link.
      SubCustomerIdProperty = New IntegerValuePropertyInfo
      With SubCustomerIdProperty
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the Sub Customer Id."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "SUB_SEQUENCE"
      End With
      Schema.Add(SubCustomerIdProperty)

      '
      ' Added On/By
      '
      StringProperty = New StringValuePropertyInfo
      ' AddedBy and AddedOn are both required, while the ChangedBy and ChangedOn pair below is not
      ' marked as required.
      With StringProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who added this record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.None
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "USER_ID"
      End With
      Schema.Add(StringProperty)

      DateValueProperty = New DateValuePropertyInfo
      With DateValueProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Added On"
        .Description = "This value property displays the date when the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      Schema.Add(DateValueProperty)

      '
      ' Changed On/By
      '
      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Changed By"
        .Description = "This value property displays the name of the user that last modified this record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.None
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "USER_ID"
      End With
      Schema.Add(StringProperty)

      DateValueProperty = New DateValuePropertyInfo
      With DateValueProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Changed On"
        .Description = "This value property displays the date when this record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      Schema.Add(DateValueProperty)

      ' ConcurrencyId is required and defaults to 0, with the same limits as AwardId.
      LongValueProperty = New LongValuePropertyInfo
      With LongValueProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(LongValueProperty)

      ' The ReviewProcessId variable is given a new object here. The AwardReviewerId entry built
      ' earlier in this variable is already in the schema, so it is not changed. This column is
      ' not marked as required.
      ReviewProcessId = New LongValuePropertyInfo
      With ReviewProcessId
        .Name = "AwardProgramAwardReviewProcessId"
        .ColumnName = "AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Review Process Id"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(ReviewProcessId)

      ' Status values are code values taken from the lookup picked by the Subsystem "AWD" and Type
      ' "REVIEWER_STATUS" parameters; the review stage below uses Type "REVIEW_STAGE".
      ReviewerStatusProperty = New CodePropertyInfo()
      With ReviewerStatusProperty
        .Name = "ReviewerStatusCode"
        .ColumnName = "REVIEWER_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValueType
        .Type = GetType(Core.AppCode)
        .Caption = "Status"
        .Description = "This code property displays the Reviewer Status Code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Private
        .Parameters.Add(New Core.CodeParameter("Subsystem", "AWD", False))
        .Parameters.Add(New Core.CodeParameter("Type", "REVIEWER_STATUS", False))
      End With
      Schema.Add(ReviewerStatusProperty)

      ReviewStageProperty = New CodePropertyInfo
      With ReviewStageProperty
        .Name = "ReviewStageCode"
        .ColumnName = "REVIEW_STAGE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValueType
        .Type = GetType(Core.AppCode)
        .Caption = "Review Stage"
        .Description = "The name of the review stage. In 7.5.1, two review stages will be supported."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Private
        .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
        .Parameters.Add(New CodeParameter("TYPE", "REVIEW_STAGE", False))
      End With
      Schema.Add(ReviewStageProperty)


      ' Links each reviewer to at most one customer (MinOccurs 0, MaxOccurs 1) by matching both
      ' MasterCustomerId and SubCustomerId, as an association with no value propagation.
      ListPropertyInfo = New ListPropertyInfo
      With ListPropertyInfo
        .Name = "Reviewer"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.ListType
        .Caption = "Reviewer"
        .Description = "This list property displays the details for a reviewer."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.Association
        .AccessModifier = AccessModifiers.Private
      End With
      Schema.Add(ListPropertyInfo)


      ' Optional single link to the review process, matched on AwardProgramAwardReviewProcessId,
      ' which is why that column was declared above.
      ListPropertyInfo = New ListPropertyInfo
      With ListPropertyInfo
        .Name = "ReviewProcessInfo"
        .Type = GetType(API.AwardInfo.IAwardProgramAwardReviewProcess)
        .PropertyType = PropertyTypeEnum.ListType
        .Caption = "Review Process"
        .Description = ""
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.AwardInfo.IAwardProgramAwardReviewProcessList)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("AwardProgramAwardReviewProcessId", "AwardProgramAwardReviewProcessId", True, ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.Association
        .AccessModifier = AccessModifiers.Private
      End With
      Schema.Add(ListPropertyInfo)

      ' Optional single link to the award program through the required AwardId column.
      ListPropertyInfo = New ListPropertyInfo
      With ListPropertyInfo
        .Name = "AwardInfo"
        .Type = GetType(API.AwardInfo.IAwardProgram)
        .PropertyType = PropertyTypeEnum.ListType
        .Caption = "Award Info"
        .Description = "Award Info"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.AwardInfo.IAwardPrograms)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.Association
        .AccessModifier = AccessModifiers.Private
      End With
      Schema.Add(ListPropertyInfo)

      ' Unlike the stored properties, this one and the four after it set no ColumnName; their
      ' descriptions call them transient. The same variable is reused for each, which is fine
      ' because each is added before the next New.
      ValuePropertyInfo = New StringValuePropertyInfo()
      With ValuePropertyInfo
        .Name = "ReviewerPrimaryEmail"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Primary Email"
        .Description = "This transient property returns Primary Email for reviewer."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
      End With
      Schema.Add(ValuePropertyInfo)

      ValuePropertyInfo = New StringValuePropertyInfo()
      With ValuePropertyInfo
        .Name = "ReviewerPrimaryPhone"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Primary Phone"
        .Description = "This transient property returns Primary Phone for reviewer."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
      End With
      Schema.Add(ValuePropertyInfo)

      ValuePropertyInfo = New StringValuePropertyInfo()
      With ValuePropertyInfo
        .Name = "ReviewerLastFirstName"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Reviewer"
        .Description = "This transient property returns LastFirstName for reviewer."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
      End With
      Schema.Add(ValuePropertyInfo)

      ValuePropertyInfo = New StringValuePropertyInfo()
      With ValuePropertyInfo
        .Name = "ReviewerLabelName"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Reviewer"
        .Description = "This transient property returns LabelName for reviewer."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
      End With
      Schema.Add(ValuePropertyInfo)

      ValuePropertyInfo = New StringValuePropertyInfo()
      With ValuePropertyInfo
        .Name = "PrimaryEmployerName"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Employer"
        .Description = "Primary Employer Name of the Reviewer"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
      End With
      Schema.Add(ValuePropertyInfo)

      ' The schema is registered only after every property has been added to it.
      Schemas.Add(Schema)

    End Sub


#End Region


#Region " Property Descriptors "


    ''' <summary>
    ''' Returns the property descriptors of the Award Program Reviewer item type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Finds the concrete item class through the same interface-to-type lookup that
      ' InitializeClass uses, so this Shared method works without a collection instance.
      Dim DescriptorMethod As System.Reflection.MethodInfo
      Dim ItemType As Type = [Global].App.GetAPITypeForInterface(GetType(API.AwardInfo.IAwardProgramReviewer))
      ' Looks for a public Shared PropertyDescriptors method, including one inherited from a base
      ' class, because of FlattenHierarchy.
      DescriptorMethod = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If DescriptorMethod Is Nothing Then
        ' When the item class has no such method, falls back to the standard component-model
        ' description of its public properties.
        Return TypeDescriptor.GetProperties(ItemType)
      End If
      ' Calls the found method with no instance and no arguments, as Shared methods allow, and
      ' casts its result to a descriptor collection.
      Return CType(DescriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function


#End Region


  End Class


End Namespace
