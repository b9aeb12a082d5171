' Presents rows of the database view CUS_SEGMENT_MEMBER_VW as a bindable list of read-only items.
' InitializeClass resolves the concrete list and item types from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema then maps eight properties to view columns, using
' the interface name set by InitializeClass, so the class must be initialised before the schema.
' The parameterised Fill loads one criterion per argument into the shared Filter and then runs the
' base Fill. Each item reads its values through Getter using the same property names the schema
' declares, and exposes no setters.
Option Strict Off
Option Explicit On 
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo

''' <summary>
''' This business object defines a specific view of data which is used as a level of
''' abstraction above the database table definitions.
''' </summary>
<Serializable(), [Description]("A collection of Customer Segment Member View objects")> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class CustomerSegmentMemberViewList
Inherits BusinessObjectCollection
Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList

#Region " Class Implementation "

    ''' <summary>
    ''' No base constructor is named, so Visual Basic implicitly calls the parameterless base
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

  ''' <summary>
  ''' Both identifiers go straight to the base collection; the schema below makes them the first two
  ''' key columns.
  ''' </summary>
  Public Sub New(OrgId as String, OrgUnitId as String)
        MyBase.New(OrgId, OrgUnitId)
  End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
  ''' <summary>
  ''' Used during deserialization, since the class is marked Serializable; the base constructor
  ''' restores state from info.
  ''' </summary>
  Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.new(info, context)
    End Sub

  Protected Overrides Sub InitializeClass()
    ' A name already assigned is kept, and the default is written only when Name is empty; this
    ' assumes Name is not Nothing, because .Length is read directly.
    If Me.Name.Length = 0 Then Me.Name = "CustomerSegmentMemberViewList"
    Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
    ' _ListInterface must be set before the next line resolves _ListType from it. InitializeSchema
    ' also reads its FullName, so this assignment has to happen before the schema is built.
    Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList)
    Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView)
    ' The item type comes from the interface mapping, so new and filled items are of whatever type
    ' the application maps to ICustomerSegmentMemberView.
    Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub
    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing. For example, with 3 items both
    ''' Item(3) and Item(-1) yield Nothing, while Item(2) returns the last item.
    ''' </summary>
    Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView
    Get
      If (nIndex >= 0 And nIndex < Me.Items.Count) Then
            Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView)
      End If
      Return Nothing
    End Get
  End Property

