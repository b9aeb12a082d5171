' Provides a serializable, data-bindable collection of household member business objects stored in
' the CUS_HH_Member table. InitializeClass sets the default name and namespace and records the
' list and item interfaces, resolving each to a concrete type through App.GetAPITypeForInterface.
' InitializeSchema builds the schema: how properties map to columns, with their types, limits,
' defaults and the parent link to the customer collection. Schema.Name is read from
' _ListInterface, which InitializeClass assigns, so the schema depends on that field already being
' set. The typed Item, Add, AddNew, CreateNew, Remove and Fill members wrap the untyped base
' collection so callers work with ICustomerHouseholdMember.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Namespace CustomerInfo
''' <summary>
''' Bindable and ListBindable let designers use the collection as a list data source, and
''' Serializable works together with the serialization constructor below.
''' </summary>
<Serializable(),Bindable(True),[ComponentModel].Description("A collection of Household Member objects"),ListBindable(True)> _
Public Class CustomerHouseholdMembers
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers
  
  #Region "Constructors"
  ''' <summary>
  ''' Relies entirely on the base collection for initialization.
  ''' </summary>
  Public Sub New()
  
    MyBase.New
    
  End Sub

  ''' <summary>
  ''' Passes the organization and organization unit identifiers to the base collection.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

    MyBase.New(OrgId, OrgUnitId)

  End Sub

  ''' <summary>
  ''' A name passed here is kept, because InitializeClass only supplies the default name when Name
  ''' is empty.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

    MyBase.New(Name, ParentObject)

  End Sub
  
  ''' <summary>
  ''' Deserialization constructor needed by Serializable types that restore state from
  ''' SerializationInfo; all restoring is left to the base.
  ''' </summary>
  Public Sub New( info As System.Runtime.Serialization.SerializationInfo , context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context )

  End Sub
  #End Region
  
  ''' <summary>
  ''' The base type calls this override to identify what the collection holds, by interface and by
  ''' concrete type.
  ''' </summary>
  protected Overrides Sub InitializeClass()
  
    ' The default is applied only when no name was supplied, so a name given to a constructor
    ' survives.
    If Name.Length = 0 Then Name = "CustomerHouseholdMembers"
    CALNENIXNamespace = NamespaceEnum.CustomerInfo
    
    ' Concrete types are looked up by interface at run time, so the implementing classes
    ' registered with App can be replaced without changing this collection.
    _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers) 
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    
    _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    
  End Sub
  ''' <summary>
  ''' Returns Nothing for an out-of-range index instead of throwing; with three items, indexes 0 to
  ''' 2 return members, while 3 or -1 return Nothing.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
  
    Get
    
     If nIndex >= 0 And nIndex< Items.Count Then Return Me(nIndex)
      Return Nothing
    End Get
  
  End Property
  
  
  ''' <summary>
  ''' Loads the collection by key: the filter is cleared first so no criteria from an earlier fill
  ''' narrow this query, then the parameterless base Fill runs with only the member id condition.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal CustomerHouseholdMemberId As Long)
    Filter.Reset
    Filter.Add("CustomerHouseholdMemberId",CustomerHouseholdMemberId)
    Fill
  End Sub
  

  
  ''' <summary>
  ''' The returned index is Count - 1 after the base Add, which assumes the base appends; with four
  ''' items the new member gets index 4.
  ''' </summary>
  Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember) As Integer
  
    MyBase.Add(Item)
    return Count -1
    
  End Function
  
  ''' <summary>
  ''' Gives the base AddNew result back under the household member interface.
  ''' </summary>
  Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
  
    Return MyBase.AddNew
    
  End Function
  
  ''' <summary>
  ''' The item from BaseCreateNew has its IsNewObjectFlag set before it is returned.
  ''' </summary>
  Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
  
    CreateNew = MyBase.BaseCreateNew
    CreateNew.IsNewObjectFlag =True
     
  End Function
  
  Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
  
    MyBase.Remove(Item)
    
  End Sub

  ''' <summary>
  ''' Describes each property for the base framework: its column, data type, caption, whether it is
  ''' required, its limits, padding and defaults.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
  
    Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
    Dim Prop As CALNENIX.API.Core.IPropertyInfo
    
    ' The schema is keyed by the list interface's full name, so it matches the interface resolved
    ' in InitializeClass.
    Schema.Name = _ListInterface.FullName
    Schema.ItemCaption = "Customer Hh Member"
    Schema.TableName = "CUS_HH_Member"
    Schema.UsePrimarySearchGroup = "False"
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
    
    
    ' The first key column is auto-numbered and read-only on update, so callers do not set it;
    ' values must fall between 0 and 999999999999.
    Prop = New CALNENIX.API.Core.LongValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.LongValuePropertyInfo)
      .Name = "CustomerHouseholdMemberId"
      .ColumnName = "CUS_HH_Member_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Household Member Id"
      .Description = "Customer Hh Member Id"
      .IsValueType = True
      .IsAutoNumbered = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "bigint"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
      ' The household id length comes from the runtime CustomerIDLength setting; values are
      ' uppercased and left-padded with '0', so if the length were 8, "12a" would become
      ' "0000012A".
      .Name = "CustomerHouseholdId"
      .ColumnName = "CUS_Household_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Household Id"
      .Description = "Household Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix=""
     .AccessModifier = AccessModifiers.Private
      .TypeRef = "CUSTOMER_ID"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
      ' Master customer id uses the same length, case and padding rules as the household id, so
      ' the ids compare consistently.
      .Name = "MasterCustomerId"
      .ColumnName = "Master_Customer_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Master Customer Id"
      .Description = "Master Customer Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix=""
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "CUSTOMER_ID"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.IntegerValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.IntegerValuePropertyInfo)
      ' Sub customer id is limited to 0 through 999.
      .Name = "SubCustomerId"
      .ColumnName = "Sub_Customer_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Sub Customer Id"
      .Description = "Sub Customer Id"
      .IsValueType = True
      .IsRequired = True
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "SUB_SEQUENCE"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.DateValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.DateValuePropertyInfo)
      ' The default is the server's date, not including time, taken when this schema is built and
      ' not when each row is created.
      .Name = "BeginDate"
      .ColumnName = "Begin_Date"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Begin Date"
      .Description = "Begin Date"
      .IsValueType = True
      .IsRequired = True
        .DefaultValue=App.ServerDateTime.Date
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.DateValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.DateValuePropertyInfo)
      ' End date is not marked required, so a member can stay open-ended.
      .Name = "EndDate"
      .ColumnName = "End_Date"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "End Date"
      .Description = "End Date"
      .IsValueType = True
     .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.BooleanValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.BooleanValuePropertyInfo)
      ' Active flag is not required and has no default in this schema.
      .Name = "ActiveFlag"
      .ColumnName = "Active_Flag"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Active"
      .Description = "Active"
      .IsValueType = True
     .AccessModifier = AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
      ' Added-by is required, at most 20 characters and uppercased.
      .Name = "AddedBy"
      .ColumnName = "AddOper"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.DateValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.DateValuePropertyInfo)
      ' Unlike BeginDate, this default uses the local machine's date (Date.Today), captured when
      ' the schema is built.
      .Name = "AddedOn"
      .ColumnName = "AddDate"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
      .DefaultValue=Date.Today.Date
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
      ' Changed-by and changed-on are not required, so rows that were never modified can leave
      ' them empty.
      .Name = "ChangedBy"
      .ColumnName = "ModOper"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.DateValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.DateValuePropertyInfo)
      .Name = "ChangedOn"
      .ColumnName = "ModDate"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.LongValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.LongValuePropertyInfo)
      ' Concurrency id starts at 0 and stays within 0 to 999999999999.
      .Name = "ConcurrencyId"
      .ColumnName = "Concurrency_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Private
      .TypeRef = "CONCURRENCY_ID"
    End With
    Schema.Add(Prop)
	Prop = New CALNENIX.API.Core.CodePropertyInfo
    With CType(Prop, CALNENIX.API.Core.CodePropertyInfo)
      ' A code property: its Type and Subsystem parameters select which code list supplies valid
      ' household role values.
      .Name = "HouseholdRoleCode"
      .ColumnName = "Household_Role_Code"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Household Role"
      .Description = "Household Role"
      .IsRequired = True
      .AccessModifier = AccessModifiers.Private
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "HOUSEHOLD_MEMBER_ROLE", False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.ListPropertyInfo
    With CType(Prop, CALNENIX.API.Core.ListPropertyInfo)
      ' Links each member to at most one parent customer (MinOccurs 0, MaxOccurs 1) by matching
      ' both MasterCustomerId and SubCustomerId, with values flagged to propagate to the parent.
      .Name = "CustomerInfo"
      .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
      .PropertyType = PropertyTypeEnum.ParentObjectListProperty
      .Caption = "Customer Info"
      .Description = ""
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs=0
      .Relationship.MaxOccurs=1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId","MasterCustomerId",True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateToParent))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId","SubCustomerId",True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateToParent))
      .Relationship.RelationshipType=RelationshipTypeEnum.Parent
      .AccessModifier = AccessModifiers.Private
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
      ' This property and the ones after it have no ColumnName, so they are not mapped to a column
      ' of the CUS_HH_Member table.
      .Name = "MemberName"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Member Name"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
      .Name = "RelationshipToHOHCode"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Family Relationship to Head of Household"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
      .Name = "ReciprocalCode"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Family Reciprocal Code for Head of Household"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.StringValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
      .Name = "Age"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Age"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    Schema.Add(Prop)
    ' Declared as an object value property although its type is String.
    Prop = New CALNENIX.API.Core.ObjectValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.ObjectValuePropertyInfo)
      .Name = "CustomerInactiveStatusCodeDesc"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "CustomerInactiveStatusCodeDesc"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.IntegerValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.IntegerValuePropertyInfo)
      ' Member role display order defaults to 0.
      .Name = "MemberRoleDisplayOrder"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "MemberRoleDisplayOrder"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
      .DefaultValue=0
    End With
    Schema.Add(Prop)
    Prop = New CALNENIX.API.Core.IntegerValuePropertyInfo
    With CType(Prop, CALNENIX.API.Core.IntegerValuePropertyInfo)
      ' AgeYear has an empty caption and defaults to 0.
      .Name = "AgeYear"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = ""
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Private
      .DefaultValue=0
    End With
    Schema.Add(Prop)
    ' Only when the fully populated schema is added to the Schemas collection can the base
    ' collection use it.
    Schemas.Add(Schema)
   
  End Sub



#Region "Insert Custom Code Here"
  ''' <summary>
  ''' Gets property descriptors for the item type: it looks for a public static PropertyDescriptors
  ''' method, including inherited ones through FlattenHierarchy, and calls it; if none exists, it
  ''' falls back to TypeDescriptor.GetProperties on that type.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    
    Dim TargetType As Type
    TargetType = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMember))
    
    Dim mi As MethodInfo
    mi = TargetType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
    If mi Is Nothing Then Return TypeDescriptor.GetProperties(TargetType)
    Return CType(mi.Invoke(Nothing, Nothing ), PropertyDescriptorCollection)
    
  End Function

#End Region
End Class
End Namespace
