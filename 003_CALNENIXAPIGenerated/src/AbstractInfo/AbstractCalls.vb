' Defines a typed collection of abstract call business objects and the schema that maps each item
' to the ABS_CALL table and to its product, submission type and volunteer event relations.
' InitializeClass resolves the list and item interfaces to run-time API types. InitializeSchema
' then builds the property metadata, and it reads _ListInterface, so it depends on InitializeClass
' having run first. Fill narrows the shared Filter to the three key columns before loading, and
' the Add, AddNew, CreateNew and Remove wrappers expose base collection operations typed as
' IAbstractCall. Option Strict Off lets the base results, typed as IBusinessObject, be returned as
' IAbstractCall without explicit casts.
Option Strict Off
Imports System.ComponentModel.Design
Imports System.Data.SqlTypes
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.VolunteerInfo

Namespace AbstractInfo
''' <summary>
''' AbstractCalls generated business object
''' Generated on 4/28/2016 3:23:38 PM
''' </summary>
<DescriptionAttribute("A collection of Abstract Call objects"), _
 Serializable(),  _
Bindable(True),  _
ListBindable(True)> _
 Public Class AbstractCalls
  Inherits BusinessObjectCollection 
  Implements CALNENIX.API.AbstractInfo.IAbstractCalls

#Region "Constructors for AbstractCalls business object"
  ''' <summary>
  ''' Parameterless constructor that passes nothing to the base collection, so any name or
  ''' organization scope must be supplied later.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Scopes the collection to one organization and organization unit, which the base collection
  ''' receives directly.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub
  
  ''' <summary>
  ''' Creates the collection as a named child of a parent business object, so it can serve as a list
  ''' property of that parent.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor; hands the stored state to the base collection so a serialized
  ''' collection can be rebuilt with its contents.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
  MyBase.New(info, context)
  End Sub
#End Region

#Region "InitializeClass and Schema"
  ''' <summary>
  ''' Sets the collection's identity and its list and item types, which InitializeSchema and
  ''' PropertyDescriptors both rely on.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' The default name applies only when no constructor supplied one, so a name given through the
    ' parent-object constructor is kept.
    If Name.Length = 0 Then Name = "AbstractCalls"
    CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo

    _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCalls)
    ' The concrete list type comes from the application's interface lookup rather than a fixed
    ' class, so the registered implementation can change without editing this collection.
    _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCall)
    ' The item type is resolved the same way; PropertyDescriptors repeats this lookup because it
    ' is Shared and cannot read these instance fields.
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

  End Sub

  ''' <summary>
  ''' Builds one schema describing every item property, its column, validation limits and relations,
  ''' and registers it only after all properties are added.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim objSchema As ISchema = New Schema()
    ' The schema is keyed by the full name of the list interface, which InitializeClass must
    ' already have assigned.
    objSchema.Name = _ListInterface.FullName
    objSchema.ItemCaption = "Abstract Call"
    objSchema.TableName = "ABS_CALL"
    objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    Dim objOrganizationId As New StringValuePropertyInfo()
    With objOrganizationId
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Organization Id"
      .Description = "This value property displays the Organization ID."

      .IsValueType = True
      .IsRequired = True

      ' Read-only on both insert and update, so the organization value comes from the collection's
      ' scope rather than from per-item edits.
      .IsReadOnly.OnInsert = True
      .IsReadOnly.OnUpdate = True
      ' OrganizationId, OrganizationUnitId and AbstractCallCode take key positions 1, 2 and 3,
      ' forming the composite key that Fill filters on and that the child relations below pair
      ' against.
      .KeyPosition = 1

      .MaxLength = 8
      ' Values are stored upper-cased, so a mixed-case entry such as an organization id typed in
      ' lower case ends up in capitals.
      .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "ORG"

    End With
objSchema.Add(objOrganizationId)
    Dim objOrganizationUnitId As New StringValuePropertyInfo()
    With objOrganizationUnitId
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Organization Unit Id"
      .Description = "This value property displays the Organization Unit ID."

      .IsValueType = True
      .IsRequired = True

      ' Same rules as OrganizationId: required, locked on insert and update, at most 8 characters
      ' and upper-cased.
      .IsReadOnly.OnInsert = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 2

      .MaxLength = 8
      .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase

      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "ORG"

    End With