#End Region

    ''' <summary>
    ''' Every argument becomes a filter entry, so callers supply all eight values; the base Fill
    ''' then queries with exactly this set.
    ''' </summary>
    Public Overridable Overloads Sub Fill _
         (OrganizationId as String _
       , OrganizationUnitId as String _
       , MasterCustomerId as String _
       , SubCustomerId as Integer _
       , SegmentRuleCode as String _
       , SegmentQualifier1 as String _
       , SegmentQualifier2 as String _
       , SegmentDescription as String _
       )

    ' Reset clears criteria left by an earlier Fill, so repeated calls do not accumulate
    ' conditions.
    Filter.Reset()
    filter.Add("OrganizationId", OrganizationId)
    filter.add("OrganizationUnitId", OrganizationUnitId)
    filter.add("MasterCustomerId", MasterCustomerId)
    ' The integer is converted to text because filter values are strings here; a SubCustomerId of
    ' 0 is still added, as "0".
    filter.add("SubCustomerId", CStr(SubCustomerId))
    filter.add("SegmentRuleCode", SegmentRuleCode)
    filter.add("SegmentQualifier1", SegmentQualifier1)
    filter.add("SegmentQualifier2", SegmentQualifier2)
    filter.add("SegmentDescription", SegmentDescription)
    ' The parameterless overload performs the actual load using the criteria just placed in
    ' Filter.
    Me.Fill
  End Sub
    Public Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView) As Integer
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
    ' The returned index is Count-1 read after the base Add. With 2 items already present, the new
    ' item is reported at index 2, which assumes the base appends at the end.
    Return Me.Count-1      
    End Function
    Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView
        ' The cast reaches BindingList's own AddNew, which creates an item and appends it to the
        ' list; IsNewObjectFlag is not set here, unlike CreateNew.
        Return CType(DirectCast(Me, BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(),CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView)  
    End Function
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView
        ' BaseCreateNew supplies the item, and the flag set on the next line marks it as new
        ' before the caller receives it.
        Dim item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        item.IsNewObjectFlag = True
        Return CType(item, CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView)
    End Function
    Public Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView)
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

  ''' <summary>
  ''' Properties are added in declaration order, but KeyPosition sets the key order: OrganizationId
  ''' 1, OrganizationUnitId 2, MasterCustomerId 3, SubCustomerId 4, SegmentRuleCode 5, the two
  ''' qualifiers 6 and 7, and SegmentDescription 8.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
    schema.Name = _ListInterface.FullName
    schema.ItemCaption = "Customer Segment Member View"
    schema.TableName = "CUS_SEGMENT_MEMBER_VW"
    ' Marking the object as a View rather than a table, together with the read-only item
    ' properties, keeps this list used for reading.
    schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
    Dim PropertyInfo0 as StringValuePropertyInfo
    PropertyInfo0 = New StringValuePropertyInfo()
    With PropertyInfo0
      ' Each Name must equal the string the item passes to Getter, while ColumnName gives the view
      ' column it comes from.
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "This value property displays the name of the organization."
      .IsValueType = True
			' Only the first four key columns are flagged IsRequired; the qualifiers, description
			' and rule code carry key positions without it.
			.IsRequired = True
			.KeyPosition = 1
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.None
      .AccessModifier = AccessModifiers.Public
			.TypeRef = "ORG"
    End With
    Schema.Add(PropertyInfo0)

    Dim PropertyInfo1 as StringValuePropertyInfo
    PropertyInfo1 = New StringValuePropertyInfo()
    With PropertyInfo1
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Org Unit"
      .Description = "This value property displays the Org Unit."
      .IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.None
      .AccessModifier = AccessModifiers.Public
			.TypeRef = "ORG"
    End With
    Schema.Add(PropertyInfo1)

    Dim PropertyInfo2 as StringValuePropertyInfo
    PropertyInfo2 = New StringValuePropertyInfo()
    With PropertyInfo2
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Customer ID"
      .Description = "This value property displays the customer ID."
      .IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
      ' Unlike the fixed length of 8 on the organisation columns, this limit is read from runtime
      ' parameters when the schema is built.
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.None
      ' The padding settings describe left fill with the character "0" and an empty prefix for
      ' customer IDs.
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
			.TypeRef = "CUSTOMER_ID"
    End With
    Schema.Add(PropertyInfo2)

    Dim PropertyInfo3 as IntegerValuePropertyInfo
    PropertyInfo3 = New IntegerValuePropertyInfo()
    With PropertyInfo3
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Sub ID"
      .Description = "This value property displays the sub customer ID."
      .IsValueType = True
			.IsRequired = True
			.KeyPosition = 4
      ' Sub customer IDs are bounded to -999 through 999, including negative values.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
    End With
    Schema.Add(PropertyInfo3)

    Dim PropertyInfo4 as StringValuePropertyInfo
    PropertyInfo4 = New StringValuePropertyInfo()
    With PropertyInfo4
      .Name = "SegmentQualifier1"
      .ColumnName = "SEGMENT_QUALIFIER1"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Qualifier 1"
      .Description = "This value property displays Qualifier 1."
      .IsValueType = True
			.KeyPosition = 6
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
			.TypeRef = "MEDIUM_DESCRIPTION"
    End With
    Schema.Add(PropertyInfo4)

    Dim PropertyInfo5 as StringValuePropertyInfo
    PropertyInfo5 = New StringValuePropertyInfo()
    With PropertyInfo5
      .Name = "SegmentQualifier2"
      .ColumnName = "SEGMENT_QUALIFIER2"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Qualifier 2"
      .Description = "This value property displays Qualifier 2."
      .IsValueType = True
			.KeyPosition = 7
      .MaxLength = 50
      .AccessModifier = AccessModifiers.Public
			.TypeRef = "MEDIUM_DESCRIPTION"
    End With
    Schema.Add(PropertyInfo5)

    Dim PropertyInfo6 as StringValuePropertyInfo
    PropertyInfo6 = New StringValuePropertyInfo()
    With PropertyInfo6
      .Name = "SegmentDescription"
      .ColumnName = "SEGMENT_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Description"
      .Description = "This value property displays the description."
      .IsValueType = True
			.KeyPosition = 8
      .MaxLength = 255
      .AccessModifier = AccessModifiers.Public
			.TypeRef = "LONG_DESCRIPTION"
    End With
    Schema.Add(PropertyInfo6)

    ' Although added last, this property holds key position 5. It is a code property of type
    ' AppCode, and its Type and Subsystem parameters select the SEGMENT_RULE list within the CUS
    ' subsystem.
    Dim PropertyInfo7 as CodePropertyInfo
    PropertyInfo7 = New CodePropertyInfo()
    With PropertyInfo7
      .Name = "SegmentRuleCode"
      .ColumnName = "SEGMENT_RULE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Segment Rule"
      .Description = "This code property displays the Segment Rule code."
      .KeyPosition = 5
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "SEGMENT_RULE", False))
      .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
    End With
    Schema.Add(PropertyInfo7)

    ' The schema is registered only after all eight properties have been added to it.
    Schemas.Add(schema)
  End Sub
    Public Overloads Shared Function PropertyDescriptors() As  PropertyDescriptorCollection
        Dim itemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView))
        ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors declared on
        ' the item type or a base type; Invoke(Nothing, Nothing) calls it as a static method with
        ' no arguments.
        Dim method As MethodInfo = itemType.GetMethod("PropertyDescriptors",BindingFlags.Public or BindingFlags.Static or BindingFlags.FlattenHierarchy)
        ' If the mapped item type has no such method, all of its properties are returned
        ' unfiltered and in default order.
        If method Is Nothing Then Return TypeDescriptor.GetProperties(itemType)
        Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function    

