' Defines a data-bound entity whose every property reads and writes through the inherited Getter
' and Setter, keyed by a string that matches the property name. Code-valued fields come in pairs:
' an ICode property, and a String companion that reads the display form through Getter's
' two-argument overload and writes by resolving text against the current code's list. Audit,
' concurrency and linked-record properties have no setter here, so their values can only arrive
' through the base class, from a DataRow, a schema or deserialization. ContainerType names the
' matching collection class, and the shared PropertyDescriptors returns the bindable properties in
' a fixed column order.
Option Explicit On
Option Strict On
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core


Namespace AbstractInfo

    ''' <summary>
    ''' Serializable goes with the SerializationInfo constructor below, so both must stay for the
    ''' object to round-trip. The Description text is the label metadata readers see for the type.
    ''' </summary>
    <Global.System.Serializable(), _
     Description("Abstract Call Submission Type Review Board Member")> _
    Public Class AbstractCallSubmissionTypeReviewBoardMember
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the item belongs to a container but has no backing DataRow
        ''' yet.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the item to an existing DataRow inside a container; the property keys below are
        ''' expected to match that row's data.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.new(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the item from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        '''<summary>
        ''' Deserialization constructor
        '''</summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

        ''' <summary>
        ''' Returns the plural collection type, which differs from this class name by a trailing
        ''' "s". Keep the two in step if either is renamed.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(AbstractCallSubmissionTypeReviewBoardMembers)
            End Get
        End Property

#End Region

#Region " Base Property Overloads "

#Region " IAbstractCallSubmissionTypeReviewBoardMember Properties "

        ''' <summary>
        ''' Each property follows the same pattern: the string key must match the name the base
        ''' class stores the value under, and also the entry in the PropertyDescriptors sort list.
        ''' Under Option Strict, CType turns a Nothing value into 0 for this Long rather than
        ''' throwing.
        ''' </summary>
        Public Overridable Property AbstractCallSubmissionTypeReviewBoardId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.AbstractCallSubmissionTypeReviewBoardId
            Get
                Return CType(Me.Getter("AbstractCallSubmissionTypeReviewBoardId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("AbstractCallSubmissionTypeReviewBoardId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Set independently of SubCustomerId; nothing in this class checks that the two agree.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.MasterCustomerId
            Get
                Return CType(Me.Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.SubCustomerId
            Get
                Return CType(Me.Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the code object itself; ReviewerRoleCodeString is a text view over the same
        ''' "ReviewerRoleCode" key.
        ''' </summary>
        Public Overridable Property ReviewerRoleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ReviewerRoleCode
            Get
                Return CType(Me.Getter("ReviewerRoleCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("ReviewerRoleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the ICode property this one is not Overridable. The getter passes True to Getter
        ''' to read the stored value as text. The setter calls List on the current ReviewerRoleCode,
        ''' so that property must not be Nothing first. The resolved code is assigned through the
        ''' ICode property, so any override of it still runs.
        ''' </summary>
        Public Property ReviewerRoleCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ReviewerRoleCodeString
            Get
                Return CType(Me.Getter("ReviewerRoleCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.ReviewerRoleCode = Me.ReviewerRoleCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' A missing value converts to Date's default (midnight, 1 January of year 1) instead of
        ''' raising an error, so callers cannot tell unset from that date.
        ''' </summary>
        Public Overridable Property AppointmentDate() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.AppointmentDate
            Get
                Return CType(Me.Getter("AppointmentDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Me.Setter("AppointmentDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same Date conversion rule as AppointmentDate: an unset value reads back as Date's
        ''' default.
        ''' </summary>
        Public Overridable Property ParticipationStatusDate() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ParticipationStatusDate
            Get
                Return CType(Me.Getter("ParticipationStatusDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Me.Setter("ParticipationStatusDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' A Nothing value reads back as False, the Boolean default.
        ''' </summary>
        Public Overridable Property ChairFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ChairFlag
            Get
                Return CType(Me.Getter("ChairFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("ChairFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Free text stored as given; no length or content checks here.
        ''' </summary>
        Public Overridable Property Comments() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.Comments
            Get
                Return CType(Me.Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only audit value with no setter in this class; it can only be filled through the
        ''' base class from a row or deserialized state.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.AddedOn
            Get
                Return CType(Me.Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Read-only audit value; like AddedOn it is never written by this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.AddedBy
            Get
                Return CType(Me.Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Read-only; an unset value reads back as Date's default.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ChangedOn
            Get
                Return CType(Me.Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Read-only audit text; a missing value comes back as Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ChangedBy
            Get
                Return CType(Me.Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Read-only version value kept by the base class; like the audit fields it has no setter
        ''' here.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ConcurrencyId
            Get
                Return CType(Me.Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Returns a linked object by key. The cast throws InvalidCastException if the stored value
        ''' does not implement the interface. This key is absent from the PropertyDescriptors sort
        ''' list.
        ''' </summary>
        Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewBoardInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.AbstractCallSubmissionTypeReviewBoardInfo
            Get
                Return CType(Me.Getter("AbstractCallSubmissionTypeReviewBoardInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard)
            End Get
        End Property

        ''' <summary>
        ''' Linked reviewer object read by key, with the same cast rule as
        ''' AbstractCallSubmissionTypeReviewBoardInfo.
        ''' </summary>
        Public Overridable ReadOnly Property AbstractReviewersInfo() As CALNENIX.API.AbstractInfo.IAbstractReviewers Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.AbstractReviewersInfo
            Get
                Return CType(Me.Getter("AbstractReviewersInfo"), CALNENIX.API.AbstractInfo.IAbstractReviewers)
            End Get
        End Property

        ''' <summary>
        ''' Linked customer object read by key; no setter, so changing MasterCustomerId or
        ''' SubCustomerId here does not assign it directly.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.CustomerInfo
            Get
                Return CType(Me.Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' ICode for participation status; ParticipationStatusCodeString gives the text view of the
        ''' same key.
        ''' </summary>
        Public Overridable Property ParticipationStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ParticipationStatusCode
            Get
                Return CType(Me.Getter("ParticipationStatusCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("ParticipationStatusCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Text view of ParticipationStatusCode. The setter resolves the text through List on the
        ''' current code object, so ParticipationStatusCode must be set before this is written.
        ''' </summary>
        Public Property ParticipationStatusCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ParticipationStatusCodeString
            Get
                Return CType(Me.Getter("ParticipationStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.ParticipationStatusCode = Me.ParticipationStatusCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Stored as given; this class applies no format check.
        ''' </summary>
        Public Overridable Property EmailAddress() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.EmailAddress
            Get
                Return CType(Me.Getter("EmailAddress"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("EmailAddress", Value)
            End Set
        End Property

        ''' <summary>
        ''' ICode for the participation reason, paired with ParticipationReasonCodeString below.
        ''' </summary>
        Public Overridable Property ParticipationReasonCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ParticipationReasonCode
            Get
                Return CType(Me.Getter("ParticipationReasonCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("ParticipationReasonCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the other String companions: the getter reads text with Getter's True
        ''' overload. The setter requires ParticipationReasonCode to be non-Nothing, because it
        ''' calls List on it.
        ''' </summary>
        Public Property ParticipationReasonCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.ParticipationReasonCodeString
            Get
                Return CType(Me.Getter("ParticipationReasonCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.ParticipationReasonCode = Me.ParticipationReasonCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' A Nothing value reads back as 0 under the CType conversion.
        ''' </summary>
        Public Overridable Property CommitteeMemberId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.CommitteeMemberId
            Get
                Return CType(Me.Getter("CommitteeMemberId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("CommitteeMemberId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Paired in name with SourceCommitteeSubCustomerId, but each is written separately with no
        ''' cross-check here.
        ''' </summary>
        Public Overridable Property SourceCommitteeMasterCustomerId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.SourceCommitteeMasterCustomerId
            Get
                Return CType(Me.Getter("SourceCommitteeMasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("SourceCommitteeMasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' A Nothing value reads back as 0.
        ''' </summary>
        Public Overridable Property SourceCommitteeSubCustomerId() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.SourceCommitteeSubCustomerId
            Get
                Return CType(Me.Getter("SourceCommitteeSubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("SourceCommitteeSubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Typed as ICustomer rather than a committee interface; read-only and fetched by key like
        ''' the other linked objects.
        ''' </summary>
        Public Overridable ReadOnly Property CommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.CommitteeInfo
            Get
                Return CType(Me.Getter("CommitteeInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Linked member object, read-only; it is not set when CommitteeMemberId changes in this
        ''' class.
        ''' </summary>
        Public Overridable ReadOnly Property CommitteeMemberInfo() As CALNENIX.API.CommitteeInfo.ICommitteeMember Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember.CommitteeMemberInfo
            Get
                Return CType(Me.Getter("CommitteeMemberInfo"), CALNENIX.API.CommitteeInfo.ICommitteeMember)
            End Get
        End Property

#End Region

#End Region

#Region " Public Shared Function ""PropertyDescriptors"" "

        ''' <summary>
        ''' Gives data-binding consumers a fixed column order for this entity's bindable properties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The filter passed to TypeCache: only properties matching Bindable(True) are
            ' requested.
            Dim bindingAttr() As Attribute = New Attribute() {New BindableAttribute(True)}
            ' Resolves the concrete API type registered for the interface, so the descriptors come
            ' from that type rather than directly from this class.
            Dim coll As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember)), bindingAttr)
            ' PropertyDescriptorCollection.Sort puts the named properties first in this exact
            ' order, then sorts any other returned properties by the collection's default order,
            ' usually alphabetical. The String companions and linked-object properties are not
            ' named, so if returned they land after SourceCommitteeSubCustomerId.
            Return coll.Sort(New String() {"AbstractCallSubmissionTypeReviewBoardId", _
                "MasterCustomerId", _
                "SubCustomerId", _
                "ReviewerRoleCode", _
                "AppointmentDate", _
                "ParticipationStatusDate", _
                "ChairFlag", _
                "Comments", _
                "AddedOn", _
                "AddedBy", _
                "ChangedOn", _
                "ChangedBy", _
                "ConcurrencyId", _
                "ParticipationStatusCode", _
                "EmailAddress", _
                "ParticipationReasonCode", _
                "CommitteeMemberId", _
                "SourceCommitteeMasterCustomerId", _
                "SourceCommitteeSubCustomerId"})
        End Function

#End Region

    End Class

End Namespace
