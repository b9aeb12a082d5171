' Defines a business object for one author disclosure question set up for a submission type within
' an abstract call. It holds the question text and order, the answer type, the required, comment
' and multiple-answer flags, the answer codes and audit fields. Every property reads and writes a
' named field through the inherited Getter and Setter, so the values themselves are stored by the
' base class. Each code-valued field has a typed ICode property and a hidden String twin that
' turns text into a code object when set. The shared PropertyDescriptors method lists the bindable
' properties in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AbstractInfo
    
Namespace AbstractInfo
    ''' <summary>
    ''' Serializable lets instances pass through .NET serialization, and Description gives tools a
    ''' readable name for the type.
    ''' </summary>
    <Serializable(),
     Description("Abstract Call Submission Type Author Disclosure Control")>
    Public Class AbstractCallSubmissionTypeAuthorDisclosureControl
        Inherits BusinessObject
        Implements IAbstractCallSubmissionTypeAuthorDisclosureControl

#Region " Constructors "

        ''' <summary>
        ''' Builds the object with no container, row or schema, leaving all setup to the base
        ''' constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Ties the object to a collection but passes Nothing as the row, so the caller supplies no
        ''' backing data here.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Ties the object to a collection and to an existing data row, whose fields the properties
        ''' below read and write by name.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection,
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema instead of a container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Uses the signature .NET serialization calls to rebuild an object that implements
        ''' ISerializable, and only forwards both arguments to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo,
                       ByVal context As StreamingContext)

            MyBase.New(info,
                       context)
        End Sub

#End Region

