' Holds a list of certification customer committee records and describes how each record maps onto
' the CRT_CUS_COMMITTEE table, building on the shared business-object collection base.
' InitializeClass fixes the collection's name, namespace and list and item types, resolving each
' interface to its runtime class through App; InitializeSchema then builds one schema from the
' list interface's name, with the table columns, the eight key positions, the code lookups, two
' customer relationships and three properties that map to no column. The Fill overload puts the
' eight key values into the filter under the schema's property names and then calls the base Fill,
' so the filter names must match the schema names. The typed Item, Add, AddNew, CreateNew and
' Remove members wrap base members so that callers work with the item interface, and
' PropertyDescriptors asks the runtime item type for its binding descriptors.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CertificationInfo
''' <summary>
''' ListBindable and Bindable let data-binding controls treat the collection as a list source.
''' </summary>
<Serializable(), Bindable(True), ComponentModel.Description("A collection of CertificationCustomerCommittee objects."), System.ComponentModel.ListBindable(True)>
Public Class CertificationCustomerCommittees
Inherits CALNENIX.API.Core.BusinessObjectCollection
Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittees

''' <summary>
''' Uses the base parameterless constructor, so no organization, name or parent is set here.
''' </summary>
Sub New()
End Sub

''' <summary>
''' Passes the organization and org unit pair to the base constructor to scope the collection.
''' </summary>
Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
End Sub

''' <summary>
''' Passes a name and an owning business object to the base constructor; InitializeClass keeps a
''' name given here instead of replacing it with the default.
''' </summary>
Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
End Sub

''' <summary>
''' The deserialization constructor that the Serializable attribute needs; all restored state is
''' left to the base class.
''' </summary>
Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.New(info, context)
End Sub

''' <summary>
''' InitializeSchema reads _ListInterface, so it relies on this method having already run.
''' </summary>
Protected Overrides Sub InitializeClass()
    ' Applies the default name only when no name was supplied, for example through the
    ' name-and-parent constructor.
    If Me.Name.Length = 0 Then Me.Name = "CertificationCustomerCommittees"
    Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CertificationInfo
    Me._ListInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCommittees)
    ' Maps the interface to its runtime class, so the concrete list and item classes come from App
    ' rather than from this file.
    Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee)
    Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
End Sub

''' <summary>
''' An index outside 0 to Count - 1 returns Nothing instead of raising an error; with three items,
''' -1 and 3 both give Nothing and 0 to 2 return items.
''' </summary>
Default Public Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee
    Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
            Return MyBase.Item(nIndex)
        Else
            Return Nothing
        End If
    End Get
End Property

#Region "Custom BEGIN"

''' <summary>
''' Loads the records that match all eight key parts; together these cover every property that the
''' schema gives a KeyPosition, 1 through 8.
''' </summary>
Public Overridable Overloads Sub Fill(OrganizationId As String, _
  OrganizationUnitId As String, _
  CertificationCode As String, _
  MasterCustomerId As String, _
  SubCustomerId As Int32, _
  ApplicationDate As DateTime, _
  MemberMasterCustomer As String, _
  MemberSubCustomer As Int32)
  
    ' Clears earlier criteria so that a second call does not filter on values from the first.
    Me.Filter.Reset()
    ' Each filter name is the schema Name of a property, for example OrganizationId, which is
    ' mapped to the column ORG_ID.
    Me.Filter.Add("OrganizationId", OrganizationId)
    Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Me.Filter.Add("CertificationCode", CertificationCode)
    Me.Filter.Add("MasterCustomerId", MasterCustomerId)
    Me.Filter.Add("SubCustomerId", SubCustomerId)
    Me.Filter.Add("MemberMasterCustomer", MemberMasterCustomer)
    Me.Filter.Add("MemberSubCustomer", MemberSubCustomer)
    ' ApplicationDate comes sixth in the parameter list but is added last; it is matched by name,
    ' not by position.
    Me.Filter.Add("ApplicationDate", ApplicationDate)
  ' The parameterless base Fill runs the load with the filter built above.
  Me.Fill()
End Sub

''' <summary>
''' The returned index assumes the base Add appends at the end; with two items, Count becomes 3 and
''' the method returns 2.
''' </summary>
Public Function Add(Item As CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee) As Integer
    MyBase.Add(Item)
    Return Me.Count - 1
End Function

