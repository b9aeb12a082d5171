' A row-backed business object for one member of a duplicate-customer group. Each property reads
' or writes a named column through the inherited Getter and Setter. ContainerType ties the object
' to its plural collection class. The shared PropertyDescriptors builds the bindable property list
' for this type's interface, in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

''' <summary>
''' One member of a duplicate-customer group. Its columns, key and limits are declared in
''' CustomerDuplicateCustomerGroupDetails.InitializeSchema.
''' </summary>
<Serializable()>
<ComponentModel.Description("Customer Duplicate Customer Group Detail")>
Public Class CustomerDuplicateCustomerGroupDetail
  Inherits BusinessObject
  Implements ICustomerDuplicateCustomerGroupDetail

#Region "Construction And Attach"

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passes Nothing as the row, so this object starts with no existing DataRow behind it.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

#End Region

#Region "Serialization"

  ''' <summary>
  ''' A Serializable type rebuilds itself through this SerializationInfo and StreamingContext
  ''' signature when its base implements ISerializable, so this constructor only forwards the data
  ''' to the base.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Gives the plural collection class, not this item class.
      Return GetType(CustomerDuplicateCustomerGroupDetails)
    End Get
  End Property

  Public Overridable Property DuplicateCustomerGroupId As Int64 Implements ICustomerDuplicateCustomerGroupDetail.DuplicateCustomerGroupId
    Get
      ' The key must match the column name in the schema exactly; a misspelled string still
      ' compiles and only fails at run time.
      Return Getter("DuplicateCustomerGroupId")
    End Get
    Set(ByVal Value As Int64)
      Setter("DuplicateCustomerGroupId", Value)
    End Set
  End Property

  Public Overridable Property MasterCustomerId As String Implements ICustomerDuplicateCustomerGroupDetail.MasterCustomerId
    Get
      Return Getter("MasterCustomerId")
    End Get
    Set(ByVal Value As String)
      Setter("MasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property SubCustomerId As Integer Implements ICustomerDuplicateCustomerGroupDetail.SubCustomerId
    Get
      Return Getter("SubCustomerId")
    End Get
    Set(ByVal Value As Integer)
      Setter("SubCustomerId", Value)
    End Set
  End Property

  ''' <summary>
  ''' AddedBy and AddedOn have no Set block, so callers can only read them through this class.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String Implements ICustomerDuplicateCustomerGroupDetail.AddedBy
    Get
      Return Getter("AddedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerDuplicateCustomerGroupDetail.AddedOn
    Get
      Return Getter("AddedOn")
    End Get
  End Property

  ''' <summary>
  ''' Declared with MinOccurs 0, so this can be Nothing when no matching customer exists.
  ''' </summary>
  Public Overridable ReadOnly Property CustomerRecord As ICustomer Implements ICustomerDuplicateCustomerGroupDetail.CustomerRecord
    Get
      Return Getter("CustomerRecord")
    End Get
  End Property

  ''' <summary>
  ''' Lists only the five data fields in display order. CustomerRecord is left out, so if it is
  ''' returned it sorts after them.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' An upper bound of 4 gives exactly five slots.
    Dim Properties(4) As String
    Dim Attributes(0) As System.Attribute
    Properties(0) = "DuplicateCustomerGroupId"
    Properties(1) = "MasterCustomerId"
    Properties(2) = "SubCustomerId"
    Properties(3) = "AddedBy"
    Properties(4) = "AddedOn"
    ' This single BindableAttribute(True) is passed with the type to App.TypeCache.GetProperties.
    Attributes(0) = New System.ComponentModel.BindableAttribute(True)
    ' Gets the type from the interface instead of naming this class. Sort then orders the returned
    ' descriptors by the five names in Properties.
    Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail)), Attributes).Sort(Properties)
  End Function

End Class
End Namespace
