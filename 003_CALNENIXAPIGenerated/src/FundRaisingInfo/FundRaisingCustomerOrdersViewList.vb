' Defines a collection of fundraising customer order view rows and the item class for one row. The
' list's InitializeClass registers the list and item interfaces and resolves their concrete types
' through Global.App. InitializeSchema describes each column of the FND_CUSTOMER_ORDERS_VW view.
' Fill narrows the rows to one organization, unit, ship-to customer and campaign before calling
' the inherited Fill. Each FundRaisingCustomerOrdersView row exposes those columns as read-only
' properties through the inherited Getter. The list's PropertyDescriptors forwards to the item's
' method by reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection


Namespace FundRaisingInfo
''' <summary>
''' A collection of Fundraising Customer Orders View objects
''' </summary>
''' <remarks></remarks>
<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<DescriptionAttribute("A collection of Fundraising Customer Orders View objects")> _
Public Class FundRaisingCustomerOrdersViewList
  Inherits BusinessObjectCollection
  Implements IFundRaisingCustomerOrdersViewList

  #Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the organization and organization unit ids straight to the base collection.
  ''' </summary>
  Public Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Passes a collection name and a parent object to the base, for lists owned by another business
  ''' object.
  ''' </summary>
  Public Sub New(Name As String, ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  Public Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  #End Region

  ''' <summary>
  ''' Keeps any name already given, such as one passed to the named constructor, and applies the
  ''' default list name only when Name is empty. It then records the namespace and both
  ''' interface-to-type pairs that the base collection works from.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    If Name.Length = 0 Then
      Name = "FundRaisingCustomerOrdersViewList"
    End If
    CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
    _ListInterface = GetType(IFundRaisingCustomerOrdersViewList)
    ' The concrete list type is looked up from the interface through Global.App rather than taken
    ' as this class, so the lookup decides which type is used.
    _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IFundRaisingCustomerOrdersView)
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
  End Sub

  ''' <summary>
  ''' Shadows the base indexer to return the typed item interface.
  ''' </summary>
  Default Public Shadows ReadOnly Property Item(nIndex As Integer) As IFundRaisingCustomerOrdersView Implements IFundRaisingCustomerOrdersViewList.Item
    Get
      ' An index outside the valid range returns Nothing instead of throwing. With 3 items, 0 to 2
      ' return rows, while -1 and 3 both return Nothing.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return CType(MyBase.Item(nIndex), IFundRaisingCustomerOrdersView)
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Builds the query criteria from the five arguments and then runs the parameterless Fill
  ''' inherited from the base.
  ''' </summary>
  Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, ShipMasterCustomerId As String, ShipSubCustomerId As Integer, Campaign As String) Implements IFundRaisingCustomerOrdersViewList.Fill
    ' Resets the filter before adding criteria, so values from an earlier Fill call are not
    ' combined with these.
    Filter.Reset()
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Filter.Add("Campaign", Campaign)
    Filter.Add("ShipMasterCustomerId", ShipMasterCustomerId)
    ' The filter takes strings, so the integer sub-customer id is converted with CStr. For
    ' example, 0 becomes "0".
    Filter.Add("ShipSubCustomerId", CStr(ShipSubCustomerId))
    Fill()
  End Sub

  ''' <summary>
  ''' Returns Count - 1 as the new item's index, which matches the item only when the base appends
  ''' it at the end. For example, adding to an empty list returns 0.
  ''' </summary>
  Public Overloads Function Add(Item As IFundRaisingCustomerOrdersView) As Integer Implements IFundRaisingCustomerOrdersViewList.Add
    MyBase.Add(CType(Item, IBusinessObject))
    Return Count - 1
  End Function

  Public Shadows Function AddNew() As IFundRaisingCustomerOrdersView Implements IFundRaisingCustomerOrdersViewList.AddNew
    Return CType(MyBase.AddNew(), IFundRaisingCustomerOrdersView)
  End Function

  ''' <summary>
  ''' Obtains the object from BaseCreateNew and sets IsNewObjectFlag before returning it as the item
  ''' interface.
  ''' </summary>
  Public Function CreateNew() As IFundRaisingCustomerOrdersView Implements IFundRaisingCustomerOrdersViewList.CreateNew
    Dim newObject As IBusinessObject = MyBase.BaseCreateNew()
    newObject.IsNewObjectFlag = True
    Return CType(newObject, IFundRaisingCustomerOrdersView)
  End Function

  Public Overloads Sub Remove(Item As IFundRaisingCustomerOrdersView) Implements IFundRaisingCustomerOrdersViewList.Remove
    MyBase.Remove(CType(Item, IBusinessObject))
  End Sub

  ''' <summary>
  ''' Builds the schema of FND_CUSTOMER_ORDERS_VW, giving each view column a property name, a type,
  ''' limits and a caption. The schema is registered in Schemas at the end.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim campaignInfo, totalAmountInfo, organizationIdInfo, organizationUnitIdInfo As StringValuePropertyInfo
    Dim viewSchema As ISchema = New Schema()
    viewSchema.Name = _ListInterface.FullName
    viewSchema.ItemCaption = "Fundraising Customer Orders View"
    viewSchema.TableName = "FND_CUSTOMER_ORDERS_VW"
    ' Marks the source as a database view rather than a table.
    viewSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
    organizationIdInfo = New StringValuePropertyInfo()
    Dim recordTypeInfo, shipMasterCustomerIdInfo As StringValuePropertyInfo
    Dim shipSubCustomerIdInfo As IntegerValuePropertyInfo
    With organizationIdInfo
      .Name = "OrganizationId"
      .ColumnName = "org_id"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Organization Id"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      ' Key positions run 1 to 5 across organization, unit, ship-to master customer, ship-to sub
      ' customer and campaign. They do not follow the order in which the properties are added.
      .KeyPosition = 1
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    viewSchema.Add(organizationIdInfo)
    organizationUnitIdInfo = New StringValuePropertyInfo()
    With organizationUnitIdInfo
      .Name = "OrganizationUnitId"
      .ColumnName = "org_unit_id"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Organization Unit Id"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    viewSchema.Add(organizationUnitIdInfo)
    campaignInfo = New StringValuePropertyInfo()
    With campaignInfo
      .Name = "Campaign"
      .ColumnName = "campaign"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Campaign"
      .Description = "This value property displays the campaign."
      .IsValueType = True
      ' Campaign is key position 5 but, unlike the other key columns, has no IsRequired setting.
      .KeyPosition = 5
      .MaxLength = 24
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CAMPAIGN_CODE"
    End With
    viewSchema.Add(campaignInfo)
    shipMasterCustomerIdInfo = New StringValuePropertyInfo()
    With shipMasterCustomerIdInfo
      .Name = "ShipMasterCustomerId"
      .ColumnName = "ship_master_customer_id"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Ship Master Customer Id"
      .Description = "This value property displays the ship-to customer ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 3
      ' The maximum length comes from the application's CustomerIDLength runtime parameter, not a
      ' fixed number. The padding settings below ask for shorter ids to be padded on the left with
      ' "0" and no prefix.
      .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    viewSchema.Add(shipMasterCustomerIdInfo)
    shipSubCustomerIdInfo = New IntegerValuePropertyInfo()
    With shipSubCustomerIdInfo
      .Name = "ShipSubCustomerId"
      .ColumnName = "ship_sub_customer_id"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Ship Sub Customer Id"
      .Description = "This value property displays the ship-to subcustomer ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 4
      ' The ship-to sub customer id is limited to the range -999 through 999.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    viewSchema.Add(shipSubCustomerIdInfo)
    recordTypeInfo = New StringValuePropertyInfo()
    With recordTypeInfo
      .Name = "RecordType"
      .ColumnName = "record_type"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Record Type"
      .Description = "This value property displays the record type."
      .IsValueType = True
      .IsRequired = True
      ' RecordType has no key position but is required and is offered for advanced search.
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "char"
      .IsAvailableforAdvancedSearch = True
    End With
    viewSchema.Add(recordTypeInfo)
    ' The total amount is declared as a String property with a varchar type reference, so callers
    ' receive text rather than a number.
    totalAmountInfo = New StringValuePropertyInfo()
    With totalAmountInfo
      .Name = "FundRaisingTotalAmount"
      .ColumnName = "FND_total_amount"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Fundraising Total Amount"
      .Description = "This value property displays the total amount raised from this particular customer."
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    viewSchema.Add(totalAmountInfo)
    ' The schema takes effect only once it is added to Schemas, after all seven properties are in
    ' it.
    Schemas.Add(viewSchema)
  End Sub

  ''' <summary>
  ''' Delegates to the item type. It resolves the concrete class for IFundRaisingCustomerOrdersView
  ''' and looks for its public shared PropertyDescriptors method, including inherited ones through
  ''' FlattenHierarchy.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim descriptorMethod As MethodInfo
    Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(IFundRaisingCustomerOrdersView))
    descriptorMethod = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
    ' If the item type has no such method, the plain component-model properties of that type are
    ' returned instead.
    If descriptorMethod Is Nothing Then
      Return TypeDescriptor.GetProperties(itemType)
    End If
    ' The method is shared and takes no arguments, so Invoke is given Nothing for both the target
    ' and the arguments.
    Return CType(descriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
  End Function

  End Class

  ''' <summary>
  ''' Fundraising Customer Orders View
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  <DescriptionAttribute("Fundraising Customer Orders View")> _
  Public Class FundRaisingCustomerOrdersView
    Inherits BusinessObject
    Implements IFundRaisingCustomerOrdersView

    #Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    #End Region

    ''' <summary>
    ''' Reports FundRaisingCustomerOrdersViewList as the collection type that holds these rows.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(FundRaisingCustomerOrdersViewList)
      End Get
    End Property

    ''' <summary>
    ''' Every column of this row has a getter only; the values come from the inherited Getter under
    ''' the property names defined in the list's schema.
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationId() As String Implements IFundRaisingCustomerOrdersView.OrganizationId
      Get
        Return CStr(Getter("OrganizationId"))
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IFundRaisingCustomerOrdersView.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
    End Property

    Public Overridable ReadOnly Property Campaign() As String Implements IFundRaisingCustomerOrdersView.Campaign
      Get
        Return CStr(Getter("Campaign"))
      End Get
    End Property

    Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements IFundRaisingCustomerOrdersView.ShipMasterCustomerId
      Get
        Return CStr(Getter("ShipMasterCustomerId"))
      End Get
    End Property

    Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements IFundRaisingCustomerOrdersView.ShipSubCustomerId
      Get
        Return CInt(Getter("ShipSubCustomerId"))
      End Get
    End Property

    Public Overridable ReadOnly Property RecordType() As String Implements IFundRaisingCustomerOrdersView.RecordType
      Get
        Return CStr(Getter("RecordType"))
      End Get
    End Property

    ''' <summary>
    ''' Returned as a String because the schema declares this column as text.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingTotalAmount() As String Implements IFundRaisingCustomerOrdersView.FundRaisingTotalAmount
      Get
        Return CStr(Getter("FundRaisingTotalAmount"))
      End Get
    End Property

    ''' <summary>
    ''' Returns the bindable properties of the concrete view type. The seven schema columns are
    ''' listed in a fixed order, and any other descriptors follow them.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim attributes() As Attribute
      Dim descriptors As PropertyDescriptorCollection
      Dim names(6) As String
      attributes = New Attribute(0) {}
      names(0) = "OrganizationId"
      names(1) = "OrganizationUnitId"
      names(2) = "Campaign"
      names(3) = "ShipMasterCustomerId"
      names(4) = "ShipSubCustomerId"
      names(5) = "RecordType"
      names(6) = "FundRaisingTotalAmount"
      attributes(0) = New BindableAttribute(True)
      descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingCustomerOrdersView)), attributes)
      ' Sort places OrganizationId through FundRaisingTotalAmount first, in the array's order.
      Return descriptors.Sort(names)
    End Function

  End Class

End Namespace
