' Exposes read-only rows of the ORD_MASTER_ASYNC_BATCH_VW view through the shared BusinessObject
' framework, as a typed list and its item type. The list's InitializeClass records the list and
' item interfaces and resolves their concrete types through App. InitializeSchema then describes
' every column, the three-part key, the code lookups and the master-detail link to the details
' view list. Fill with organization, unit and batch replaces the filter with those values and
' hands loading to the base Fill. Each item reads its values by property name through Getter, so
' the names used in the schema and in the getters must stay identical.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.OrderInfo
Imports System.Reflection

Namespace OrderInfo
  ''' <summary>
  ''' Typed wrapper over BusinessObjectCollection: each interface member casts between
  ''' IBusinessObject and IOrderMasterAsyncBatchView, so the base collection must only ever hold
  ''' objects implementing the item interface.
  ''' </summary>
  <Serializable()>
  <Description("A collection of Order Master Async Batch View objects")>
  <Bindable(True)>
  <ListBindable(True)>
  Public Class OrderMasterAsyncBatchViewList
    Inherits BusinessObjectCollection
    Implements IOrderMasterAsyncBatchViewList


#Region "Constructors"
    ' Empty constructor
    Public Sub New()
      MyBase.New()
    End Sub

    ' This is used when a list is created as part of another object (and wants to set it's Org and OrgUnit)
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ' This is used when a list is created as part of another object (and wants to have a specified parent)
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ' This is the XMBL Serialization Constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity and type information the base collection works from; InitializeSchema
    ''' below reads _ListInterface, so it relies on this having run first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A default is written only when Name is empty, so a name that is already set is kept.
      If Name.Length = 0 Then Name = "OrderMasterAsyncBatchViewList"

      CALNENIXNamespace = NamespaceEnum.OrderInfo


      ' The interfaces are fixed here, but the concrete list and item types come from
      ' App.GetAPITypeForInterface, so they follow whatever type App maps to each interface rather
      ' than the classes in this file.
      _ListInterface = GetType(IOrderMasterAsyncBatchViewList)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IOrderMasterAsyncBatchView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)


    End Sub
#End Region

