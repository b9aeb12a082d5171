' Maps one continuing-education credit type code to an organization, org unit, country and state,
' as a data-bound business object whose values are all read and written through the base class's
' named Getter and Setter. Each property name passed to Getter or Setter matches a property Name
' defined in the TranscriptCETypeMappings schema, which supplies the table column for it. The two
' code properties each have a string twin that reads the same field as text and sets it by
' resolving the text back into a code object. The shared PropertyDescriptors method gives data
' binding a fixed column order.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.TranscriptInfo

Namespace TranscriptInfo

  <Serializable>
  <Description("Transcript CE Type Mapping")>
  Public Class TranscriptCETypeMapping
    Inherits BusinessObject
    Implements ITranscriptCETypeMapping


    Public Sub New()
    End Sub
    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Links this item type to its collection type, TranscriptCETypeMappings, which builds the
        ' schema these properties rely on.
        Return GetType(TranscriptCETypeMappings)
      End Get
    End Property

    Public Overridable Property OrganizationId() As String Implements ITranscriptCETypeMapping.OrganizationId
      Get
        Return Getter(Of String)("OrganizationId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements ITranscriptCETypeMapping.OrganizationUnitId
      Get
        Return Getter(Of String)("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property CECreditTypeCode() As ICode Implements ITranscriptCETypeMapping.CECreditTypeCode
      Get
        Return Getter(Of ICode)("CECreditTypeCode")
      End Get
      Set
        Setter(Of ICode)("CECreditTypeCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Has no field of its own: the getter reads the "CECreditTypeCode" field through the string
    ''' Getter overload with True as its second argument.
    ''' </summary>
    Public Property CECreditTypeCodeString() As String Implements ITranscriptCETypeMapping.CECreditTypeCodeString
      Get
        Return Getter(Of String)("CECreditTypeCode", True)
      End Get
      Set
        ' Resolves the text through the List of the current code object and assigns the result
        ' through the CECreditTypeCode property, so the value goes through the same Setter path as
        ' a direct code assignment.
        CECreditTypeCode = CECreditTypeCode.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency properties below have no setter, so callers can read these values
    ''' but never assign them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements ITranscriptCETypeMapping.AddedBy
      Get
        Return Getter(Of String)("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements ITranscriptCETypeMapping.AddedOn
      Get
        Return Getter(Of DateTime)("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements ITranscriptCETypeMapping.ChangedBy
      Get
        Return Getter(Of String)("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements ITranscriptCETypeMapping.ChangedOn
      Get
        Return Getter(Of DateTime)("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ITranscriptCETypeMapping.ConcurrencyId
      Get
        Return Getter(Of Long)("ConcurrencyId")
      End Get
    End Property

    Public Overridable Property StateCode() As ICode Implements ITranscriptCETypeMapping.StateCode
      Get
        Return Getter(Of ICode)("StateCode")
      End Get
      Set
        Setter(Of ICode)("StateCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Follows the same pattern as CECreditTypeCodeString, reading and converting the "StateCode"
    ''' field.
    ''' </summary>
    Public Property StateCodeString() As String Implements ITranscriptCETypeMapping.StateCodeString
      Get
        Return Getter(Of String)("StateCode", True)
      End Get
      Set
        StateCode = StateCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable ReadOnly Property CountryCode() As String Implements ITranscriptCETypeMapping.CountryCode
      Get
        Return Getter(Of String)("CountryCode")
      End Get
    End Property



    Public Shared Overloads Function PropertyDescriptors() As PropertyDescriptorCollection

      ' VB array bounds are upper limits, so Properties(9) holds ten names, indexes 0 to 9, one
      ' for each name assigned below.
      Dim Properties(9) As String
      Dim Attributes(0) As Attribute

      'Set property names 
      Properties(0) = "OrganizationId"
      Properties(1) = "OrganizationUnitId"
      Properties(2) = "CECreditTypeCode"
      Properties(3) = "AddedBy"
      Properties(4) = "AddedOn"
      Properties(5) = "ChangedBy"
      Properties(6) = "ChangedOn"
      Properties(7) = "ConcurrencyId"
      Properties(8) = "StateCode"
      Properties(9) = "CountryCode"

      'Add attributes
      Attributes(0) = New BindableAttribute(True)

      Dim Descriptors As PropertyDescriptorCollection

      ' Looks up descriptors for the concrete type mapped from the item interface, passing a
      ' Bindable(True) attribute. PropertyDescriptorCollection.Sort then puts the ten named
      ' properties first, in array order, and any other descriptors after them alphabetically.
      Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ITranscriptCETypeMapping)), Attributes)
      'Sort descriptors 
      Return Descriptors.Sort(Properties)

    End Function

  End Class

End Namespace
