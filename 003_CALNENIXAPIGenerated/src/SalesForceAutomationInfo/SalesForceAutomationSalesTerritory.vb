' Exposes one sales territory record as a typed, bindable business object over the inherited
' BusinessObject storage, implementing ISalesForceAutomationSalesTerritory. Every property reads
' or writes its value through the base Getter and Setter methods, using the property's own name as
' the key. Code-valued fields have two views over the same key: a typed ICode property, and a
' String companion that reads the text form and converts text back into a code object.
' PropertyDescriptors gives binding code a fixed column order. ContainerType ties each instance to
' the SalesForceAutomationSalesTerritories collection type.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.SalesForceAutomationInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace SalesForceAutomationInfo

  ''' <summary>
  ''' The Description text names the entity for designers and tools that read component attributes,
  ''' and Serializable together with the SerializationInfo constructor lets instances travel through
  ''' .NET serialization.
  ''' </summary>
  <Serializable(),
  Description("Sales Force Automation Sales Territory")>
  Public Class SalesForceAutomationSalesTerritory
      Inherits BusinessObject
      Implements ISalesForceAutomationSalesTerritory

#Region " Constructors "

      ''' <summary>
      ''' Builds an instance with no container, row or schema, leaving all setup to the base
      ''' constructor.
      ''' </summary>
      Public Sub New()
          MyBase.New()
      End Sub

      ''' <summary>
      ''' Attaches the object to a collection without a data row, so the base class receives Nothing
      ''' for the row.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection)
          MyBase.New(Container, Nothing)
      End Sub

      ''' <summary>
      ''' Attaches the object to a collection and binds it to an existing DataRow that holds its
      ''' values.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
          MyBase.New(Container, Row)
      End Sub

      ''' <summary>
      ''' Builds the object from a schema alone, with no container or row.
      ''' </summary>
      Public Sub New(ByVal Schema As ISchema)
          MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor that hands the serialized state straight to the base class so
      ''' it can rebuild its storage.
      ''' </summary>
      Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
          MyBase.New(info, context)
      End Sub

#End Region

#Region " Container Type "

      ''' <summary>
      ''' Tells the base class which collection type holds this entity, so code that works only with
      ''' BusinessObject can find the matching collection.
      ''' </summary>
      Public Overrides ReadOnly Property ContainerType() As Type
          Get
              ' GetType already returns a Type, so the TryCast always succeeds and simply yields
              ' the collection type.
              Return TryCast(GetType(SalesForceAutomationSalesTerritories), Type)
          End Get
      End Property

#End Region