#Region "List Interface"
    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0 to 2 return
    ''' items while -1 or 3 return Nothing, so callers must check for Nothing.
    ''' </summary>
    ReadOnly Property Item(ByVal nIndex As Integer) As IOrderMasterAsyncBatchView Implements IOrderMasterAsyncBatchViewList.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), IOrderMasterAsyncBatchView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ' Filter By Batch
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Batch As String) Implements IOrderMasterAsyncBatchViewList.Fill
      ' Reset clears earlier conditions so calling Fill again with another batch does not stack
      ' filters; the three names added match the schema's key properties OrganizationId,
      ' OrganizationUnitId and Batch.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("Batch", Batch)
      ' The parameterless base Fill performs the load using the filter just built.
      Fill()
    End Sub


    ''' <summary>
    ''' Returns Count - 1 as the new item's index when the base appends at the end: a list of 4
    ''' items becomes 5 and the call returns 4.
    ''' </summary>
    Public Function Add(ByVal Item As IOrderMasterAsyncBatchView) As Integer Implements IOrderMasterAsyncBatchViewList.Add
      MyBase.Add(DirectCast(Item, IBusinessObject))
      Return Count - 1
    End Function


    Public Function [AddNew]() As IOrderMasterAsyncBatchView Implements IOrderMasterAsyncBatchViewList.AddNew
      ' DirectCast throws InvalidCastException if the base creates an object that does not
      ' implement IOrderMasterAsyncBatchView.
      Return DirectCast(MyBase.AddNew(), IOrderMasterAsyncBatchView)
    End Function

    ''' <summary>
    ''' Builds an object through BaseCreateNew and sets IsNewObjectFlag before returning it, so the
    ''' object is flagged as new when the caller receives it.
    ''' </summary>
    Public Function CreateNew() As IOrderMasterAsyncBatchView Implements IOrderMasterAsyncBatchViewList.CreateNew
      Dim a As IBusinessObject = MyBase.BaseCreateNew
      a.IsNewObjectFlag = True
      Return DirectCast(a, IOrderMasterAsyncBatchView)
    End Function

    ''' <summary>
    ''' Shadows hides the base Remove for callers using this type, so removal through it takes a
    ''' typed item.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IOrderMasterAsyncBatchView) Implements IOrderMasterAsyncBatchViewList.Remove
      MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#Region "Schema Initialization"
    ''' <summary>
    ''' Builds the one schema for this list, describing a database view; property names set here are
    ''' the keys that Getter, Fill and the relationship pairs use.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' Create the schema object for this business object
      Dim s As ISchema = New Schema
      ' The schema is named after the list interface's full name, not after the concrete class.
      s.Name = _ListInterface.FullName
      s.ItemCaption = "Order Master Async Batch View"
      s.TableName = "ORD_MASTER_ASYNC_BATCH_VW"
      s.DatabaseObjectType = DatabaseObjectTypeEnum.View


      Dim svpi As StringValuePropertyInfo
      Dim dvpi As DateValuePropertyInfo
      Dim cpi As CodePropertyInfo
      Dim bvpi As BooleanValuePropertyInfo
      Dim lpi As ListPropertyInfo


      svpi = New StringValuePropertyInfo

      With svpi
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Organization Id"
        .Description = "This value property displays the Organization Id."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 to 3 spread over OrganizationId, OrganizationUnitId and Batch form the
        ' composite key, the same three values Fill filters on and the detail relationship passes
        ' down.
        .KeyPosition = 1
        ' Limited to 8 characters and uppercased, as is OrganizationUnitId; Batch allows 10.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .TypeRef = "ORG"
      End With
      s.Add(svpi)

      svpi = New StringValuePropertyInfo

      With svpi
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Organization Unit Id."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .TypeRef = "ORG"
      End With
      s.Add(svpi)

      svpi = New StringValuePropertyInfo

      With svpi
        .Name = "Batch"
        .ColumnName = "BATCH"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Batch"
        .Description = "This value property displays the Batch."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = 10
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .TypeRef = "BATCH_ID"
      End With
      s.Add(svpi)

      dvpi = New DateValuePropertyInfo

      With dvpi
        .Name = "BatchDate"
        .ColumnName = "BATCH_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Batch Date"
        .Description = "This value property displays the Batch Date."
        .IsValueType = True
        ' BatchDate is required and offered for advanced search; PostDate below is neither.
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True
      End With
      s.Add(dvpi)

      dvpi = New DateValuePropertyInfo

      With dvpi
        .Name = "PostDate"
        .ColumnName = "POST_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Post Date"
        .Description = "This value property displays the Post Date."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .TypeRef = "datetime"
      End With
      s.Add(dvpi)

      bvpi = New BooleanValuePropertyInfo

      With bvpi
        .Name = "CCSettledFlag"
        .ColumnName = "CC_SETTLED_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "CC Settled"
        .Description = "This value property displays the CC Settled flag."
        .IsValueType = True
        ' Defaults to False; its TypeRef is YES_NO, unlike the datetime and string references used
        ' elsewhere.
        .DefaultValue = False
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .TypeRef = "YES_NO"
      End With
      s.Add(bvpi)

      svpi = New StringValuePropertyInfo

      With svpi
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Comments"
        .Description = "This value property displays the Comments."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .TypeRef = "COMMENTS_LONG"
      End With
      s.Add(svpi)

      cpi = New CodePropertyInfo

      With cpi
        .Name = "BatchStatusCode"
        .ColumnName = "BATCH_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        ' Resolved as an AppCode looked up with fixed literal parameters, Subsystem FAR and Type
        ' BATCH_STATUS, both passed with a third argument of False.
        .Type = GetType(AppCode)
        .Caption = "Batch Status"
        .Description = "This code property displays the Batch Status Code."
        ' Immediate fill priority is set on all three code properties in this schema.
        .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
        .Parameters.Add(New CodeParameter("Type", "BATCH_STATUS", False))
      End With
      s.Add(cpi)

      cpi = New CodePropertyInfo

      With cpi
        .Name = "EditingOperator"
        .ColumnName = "EDITING_OPERATOR"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        ' Typed as SecUser; its lookup parameters pass ORG_ID and ORG_UNIT_ID with the third
        ' argument True, unlike the literal parameters of BatchStatusCode.
        .Type = GetType(SecUser)
        .Caption = "Authorized User"
        .Description = "This code property displays the Authorized User."
        .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
        .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
      End With
      s.Add(cpi)

      cpi = New CodePropertyInfo

      With cpi
        .Name = "EditingUserGroup"
        .ColumnName = "EDITING_USER_GROUP"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(SecUserGroup)
        .Caption = "Editing User Group"
        .Description = "This code property displays the Editing User Group."
        .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
        .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
        .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        ' Besides the organization and unit parameters, the group lookup adds ACTIVE_FLAG with the
        ' literal Y and a third argument of False.
        .Parameters.Add(New CodeParameter("ACTIVE_FLAG", "Y", False))
      End With
      s.Add(cpi)

      ' Describes the child list of detail rows for this batch; it has no column name because it
      ' is a relationship rather than a database column.
      lpi = New ListPropertyInfo

      With lpi
        .Name = "OrderMasterAsyncDetailsViewList"
        .Type = GetType(IOrderMasterAsyncDetailsViewList)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "OrderMasterAsyncDetailsViewList"
        .Description = "This list property displays the Order Master Async Details View List."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IOrderMasterAsyncDetailsViewList)
        .Relationship.MinOccurs = 0
        ' MinOccurs and MaxOccurs are both 0 here.
        .Relationship.MaxOccurs = 0
        ' Each pair links a parent key to the same-named child property with ParentToChild
        ' propagation, so the child list is tied to this row's organization, unit and batch.
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.Master_Detail
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Native
      End With
      s.Add(lpi)

      ' The schema takes effect only once added to Schemas; properties built above but not added
      ' would be ignored.
      Me.Schemas.Add(s)
    End Sub
