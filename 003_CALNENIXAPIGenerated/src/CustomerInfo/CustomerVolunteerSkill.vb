' Exposes one customer volunteer skill record as a bindable business object. Every property reads
' a named field through the inherited Getter, and the writable ones store through Setter, with the
' string argument naming the field. Each of the three code-valued fields has a String companion.
' That companion reads the same field with an extra True argument and, on write, turns text back
' into a code object that it stores through the typed property. ContainerType ties instances to
' the CustomerVolunteerSkills collection type, and PropertyDescriptors gives binding code a fixed
' property order.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Serializable()> _
<Description("Customer Volunteer Skill")> _
Public Class CustomerVolunteerSkill
  Inherits BusinessObject
  Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Attaches the object to a collection with no backing DataRow, while the two-argument form below
  ''' passes an existing row instead.
  ''' </summary>
  Public Sub New(ByVal Container As global.CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As global.CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor: the class is marked Serializable and all restoring of state is
  ''' handed to the base class.
  ''' </summary>
  Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      Return GetType(CustomerVolunteerSkills)
    End Get
  End Property

  ''' <summary>
  ''' The field name strings used here are the same names listed in PropertyDescriptors, so a rename
  ''' has to change both places.
  ''' </summary>
  Public Overridable Property MasterCustomerId As String Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.MasterCustomerId
    Get
      Return Getter("MasterCustomerId")
    End Get
    Set(value As String)
      Setter("MasterCustomerId", value)
    End Set
  End Property

  Public Overridable Property SubCustomerId As Integer Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.SubCustomerId
    Get
      Return Getter("SubCustomerId")
    End Get
    Set(value As Integer)
      Setter("SubCustomerId", value)
    End Set
  End Property

  Public Overridable Property SkillCode As global.CALNENIX.API.Core.ICode Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.SkillCode
    Get
      Return Getter("SkillCode")
    End Get
    Set(value As global.CALNENIX.API.Core.ICode)
      Setter("SkillCode", value)
    End Set
  End Property

  ''' <summary>
  ''' Reads the same SkillCode field as the typed property but passes True to Getter, and the result
  ''' is handed back as a String.
  ''' </summary>
  Public Property SkillCodeString() As String Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.SkillCodeString
    Get
      Return Getter("SkillCode", True)
    End Get
    Set(Value As String)
      ' Text becomes a code through the current SkillCode object's List lookup and ToCodeObject,
      ' then goes through the SkillCode property so the value still reaches Setter; the current
      ' SkillCode must be non-null when text is assigned.
      SkillCode = SkillCode.List(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property SkillLevelCode As global.CALNENIX.API.Core.ICode Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.SkillLevelCode
    Get
      Return Getter("SkillLevelCode")
    End Get
    Set(value As global.CALNENIX.API.Core.ICode)
      Setter("SkillLevelCode", value)
    End Set
  End Property

  Public Property SkillLevelCodeString() As String Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.SkillLevelCodeString
    Get
      Return Getter("SkillLevelCode", True)
    End Get
    Set(Value As String)
      ' Same text-to-code round trip as SkillCodeString, using the List of the current
      ' SkillLevelCode object.
      SkillLevelCode = SkillLevelCode.List(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property SkillLevelEvaluationCode As global.CALNENIX.API.Core.ICode Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.SkillLevelEvaluationCode
    Get
      Return Getter("SkillLevelEvaluationCode")
    End Get
    Set(value As global.CALNENIX.API.Core.ICode)
      Setter("SkillLevelEvaluationCode", value)
    End Set
  End Property

  Public Property SkillLevelEvaluationCodeString() As String Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.SkillLevelEvaluationCodeString
    Get
      Return Getter("SkillLevelEvaluationCode", True)
    End Get
    Set(Value As String)
      ' Same round trip again, so SkillLevelEvaluationCode must also hold an object before text is
      ' assigned.
      SkillLevelEvaluationCode = SkillLevelEvaluationCode.List(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property EvaluatedByMasterCustomerId As String Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.EvaluatedByMasterCustomerId
    Get
      Return Getter("EvaluatedByMasterCustomerId")
    End Get
    Set(value As String)
      Setter("EvaluatedByMasterCustomerId", value)
    End Set
  End Property

  Public Overridable Property EvaluatedBySubCustomerId As Integer Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.EvaluatedBySubCustomerId
    Get
      Return Getter("EvaluatedBySubCustomerId")
    End Get
    Set(value As Integer)
      Setter("EvaluatedBySubCustomerId", value)
    End Set
  End Property

  Public Overridable Property Comments As String Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.Comments
    Get
      Return Getter("Comments")
    End Get
    Set(value As String)
      Setter("Comments", value)
    End Set
  End Property

  ''' <summary>
  ''' The audit and concurrency fields from here on have no setter, so callers can only read
  ''' whatever the base class holds for them.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.AddedBy
    Get
      Return Getter("AddedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.AddedOn
    Get
      Return Getter("AddedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As String Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.ChangedBy
    Get
      Return Getter("ChangedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As Date Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.ChangedOn
    Get
      Return Getter("ChangedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId As Long Implements global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill.ConcurrencyId
    Get
      Return Getter("ConcurrencyId")
    End Get
  End Property

  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    ' Asks the type cache for the properties of the concrete class that the app resolves for
    ' ICustomerVolunteerSkill, keeping only those that pass the BindableAttribute(True) filter.
    Dim Result As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(global.CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill)), New System.Attribute() {New BindableAttribute(True)})

    ' Only the 13 stored fields are named, and the String companion properties are left out, so
    ' any of them that pass the filter come after these.
    Dim PropertyList As String() = {"MasterCustomerId", "SubCustomerId", "SkillCode", "SkillLevelCode", "SkillLevelEvaluationCode", "EvaluatedByMasterCustomerId", "EvaluatedBySubCustomerId", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}

    ' PropertyDescriptorCollection.Sort returns a new collection with the listed names first in
    ' list order and the remaining descriptors after them in the default order.
    Return Result.Sort(PropertyList)

  End Function

End Class
End Namespace