#Region " Overridable Properties "

        ''' <summary>
        ''' Reports the collection type that holds these objects. It should stay in step with the
        ''' IBusinessObjectCollection the constructors receive.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(AbstractCallSubmissionTypeAuthorDisclosureControls)
            End Get
        End Property

#End Region

#Region " Properties "

        ''' <summary>
        ''' Key of the record, read and written as the field of the same name. CLng turns a Nothing
        ''' from Getter into 0.
        ''' </summary>
        Public Overridable Property AbstractCallSubmissionTypeAuthorDisclosureControlId() As Long
            Get
                Return CLng(Getter("AbstractCallSubmissionTypeAuthorDisclosureControlId"))
            End Get
            Set(ByVal Value As Long)
                Setter("AbstractCallSubmissionTypeAuthorDisclosureControlId",
                       Value)
            End Set
        End Property


        Public Overridable Property OrganizationId() As String
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId",
                       Value)
            End Set
        End Property


        Public Overridable Property OrganizationUnitId() As String
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId",
                       Value)
            End Set
        End Property


        Public Overridable Property AbstractCallCode() As String
            Get
                Return CStr(Getter("AbstractCallCode"))
            End Get
            Set(ByVal Value As String)
                Setter("AbstractCallCode",
                       Value)
            End Set
        End Property


        Public Overridable Property SubmissionTypeCode() As String
            Get
                Return CStr(Getter("SubmissionTypeCode"))
            End Get
            Set(ByVal Value As String)
                Setter("SubmissionTypeCode",
                       Value)
            End Set
        End Property


        ''' <summary>
        ''' Typed code value for the disclosure relationship. CType passes Nothing through and
        ''' throws InvalidCastException if the stored value is not an ICode.
        ''' </summary>
        Public Overridable Property DisclosureRelationshipCode() As ICode
            Get
                Return CType(Getter("DisclosureRelationshipCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DisclosureRelationshipCode",
                       Value)
            End Set
        End Property

        ''' <summary>
        ''' EditorBrowsable(Never) hides this member from IntelliSense, and Browsable(False) hides
        ''' it from property grids. ReadOnly(True) marks it read-only for designers, yet code can
        ''' still call its setter.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never),
         [ReadOnly](True),
         Browsable(False)>
        Public Property DisclosureRelationshipCodeString() As String Implements IAbstractCallSubmissionTypeAuthorDisclosureControl.DisclosureRelationshipCodeString
            Get
                ' Reads the same field as DisclosureRelationshipCode, passing True as the second
                ' argument so that CStr returns the text form rather than the code object.
                Return CStr(Getter("DisclosureRelationshipCode",
                                   True))
            End Get
            Set(value As String)
                ' Converts the text through List and ToCodeObject, then assigns the result through
                ' the typed property, so a string change takes the same Setter path as a direct
                ' code assignment.
                DisclosureRelationshipCode = DisclosureRelationshipCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Free text of the question shown for this submission type.
        ''' </summary>
        Public Overridable Property QuestionText() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl.QuestionText
            Get
                Return CStr(Getter("QuestionText"))
            End Get
            Set(ByVal Value As String)
                Setter("QuestionText",
                       Value)
            End Set
        End Property


        ''' <summary>
        ''' Boolean state of the record. CBool turns a Nothing from Getter into False.
        ''' </summary>
        Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl.ActiveFlag
            Get
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag",
                       Value)
            End Set
        End Property


        ''' <summary>
        ''' Audit fields have getters only, so they change only through the underlying data and
        ''' never through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As DateTime
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property


        Public Overridable ReadOnly Property AddedBy() As String
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property


        Public Overridable ReadOnly Property ChangedOn() As DateTime
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property


        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property


        ''' <summary>
        ''' Read-only value kept beside the audit fields. There is no setter, so callers cannot
        ''' change it here.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property


        ''' <summary>
        ''' Integer position of the question. CInt turns a Nothing into 0.
        ''' </summary>
        Public Overridable Property QuestionSequence() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl.QuestionSequence
            Get
                Return CInt(Getter("QuestionSequence"))
            End Get
            Set(ByVal Value As Integer)
                Setter("QuestionSequence",
                       Value)
            End Set
        End Property


        ''' <summary>
        ''' Typed code for the answer type, with the same cast rules as DisclosureRelationshipCode.
        ''' </summary>
        Public Overridable Property AnswerTypeCode() As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl.AnswerTypeCode
            Get
                Return CType(Getter("AnswerTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AnswerTypeCode",
                       Value)
            End Set
        End Property

        <EditorBrowsable(EditorBrowsableState.Never),
         [ReadOnly](True),
         Browsable(False)>
        Public Property AnswerTypeCodeString() As String Implements IAbstractCallSubmissionTypeAuthorDisclosureControl.AnswerTypeCodeString
            Get
                ' Text form of AnswerTypeCode, read with the same True argument as the other
                ' String twins.
                Return CStr(Getter("AnswerTypeCode",
                                   True))
            End Get
            Set(value As String)
                ' Same conversion as the other String twins: text to code object, then through the
                ' typed setter.
                AnswerTypeCode = AnswerTypeCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property AnswerRequiredFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl.AnswerRequiredFlag
            Get
                Return CBool(Getter("AnswerRequiredFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AnswerRequiredFlag",
                       Value)
            End Set
        End Property


        Public Overridable Property AllowCommentsFlag() As Boolean
            Get
                Return CBool(Getter("AllowCommentsFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllowCommentsFlag",
                       Value)
            End Set
        End Property


        ''' <summary>
        ''' Typed code for the author's answer, paired below with a hidden String twin.
        ''' </summary>
        Public Overridable Property AuthorDisclosureAnswerCode() As ICode
            Get
                Return CType(Getter("AuthorDisclosureAnswerCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AuthorDisclosureAnswerCode",
                       Value)
            End Set
        End Property

        <EditorBrowsable(EditorBrowsableState.Never),
         [ReadOnly](True),
         Browsable(False)>
        Public Property AuthorDisclosureAnswerCodeString() As String Implements IAbstractCallSubmissionTypeAuthorDisclosureControl.AuthorDisclosureAnswerCodeString
            Get
                ' Text form of AuthorDisclosureAnswerCode.
                Return CStr(Getter("AuthorDisclosureAnswerCode",
                                   True))
            End Get
            Set(value As String)
                ' Converts text to a code object and stores it through AuthorDisclosureAnswerCode.
                AuthorDisclosureAnswerCode = AuthorDisclosureAnswerCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Character limit held as a Long. Nothing becomes 0 through CLng.
        ''' </summary>
        Public Overridable Property MaxCharacterCount() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl.MaxCharacterCount
            Get
                Return CLng(Getter("MaxCharacterCount"))
            End Get
            Set(ByVal Value As Long)
                Setter("MaxCharacterCount",
                       Value)
            End Set
        End Property


        Public Overridable Property AllowMultipleAnswersFlag() As Boolean
            Get
                Return CBool(Getter("AllowMultipleAnswersFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllowMultipleAnswersFlag",
                       Value)
            End Set
        End Property


        ''' <summary>
        ''' Typed code for the answer used as the default, paired with a hidden String twin.
        ''' </summary>
        Public Overridable Property DefaultAuthorDisclosureAnswerCode() As ICode
            Get
                Return CType(Getter("DefaultAuthorDisclosureAnswerCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DefaultAuthorDisclosureAnswerCode",
                       Value)
            End Set
        End Property

        <EditorBrowsable(EditorBrowsableState.Never),
         [ReadOnly](True),
         Browsable(False)>
        Public Property DefaultAuthorDisclosureAnswerCodeString() As String Implements IAbstractCallSubmissionTypeAuthorDisclosureControl.DefaultAuthorDisclosureAnswerCodeString
            Get
                ' Text form of DefaultAuthorDisclosureAnswerCode.
                Return CStr(Getter("DefaultAuthorDisclosureAnswerCode",
                                   True))
            End Get
            Set(value As String)
                ' Converts text to a code object and stores it through
                ' DefaultAuthorDisclosureAnswerCode.
                DefaultAuthorDisclosureAnswerCode = DefaultAuthorDisclosureAnswerCode.List(value).ToCodeObject()
            End Set
        End Property


        ''' <summary>
        ''' Related submission type object, read by name with no setter, so this class cannot
        ''' replace it.
        ''' </summary>
        Public Overridable ReadOnly Property AbstractCallSubmissionTypeInfo() As IAbstractCallSubmissionType Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl.AbstractCallSubmissionTypeInfo
            Get
                Return CType(Getter("AbstractCallSubmissionTypeInfo"), IAbstractCallSubmissionType)
            End Get
        End Property


        ''' <summary>
        ''' Boolean option stored under the field of the same name.
        ''' </summary>
        Public Overridable Property UseCustomerNameForAnswerFlag() As Boolean
            Get
                Return CBool(Getter("UseCustomerNameForAnswerFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("UseCustomerNameForAnswerFlag",
                       Value)
            End Set
        End Property


#End Region

#Region " Methods "

        ''' <summary>
        ''' Shared and Shadows, so it hides the base member of the same name. It is called on the
        ''' type, not on an instance.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Maps the interface to its API type and takes the properties marked Bindable(True).
            ' It then sorts them so they follow the array order, ending with
            ' UseCustomerNameForAnswerFlag. The array names only the typed code properties, not
            ' their hidden String twins. Assigning to the function name sets the return value.
            PropertyDescriptors = _
                Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeAuthorDisclosureControl)),
                                                   New Attribute() {New BindableAttribute(True)}) _
                      .Sort(New String() {"AbstractCallSubmissionTypeAuthorDisclosureControlId",
                            "OrganizationId",
                            "OrganizationUnitId",
                            "AbstractCallCode",
                            "SubmissionTypeCode",
                            "DisclosureRelationshipCode",
                            "QuestionText",
                            "ActiveFlag",
                            "AddedOn",
                            "AddedBy",
                            "ChangedOn",
                            "ChangedBy",
                            "ConcurrencyId",
                            "QuestionSequence",
                            "AnswerTypeCode",
                            "AnswerRequiredFlag",
                            "AllowCommentsFlag",
                            "AuthorDisclosureAnswerCode",
                            "MaxCharacterCount",
                            "AllowMultipleAnswersFlag",
                            "DefaultAuthorDisclosureAnswerCode",
                            "UseCustomerNameForAnswerFlag"})
        End Function

#End Region

    End Class
End Namespace
