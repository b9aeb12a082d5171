Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations

Namespace AccountingInfo
   ''' <summary>
   ''' One error row recorded by a FAR670 reporting job against an order line. Each property reads
   ''' and writes its value by a name string, and the same strings appear in PropertyDescriptors, so
   ''' renaming a property means changing every copy of its name.
   ''' </summary>
   <Serializable()> _
   <Description("FAR670 Error")> _
   Public Class FAR670Error
      Inherits BusinessObject
      Implements IFAR670Error

      Public Sub New()
         MyBase.New()
      End Sub

      ''' <summary>
      ''' Passes Nothing as the row, so the object starts without a backing DataRow, unlike the
      ''' overload that takes one.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection)
         MyBase.New(Container, Nothing)
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
         MyBase.New(Container, Row)
      End Sub

      Public Sub New(ByVal Schema As ISchema)
         MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor used together with the Serializable attribute; keep it if the
      ''' base type implements ISerializable, or deserialization has no constructor to call.
      ''' </summary>
      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub


      ''' <summary>
      ''' Names FAR70Errors's counterpart collection, FAR670Errors, as the list type that holds
      ''' these items.
      ''' </summary>
      Public Overrides ReadOnly Property ContainerType() As System.Type
         Get
            Return GetType(FAR670Errors)
         End Get
      End Property

      ''' <summary>
      ''' This property returns the 'Order Number' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Order number"), Category("Keys")> _
      Public Overridable Property OrderNumber() As String Implements IFAR670Error.OrderNumber
         Get
            ' Category("Keys") only groups the property in a property grid; it does not by itself
            ' make the value part of a key.
            Return Getter("OrderNumber")
         End Get
         Set(ByVal Value As String)
            Setter("OrderNumber", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Order Line Number' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Order line number"), Category("Keys")> _
      Public Overridable Property OrderLineNumber() As Decimal Implements IFAR670Error.OrderLineNumber
         Get
            ' OrderLineNumber is Decimal, not Long like ReportingJobId and ProductId, so line
            ' numbers can carry a fractional part.
            Return Getter("OrderLineNumber")
         End Get
         Set(ByVal Value As Decimal)
            Setter("OrderLineNumber", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Job' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Job"), Category("Keys")> _
      Public Overridable Property ReportingJobId() As Long Implements IFAR670Error.ReportingJobId
         Get
            Return Getter("ReportingJobId")
         End Get
         Set(ByVal Value As Long)
            Setter("ReportingJobId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Product' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Product"), Category("Keys")> _
      Public Overridable Property ProductId() As Long Implements IFAR670Error.ProductId
         Get
            Return Getter("ProductId")
         End Get
         Set(ByVal Value As Long)
            Setter("ProductId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Sub-system' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Sub-system"), Category("Keys")> _
      Public Overridable Property Subsystem() As String Implements IFAR670Error.Subsystem
         Get
            Return Getter("Subsystem")
         End Get
         Set(ByVal Value As String)
            Setter("Subsystem", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Organization' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Organization"), Category("Keys")> _
      Public Overridable Property OrganizationId() As String Implements IFAR670Error.OrganizationId
         Get
            Return Getter("OrganizationId")
         End Get
         Set(ByVal Value As String)
            Setter("OrganizationId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Org. Unit' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Org. Unit"), Category("Keys")> _
      Public Overridable Property OrganizationUnitId() As String Implements IFAR670Error.OrganizationUnitId
         Get
            Return Getter("OrganizationUnitId")
         End Get
         Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Invoice Number' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Invoice number"), Category("Data")> _
      Public Overridable Property InvoiceNumber() As String Implements IFAR670Error.InvoiceNumber
         Get
            Return Getter("InvoiceNumber")
         End Get
         Set(ByVal Value As String)
            Setter("InvoiceNumber", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Invoice Date' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Invoice date"), Category("Data")> _
      Public Overridable Property InvoiceDate() As Date Implements IFAR670Error.InvoiceDate
         Get
            Return Getter("InvoiceDate")
         End Get
         Set(ByVal Value As Date)
            Setter("InvoiceDate", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Bill Master ID' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Bill Master ID"), Category("Data")> _
      Public Overridable Property BillMasterCustomerId() As String Implements IFAR670Error.BillMasterCustomerId
         Get
            Return Getter("BillMasterCustomerId")
         End Get
         Set(ByVal Value As String)
            Setter("BillMasterCustomerId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Bill Sub ID' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Bill Sub ID"), Category("Data")> _
      Public Overridable Property BillSubCustomerId() As Integer Implements IFAR670Error.BillSubCustomerId
         Get
            Return Getter("BillSubCustomerId")
         End Get
         Set(ByVal Value As Integer)
            Setter("BillSubCustomerId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Ship Master ID' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Ship Master ID"), Category("Data")> _
      Public Overridable Property ShipMasterCustomerId() As String Implements IFAR670Error.ShipMasterCustomerId
         Get
            Return Getter("ShipMasterCustomerId")
         End Get
         Set(ByVal Value As String)
            Setter("ShipMasterCustomerId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Ship Sub ID' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Ship Sub ID"), Category("Data")> _
      Public Overridable Property ShipSubCustomerId() As Integer Implements IFAR670Error.ShipSubCustomerId
         Get
            Return Getter("ShipSubCustomerId")
         End Get
         Set(ByVal Value As Integer)
            Setter("ShipSubCustomerId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Error Number' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Error number"), Category("Errors")> _
      Public Overridable Property ErrorNumber() As String Implements IFAR670Error.ErrorNumber
         Get
            Return Getter("ErrorNumber")
         End Get
         Set(ByVal Value As String)
            Setter("ErrorNumber", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'AddedBy' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("AddedBy"), Category("Audit")> _
      Public Overridable ReadOnly Property AddedBy() As String Implements IFAR670Error.AddedBy
         Get
            ' The audit values AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId expose no
            ' setter here, so callers of this class can read them but never assign them.
            Return Getter("AddedBy")
         End Get
      End Property

      ''' <summary>
      ''' This property returns the 'AddedOn' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("AddedOn"), Category("Audit")> _
      Public Overridable ReadOnly Property AddedOn() As Date Implements IFAR670Error.AddedOn
         Get
            Return Getter("AddedOn")
         End Get
      End Property

      ''' <summary>
      ''' This property returns the 'ChangedBy' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("ChangedBy"), Category("Audit")> _
      Public Overridable ReadOnly Property ChangedBy() As String Implements IFAR670Error.ChangedBy
         Get
            Return Getter("ChangedBy")
         End Get
      End Property

      ''' <summary>
      ''' This property returns the 'ChangedOn' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("ChangedOn"), Category("Audit")> _
      Public Overridable ReadOnly Property ChangedOn() As Date Implements IFAR670Error.ChangedOn
         Get
            Return Getter("ChangedOn")
         End Get
      End Property

      ''' <summary>
      ''' This property returns the 'ConcurrencyId' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("ConcurrencyId"), Category("Audit")> _
      Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFAR670Error.ConcurrencyId
         Get
            ' ConcurrencyId is read-only, like the other audit values, so it can only change
            ' through the base object.
            Return Getter("ConcurrencyId")
         End Get
      End Property


      ''' <summary>
      ''' Returns the bindable properties in a fixed display order. It is Shared and Shadows, so it
      ''' hides any base PropertyDescriptors rather than overriding it, and it only runs when called
      ''' on this type.
      ''' </summary>
      Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
         ' Names listed here come first, in this order; bindable properties left out follow in the
         ' collection's default sort. A new property must be added here to get a set place.
         Dim propsToSort As String() = _
            {"OrderNumber", _
             "OrderLineNumber", _
             "ReportingJobId", _
             "ProductId", _
             "Subsystem", _
             "OrganizationId", _
             "OrganizationUnitId", _
             "InvoiceNumber", _
             "InvoiceDate", _
             "BillMasterCustomerId", _
             "BillSubCustomerId", _
             "ShipMasterCustomerId", _
             "ShipSubCustomerId", _
             "ErrorNumber", _
             "AddedBy", _
             "AddedOn", _
             "ChangedBy", _
             "ChangedOn", _
             "ConcurrencyId"}

         Dim attr() As Attribute = {New BindableAttribute(True)}
         ' The type comes from App.GetAPITypeForInterface, so the properties read may belong to a
         ' class registered for IFAR670Error rather than this one.
         Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFAR670Error)), attr)
         ' Sort returns a new collection and leaves props unchanged.
         Return props.Sort(propsToSort)
      End Function

   End Class

End Namespace
