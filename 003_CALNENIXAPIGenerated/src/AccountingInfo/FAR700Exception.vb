' Represents one exception row tied to an AR transaction of a reporting job. It is keyed by job ID
' and AR transaction number and carries a text description. Its properties read and write named
' fields through the base Getter and Setter, using the names FAR700Exceptions declares in its
' schema. ContainerType links the item to that collection, and the shared PropertyDescriptors
' method returns its bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations

Namespace AccountingInfo
   <Serializable()> _
   <Description("FAR700 Exception")> _
   Public Class FAR700Exception
      Inherits BusinessObject
      Implements IFAR700Exception

      Public Sub New()
         MyBase.New()
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection)
         ' No row is passed, so the object starts attached to its container but without row data.
         MyBase.New(Container, Nothing)
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
         MyBase.New(Container, Row)
      End Sub

      Public Sub New(ByVal Schema As ISchema)
         MyBase.New(Schema)
      End Sub

      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         ' Rebuilds the object from serialized data, so the Serializable class can be restored
         ' through .NET serialization.
         MyBase.New(info, context)
      End Sub


      Public Overrides ReadOnly Property ContainerType() As System.Type
         Get
            ' Pairs this item with the FAR700Exceptions collection type.
            Return GetType(FAR700Exceptions)
         End Get
      End Property


      ''' <summary>
      ''' This property returns the 'Reporting Job' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("The reporting job associated with the AR transaction"), Category("Keys")> _
      Public Overridable Property ReportingJobId() As Long Implements IFAR700Exception.ReportingJobId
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
      Public Overridable Property ARTransactionNumber() As Long Implements IFAR700Exception.ARTransactionNumber
         Get
            Return Getter("ARTransactionNumber")
         End Get
         Set(ByVal Value As Long)
            Setter("ARTransactionNumber", Value)
         End Set
      End Property

      ''' <summary>
      ''' This property returns the 'Description' value.
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <Description("Description"), Category("Data")> _
      Public Overridable Property Description() As String Implements IFAR700Exception.Description
         Get
            ' The field name must stay equal to the schema property name Description, which the
            ' collection maps to the DESCR column.
            Return Getter("Description")
         End Get
         Set(ByVal Value As String)
            Setter("Description", Value)
         End Set
      End Property

      Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
         ' Sorting puts these three properties first in this order, and any other bindable
         ' property follows alphabetically.
         Dim propsToSort As String() = _
            {"ReportingJobId", _
             "ARTransactionNumber", _
             "Description"}

         Dim attr() As Attribute = {New BindableAttribute(True)}
         ' Requests only Bindable(True) properties of the type registered for IFAR700Exception,
         ' not necessarily this class itself.
         Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFAR700Exception)), attr)
         Return props.Sort(propsToSort)
      End Function

   End Class
End Namespace
