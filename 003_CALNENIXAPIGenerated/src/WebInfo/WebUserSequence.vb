' Represents one web user sequence record, keyed by user ID, numeric user ID and sequence number,
' with each data property read and written by name through BusinessObject's Getter and Setter. The
' key strings match the property names in the schema that WebUserSequences builds for the
' WEB_USER_SEQUENCE table, and ContainerType points back to that collection. PropertyDescriptors
' supplies the same eight names in a fixed order for binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

  <Serializable()> _
  <ComponentModel.Description("Web User Sequence")> _
  Public Class WebUserSequence
    Inherits BusinessObject
    Implements IWebUserSequence

#Region " Class Members "
#End Region

#Region " Class Factory Methods "

    Public Sub New()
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

    ''' <summary>
    ''' Deserialization constructor; it forwards the stored state to BusinessObject.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Property Declarations "

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Names WebUserSequences as the collection type; that collection also finds this class's
        ' PropertyDescriptors by reflection.
        Return GetType(WebUserSequences)
      End Get
    End Property

    Public Overridable Property UserId As String Implements IWebUserSequence.UserId
      Get
        Return Getter("UserId")
      End Get
      Set(Value As String)
        Setter("UserId", Value)
      End Set
    End Property

    Public Overridable Property UserIdNum As Long Implements IWebUserSequence.UserIdNum
      Get
        Return Getter("UserIdNum")
      End Get
      Set(Value As Long)
        Setter("UserIdNum", Value)
      End Set
    End Property

    Public Overridable Property Sequence As Integer Implements IWebUserSequence.Sequence
      Get
        Return Getter("Sequence")
      End Get
      Set(Value As Integer)
        Setter("Sequence", Value)
      End Set
    End Property

    ''' <summary>
    ''' The four audit properties and ConcurrencyId have no setter, so they can only be read through
    ''' this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IWebUserSequence.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IWebUserSequence.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IWebUserSequence.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IWebUserSequence.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IWebUserSequence.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

#End Region

#Region " Class Method Declarations "

#End Region

#Region " Shared Helper Functions "
    ''' <summary>
    ''' Same approach as WebUser.PropertyDescriptors. It takes the Bindable(True) properties of the
    ''' type mapped to IWebUserSequence, sorts them into the eight-name order below, and places any
    ''' others after them alphabetically.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim ReturnValue As PropertyDescriptorCollection
      ' order(7) gives eight slots, indices 0 to 7.
      Dim order(7) As String
      Dim newAttributes(0) As Attribute

      order(0) = "UserId"
      order(1) = "UserIdNum"
      order(2) = "Sequence"
      order(3) = "AddedBy"
      order(4) = "AddedOn"
      order(5) = "ChangedBy"
      order(6) = "ChangedOn"
      order(7) = "ConcurrencyId"

      newAttributes(0) = New BindableAttribute(True)
      ReturnValue = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebUserSequence)), newAttributes)
      Return ReturnValue.Sort(order)
    End Function
#End Region

  End Class

End Namespace