objSchema.Add(objOrganizationUnitId)
    Dim objAbstractCallCode As New StringValuePropertyInfo()
    With objAbstractCallCode
      .Name = "AbstractCallCode"
      .ColumnName = "ABS_CALL_CODE"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Abstract Call Code"
      .Description = "This value property displays the Abstract Call Code"

      .IsValueType = True
      .IsRequired = True

      ' Unlike the two organization keys, this key is read-only only on update, so the code can be
      ' set when a call is inserted but not changed afterwards.
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 3

      .MaxLength = 24
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "PRODUCT_CODE"
      ' AbstractCallCode and Title are the only properties here flagged for advanced search.
      .IsAvailableforAdvancedSearch = True
    End With
objSchema.Add(objAbstractCallCode)
    Dim objTitle As New StringValuePropertyInfo()
    With objTitle
      .Name = "Title"
      .ColumnName = "TITLE"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Title"
      .Description = "This value property displays the title of the Call for Participation."

      .IsValueType = True
      .IsRequired = True

      ' Title allows up to 500 characters and Description up to 2000, both required.
      .MaxLength = 500
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      .IsAvailableforAdvancedSearch = True
    End With
objSchema.Add(objTitle)
    Dim objDescription As New StringValuePropertyInfo()
    With objDescription
      .Name = "Description"
      .ColumnName = "DESCRIPTION"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Description"
      .Description = "This value property displays a description of the Call for Participation."

      .IsValueType = True
      .IsRequired = True

      .MaxLength = 2000
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "COMMENTS_LONG"
    End With
objSchema.Add(objDescription)
    ' The start date is required while CallEndDate below is not, so a call can be saved without an
    ' end date.
    Dim objCallStartDate As New DateValuePropertyInfo()
    With objCallStartDate
      .Name = "CallStartDate"
      .ColumnName = "CALL_START_DATE"
      .Type = GetType(DateTime)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Call Start Date"
      .Description = "This value property displays the start date of the Call for Participation."

      .IsValueType = True
      .IsRequired = True

      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "datetime"
    End With
objSchema.Add(objCallStartDate)
    Dim objCallEndDate As New DateValuePropertyInfo()
    With objCallEndDate
      .Name = "CallEndDate"
      .ColumnName = "CALL_END_DATE"
      .Type = GetType(DateTime)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Call End Date"
      .Description = "This value property displays the end date of the Call for Participation."

      .IsValueType = True
     
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "datetime"
    End With
objSchema.Add(objCallEndDate)
    ' PrimaryProductId is optional and is the local side of the ProductInfo relation, where it is
    ' matched against the product's ProductId.
    Dim objPrimaryProductId As New LongValuePropertyInfo()
    With objPrimaryProductId
      .Name = "PrimaryProductId"
      .ColumnName = "PRIMARY_PRODUCT_ID"
      .Type = GetType(Long)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Primary Product Id"
      .Description = "This value property displays the Primary Product ID of the parent product linked to the Call for Participation."

      .IsValueType = True

      .MinValue = 0
      ' Twelve nines bound the value to the range 0 to 999,999,999,999, well within Long.
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "NUMERIC_ID"
    End With
objSchema.Add(objPrimaryProductId)
    Dim objPrimaryParentProduct As New StringValuePropertyInfo()
    With objPrimaryParentProduct
      .Name = "PrimaryParentProduct"
      .ColumnName = "PRIMARY_PARENT_PRODUCT"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Primary Parent Product"
      .Description = "This value property displays the Primary Parent Product of the parent product linked to the Call for Participation."

      .IsValueType = True

      ' PrimaryParentProduct and PrimaryProductCode share the 24-character PRODUCT_CODE limit used
      ' by AbstractCallCode.
      .MaxLength = 24
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "PRODUCT_CODE"
    End With
objSchema.Add(objPrimaryParentProduct)
    Dim objPrimaryProductCode As New StringValuePropertyInfo()
    With objPrimaryProductCode
      .Name = "PrimaryProductCode"
      .ColumnName = "PRIMARY_PRODUCT_CODE"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Primary Product Code"
      .Description = "This value property displays the primary product code of the primary product linked to the Call for Participation."

      .IsValueType = True

      .MaxLength = 24
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "PRODUCT_CODE"
    End With
