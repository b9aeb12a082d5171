' Represents one disclosure answer on an abstract submission as a business object whose values
' live in the base class and are reached by field name. Each property casts the result of Getter
' to its type, and each settable property passes the new value to Setter under the same name. The
' code-valued answers also have string forms that convert through the current code's list. A
' shared method gives designers and binders a bindable property list in a fixed order.
Option Strict On
Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace AbstractInfo

''' <summary>
''' Abstract Submission Disclosures
''' </summary>
<Serializable()>
<Description("Abstract Submission Disclosure")>
Public Class AbstractSubmissionDisclosure
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure

#Region " Constructors "
  ''' <summary>
  ''' Builds a standalone record with no container or row, leaving all setup to the base class.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Joins the record to a collection without a backing row by passing Nothing as the row, so the
  ''' base class decides the initial values.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  ''' <summary>
  ''' Wraps an existing data row inside a collection, so property reads and writes go through that
  ''' row by field name.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection,
                 ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  ''' <summary>
  ''' Builds the record from a schema instead of a container, for use outside any collection.
  ''' </summary>
  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor that hands the stored state to the base class, so the record can
  ''' be rebuilt from a serialized stream.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region
#Region " Public Properties "

  ''' <summary>
  ''' Tells the base class that the collection holding records of this kind is
  ''' AbstractSubmissionDisclosures.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(AbstractSubmissionDisclosures)
    End Get
  End Property


  ''' <summary>
  ''' Every typed property below follows the same pattern: the quoted field name must match the name
  ''' used by Getter and Setter exactly, because a mismatch only fails at runtime.
  ''' </summary>
  Public Overridable Property AbstractSubmissionDisclosureId As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.AbstractSubmissionDisclosureId
    Get
      Return DirectCast(Me.Getter("AbstractSubmissionDisclosureId"), Long)
    End Get
    Set(ByVal Value As Long)
      Me.Setter("AbstractSubmissionDisclosureId", Value)
    End Set
  End Property
  Public Overridable Property AbstractSubmissionId As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.AbstractSubmissionId
    Get
      Return DirectCast(Me.Getter("AbstractSubmissionId"), Long)
    End Get
    Set(ByVal Value As Long)
      Me.Setter("AbstractSubmissionId", Value)
    End Set
  End Property
  Public Overridable Property AbstractCallSubmissionTypeDisclosureQuestionControlId As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.AbstractCallSubmissionTypeDisclosureQuestionControlId
    Get
      Return DirectCast(Me.Getter("AbstractCallSubmissionTypeDisclosureQuestionControlId"), Long)
    End Get
    Set(ByVal Value As Long)
      Me.Setter("AbstractCallSubmissionTypeDisclosureQuestionControlId", Value)
    End Set
  End Property
  Public Overridable Property QuestionText As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.QuestionText
    Get
      Return DirectCast(Me.Getter("QuestionText"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("QuestionText", Value)
    End Set
  End Property
  Public Overridable Property DisclosureAnswerSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.DisclosureAnswerSubcode
    Get
      Return DirectCast(Me.Getter("DisclosureAnswerSubcode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Me.Setter("DisclosureAnswerSubcode", Value)
    End Set
  End Property
  ''' <summary>
  ''' String form of the answer subcode; Getter is called with True and its result is cast to
  ''' String.
  ''' </summary>
  Public Property DisclosureAnswerSubcodeString() As String
    Get
      Return DirectCast(Me.Getter("DisclosureAnswerSubcode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Looks up the new value in the list reached through the current code object and stores the
      ' code it returns, so the current DisclosureAnswerSubcode must already be set before this
      ' setter runs.
      Me.DisclosureAnswerSubcode = Me.DisclosureAnswerSubcode.List(Value).ToCodeObject
    End Set
  End Property
  Public Overridable Property DisclosureAnswerText As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.DisclosureAnswerText
    Get
      Return DirectCast(Me.Getter("DisclosureAnswerText"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("DisclosureAnswerText", Value)
    End Set
  End Property
  Public Overridable Property DisclosureAnswerDate As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.DisclosureAnswerDate
    Get
      Return DirectCast(Me.Getter("DisclosureAnswerDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Me.Setter("DisclosureAnswerDate", Value)
    End Set
  End Property
  Public Overridable Property Comments As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.Comments
    Get
      Return DirectCast(Me.Getter("Comments"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("Comments", Value)
    End Set
  End Property
  ''' <summary>
  ''' The audit fields and ConcurrencyId have getters only, so callers of this class cannot change
  ''' them through these properties.
  ''' </summary>
  Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.AddedOn
    Get
      Return DirectCast(Me.Getter("AddedOn"), Date)
    End Get
  End Property
  Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.AddedBy
    Get
      Return DirectCast(Me.Getter("AddedBy"), String)
    End Get
  End Property
  Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.ChangedOn
    Get
      Return DirectCast(Me.Getter("ChangedOn"), Date)
    End Get
  End Property
  Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.ChangedBy
    Get
      Return DirectCast(Me.Getter("ChangedBy"), String)
    End Get
  End Property
  Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.ConcurrencyId
    Get
      Return DirectCast(Me.Getter("ConcurrencyId"), Long)
    End Get
  End Property
  ''' <summary>
  ''' Related question-control and submission objects are read by name like the scalar fields and
  ''' have no setter; change the matching Id property to point at a different record.
  ''' </summary>
  Public Overridable ReadOnly Property AbstractCallSubmissionTypeDisclosureQuestionControlInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.AbstractCallSubmissionTypeDisclosureQuestionControlInfo
    Get
      Return DirectCast(Me.Getter("AbstractCallSubmissionTypeDisclosureQuestionControlInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
    End Get
  End Property
  Public Overridable ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.AbstractSubmissionInfo
    Get
      Return DirectCast(Me.Getter("AbstractSubmissionInfo"), CALNENIX.API.AbstractInfo.IAbstractSubmission)
    End Get
  End Property
  Public Overridable Property DisclosureCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.DisclosureCode
    Get
      Return DirectCast(Me.Getter("DisclosureCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Me.Setter("DisclosureCode", Value)
    End Set
  End Property
  ''' <summary>
  ''' Same string round trip as DisclosureAnswerSubcodeString, applied to DisclosureCode; the setter
  ''' also depends on a current code object to reach its list.
  ''' </summary>
  Public Property DisclosureCodeString() As String
    Get
      Return DirectCast(Me.Getter("DisclosureCode", True), String)
    End Get
    Set(ByVal Value As String)
      Me.DisclosureCode = Me.DisclosureCode.List(Value).ToCodeObject
    End Set
  End Property
  ''' <summary>
  ''' Stored outside the Getter and Setter fields, so it starts as an empty string and changes only
  ''' when code in this assembly assigns it.
  ''' </summary>
  Friend _AnswerConsolidatedValue As String = String.Empty
  ''' <summary>
  ''' Returns the held field as it is, so it shows whatever was last assigned, or empty if nothing
  ''' was.
  ''' </summary>
  Public Overridable ReadOnly Property AnswerConsolidatedValue As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure.AnswerConsolidatedValue
    Get
      Return _AnswerConsolidatedValue
    End Get
  End Property
#End Region

#Region " Property Descriptors "

  ''' <summary>
  ''' Returns a PropertyDescriptorCollection for the properties
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    ' Fixes the display order: Sort puts these names first in this sequence, and any other
    ' returned property, such as the String forms or the Info objects, follows alphabetically
    ' after them.
    Dim sortValues() As String = New String() {
        "AbstractSubmissionDisclosureId",
        "AbstractSubmissionId",
        "AbstractCallSubmissionTypeDisclosureQuestionControlId",
        "QuestionText",
        "DisclosureAnswerSubcode",
        "DisclosureAnswerText",
        "DisclosureAnswerDate",
        "Comments",
        "AddedOn",
        "AddedBy",
        "ChangedOn",
        "ChangedBy",
        "ConcurrencyId",
        "DisclosureCode"}
    ' One-element attribute array used as a filter so that only properties marked Bindable(True)
    ' are returned.
    Dim Attributes(0) As Attribute
    Attributes(0) = New BindableAttribute(True)
    ' Resolves the concrete type registered for the interface, gets its filtered properties and
    ' applies the order above.
    Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure)), Attributes).Sort(sortValues)

  End Function

#End Region

End Class
End Namespace