#Region " Property Descriptors "

      ''' <summary>
      ''' Builds the descriptor list that grids and binding sources use, limited to bindable
      ''' properties and put in a fixed order.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
          ' Indexes 0 to 20 hold the 21 property names in display order, so adding a column means
          ' raising the upper bound and adding its assignment. Collection properties such as
          ' Hierarchies, Goals and the order links are not named here, so they fall outside this
          ' ordered list.
          Dim StringArray(0 To 20) As String
          Dim AttributeArray() As Attribute
          Dim PropertyDescriptorArray As PropertyDescriptorCollection 'Will hold the returned PropertyDescriptorCollection

          StringArray(0) = "OrganizationId"
          StringArray(1) = "OrganizationUnitId"
          StringArray(2) = "SalesTerritory"
          StringArray(3) = "SalesTerritoryDescription"
          StringArray(4) = "SalesTerritoryTypeCode"
          StringArray(5) = "ProductSalesTypeCode"
          StringArray(6) = "SalesRepSourceCode"
          StringArray(7) = "SalesTerritoryGroupCode"
          StringArray(8) = "SalesTerritoryGroupLevelNumber"
          StringArray(9) = "CommissionPercentRuleCode"
          StringArray(10) = "Comments"
          StringArray(11) = "AddedBy"
          StringArray(12) = "AddedOn"
          StringArray(13) = "ChangedBy"
          StringArray(14) = "ChangedOn"
          StringArray(15) = "ConcurrencyId"
          StringArray(16) = "SalesTerritoryStatusCode"
          StringArray(17) = "SalesTerritoryStatusDate"
          StringArray(18) = "SalesTerritoryCategoryCode"
          StringArray(19) = "Subsystem"
          StringArray(20) = "CurrentParentSalesTerritory"

          ' A one-element array is enough because the only filter is BindableAttribute(True).
          ReDim AttributeArray(0)
          AttributeArray(0) = New BindableAttribute(True)

          ' Looks up properties on the API type registered for the interface, not on this class
          ' directly, and keeps only those marked bindable.
          PropertyDescriptorArray = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesTerritory)), AttributeArray)

          ' Sort with a name array puts the named properties first, in array order, for example
          ' OrganizationId first and CurrentParentSalesTerritory last among them. Any other
          ' bindable property follows in the collection's default order.
          Return PropertyDescriptorArray.Sort(StringArray)
      End Function

#End Region

#Region " Properties "

      ''' <summary>
      ''' The string properties pass the stored value through CStr, and their setters pass the value
      ''' on unchanged to Setter under the same key.
      ''' </summary>
      Public Overridable Property OrganizationId() As String _
        Implements ISalesForceAutomationSalesTerritory.OrganizationId
          Get
              Return CStr(Getter("OrganizationId"))
          End Get
          Set(ByVal Value As String)
              Setter("OrganizationId", Value)
          End Set
      End Property

      Public Overridable Property OrganizationUnitId() As String _
        Implements ISalesForceAutomationSalesTerritory.OrganizationUnitId
          Get
              Return CStr(Getter("OrganizationUnitId"))
          End Get
          Set(ByVal Value As String)
              Setter("OrganizationUnitId", Value)
          End Set
      End Property

      Public Overridable Property SalesTerritory() As String _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritory
          Get
              Return CStr(Getter("SalesTerritory"))
          End Get
          Set(ByVal Value As String)
              Setter("SalesTerritory", Value)
          End Set
      End Property

      Public Overridable Property SalesTerritoryDescription() As String _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryDescription
          Get
              Return CStr(Getter("SalesTerritoryDescription"))
          End Get
          Set(ByVal Value As String)
              Setter("SalesTerritoryDescription", Value)
          End Set
      End Property

      ''' <summary>
      ''' Typed view of a code field. The String companion below reads and writes the same
      ''' "SalesTerritoryTypeCode" key, so a change through either property shows up in the other.
      ''' </summary>
      Public Overridable Property SalesTerritoryTypeCode() As ICode _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryTypeCode
          Get
              Return CType(Getter("SalesTerritoryTypeCode"), ICode)
          End Get
          Set(ByVal Value As ICode)
              Setter("SalesTerritoryTypeCode", Value)
          End Set
      End Property

      ''' <summary>
      ''' The companion is not Overridable, but its setter goes through Me.SalesTerritoryTypeCode.
      ''' An override of the ICode property in a subclass therefore also changes how this setter
      ''' reads and assigns.
      ''' </summary>
      Public Property SalesTerritoryTypeCodeString() As String _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryTypeCodeString
          Get
              ' Passing True as the second Getter argument asks for the text form of the stored
              ' code under the same key, not the ICode object.
              Return CStr(Getter("SalesTerritoryTypeCode", True))
          End Get
          Set(ByVal Value As String)
              ' Converts text to a code by taking the current code object's List, looking up Value
              ' in it and turning the match into a code object, then assigning it through the
              ' ICode setter. The current SalesTerritoryTypeCode must not be Nothing, or the List
              ' call fails before any lookup. The other String companion setters follow the same
              ' pattern.
              Me.SalesTerritoryTypeCode = Me.SalesTerritoryTypeCode.List(Value).ToCodeObject
          End Set
      End Property

      Public Overridable Property ProductSalesTypeCode() As ICode _
        Implements ISalesForceAutomationSalesTerritory.ProductSalesTypeCode
          Get
              Return CType(Getter("ProductSalesTypeCode"), ICode)
          End Get
          Set(ByVal Value As ICode)
              Setter("ProductSalesTypeCode", Value)
          End Set
      End Property

      Public Property ProductSalesTypeCodeString() As String _
        Implements ISalesForceAutomationSalesTerritory.ProductSalesTypeCodeString
          Get
              Return CStr(Getter("ProductSalesTypeCode", True))
          End Get
          Set(ByVal Value As String)
              Me.ProductSalesTypeCode = Me.ProductSalesTypeCode.List(Value).ToCodeObject
          End Set
      End Property

      Public Overridable Property SalesRepSourceCode() As ICode _
        Implements ISalesForceAutomationSalesTerritory.SalesRepSourceCode
          Get
              Return CType(Getter("SalesRepSourceCode"), ICode)
          End Get
          Set(ByVal Value As ICode)
              Setter("SalesRepSourceCode", Value)
          End Set
      End Property

      Public Property SalesRepSourceCodeString() As String _
        Implements ISalesForceAutomationSalesTerritory.SalesRepSourceCodeString
          Get
              Return CStr(Getter("SalesRepSourceCode", True))
          End Get
          Set(ByVal Value As String)
              Me.SalesRepSourceCode = Me.SalesRepSourceCode.List(Value).ToCodeObject
          End Set
      End Property

      Public Overridable Property SalesTerritoryGroupCode() As ICode _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryGroupCode
          Get
              Return CType(Getter("SalesTerritoryGroupCode"), ICode)
          End Get
          Set(ByVal Value As ICode)
              Setter("SalesTerritoryGroupCode", Value)
          End Set
      End Property

      Public Property SalesTerritoryGroupCodeString() As String _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryGroupCodeString
          Get
              Return CStr(Getter("SalesTerritoryGroupCode", True))
          End Get
          Set(ByVal Value As String)
              Me.SalesTerritoryGroupCode = Me.SalesTerritoryGroupCode.List(Value).ToCodeObject
          End Set
      End Property

      ''' <summary>
      ''' CInt converts the stored value to Integer on read, and the setter stores the Integer as
      ''' given.
      ''' </summary>
      Public Overridable Property SalesTerritoryGroupLevelNumber() As Integer _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryGroupLevelNumber
          Get
              Return CInt(Getter("SalesTerritoryGroupLevelNumber"))
          End Get
          Set(ByVal Value As Integer)
              Setter("SalesTerritoryGroupLevelNumber", Value)
          End Set
      End Property

      Public Overridable Property CommissionPercentRuleCode() As ICode _
        Implements ISalesForceAutomationSalesTerritory.CommissionPercentRuleCode
          Get
              Return CType(Getter("CommissionPercentRuleCode"), ICode)
          End Get
          Set(ByVal Value As ICode)
              Setter("CommissionPercentRuleCode", Value)
          End Set
      End Property

      Public Property CommissionPercentRuleCodeString() As String _
        Implements ISalesForceAutomationSalesTerritory.CommissionPercentRuleCodeString
          Get
              Return CStr(Getter("CommissionPercentRuleCode", True))
          End Get
          Set(ByVal Value As String)
              Me.CommissionPercentRuleCode = Me.CommissionPercentRuleCode.List(Value).ToCodeObject
          End Set
      End Property

      Public Overridable Property Comments() As String _
        Implements ISalesForceAutomationSalesTerritory.Comments
          Get
              Return CStr(Getter("Comments"))
          End Get
          Set(ByVal Value As String)
              Setter("Comments", Value)
          End Set
      End Property

      ''' <summary>
      ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setter, so callers can
      ''' read them through this type but cannot assign them.
      ''' </summary>
      Public Overridable ReadOnly Property AddedBy() As String _
        Implements ISalesForceAutomationSalesTerritory.AddedBy
          Get
              Return CStr(Getter("AddedBy"))
          End Get
      End Property

      Public Overridable ReadOnly Property AddedOn() As Date _
        Implements ISalesForceAutomationSalesTerritory.AddedOn
          Get
              Return CDate(Getter("AddedOn"))
          End Get
      End Property

      Public Overridable ReadOnly Property ChangedBy() As String _
        Implements ISalesForceAutomationSalesTerritory.ChangedBy
          Get
              Return CStr(Getter("ChangedBy"))
          End Get
      End Property

      Public Overridable ReadOnly Property ChangedOn() As Date _
        Implements ISalesForceAutomationSalesTerritory.ChangedOn
          Get
              Return CDate(Getter("ChangedOn"))
          End Get
      End Property

      ''' <summary>
      ''' Read-only Long taken from the stored "ConcurrencyId" value through CLng. This class gives
      ''' callers no way to change it.
      ''' </summary>
      Public Overridable ReadOnly Property ConcurrencyId() As Long _
        Implements ISalesForceAutomationSalesTerritory.ConcurrencyId
          Get
              Return CLng(Getter("ConcurrencyId"))
          End Get
      End Property

      ''' <summary>
      ''' Related child sets (Hierarchies, Mappings, SalesReps, Goals, ChildSalesTerritories) are
      ''' read-only references fetched by key and cast to their interfaces. Callers change their
      ''' contents through the returned collections, since the references themselves cannot be
      ''' replaced.
      ''' </summary>
      Public Overridable ReadOnly Property Hierarchies() As ISalesForceAutomationSalesTerritoryHierarchies _
        Implements ISalesForceAutomationSalesTerritory.Hierarchies
          Get
              Return CType(Getter("Hierarchies"), ISalesForceAutomationSalesTerritoryHierarchies)
          End Get
      End Property

      Public Overridable ReadOnly Property Mappings() As ISalesForceAutomationSalesTerritoryMappings _
        Implements ISalesForceAutomationSalesTerritory.Mappings
          Get
              Return CType(Getter("Mappings"), ISalesForceAutomationSalesTerritoryMappings)
          End Get
      End Property

      Public Overridable ReadOnly Property SalesReps() As ISalesForceAutomationSalesTerritorySalesReps _
        Implements ISalesForceAutomationSalesTerritory.SalesReps
          Get
              Return CType(Getter("SalesReps"), ISalesForceAutomationSalesTerritorySalesReps)
          End Get
      End Property

      ''' <summary>
      ''' Returns the parent territory as an object. It is stored under its own key, apart from the
      ''' CurrentParentSalesTerritory string, and this class keeps no link between the two.
      ''' </summary>
      Public Overridable ReadOnly Property ParentSalesTerritoryInfo() As ISalesForceAutomationSalesTerritory _
        Implements ISalesForceAutomationSalesTerritory.ParentSalesTerritoryInfo
          Get
              Return CType(Getter("ParentSalesTerritoryInfo"), ISalesForceAutomationSalesTerritory)
          End Get
      End Property

      Public Overridable Property SalesTerritoryStatusCode() As ICode _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryStatusCode
          Get
              Return CType(Getter("SalesTerritoryStatusCode"), ICode)
          End Get
          Set(ByVal Value As ICode)
              Setter("SalesTerritoryStatusCode", Value)
          End Set
      End Property

      Public Property SalesTerritoryStatusCodeString() As String _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryStatusCodeString
          Get
              Return CStr(Getter("SalesTerritoryStatusCode", True))
          End Get
          Set(ByVal Value As String)
              Me.SalesTerritoryStatusCode = Me.SalesTerritoryStatusCode.List(Value).ToCodeObject
          End Set
      End Property

      ''' <summary>
      ''' CDate converts the stored value to a Date on read, and the setter stores the Date as
      ''' given.
      ''' </summary>
      Public Overridable Property SalesTerritoryStatusDate() As Date _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryStatusDate
          Get
              Return CDate(Getter("SalesTerritoryStatusDate"))
          End Get
          Set(ByVal Value As Date)
              Setter("SalesTerritoryStatusDate", Value)
          End Set
      End Property

      Public Overridable Property SalesTerritoryCategoryCode() As ICode _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryCategoryCode
          Get
              Return CType(Getter("SalesTerritoryCategoryCode"), ICode)
          End Get
          Set(ByVal Value As ICode)
              Setter("SalesTerritoryCategoryCode", Value)
          End Set
      End Property

      Public Property SalesTerritoryCategoryCodeString() As String _
        Implements ISalesForceAutomationSalesTerritory.SalesTerritoryCategoryCodeString
          Get
              Return CStr(Getter("SalesTerritoryCategoryCode", True))
          End Get
          Set(ByVal Value As String)
              Me.SalesTerritoryCategoryCode = Me.SalesTerritoryCategoryCode.List(Value).ToCodeObject
          End Set
      End Property

      ''' <summary>
      ''' Subsystem is a code field like the others, with a SubsystemString companion whose setter
      ''' needs a non-Nothing Subsystem to reach its List.
      ''' </summary>
      Public Overridable Property Subsystem() As ICode _
        Implements ISalesForceAutomationSalesTerritory.Subsystem
          Get
              Return CType(Getter("Subsystem"), ICode)
          End Get
          Set(ByVal Value As ICode)
              Setter("Subsystem", Value)
          End Set
      End Property

      Public Property SubsystemString() As String _
        Implements ISalesForceAutomationSalesTerritory.SubsystemString
          Get
              Return CStr(Getter("Subsystem", True))
          End Get
          Set(ByVal Value As String)
              Me.Subsystem = Me.Subsystem.List(Value).ToCodeObject
          End Set
      End Property

      Public Overridable ReadOnly Property Goals() As ISalesForceAutomationSalesTerritoryGoals _
        Implements ISalesForceAutomationSalesTerritory.Goals
          Get
              Return CType(Getter("Goals"), ISalesForceAutomationSalesTerritoryGoals)
          End Get
      End Property

      Public Overridable ReadOnly Property ChildSalesTerritories() As ISalesForceAutomationSalesTerritories _
        Implements ISalesForceAutomationSalesTerritory.ChildSalesTerritories
          Get
              Return CType(Getter("ChildSalesTerritories"), ISalesForceAutomationSalesTerritories)
          End Get
      End Property

      ''' <summary>
      ''' Plain string key for the current parent. It is writable, while ParentSalesTerritoryInfo is
      ''' read-only.
      ''' </summary>
      Public Overridable Property CurrentParentSalesTerritory() As String _
        Implements ISalesForceAutomationSalesTerritory.CurrentParentSalesTerritory
          Get
              Return CStr(Getter("CurrentParentSalesTerritory"))
          End Get
          Set(ByVal Value As String)
              Setter("CurrentParentSalesTerritory", Value)
          End Set
      End Property

      ''' <summary>
      ''' The bill-to and ship-to order master links each come from their own key and are cast to
      ''' IOrderMaster from the OrderInfo namespace.
      ''' </summary>
      Public Overridable ReadOnly Property OrderMasterBillSalesTerritory() As CALNENIX.API.OrderInfo.IOrderMaster _
        Implements ISalesForceAutomationSalesTerritory.OrderMasterBillSalesTerritory
          Get
              Return CType(Getter("OrderMasterBillSalesTerritory"), CALNENIX.API.OrderInfo.IOrderMaster)
          End Get
      End Property

      Public Overridable ReadOnly Property OrderMasterShipSalesTerritory() As CALNENIX.API.OrderInfo.IOrderMaster _
        Implements ISalesForceAutomationSalesTerritory.OrderMasterShipSalesTerritory
          Get
              Return CType(Getter("OrderMasterShipSalesTerritory"), CALNENIX.API.OrderInfo.IOrderMaster)
          End Get
      End Property

      ''' <summary>
      ''' Ship-to link at the order detail level, cast to IOrderDetail. It is read-only like the
      ''' order master links above.
      ''' </summary>
      Public Overridable ReadOnly Property OrderDetailShipSalesTerritory() As CALNENIX.API.OrderInfo.IOrderDetail _
        Implements ISalesForceAutomationSalesTerritory.OrderDetailShipSalesTerritory
          Get
              Return CType(Getter("OrderDetailShipSalesTerritory"), CALNENIX.API.OrderInfo.IOrderDetail)
          End Get
      End Property

#End Region

  End Class

End Namespace
