' Holds one disclosure answer from an abstract submission author as a data-bound business object.
' Nearly every property reads and writes a named field through the inherited Getter and Setter, so
' the base class owns the stored values. The code-typed fields each have a companion String
' property that converts text to and from a code object. The Info properties return related
' objects through the same named lookup. The shared PropertyDescriptors function returns the
' bindable properties in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.CustomerInfo



Namespace AbstractInfo
''' <summary>
''' Serializable, together with the SerializationInfo constructor below, lets instances pass through
''' .NET runtime serialization. The Description attribute supplies the human-readable name for tools
''' that read component attributes.
''' </summary>
<Serializable(), _
 Description("Abstract Submission Author Disclosure")> _
Public Class AbstractSubmissionAuthorDisclosure
    Inherits BusinessObject
    Implements IAbstractSubmissionAuthorDisclosure

#Region " Stored Property Variables "

    ''' <summary>
    ''' Backs AnswerConsolidatedValue. Friend scope means only code in the same assembly can assign
    ''' it. It starts as String.Empty, so the property returns an empty string, not Nothing, until
    ''' something sets it.
    ''' </summary>
    Friend _AnswerConsolidatedValue As String = String.Empty

#End Region

#Region " Public Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Same as the two-argument form with a Nothing row: the object joins the collection without an
    ''' existing row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Used when the object is built from an existing row; both arguments go unchanged to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that defers entirely to the base. It reads nothing itself,
    ''' including _AnswerConsolidatedValue.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Public Classes "

    ''' <summary>
    ''' Names the collection type that holds this object. It points to the type in the
    ''' CALNENIX.API.Generated.AbstractInfo namespace, not to one resolved relative to this
    ''' namespace.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionAuthorDisclosures)
        End Get
    End Property
       
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Each property here passes Getter or Setter a string equal to its own name. Renaming a
    ''' property without also changing that string would read or write a different field.
    ''' </summary>
    Public Overridable Property AbstractSubmissionAuthorDisclosureId() As Long Implements IAbstractSubmissionAuthorDisclosure.AbstractSubmissionAuthorDisclosureId
        Get
            Return Getter("AbstractSubmissionAuthorDisclosureId")
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractSubmissionAuthorDisclosureId", Value)
        End Set
    End Property

    Public Overridable Property AbstractSubmissionAuthorId() As Long Implements IAbstractSubmissionAuthorDisclosure.AbstractSubmissionAuthorId
        Get
            Return Getter("AbstractSubmissionAuthorId")
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractSubmissionAuthorId", Value)
        End Set
    End Property

    Public Overridable Property CustomerDisclosureId() As Long Implements IAbstractSubmissionAuthorDisclosure.CustomerDisclosureId
        Get
            Return Getter("CustomerDisclosureId")
        End Get
        Set(ByVal Value As Long)
            Setter("CustomerDisclosureId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as a code object. Use DisclosureRelationshipCodeString to assign it from text.
    ''' </summary>
    Public Overridable Property DisclosureRelationshipCode() As Core.ICode Implements IAbstractSubmissionAuthorDisclosure.DisclosureRelationshipCode
        Get
            Return Getter("DisclosureRelationshipCode")
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("DisclosureRelationshipCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore leaves this helper out of XML serialization, and Browsable(False) hides it from
    ''' property grids. Only the ICode form appears in both.
    ''' </summary>
    <XmlIgnore(), Browsable(False)> _
    Public Property DisclosureRelationshipCodeString() As String
        Get
            ' Passing True asks the base for the string form of the stored code rather than the
            ' code object.
            Return Getter("DisclosureRelationshipCode", True)
        End Get
        Set(ByVal Value As String)
            ' Looks the text up in the code list reached from the current code value. The matching
            ' code object is then assigned through DisclosureRelationshipCode, so the write still
            ' goes through Setter.
            DisclosureRelationshipCode = DisclosureRelationshipCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property RelatedMasterCustomerId() As String Implements IAbstractSubmissionAuthorDisclosure.RelatedMasterCustomerId
        Get
            Return Getter("RelatedMasterCustomerId")
        End Get
        Set(ByVal Value As String)
            Setter("RelatedMasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property RelatedSubCustomerId() As Integer Implements IAbstractSubmissionAuthorDisclosure.RelatedSubCustomerId
        Get
            Return Getter("RelatedSubCustomerId")
        End Get
        Set(ByVal Value As Integer)
            Setter("RelatedSubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property RelatedCustomerName() As String Implements IAbstractSubmissionAuthorDisclosure.RelatedCustomerName
        Get
            Return Getter("RelatedCustomerName")
        End Get
        Set(ByVal Value As String)
            Setter("RelatedCustomerName", Value)
        End Set
    End Property

    Public Overridable Property BeginDate() As Date Implements IAbstractSubmissionAuthorDisclosure.BeginDate
        Get
            Return Getter("BeginDate")
        End Get
        Set(ByVal Value As Date)
            Setter("BeginDate", Value)
        End Set
    End Property

    Public Overridable Property EndDate() As Date Implements IAbstractSubmissionAuthorDisclosure.EndDate
        Get
            Return Getter("EndDate")
        End Get
        Set(ByVal Value As Date)
            Setter("EndDate", Value)
        End Set
    End Property

    Public Overridable Property DisclosureProductDescription() As String Implements IAbstractSubmissionAuthorDisclosure.DisclosureProductDescription
        Get
            Return Getter("DisclosureProductDescription")
        End Get
        Set(ByVal Value As String)
            Setter("DisclosureProductDescription", Value)
        End Set
    End Property

    Public Overridable Property DisclosureVerificationDate() As Date Implements IAbstractSubmissionAuthorDisclosure.DisclosureVerificationDate
        Get
            Return Getter("DisclosureVerificationDate")
        End Get
        Set(ByVal Value As Date)
            Setter("DisclosureVerificationDate", Value)
        End Set
    End Property

    Public Overridable Property RespondentUserId() As String Implements IAbstractSubmissionAuthorDisclosure.RespondentUserId
        Get
            Return Getter("RespondentUserId")
        End Get
        Set(ByVal Value As String)
            Setter("RespondentUserId", Value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements IAbstractSubmissionAuthorDisclosure.Comments
        Get
            Return Getter("Comments")
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' AddedOn through ConcurrencyId have no setter, so callers can read these audit values but not
    ''' change them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements IAbstractSubmissionAuthorDisclosure.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedBy() As String Implements IAbstractSubmissionAuthorDisclosure.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IAbstractSubmissionAuthorDisclosure.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IAbstractSubmissionAuthorDisclosure.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAbstractSubmissionAuthorDisclosure.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

    ''' <summary>
    ''' The Info properties return related objects by name. None of them is in the ordered list of
    ''' PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractSubmissionAuthorInfo() As IAbstractSubmissionAuthor Implements IAbstractSubmissionAuthorDisclosure.AbstractSubmissionAuthorInfo
        Get
            Return Getter("AbstractSubmissionAuthorInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerDisclosureInfo() As ICustomerDisclosure Implements IAbstractSubmissionAuthorDisclosure.CustomerDisclosureInfo
        Get
            Return Getter("CustomerDisclosureInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property RelatedCustomerInfo() As ICustomer Implements IAbstractSubmissionAuthorDisclosure.RelatedCustomerInfo
        Get
            Return Getter("RelatedCustomerInfo")
        End Get
    End Property

    ''' <summary>
    ''' Unlike its Info partner below, this id can be set and is in the descriptor order list.
    ''' </summary>
    Public Overridable Property AbstractCallSubmissionTypeAuthorDisclosureControlId() As Long Implements IAbstractSubmissionAuthorDisclosure.AbstractCallSubmissionTypeAuthorDisclosureControlId
        Get
            Return Getter("AbstractCallSubmissionTypeAuthorDisclosureControlId")
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractCallSubmissionTypeAuthorDisclosureControlId", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property AbstractCallSubmissionTypeAuthorDisclosureControlInfo() As IAbstractCallSubmissionTypeAuthorDisclosureControl Implements IAbstractSubmissionAuthorDisclosure.AbstractCallSubmissionTypeAuthorDisclosureControlInfo
        Get
            Return Getter("AbstractCallSubmissionTypeAuthorDisclosureControlInfo")
        End Get
    End Property

    Public Overridable Property AuthorDisclosureAnswerSubCode() As ICode Implements IAbstractSubmissionAuthorDisclosure.AuthorDisclosureAnswerSubCode
        Get
            Return Getter("AuthorDisclosureAnswerSubCode")
        End Get
        Set(ByVal Value As ICode)
            Setter("AuthorDisclosureAnswerSubCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as DisclosureRelationshipCodeString. The setter resolves the text through the
    ''' current code's list and assigns through AuthorDisclosureAnswerSubCode.
    ''' </summary>
    <XmlIgnore(), Browsable(False)> _
    Public Property AuthorDisclosureAnswerSubCodeString() As String
        Get
            Return Getter("AuthorDisclosureAnswerSubCode", True)
        End Get
        Set(ByVal Value As String)
            AuthorDisclosureAnswerSubCode = AuthorDisclosureAnswerSubCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property AuthorDisclosureAnswerText() As String Implements IAbstractSubmissionAuthorDisclosure.AuthorDisclosureAnswerText
        Get
            Return Getter("AuthorDisclosureAnswerText")
        End Get
        Set(ByVal Value As String)
            Setter("AuthorDisclosureAnswerText", Value)
        End Set
    End Property

    Public Overridable Property AuthorDisclosureAnswerDate() As Date Implements IAbstractSubmissionAuthorDisclosure.AuthorDisclosureAnswerDate
        Get
            Return Getter("AuthorDisclosureAnswerDate")
        End Get
        Set(ByVal Value As Date)
            Setter("AuthorDisclosureAnswerDate", Value)
        End Set
    End Property

    Public Overridable Property AuthorDisclosureCode() As ICode Implements IAbstractSubmissionAuthorDisclosure.AuthorDisclosureCode
        Get
            Return Getter("AuthorDisclosureCode")
        End Get
        Set(ByVal Value As ICode)
            Setter("AuthorDisclosureCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the other String helpers, applied to AuthorDisclosureCode.
    ''' </summary>
    <XmlIgnore(), Browsable(False)> _
    Public Property AuthorDisclosureCodeString() As String
        Get
            Return Getter("AuthorDisclosureCode", True)
        End Get
        Set(ByVal Value As String)
            AuthorDisclosureCode = AuthorDisclosureCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Returns the Friend field directly instead of calling Getter. Its value is therefore outside
    ''' the base's named fields, and Setter never sees changes to it.
    ''' </summary>
    Public Overridable ReadOnly Property AnswerConsolidatedValue() As String Implements IAbstractSubmissionAuthorDisclosure.AnswerConsolidatedValue
        Get
            Return _AnswerConsolidatedValue
        End Get
    End Property


#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Shadows hides any inherited shared member of the same name. Callers get this ordering only
    ''' when they call it through this type.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim cols As PropertyDescriptorCollection
        ' PropertyDescriptorCollection.Sort with a name array puts these names first, in this
        ' order, and any remaining descriptors after them in name order. The String helpers, the
        ' Info properties and AnswerConsolidatedValue are not named here.
        Dim ordered() As String = { _
          "AbstractSubmissionAuthorDisclosureId" _
        , "AbstractSubmissionAuthorId" _
        , "CustomerDisclosureId" _
        , "DisclosureRelationshipCode" _
        , "RelatedMasterCustomerId" _
        , "RelatedSubCustomerId" _
        , "RelatedCustomerName" _
        , "BeginDate" _
        , "EndDate" _
        , "DisclosureProductDescription" _
        , "DisclosureVerificationDate" _
        , "RespondentUserId" _
        , "Comments" _
        , "AddedOn" _
        , "AddedBy" _
        , "ChangedOn" _
        , "ChangedBy" _
        , "ConcurrencyId" _
        , "AbstractCallSubmissionTypeAuthorDisclosureControlId" _
        , "AuthorDisclosureAnswerSubCode" _
        , "AuthorDisclosureAnswerText" _
        , "AuthorDisclosureAnswerDate" _
        , "AuthorDisclosureCode" _
        }

        ' Filters to properties marked Bindable(True). A property missing that attribute is left
        ' out of the result even if its name is in the ordered list.
        Dim attrs() As Attribute = { _
          New BindableAttribute(True) _
        }

        ' Resolves the type from the interface through GetAPITypeForInterface instead of using
        ' this class directly. The descriptors therefore describe whichever API type that call
        ' returns for IAbstractSubmissionAuthorDisclosure.
        cols = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IAbstractSubmissionAuthorDisclosure)), attrs)

        ' Sort returns a new ordered collection and leaves cols unchanged.
        Return cols.Sort(ordered)

    End Function

#End Region

End Class
End Namespace