objSchema.Add(objPrimaryProductCode)
    Dim objPrimaryProductSubsystem As New StringValuePropertyInfo()
    With objPrimaryProductSubsystem
      .Name = "PrimaryProductSubsystem"
      .ColumnName = "PRIMARY_PRODUCT_SUBSYSTEM"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Primary Product Subsystem"
      .Description = "This value property displays the subsystem of the product linked to the Call for Participation."

      .IsValueType = True

      ' The subsystem is at most 4 characters and is upper-cased on entry.
      .MaxLength = 4
      .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "SUBSYSTEM_CODE"
    End With
objSchema.Add(objPrimaryProductSubsystem)
    Dim objComments As New StringValuePropertyInfo()
    With objComments
      .Name = "Comments"
      .ColumnName = "COMMENTS"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Comments"
      .Description = "This value property displays any comments entered about the Call for Participation."

      .IsValueType = True

      ' Comments are optional and limited to 255 characters.
      .MaxLength = 255
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "COMMENTS_MEDIUM"
    End With
objSchema.Add(objComments)
    ' AddedOn and AddedBy are required, whereas ChangedOn and ChangedBy further down are optional.
    Dim objAddedOn As New DateValuePropertyInfo()
    With objAddedOn
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(DateTime)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Added On"
      .Description = "This value property displays the date the record was created."

      .IsValueType = True
      .IsRequired = True

      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "datetime"
    End With
objSchema.Add(objAddedOn)
    Dim objAddedBy As New StringValuePropertyInfo()
    With objAddedBy
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Added By"
      .Description = "This value property displays the ID of the person who created the record."

      .IsValueType = True
      .IsRequired = True

      ' User ids for AddedBy and ChangedBy allow 20 characters and are upper-cased.
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "USER_ID"
    End With
objSchema.Add(objAddedBy)
    Dim objChangedOn As New DateValuePropertyInfo()
    With objChangedOn
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(DateTime)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Changed On"
      .Description = "This value property displays the date the record was last modified."

      .IsValueType = True

      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "datetime"
    End With
objSchema.Add(objChangedOn)
    Dim objChangedBy As New StringValuePropertyInfo()
    With objChangedBy
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Changed By"
      .Description = "This value property displays the ID of the person who last modified the record. "

      .IsValueType = True

      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "USER_ID"
    End With
objSchema.Add(objChangedBy)
    ' ConcurrencyId is required and limited to 0 through 999,999,999,999, the same range as
    ' PrimaryProductId.
    Dim objConcurrencyId As New LongValuePropertyInfo()
    With objConcurrencyId
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Concurrency Id"
      .Description = "This value property displays the concurrency ID."

      .IsValueType = True
      .IsRequired = True

      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "CONCURRENCY_ID"
    End With
objSchema.Add(objConcurrencyId)
    ' ActiveFlag is an optional Boolean mapped to ACTIVE_FLAG with the YES_NO type reference.
    Dim objActiveFlag As New BooleanValuePropertyInfo()
    With objActiveFlag
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = "Active Flag"
      .Description = "This value property displays the calculated Active flag."

      .IsValueType = True

      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .TypeRef = "YES_NO"
    End With
objSchema.Add(objActiveFlag)
    ' CallTypeCode is a code property typed as AppCode rather than a plain string value.
    Dim objCallTypeCode As New CodePropertyInfo()
    With objCallTypeCode
      .Name = "CallTypeCode"
      .ColumnName = "CALL_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)

      .Caption = "Call Type Code"
      .Description = "This code property displays the Call Type Code"

      .IsRequired = True

      .AccessModifier = Enumerations.AccessModifiers.Friend
      ' The Type and Subsystem parameters select the CALL_TYPE codes of the ABS subsystem as the
      ' allowed values for this property.
      .Parameters.Add(New CodeParameter("Type", "CALL_TYPE"))
      .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
    End With
objSchema.Add(objCallTypeCode)
    ' ProductInfo is a Reference relation to at most one product, matched on organization,
    ' organization unit and PrimaryProductId to ProductId.
    Dim objProductInfo As New ListPropertyInfo()
    With objProductInfo
      .Name = "ProductInfo"
      .Type =  GetType(IProduct)
      .PropertyType = Enumerations.PropertyTypeEnum.ListProperty

      .Caption = ""
      .Description = "This list property displays information about the product."

      .IsValueType = False

      .Relationship.TargetCollectionInterface = GetType(IProducts)

        .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1

      ' These pairs use the two-argument form without propagation flags, unlike the two
      ' containment relations below.
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
      .Relationship.Add(New RelationshipPair("PrimaryProductId", "ProductId"))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
    
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
    End With
