' Represents one AR transaction row for a reporting job as a business object. Its three properties
' read and write named fields through the base class Getter and Setter. Those field names must
' match the property names that FAR700ARTransactions declares in its schema, which maps them to
' table columns. ContainerType ties each item to that collection, and the shared
' PropertyDescriptors method supplies the bindable properties in a fixed order for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations

Namespace AccountingInfo
   <Serializable()> _
   <Description("FAR700 AR Transaction")> _
   Public Class FAR700ARTransaction
      Inherits BusinessObject
      Implements IFAR700ARTransaction

      Public Sub New()
         MyBase.New()
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection)
         ' Nothing is passed for the row, so the object is attached to its container without any
         ' row data.
         MyBase.New(Container, Nothing)
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
         ' Binds the object to the given DataRow of its container.
         MyBase.New(Container, Row)
      End Sub

      Public Sub New(ByVal Schema As ISchema)
         MyBase.New(Schema)
      End Sub

      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         ' Rebuilds the object from serialized data, which together with the Serializable
         ' attribute lets it pass through .NET serialization.
         MyBase.New(info, context)
      End Sub


      Public Overrides ReadOnly Property ContainerType() As System.Type
         Get
            ' Names FAR700ARTransactions as the collection type that holds these objects.
            Return GetType(FAR700ARTransactions)
         End Get
      End Property


      ''' <summary>
      ''' This property returns the 'Reporting Job' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("The reporting job associated with the AR transaction"), Category("Keys")> _
      Public Overridable Property ReportingJobId() As Long Implements IFAR700ARTransaction.ReportingJobId
         Get
            Return Getter("ReportingJobId")
         End Get
         Set(ByVal Value As Long)
            Setter("ReportingJobId", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'AR Transaction Id' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("The AR transaction number"), Category("Keys")> _
      Public Overridable Property ARTransactionNumber() As Long Implements IFAR700ARTransaction.ARTransactionNumber
         Get
            Return Getter("ARTransactionNumber")
         End Get
         Set(ByVal Value As Long)
            Setter("ARTransactionNumber", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'GL Transaction No' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("GL Transaction Number"), Category("GLTransaction")> _
      Public Overridable Property GLTransactionNumber() As Long Implements IFAR700ARTransaction.GLTransactionNumber
         Get
            Return Getter("GLTransactionNumber")
         End Get
         Set(ByVal Value As Long)
            Setter("GLTransactionNumber", Value)
         End Set
      End Property

      Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
         ' When the collection is sorted, the properties named here come first and in this order;
         ' any other bindable property follows alphabetically.
         Dim propsToSort As String() = _
            {"ReportingJobId", _
             "ARTransactionNumber", _
             "GLTransactionNumber"}


         ' Only properties carrying Bindable(True) are requested, and the concrete type is
         ' resolved from the interface through App.GetAPITypeForInterface rather than taken as
         ' this class.
         Dim attr() As Attribute = {New BindableAttribute(True)}
         Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFAR700ARTransaction)), attr)
         Return props.Sort(propsToSort)
      End Function


   End Class
End Namespace
