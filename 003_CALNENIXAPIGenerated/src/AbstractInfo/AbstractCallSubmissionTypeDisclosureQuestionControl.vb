' Represents one question-control record as a business object whose typed properties all read and
' write through the inherited Getter and Setter, keyed by the field name. The constructors pass a
' container and optional DataRow, a schema, or serialization data to BusinessObject, which
' supplies the storage the properties use. Each coded field has two views: an ICode property and a
' String wrapper that reads the same field through the two-argument Getter and writes by resolving
' the text against the current code's List. PropertyDescriptors gives designers and binders the
' bindable properties of the interface, in the field order kept in this class.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Namespace AbstractInfo
  ''' <summary>
  ''' Abstract Call Submission Type Disclosure Question Control
  ''' </summary>
  <Serializable(), DescriptionAttribute("Abstract Call Submission Type Disclosure Question Control")> _
  Public Class AbstractCallSubmissionTypeDisclosureQuestionControl
    Inherits BusinessObject
    Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl

#Region " Class Methods "
#Region " New "
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Same as the two-argument constructor with no DataRow; the base class receives Nothing for
    ''' the row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow inside its owning collection, so the properties read
    ''' and write that row's data through the base class.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Needed because the class is marked Serializable; info and context are handed to the base
    ''' class unchanged so it can rebuild the stored values.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Overrides the base member to name the collection class paired with this object; a new
    ''' pairing must be changed here as well.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(AbstractCallSubmissionTypeDisclosureQuestionControls)
      End Get
    End Property
#End Region

#Region " Public Properties "
#Region " Values "
    ''' <summary>
    ''' Each value property converts the Getter result with CType, so a Nothing result becomes 0 for
    ''' Long and Integer, False for Boolean, and Nothing for String and ICode. The key string must
    ''' match the field name exactly, because Getter and Setter find the value by that text.
    ''' </summary>
    Public Overridable Property AbstractCallSubmissionTypeDisclosureQuestionControlId As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AbstractCallSubmissionTypeDisclosureQuestionControlId
      Get
        Return CType(Getter("AbstractCallSubmissionTypeDisclosureQuestionControlId"), Long)
      End Get
      Set(Value As Long)
        Setter("AbstractCallSubmissionTypeDisclosureQuestionControlId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationId As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property AbstractCallCode As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AbstractCallCode
      Get
        Return CType(Getter("AbstractCallCode"), String)
      End Get
      Set(Value As String)
        Setter("AbstractCallCode", Value)
      End Set
    End Property

    Public Overridable Property SubmissionTypeCode As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.SubmissionTypeCode
      Get
        Return CType(Getter("SubmissionTypeCode"), String)
      End Get
      Set(Value As String)
        Setter("SubmissionTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' QuestionSequence is an Integer, while the id, ConcurrencyId and MaxCharacterCount are Long;
    ''' a value outside Integer range fails at the CType conversion.
    ''' </summary>
    Public Overridable Property QuestionSequence As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.QuestionSequence
      Get
        Return CType(Getter("QuestionSequence"), Integer)
      End Get
      Set(Value As Integer)
        Setter("QuestionSequence", Value)
      End Set
    End Property

    Public Overridable Property QuestionText As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.QuestionText
      Get
        Return CType(Getter("QuestionText"), String)
      End Get
      Set(Value As String)
        Setter("QuestionText", Value)
      End Set
    End Property

    ''' <summary>
    ''' Holds the code as an ICode object; the String wrapper below reads the same field.
    ''' </summary>
    Public Overridable Property DisclosureQuestionCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.DisclosureQuestionCode
      Get
        Return CType(Getter("DisclosureQuestionCode"), ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("DisclosureQuestionCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Unlike the answer-subcode and answer-type wrappers, this String view is not mapped to an
    ''' interface member, so it is reachable only through this class type.
    ''' </summary>
    Public Property DisclosureQuestionCodeString() As String
      Get
        ' Reads the same field as DisclosureQuestionCode through the overload that takes True as a
        ' second argument, then converts the result to String.
        Return CType(Getter("DisclosureQuestionCode", True), String)
      End Get
      Set(Value As String)
        ' The lookup list comes from the value already held, so this setter works only when
        ' DisclosureQuestionCode is not Nothing. For example, if the current code's List contains
        ' an item keyed "A", setting "A" stores List.Item("A").ToCodeObject through the ICode
        ' setter, and so through Setter.
        DisclosureQuestionCode = DisclosureQuestionCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property CodedAnswerFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.CodedAnswerFlag
      Get
        Return CType(Getter("CodedAnswerFlag"), Boolean)
      End Get
      Set(Value As Boolean)
        Setter("CodedAnswerFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' Same ICode and String pair as DisclosureQuestionCode, kept in the DisclosureAnswerCode
    ''' field.
    ''' </summary>
    Public Overridable Property DisclosureAnswerCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.DisclosureAnswerCode
      Get
        Return CType(Getter("DisclosureAnswerCode"), ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("DisclosureAnswerCode", Value)
      End Set
    End Property
    Public Property DisclosureAnswerCodeString() As String
      Get
        Return CType(Getter("DisclosureAnswerCode", True), String)
      End Get
      Set(Value As String)
        ' Needs a current DisclosureAnswerCode to reach its List; the resolved item is stored
        ' through the ICode property.
        DisclosureAnswerCode = DisclosureAnswerCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property AnswerRequiredFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AnswerRequiredFlag
      Get
        Return CType(Getter("AnswerRequiredFlag"), Boolean)
      End Get
      Set(Value As Boolean)
        Setter("AnswerRequiredFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields AddedOn, AddedBy, ChangedOn and ChangedBy have no setter here, so callers
    ''' can read them but this class offers no way to change them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AddedOn
      Get
        Return CType(Getter("AddedOn"), DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' Read-only like the audit fields; a Nothing result gives 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Overridable Property RejectionDisclosureAnswerSubcode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.RejectionDisclosureAnswerSubcode
      Get
        Return CType(Getter("RejectionDisclosureAnswerSubcode"), ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("RejectionDisclosureAnswerSubcode", Value)
      End Set
    End Property
    ''' <summary>
    ''' This wrapper implements the interface member, so code that holds only the interface can set
    ''' the subcode by text; it still needs a current subcode object to reach the List.
    ''' </summary>
    Public Property RejectionDisclosureAnswerSubcodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.RejectionDisclosureAnswerSubcodeString
      Get
        Return CType(Getter("RejectionDisclosureAnswerSubcode", True), String)
      End Get
      Set(Value As String)
        RejectionDisclosureAnswerSubcode = RejectionDisclosureAnswerSubcode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property AnswerTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AnswerTypeCode
      Get
        Return CType(Getter("AnswerTypeCode"), ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("AnswerTypeCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Also mapped to the interface; the text is resolved against the List of the AnswerTypeCode
    ''' already held.
    ''' </summary>
    Public Property AnswerTypeCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AnswerTypeCodeString
      Get
        Return CType(Getter("AnswerTypeCode", True), String)
      End Get
      Set(Value As String)
        AnswerTypeCode = AnswerTypeCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property AllowCommentsFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AllowCommentsFlag
      Get
        Return CType(Getter("AllowCommentsFlag"), Boolean)
      End Get
      Set(Value As Boolean)
        Setter("AllowCommentsFlag", Value)
      End Set
    End Property

    Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.ActiveFlag
      Get
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
      Set(Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' Stored as Long; this class does not check the value against QuestionText or any answer
    ''' length.
    ''' </summary>
    Public Overridable Property MaxCharacterCount As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.MaxCharacterCount
      Get
        Return CType(Getter("MaxCharacterCount"), Long)
      End Get
      Set(Value As Long)
        Setter("MaxCharacterCount", Value)
      End Set
    End Property

    Public Overridable Property AllowMultipleAnswersFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AllowMultipleAnswersFlag
      Get
        Return CType(Getter("AllowMultipleAnswersFlag"), Boolean)
      End Get
      Set(Value As Boolean)
        Setter("AllowMultipleAnswersFlag", Value)
      End Set
    End Property

    Public Overridable Property DefaultSubmissionDisclosureAnswerCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.DefaultSubmissionDisclosureAnswerCode
      Get
        Return CType(Getter("DefaultSubmissionDisclosureAnswerCode"), ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("DefaultSubmissionDisclosureAnswerCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not mapped to the interface; the setter, like the others, depends on a current
    ''' DefaultSubmissionDisclosureAnswerCode to supply the List.
    ''' </summary>
    Public Property DefaultSubmissionDisclosureAnswerCodeString() As String
      Get
        Return CType(Getter("DefaultSubmissionDisclosureAnswerCode", True), String)
      End Get
      Set(Value As String)
        DefaultSubmissionDisclosureAnswerCode = DefaultSubmissionDisclosureAnswerCode.List.Item(Value).ToCodeObject
      End Set
    End Property

#End Region

#Region " Objects "
    ''' <summary>
    ''' Returns a related object that Getter finds by the name "AbstractCallSubmissionTypeInfo"; the
    ''' cast fails if Getter returns an object that does not implement IAbstractCallSubmissionType.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractCallSubmissionTypeInfo As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl.AbstractCallSubmissionTypeInfo
      Get
        Return CType(Me.Getter("AbstractCallSubmissionTypeInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
      End Get
    End Property
#End Region
#End Region

#Region " Public Shared Methods "
    ''' <summary>
    ''' Shared, so it can describe the columns without an instance; the constant names below match
    ''' the Getter and Setter keys of the value properties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Const c_AbstractCallSubmissionTypeDisclosureQuestionControlId As String = "AbstractCallSubmissionTypeDisclosureQuestionControlId"
      Const c_OrganizationId As String = "OrganizationId"
      Const c_OrganizationUnitId As String = "OrganizationUnitId"
      Const c_AbstractCallCode As String = "AbstractCallCode"
      Const c_SubmissionTypeCode As String = "SubmissionTypeCode"
      Const c_QuestionSequence As String = "QuestionSequence"
      Const c_QuestionText As String = "QuestionText"
      Const c_DisclosureQuestionCode As String = "DisclosureQuestionCode"
      Const c_CodedAnswerFlag As String = "CodedAnswerFlag"
      Const c_DisclosureAnswerCode As String = "DisclosureAnswerCode"
      Const c_AnswerRequiredFlag As String = "AnswerRequiredFlag"
      Const c_AddedOn As String = "AddedOn"
      Const c_AddedBy As String = "AddedBy"
      Const c_ChangedOn As String = "ChangedOn"
      Const c_ChangedBy As String = "ChangedBy"
      Const c_ConcurrencyId As String = "ConcurrencyId"
      Const c_RejectionDisclosureAnswerSubcode As String = "RejectionDisclosureAnswerSubcode"
      Const c_AnswerTypeCode As String = "AnswerTypeCode"
      Const c_AllowCommentsFlag As String = "AllowCommentsFlag"
      Const c_ActiveFlag As String = "ActiveFlag"
      Const c_MaxCharacterCount As String = "MaxCharacterCount"
      Const c_AllowMultipleAnswersFlag As String = "AllowMultipleAnswersFlag"
      Const c_DefaultSubmissionDisclosureAnswerCode As String = "DefaultSubmissionDisclosureAnswerCode"

      ' A one-item attribute filter, so the cache is asked only for properties marked
      ' BindableAttribute(True).
      Dim attrs(0) As Attribute
      attrs(0) = New BindableAttribute(True)
      ' The type used is resolved from the interface, not from this class, so members that only
      ' this class declares are listed only if that resolved type exposes them too.
      Dim PropertyDescriptorList As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)), attrs)
      ' Lists the 23 value fields in declaration order; AbstractCallSubmissionTypeInfo and the
      ' String wrappers are left out of the list.
      Dim SortOrder() As String = { _
                c_AbstractCallSubmissionTypeDisclosureQuestionControlId, _
                c_OrganizationId, _
                c_OrganizationUnitId, _
                c_AbstractCallCode, _
                c_SubmissionTypeCode, _
                c_QuestionSequence, _
                c_QuestionText, _
                c_DisclosureQuestionCode, _
                c_CodedAnswerFlag, _
                c_DisclosureAnswerCode, _
                c_AnswerRequiredFlag, _
                c_AddedOn, _
                c_AddedBy, _
                c_ChangedOn, _
                c_ChangedBy, _
                c_ConcurrencyId, _
                c_RejectionDisclosureAnswerSubcode, _
                c_AnswerTypeCode, _
                c_AllowCommentsFlag, _
                c_ActiveFlag, _
                c_MaxCharacterCount, _
                c_AllowMultipleAnswersFlag, _
                c_DefaultSubmissionDisclosureAnswerCode _
      }
      ' PropertyDescriptorCollection.Sort puts the named descriptors first in array order and the
      ' rest after them in alphabetical order, and returns a new collection. A misspelled constant
      ' causes no error; that property just drops to the alphabetical part.
      Return PropertyDescriptorList.Sort(SortOrder)
    End Function
#End Region
  End Class
End Namespace
