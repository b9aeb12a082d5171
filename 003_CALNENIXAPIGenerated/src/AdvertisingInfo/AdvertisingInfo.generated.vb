' Wraps advertising contract view data in a typed, serializable business object built on
' BusinessObject. Each property passes a column name to the inherited Getter and casts the result;
' the three writable properties hand their value to Setter under the same name. The constructors
' pass a container, a DataRow, a schema or serialization state straight to the matching base
' constructor. ContainerType names the list type that holds these objects, and the shared
' PropertyDescriptors function returns the bindable properties in a fixed order for data binding.
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared

Namespace AdvertisingInfo
   ''' <summary>
   ''' Serializable pairs with the SerializationInfo constructor below, and the Description text
   ''' gives tools and designers a readable name for the type.
   ''' </summary>
   <System.Serializable(),  _
   System.ComponentModel.Description("Advertising Contract View")>  _
   Public Class AdvertisingContractView
      Inherits CALNENIX.API.Core.BusinessObject
      Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView


      ''' <summary>
      ''' No MyBase.New call is written here, so Visual Basic calls the base class's parameterless
      ''' constructor without extra code.
      ''' </summary>
      Public Sub New()
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection)
         ' Passes Nothing as the row, so the object gets its container but no DataRow.
         MyBase.New(Container, Nothing)
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
         MyBase.New(Container, Row)
      End Sub

      Public Sub New(ByVal Schema As ISchema)
         MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor; it passes the info and context unchanged to the base
      ''' constructor of the same shape, adding nothing of its own.
      ''' </summary>
      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

      End Sub

      Public Overrides ReadOnly Property ContainerType() As System.Type
         Get
            ' Names AdvertisingContractViewList as the collection type for this object, so the two
            ' classes must change together.
            Return GetType(AdvertisingContractViewList)
         End Get
      End Property


      Public Overridable ReadOnly Property ContractId() As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.ContractId
         Get
            ' If Getter returns Nothing, CType gives 0 for Long, Integer and the other numeric
            ' properties, rather than throwing.
            Return CType(Getter("ContractId"), Long)
         End Get
      End Property

      Public Overridable ReadOnly Property AdvertiserMasterCustomerId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.AdvertiserMasterCustomerId
         Get
            Return CType(Getter("AdvertiserMasterCustomerId"), String)
         End Get
      End Property

      Public Overridable ReadOnly Property AdvertiserSubCustomerId() As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.AdvertiserSubCustomerId
         Get
            Return CType(Getter("AdvertiserSubCustomerId"), Integer)
         End Get
      End Property

      Public Overridable ReadOnly Property Advertiserlastfirstname() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.Advertiserlastfirstname
         Get
            Return CType(Getter("Advertiserlastfirstname"), String)
         End Get
      End Property

      Public Overridable ReadOnly Property Advertisername() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.Advertisername
         Get
            Return CType(Getter("Advertisername"), String)
         End Get
      End Property

      Public Overridable ReadOnly Property AgencyMasterCustomerId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.AgencyMasterCustomerId
         Get
            Return CType(Getter("AgencyMasterCustomerId"), String)
         End Get
      End Property

      Public Overridable ReadOnly Property AgencySubCustomerId() As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.AgencySubCustomerId
         Get
            Return CType(Getter("AgencySubCustomerId"), Integer)
         End Get
      End Property

      Public Overridable ReadOnly Property Agencyname() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.Agencyname
         Get
            Return CType(Getter("Agencyname"), String)
         End Get
      End Property

      ''' <summary>
      ''' A Nothing from Getter becomes the default Date value here and in ExpirationDate, not a
      ''' null.
      ''' </summary>
      Public Overridable ReadOnly Property EffectiveDate() As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.EffectiveDate
         Get
            Return CType(Getter("EffectiveDate"), Date)
         End Get
      End Property

      Public Overridable ReadOnly Property ExpirationDate() As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.ExpirationDate
         Get
            Return CType(Getter("ExpirationDate"), Date)
         End Get
      End Property

      Public Overridable ReadOnly Property ContractStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.ContractStatusCode
         Get
            ' Returns the code object as an ICode, so callers can use more than its text.
            Return CType(Getter("ContractStatusCode"), CALNENIX.API.Core.ICode)
         End Get
      End Property

      Public ReadOnly Property ContractStatusCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.ContractStatusCodeString
         Get
            ' Reads the same column as ContractStatusCode but passes True as a second argument and
            ' casts to String. It is not Overridable, unlike the property above.
            Return CType(Getter("ContractStatusCode", True), String)
         End Get
      End Property

      Public Overridable ReadOnly Property BillToMasterCustomerID() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.BillToMasterCustomerID
         Get
            Return CType(Getter("BillToMasterCustomerID"), String)
         End Get
      End Property

      Public Overridable ReadOnly Property BillToSubCustomerId() As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.BillToSubCustomerId
         Get
            Return CType(Getter("BillToSubCustomerId"), Integer)
         End Get
      End Property

      Public Overridable ReadOnly Property BillToCustomerName() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.BillToCustomerName
         Get
            Return CType(Getter("BillToCustomerName"), String)
         End Get
      End Property

      Public Overridable Property CurrentContractId() As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.CurrentContractId
         Get
            Return CType(Getter("CurrentContractId"), Long)
         End Get
         Set(ByVal Value As Long)
            ' Uses the same column name as the getter above, so the two strings must stay in step
            ' if the column is renamed.
            Setter("CurrentContractId", Value)
         End Set
      End Property

      Public Overridable Property LinkedContractId() As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.LinkedContractId
         Get
            Return CType(Getter("LinkedContractId"), Long)
         End Get
         Set(ByVal Value As Long)
            ' Like CurrentContractId, this is one of only three properties with a setter; all the
            ' other columns are read-only here.
            Setter("LinkedContractId", Value)
         End Set
      End Property

      Public Overridable Property PrimaryGroupContractFlag() As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.PrimaryGroupContractFlag
         Get
            ' A Nothing from Getter converts to False under CType.
            Return CType(Getter("PrimaryGroupContractFlag"), Boolean)
         End Get
         Set(ByVal Value As Boolean)
            Setter("PrimaryGroupContractFlag", Value)
         End Set
      End Property

      Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.OrganizationId
         Get
            Return CType(Getter("OrganizationId"), String)
         End Get
      End Property

      Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractView.OrganizationUnitId
         Get
            Return CType(Getter("OrganizationUnitId"), String)
         End Get
      End Property


      'PropertyDescriptorsCode
      Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
         ' In Visual Basic the 18 is the upper bound, so the array has 19 slots. It must match the
         ' assignments to keys(0) through keys(18); adding a property means raising this bound.
         Dim keys As String() = New String(18) {}
         Dim attribs As System.Attribute()
         Dim ps As System.ComponentModel.PropertyDescriptorCollection
         ' One-element array that will hold the BindableAttribute(True) filter passed to
         ' GetProperties.
         attribs = New System.Attribute(0) {}
         keys(0) = "ContractId"
         keys(1) = "AdvertiserMasterCustomerId"
         keys(2) = "AdvertiserSubCustomerId"
         keys(3) = "Advertiserlastfirstname"
         keys(4) = "Advertisername"
         keys(5) = "AgencyMasterCustomerId"
         keys(6) = "AgencySubCustomerId"
         keys(7) = "Agencyname"
         keys(8) = "EffectiveDate"
         keys(9) = "ExpirationDate"
         keys(10) = "ContractStatusCode"
         keys(11) = "BillToMasterCustomerID"
         keys(12) = "BillToSubCustomerId"
         keys(13) = "BillToCustomerName"
         keys(14) = "CurrentContractId"
         keys(15) = "LinkedContractId"
         keys(16) = "PrimaryGroupContractFlag"
         keys(17) = "OrganizationId"
         keys(18) = "OrganizationUnitId"
         attribs(0) = New System.ComponentModel.BindableAttribute(True)
         ' Resolves the concrete API type from the interface through App, then asks App.TypeCache
         ' for that type's properties, passing the Bindable(True) attribute array.
         ps = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractView)), attribs)
         ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
         ' first, in key order, so ContractId comes first and OrganizationUnitId nineteenth. Any
         ' returned property not named in keys, such as ContractStatusCodeString if present,
         ' follows in alphabetical order.
         Return ps.Sort(keys)
      End Function


   End Class
End Namespace