objSchema.Add(objProductInfo)
    ' AbstractCallSubmissionTypes is a Containment relation whose child rows share this call's
    ' three key values.
    Dim objAbstractCallSubmissionTypes As New ListPropertyInfo()
    With objAbstractCallSubmissionTypes
      .Name = "AbstractCallSubmissionTypes"
      .Type =  GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes)
      .PropertyType = Enumerations.PropertyTypeEnum.ListProperty

      .Caption = ""
      .Description = "This list property displays the Abstract Call Submission Types."

      .IsValueType = False

      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes)

      .Relationship.MinOccurs = 0
      ' Both MinOccurs and MaxOccurs are 0 here, unlike the 0-to-1 bounds of ProductInfo and
      ' VolunteerEvent.
      .Relationship.MaxOccurs = 0

      ' Each pair carries the Parent propagation flag, tying the child's organization, unit and
      ' call code to this call's key.
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Parent))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Parent))
      .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, Enumerations.ValuePropogationFlags.Parent))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Containment
    
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
    End With
objSchema.Add(objAbstractCallSubmissionTypes)
    ' VolunteerEvent is typed as a single IVolunteerEvent, while its relation targets the
    ' IVolunteerEvents collection, with at most one match.
    Dim objVolunteerEvent As New ListPropertyInfo()
    With objVolunteerEvent
      .Name = "VolunteerEvent"
      .Type =  GetType(IVolunteerEvent)
      .PropertyType = Enumerations.PropertyTypeEnum.ListProperty

      .Caption = ""
      .Description = "This list property displays volunteer events."

      .IsValueType = False

      .Relationship.TargetCollectionInterface = GetType(IVolunteerEvents)

      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1

      ' Same three key pairs and Parent propagation as the submission types relation.
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Parent))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Parent))
      .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True, Enumerations.ValuePropogationFlags.Parent))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Containment
    
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
    End With
objSchema.Add(objVolunteerEvent)
    ' This property and the three after it set no ColumnName, so they map to no ABS_CALL column
    ' and rely on their declared defaults.
    Dim objIsCalledCanDelete As New BooleanValuePropertyInfo()
    With objIsCalledCanDelete
      .Name = "IsCalledCanDelete"
      .Type = GetType(Boolean)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = ""
      .Description = "This transient property determines whether you can delete the call."

      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      ' IsCalledCanDelete defaults to False while IsCanDelete below defaults to True.
      .DefaultValue = False

    End With
objSchema.Add(objIsCalledCanDelete)
    Dim objIsCanDelete As New BooleanValuePropertyInfo()
    With objIsCanDelete
      .Name = "IsCanDelete"
      .Type = GetType(Boolean)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = ""
      .Description = "This transient property determines whether you can delete the call."

      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .DefaultValue = True

    End With
objSchema.Add(objIsCanDelete)
    Dim objTotalCallSubmissions As New LongValuePropertyInfo()
    With objTotalCallSubmissions
      .Name = "TotalCallSubmissions"
      .Type = GetType(Long)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = ""
      .Description = "This transient property counts the total number of submissions submitted for the call."

      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      ' Both submission totals start at 0.
      .DefaultValue = 0

    End With
objSchema.Add(objTotalCallSubmissions)
    Dim objTotalCallAcceptedSubmissions As New LongValuePropertyInfo()
    With objTotalCallAcceptedSubmissions
      .Name = "TotalCallAcceptedSubmissions"
      .Type = GetType(Long)

      .PropertyType = PropertyTypeEnum.ValueProperty

      .Caption = ""
      .Description = "This transient property counts the total number of accepted submissions submitted for the call."

      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      
      .DefaultValue = 0

    End With
objSchema.Add(objTotalCallAcceptedSubmissions)


    ' The schema is added to Schemas only after every property is attached.
    Schemas.Add(objSchema)
  End Sub

#End Region ' InitializeClass and Schema