#End Region

    ''' <summary>
    ''' Finds the concrete item type through App and looks for a public static PropertyDescriptors
    ''' on it, including inherited ones through FlattenHierarchy. If one exists it is invoked with
    ''' no instance, as static methods require, and its result is returned; otherwise the fallback
    ''' is the plain TypeDescriptor property list of that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim TypeToGet As Type = App.GetAPITypeForInterface(GetType(IOrderMasterAsyncBatchView))
      Dim MyMethod As MethodInfo = TypeToGet.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If MyMethod Is Nothing Then
        Return ComponentModel.TypeDescriptor.GetProperties(TypeToGet)
      Else
        Return CType(MyMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class

  ''' <summary>
  ''' One row of the view; every data property is read-only and reads its value by schema name
  ''' through Getter.
  ''' </summary>
  <Serializable()>
  <Description("Order Master Async Batch View")>
  Public Class OrderMasterAsyncBatchView
    Inherits BusinessObject
    Implements IOrderMasterAsyncBatchView

#Region "Constructors"
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ' This is the XMBL Serialization Constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Ties the item to this list class directly rather than through App's interface mapping.
        Return GetType(OrderMasterAsyncBatchViewList)
      End Get
    End Property

#Region "Data Properties"
    'Attributes in Structure
    Public Overridable ReadOnly Property OrganizationId As String Implements IOrderMasterAsyncBatchView.OrganizationId
      Get
        ' The string passed to Getter must match the schema property name exactly; a mismatch
        ' would not be caught at compile time.
        Return CType(Getter("OrganizationId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId As String Implements IOrderMasterAsyncBatchView.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property Batch As String Implements IOrderMasterAsyncBatchView.Batch
      Get
        Return CType(Getter("Batch"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property BatchStatusCode As ICode Implements IOrderMasterAsyncBatchView.BatchStatusCode
      Get
        Return CType(Getter("BatchStatusCode"), ICode)
      End Get
    End Property

    ' Code Accessor Property
    Public ReadOnly Property BatchStatusCodeString As String Implements IOrderMasterAsyncBatchView.BatchStatusCodeString
      Get
        ' Reads the same BatchStatusCode property with the extra True argument and casts the
        ' result to String instead of ICode.
        Return CType(Getter("BatchStatusCode", True), String)
      End Get
    End Property

    Public Overridable ReadOnly Property BatchDate As Date Implements IOrderMasterAsyncBatchView.BatchDate
      Get
        Return CType(Getter("BatchDate"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property PostDate As Date Implements IOrderMasterAsyncBatchView.PostDate
      Get
        ' PostDate is not required in the schema; if Getter returns Nothing, CType yields the
        ' default Date value instead of raising an error.
        Return CType(Getter("PostDate"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property CCSettledFlag As Boolean Implements IOrderMasterAsyncBatchView.CCSettledFlag
      Get
        ' If Getter returns Nothing, CType gives False, which agrees with the schema's
        ' DefaultValue.
        Return CType(Getter("CCSettledFlag"), Boolean)
      End Get
    End Property

    Public Overridable ReadOnly Property Comments As String Implements IOrderMasterAsyncBatchView.Comments
      Get
        Return CType(Getter("Comments"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property EditingOperator As ICode Implements IOrderMasterAsyncBatchView.EditingOperator
      Get
        Return CType(Getter("EditingOperator"), ICode)
      End Get
    End Property

    ' Code Accessor Property
    Public ReadOnly Property EditingOperatorString As String Implements IOrderMasterAsyncBatchView.EditingOperatorString
      Get
        ' Same pattern as BatchStatusCodeString: the EditingOperator property read with True and
        ' cast to String.
        Return CType(Getter("EditingOperator", True), String)
      End Get
    End Property

    Public Overridable ReadOnly Property EditingUserGroup As ICode Implements IOrderMasterAsyncBatchView.EditingUserGroup
      Get
        Return CType(Getter("EditingUserGroup"), ICode)
      End Get
    End Property

    ' Code Accessor Property
    Public ReadOnly Property EditingUserGroupString As String Implements IOrderMasterAsyncBatchView.EditingUserGroupString
      Get
        Return CType(Getter("EditingUserGroup", True), String)
      End Get
    End Property


    'Lists in Structure
    Public Overridable ReadOnly Property OrderMasterAsyncDetailsViewList() As IOrderMasterAsyncDetailsViewList Implements IOrderMasterAsyncBatchView.OrderMasterAsyncDetailsViewList
      Get
        ' Reads the detail list through the same Getter, so the value comes from the Master_Detail
        ' relationship declared in the schema.
        Return CType(Getter("OrderMasterAsyncDetailsViewList"), IOrderMasterAsyncDetailsViewList)
      End Get
    End Property

#End Region

    ''' <summary>
    ''' Gives bound UIs a fixed column order for the ten schema data properties; Dim NewSort(9)
    ''' declares upper bound 9, so the array holds exactly ten names.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim NewSort(9) As String
      Dim pdList As System.ComponentModel.PropertyDescriptorCollection
      Dim att(0) As System.Attribute

      NewSort(0) = "OrganizationId"
      NewSort(1) = "OrganizationUnitId"
      NewSort(2) = "Batch"
      NewSort(3) = "BatchStatusCode"
      NewSort(4) = "BatchDate"
      NewSort(5) = "PostDate"
      NewSort(6) = "CCSettledFlag"
      NewSort(7) = "Comments"
      NewSort(8) = "EditingOperator"
      NewSort(9) = "EditingUserGroup"

      ' Only properties carrying BindableAttribute(True) are requested from the type cache.
      att(0) = New ComponentModel.BindableAttribute(True)
      ' Properties are taken from the concrete item type App maps to the interface, which may be a
      ' type other than this class.
      pdList = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderMasterAsyncBatchView)), att) 'note, this is the main object type
      ' PropertyDescriptorCollection.Sort puts the named properties first in the given order, then
      ' the remaining properties, such as the String accessors and the detail list when present,
      ' in the collection's default order.
      Return pdList.Sort(NewSort)
    End Function

  End Class
End Namespace