End Class

''' <summary>
''' Customer Segment Member View
''' </summary>
''' <remarks>
''' This business object defines a specific view of data which is used as a level of
''' abstraction above the database table definitions.
''' </remarks>
<Serializable(), [Description]("Customer Segment Member View")> _
Public Class CustomerSegmentMemberView
Inherits BusinessObject
Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView

#Region " Class Implementation "
  Public Sub New()
    MyBase.New()
  End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the item is attached to the container without data.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Builds the item from a DataRow loaded by the container.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

  Public Sub New(Schema As ISchema)
    MyBase.new(Schema)
  End Sub
  Public Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.new(info, context)
  End Sub

  ''' <summary>
  ''' Links each item back to the list class that holds it.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      Return GetType(CustomerSegmentMemberViewList)
    End Get
  End Property
#End Region

#Region " Generated Property Accessors "
  ''' <summary>
  ''' This property determines the database value of OrganizationId.
  ''' </summary>
  ''' <returns>Object representing the Organization property.</returns>
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView.OrganizationId
    Get
      ' The key "OrganizationId" must match the schema property name; there is no Setter in this
      ' class, so values come only from the loaded row.
      Return CType(Getter("OrganizationId"), String)
    End Get
  End Property
  ''' <summary>
  ''' This property determines the database value of OrganizationUnitId.
  ''' </summary>
  ''' <returns>Object representing the Org Unit property.</returns>
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView.OrganizationUnitId
    Get
      Return CType(Getter("OrganizationUnitId"), String)
    End Get
  End Property
  ''' <summary>
  ''' This property determines the database value of MasterCustomerId.
  ''' </summary>
  ''' <returns>Object representing the Customer Id property.</returns>
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView.MasterCustomerId
    Get
      Return CType(Getter("MasterCustomerId"), String)
    End Get
  End Property
  ''' <summary>
  ''' This property determines the database value of SubCustomerId.
  ''' </summary>
  ''' <returns>Object representing the Sub Customer Id property.</returns>
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView.SubCustomerId
    Get
      ' The stored value is converted to Integer by CType; with Option Strict Off, the conversion
      ' happens at run time.
      Return CType(Getter("SubCustomerId"), Integer)
    End Get
  End Property
    Public Overridable ReadOnly Property SegmentRuleCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView.SegmentRuleCode
    Get
      ' Returns the code object for the rule; SegmentRuleCodeString below reads the same entry in
      ' text form.
      Return CType(Getter("SegmentRuleCode"), ICode)
    End Get
  End Property
    Public ReadOnly Property SegmentRuleCodeString() As String
        Get
          ' Passing True to Getter gives the string form of SegmentRuleCode. This property is not
          ' part of ICustomerSegmentMemberView, so it is reachable only through this class.
          Return CType(Getter("SegmentRuleCode", True),  String)
        End Get
        End Property
  ''' <summary>
  ''' This property determines the database value of SegmentQualifier1.
  ''' </summary>
  ''' <returns>Object representing the Segment Qualifier1 property.</returns>
    Public Overridable ReadOnly Property SegmentQualifier1() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView.SegmentQualifier1
    Get
      Return CType(Getter("SegmentQualifier1"), String)
    End Get
  End Property
  ''' <summary>
  ''' This property determines the database value of SegmentQualifier2.
  ''' </summary>
  ''' <returns>Object representing the Segment Qualifier2 property.</returns>
    Public Overridable ReadOnly Property SegmentQualifier2() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView.SegmentQualifier2
    Get
      Return CType(Getter("SegmentQualifier2"), String)
    End Get
  End Property
  ''' <summary>
  ''' This property determines the database value of SegmentDescription.
  ''' </summary>
  ''' <returns>Object representing the Description property.</returns>
    Public Overridable ReadOnly Property SegmentDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView.SegmentDescription
    Get
      Return CType(Getter("SegmentDescription"), String)
    End Get
  End Property
    Public Overloads Shared Function PropertyDescriptors() As  PropertyDescriptorCollection
      ' The listed order matches the key positions 1 through 8, so bound grids show columns in key
      ' order.
      Dim properties() As String = {"OrganizationId","OrganizationUnitId","MasterCustomerId","SubCustomerId","SegmentRuleCode","SegmentQualifier1","SegmentQualifier2","SegmentDescription"}
      Dim attributes() As Attribute = { New BindableAttribute(True) }
      Dim PropertyCollection As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentMemberView)), attributes)
      ' PropertyDescriptorCollection.Sort with a name array places the listed properties first, in
      ' that order, with any others following.
      Return PropertyCollection.Sort(properties)
    End Function
#End Region

End Class

End Namespace