''' <summary>
''' Shadows the base AddNew so that callers get the item interface instead of the base return type.
''' </summary>
Public Shadows Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee
    Return MyBase.AddNew()
End Function

''' <summary>
''' Creates an item through the base factory and sets IsNewObjectFlag before returning it as the
''' item interface.
''' </summary>
Public Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee
    Dim InternalItem As CALNENIX.API.Core.IBusinessObject
    InternalItem = MyBase.BaseCreateNew()
    InternalItem.IsNewObjectFlag = True
    Return InternalItem
End Function

''' <summary>
''' Typed pass-through, so callers remove by the item interface.
''' </summary>
Public Sub Remove(Item As CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee)
    MyBase.Remove(Item)
End Sub

#End Region

#Region "Custom END"


#End Region

''' <summary>
''' Builds the single schema for this list, fills it with one property-info object per item property
''' and registers it in Schemas at the end.
''' </summary>
Protected Overrides Sub InitializeSchema()
    Dim pi As CALNENIX.API.Core.IPropertyInfo
    Dim oSchema As CALNENIX.API.Core.ISchema
    ' Value properties are built in o and cast inside each With block; code properties use pi and
    ' list properties use PropInfo.
    Dim o As Object
    oSchema = New CALNENIX.API.Core.Schema
    ' The schema is keyed by the list interface's full name, which InitializeClass sets.
    oSchema.Name = Me._ListInterface.FullName
    oSchema.ItemCaption = "Certification Customer Committee"
    oSchema.TableName = "CRT_CUS_COMMITTEE"
    oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

 #Region "Certification Customer Committee Object Properties"

