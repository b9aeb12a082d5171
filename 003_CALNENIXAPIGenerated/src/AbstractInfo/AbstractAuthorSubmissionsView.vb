Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Namespace AbstractInfo
#Region " AbstractAuthorSubmissionsView "
''' <summary>Abstract Author Submissions View</summary>
''' <remarks>
''' <para>Do not edit this code.</para>
''' </remarks>
<Serializable(), [Description]("Abstract Author Submissions View")> _
Public Class AbstractAuthorSubmissionsView
    Inherits BusinessObject

    Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView


#Region " Constructors "
    Public Sub New()
        MyBase.New()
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

#Region " Serialization "
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#End Region


#Region "Overrides"
    ''' <exclude/>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(AbstractAuthorSubmissionsViewList)
        End Get
    End Property


#End Region

#Region "Column Properties"
    Public Overridable ReadOnly Property CallTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.CallTypeCode
        Get
            Return CType(Getter("CallTypeCode"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' Value converter: CallTypeCode ICode.LegacyKeyString or ICode.Code
    ''' </summary>
    Public ReadOnly Property CallTypeCodeString() As String
        Get
            Return CType(Getter("CallTypeCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
    End Property

    Public Overridable ReadOnly Property FirstName() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.FirstName
        Get
            Return CType(Getter("FirstName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property LastName() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.LastName
        Get
            Return CType(Getter("LastName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property LabelName() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.LabelName
        Get
            Return CType(Getter("LabelName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property EmailAddress() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.EmailAddress
        Get
            Return CType(Getter("EmailAddress"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Phone() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.Phone
        Get
            Return CType(Getter("Phone"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Fax() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.Fax
        Get
            Return CType(Getter("Fax"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryAuthorFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.PrimaryAuthorFlag
        Get
            Return CType(Getter("PrimaryAuthorFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property AuthorRoleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.AuthorRoleCode
        Get
            Return CType(Getter("AuthorRoleCode"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' Value converter: AuthorRoleCode ICode.LegacyKeyString or ICode.Code
    ''' </summary>
    Public ReadOnly Property AuthorRoleCodeString() As String
        Get
            Return CType(Getter("AuthorRoleCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AbstractSubmissionId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.AbstractSubmissionId
        Get
            Return CType(Getter("AbstractSubmissionId"), Long)
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AbstractCallCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.AbstractCallCode
        Get
            Return CType(Getter("AbstractCallCode"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property SubmissionTypeCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.SubmissionTypeCode
        Get
            Return CType(Getter("SubmissionTypeCode"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property SubmissionDate() As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.SubmissionDate
        Get
            Return CType(Getter("SubmissionDate"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ExternalStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.ExternalStatusCode
        Get
            Return CType(Getter("ExternalStatusCode"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' Value converter: ExternalStatusCode ICode.LegacyKeyString or ICode.Code
    ''' </summary>
    Public ReadOnly Property ExternalStatusCodeString() As String
        Get
            Return CType(Getter("ExternalStatusCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ExternalStatusDate() As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.ExternalStatusDate
        Get
            Return CType(Getter("ExternalStatusDate"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property InternalStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.InternalStatusCode
        Get
            Return CType(Getter("InternalStatusCode"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' Value converter: InternalStatusCode ICode.LegacyKeyString or ICode.Code
    ''' </summary>
    Public ReadOnly Property InternalStatusCodeString() As String
        Get
            Return CType(Getter("InternalStatusCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property InternalStatusDate() As System.DateTime Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.InternalStatusDate
        Get
            Return CType(Getter("InternalStatusDate"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property AlternateSubmissionNumber() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.AlternateSubmissionNumber
        Get
            Return CType(Getter("AlternateSubmissionNumber"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryTopicCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.PrimaryTopicCode
        Get
            Return CType(Getter("PrimaryTopicCode"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' Value converter: PrimaryTopicCode ICode.LegacyKeyString or ICode.Code
    ''' </summary>
    Public ReadOnly Property PrimaryTopicCodeString() As String
        Get
            Return CType(Getter("PrimaryTopicCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.CategoryCode
        Get
            Return CType(Getter("CategoryCode"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' Value converter: CategoryCode ICode.LegacyKeyString or ICode.Code
    ''' </summary>
    Public ReadOnly Property CategoryCodeString() As String
        Get
            Return CType(Getter("CategoryCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property LengthInMinutes() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.LengthInMinutes
        Get
            Return CType(Getter("LengthInMinutes"), Integer)
        End Get
    End Property

    Public Overridable ReadOnly Property Title() As String Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.Title
        Get
            Return CType(Getter("Title"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property SubmissionAverageScore() As Decimal Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.SubmissionAverageScore
        Get
            Return CType(Getter("SubmissionAverageScore"), Decimal)
        End Get
    End Property

    Public Overridable Property AbstractSubmissionAuthorId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView.AbstractSubmissionAuthorId
        Get
            Return CType(Getter("AbstractSubmissionAuthorId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractSubmissionAuthorId", Value)
        End Set
    End Property

#End Region

#Region "Property Descriptors"
    ''' <exclude />
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Const _propCount As Integer = 28
        Dim _attributes() As System.Attribute = {New BindableAttribute(True)}
        Dim _sort(_propCount - 1) As String
        _sort(0) = "CallTypeCode"
        _sort(1) = "MasterCustomerId"
        _sort(2) = "SubCustomerId"
        _sort(3) = "FirstName"
        _sort(4) = "LastName"
        _sort(5) = "LabelName"
        _sort(6) = "EmailAddress"
        _sort(7) = "Phone"
        _sort(8) = "Fax"
        _sort(9) = "PrimaryAuthorFlag"
        _sort(10) = "AuthorRoleCode"
        _sort(11) = "AbstractSubmissionId"
        _sort(12) = "OrganizationId"
        _sort(13) = "OrganizationUnitId"
        _sort(14) = "AbstractCallCode"
        _sort(15) = "SubmissionTypeCode"
        _sort(16) = "SubmissionDate"
        _sort(17) = "ExternalStatusCode"
        _sort(18) = "ExternalStatusDate"
        _sort(19) = "InternalStatusCode"
        _sort(20) = "InternalStatusDate"
        _sort(21) = "AlternateSubmissionNumber"
        _sort(22) = "PrimaryTopicCode"
        _sort(23) = "CategoryCode"
        _sort(24) = "LengthInMinutes"
        _sort(25) = "Title"
        _sort(26) = "SubmissionAverageScore"
        _sort(27) = "AbstractSubmissionAuthorId"
        Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView)), _attributes).Sort(_sort)
    End Function

#End Region

#Region "Custom Attribute"

#End Region

End Class
#End Region

End Namespace