#Region "Public Indexers"
  ''' <summary>
  ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCall
    Get
      ' With 3 items, indexes 0 to 2 return items while -1 or 3 return Nothing; And evaluates both
      ' comparisons, which is harmless here.
      If nIndex >= 0 And nIndex < Me.Items.Count() Then
        ' DirectCast needs the stored item to be an IAbstractCall, which holds when the base
        ' collection builds items from the item type set in InitializeClass.
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractCall)
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region ' Public Indexers

#Region "Fill routines and Save"
  ''' <summary>
  ''' Fills the collection of AbstractCalls based on matches to the values in the parameters passed in
  ''' </summary>
  ''' <param name="OrganizationId">The Organization Id of the the AbstractCalls to be loaded</param>
   ''' <param name="OrganizationUnitId">The Organization Unit Id of the the AbstractCalls to be loaded</param>
   ''' <param name="AbstractCallCode">The Abstract Call Code of the the AbstractCalls to be loaded</param>
  ''' <remarks></remarks>
   Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId as String, ByVal AbstractCallCode as String) 
    ' Clears earlier conditions first; without the reset, criteria from a previous Fill would
    ' combine with these three.
    Filter.Reset()
    
      ' All three key values are added as conditions, so the load is narrowed to one organization,
      ' unit and call code.
      Filter.Add("OrganizationId", OrganizationId)
         Filter.Add("OrganizationUnitId", OrganizationUnitId)
         Filter.Add("AbstractCallCode", AbstractCallCode)
         ' The parameterless Fill performs the load using the Filter just built.
         Fill()
  End Sub
#End Region ' Fill routines and Save

#Region "Public Add and Remove"
  ''' <summary>
  ''' Adds an already created AbstractCall object to the collection.  If you need to create a new AbstractCall, please use the AddNew or CreateNew method
  ''' </summary>
  ''' <param name="Item">An object of type AbstractCall</param>
  ''' <remarks></remarks>
  Public Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCall) As Integer
    ' Appends an existing call object rather than creating one.
    MyBase.Add(Item)
    ' Reports the new index as Count - 1, which matches the added item's position when the base
    ' appends at the end; with 2 items before the call it returns 2.
    Return Me.Count-1
  End Function

  ''' <summary>
  ''' A shortcut to the AddNew() method of the underlying BindingList(Of T).  This method adds a new underlying AbstractCall object to the collection immediately.
  ''' </summary>
  ''' <remarks></remarks>
   Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCall
    ' Shadows the base AddNew so callers get an IAbstractCall; the object is added to the
    ' collection immediately, unlike CreateNew.
    Return MyBase.AddNew()
  End Function

  ''' <summary>
  ''' This method returns a reference to a new object that you can use independently.  When you are ready to commit the object
  ''' to the collection, simply call Add(newObject) to attach it to the collection.  This method performs like New, but allows
  ''' for all the benefits of the new operator such as use of WithEvents, Dim...As New, etc.
  ''' </summary>
  ''' <remarks></remarks>
   Public Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCall
    ' Builds a detached item through the base factory; it is not in the collection until passed to
    ' Add.
    Dim obj as IBusinessObject = MyBase.BaseCreateNew()
    ' Flags the detached object as new before handing it to the caller.
    obj.IsNewObjectFlag = True
    Return obj
  End Function

  ''' <summary>
  ''' Removes the given AbstractCall object from the collection.
  ''' </summary>
  ''' <param name="Item">An AbstractCall object</param>
  ''' <remarks></remarks>
  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCall)
    ' Typed wrapper that delegates removal to the base collection.
    MyBase.Remove(Item)
  End Sub

#End Region ' Public Add and Remove


#Region " IDataPropertyMap "
  ''' <summary>
  ''' Shared, so it resolves the item type itself rather than reading _ItemType, which exists only
  ''' on an instance.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim objMethod As System.Reflection.MethodInfo
    Dim objType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCall))
    ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of the
    ' item type be found as well.
    objMethod = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    If objMethod Is Nothing Then
      ' When the item type offers no such method, the standard TypeDescriptor properties of that
      ' type are returned instead.
      Return TypeDescriptor.GetProperties(objType)
    End If
    ' Invoked with no instance and no arguments because the method is looked up as static; the
    ' result is cast to PropertyDescriptorCollection.
    Return CType(objMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
  End Function
#End Region ' IDataPropertyMap

End Class ' AbstractCalls

End Namespace