#Region "Committee Info Properties"

    ' Key part 1 of 8; it cannot change on update, is uppercased and holds at most 8 characters.
    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
    End With
    oSchema.Add(o)

    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
    End With
    oSchema.Add(o)


    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Customer ID"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 4
        ' The length follows a runtime parameter, and shorter values are left-padded with '0';
        ' with a length of 9, "123" becomes "000000123".
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.kLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
    End With
    oSchema.Add(o)

    ' Key part 5, limited to 0 through 999.
    o = New CALNENIX.API.Core.IntegerValuePropertyInfo()
    With CType(o, CALNENIX.API.Core.IntegerValuePropertyInfo)
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 5
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
    End With
    oSchema.Add(o)

    ' Not required and not part of the key.
    o = New CALNENIX.API.Core.DateValuePropertyInfo
    With CType(o, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "RegistrationDate"
        .ColumnName = "REGISTRATION_DATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Registration"
        .Description = "This value property displays the date of the registration."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
    End With
    oSchema.Add(o)

    ' Key part 7; unlike key parts 1 to 6, it and MemberSubCustomer do not set
    ' IsReadOnly.OnUpdate.
    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "MemberMasterCustomer"
        .ColumnName = "MEMBER_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Member ID"
        .Description = "This value property displays the member customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 7
        ' Padded and sized the same way as MasterCustomerId, so the two customer IDs compare in
        ' the same format.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.kLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
    End With
    oSchema.Add(o)

    o = New CALNENIX.API.Core.IntegerValuePropertyInfo()
    With CType(o, CALNENIX.API.Core.IntegerValuePropertyInfo)
        .Name = "MemberSubCustomer"
        .ColumnName = "MEMBER_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the member subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 8
        ' Key part 8 accepts -999 through 999, while SubCustomerId accepts only 0 through 999.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
    End With
    oSchema.Add(o)

    ' Required, with at most 50 characters.
    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Comments"
        .Description = "This value property displays any comments."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    oSchema.Add(o)

#End Region

#Region "Auditable Properties"


    ' Of the audit fields, only AddedBy is marked required; ChangedBy, AddedOn and ChangedOn are
    ' optional.
    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
    End With
    oSchema.Add(o)


    o = New CALNENIX.API.Core.DateValuePropertyInfo
    With CType(o, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
    End With
    oSchema.Add(o)

    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
    End With
    oSchema.Add(o)

    o = New CALNENIX.API.Core.DateValuePropertyInfo
    With CType(o, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
    End With
    oSchema.Add(o)

    ' Stored as Int64 and limited to 0 through 999999999999, which is twelve nines.
    o = New CALNENIX.API.Core.LongValuePropertyInfo
    With CType(o, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
    End With
    oSchema.Add(o)

#End Region

#Region "Other Value Properties"

    ' Key part 6, although it sits outside the committee info group; it cannot change on update.
    o = New CALNENIX.API.Core.DateValuePropertyInfo
    With CType(o, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "ApplicationDate"
        .ColumnName = "APPLICATION_DATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Application Date"
        .Description = "This value property displays the date of the application."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 6
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
    End With
    oSchema.Add(o)

#End Region

#Region "Code Properties"

    ' Key part 3, typed as CertificationCode, with no code parameters.
    pi = New CALNENIX.API.Core.CodePropertyInfo
    With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "CertificationCode"
        .ColumnName = "CERTIFICATION_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.CertificationCode)
        .Caption = "Certification"
        .Description = "This code property displays the Certification code."
        .KeyPosition = 3
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.Public
    End With
    oSchema.Add(pi)


  ' The Subsystem and Type parameters, COM and POSITION, choose which AppCode list the position
  ' code is checked against.
  pi = New CALNENIX.API.Core.CodePropertyInfo
  With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
    .Name = "PositionCode"
    .ColumnName = "POSITION_CODE"
    .IsValueType = True
    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
    .Type = GetType(CALNENIX.API.Core.AppCode)
    .Caption = "Position"
    .Description = "This code property displays the Position code."
    .IsRequired = True
    .AccessModifier = Enumerations.AccessModifiers.Public
    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "POSITION", False))
  End With
  oSchema.Add(pi)


   ' The same AppCode setup as PositionCode, but with the PARTICIPATION_STATUS type.
   pi = New CALNENIX.API.Core.CodePropertyInfo
  With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
    .Name = "ParticipationStatusCode"
    .ColumnName = "PARTICIPATION_STATUS_CODE"
    .IsValueType = True
    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
    .Type = GetType(CALNENIX.API.Core.AppCode)
    .Caption = "Participation Status"
    .Description = "This code property displays the Participation Status code."
    .IsRequired = True
    .AccessModifier = Enumerations.AccessModifiers.Public
    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PARTICIPATION_STATUS", False))
  End With
  oSchema.Add(pi)

#End Region

#Region "List Properties"

    Dim PropInfo As CALNENIX.API.Core.ListPropertyInfo

  ' Links each record to at most one customer (MaxOccurs 1, MinOccurs 0) by matching
  ' MemberMasterCustomer to MasterCustomerId and MemberSubCustomer to SubCustomerId, passing those
  ' values down to the child.
  PropInfo = New CALNENIX.API.Core.ListPropertyInfo
  With PropInfo
    .Name = "CustomerCommittee"
    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
    .Caption = "Name"
    .Description = "This list property displays the customer information for the committee."
    .IsValueType = False
    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
    .Relationship.MinOccurs = 0
    .Relationship.MaxOccurs = 1
    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MemberMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MemberSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneOrMoreToZeroOrMore
    .AccessModifier = Enumerations.AccessModifiers.Public
  End With
  oSchema.Add(PropInfo)

  ' Uses the same target and key pairs as CustomerCommittee, so both list properties resolve to
  ' the same member customer; only the name, caption and description differ.
  PropInfo = New CALNENIX.API.Core.ListPropertyInfo
  With PropInfo
    .Name = "CustomerCommitteeMembers"
    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
    .Caption = "CommitteeInfo"
    .Description = "This list property displays the customer information for the committee member."
    .IsValueType = False
    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
    .Relationship.MinOccurs = 0
    .Relationship.MaxOccurs = 1
    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MemberMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MemberSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.PropogateToChildren))
    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneOrMoreToZeroOrMore
    .AccessModifier = Enumerations.AccessModifiers.Public
  End With
  oSchema.Add(PropInfo)

#End Region

#Region "Transient Properties"

    ' These three properties set no ColumnName, unlike every property above, and their
    ' descriptions call them transient.
    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "CommitteeType"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Committee Type"
        .Description = "This transient property displays the committee type."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
    End With
    oSchema.Add(o)

    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "CommitteeLabelName"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Committee Label Name"
        .Description = "This transient property returns the committee label name."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
    End With
    oSchema.Add(o)

    o = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(o, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "CommitteeMemberLabelName"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Committee Member Label Name "
        .Description = "This transient property returns the committee member label name."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
    End With
    oSchema.Add(o)

#End Region


#End Region

    ' Registers the finished schema; until this point none of the property definitions above are
    ' visible in Schemas.
    Schemas.Add(oSchema)

End Sub

    ''' <summary>
    ''' Gets binding descriptors for the item type, not for the collection: it resolves the runtime
    ''' item class through App and looks for a public shared PropertyDescriptors method, including
    ''' one inherited through FlattenHierarchy.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim oType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee))
        Dim mi As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' When the item class has no such method, the standard TypeDescriptor reflection over
            ' its properties is used instead.
            Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        Else
            ' The method found is shared and takes no arguments, so it is invoked with no target
            ' and no parameters, and its result is returned as the descriptor collection.
            Return mi.Invoke(Nothing, Nothing)
        End If
    End Function

End Class
End Namespace
