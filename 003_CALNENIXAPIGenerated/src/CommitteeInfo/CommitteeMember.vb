Option Explicit On
Option Strict On


Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Linq

Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.AttachmentInfo

Namespace CommitteeInfo
	
    <Serializable()> _
    <Description("Committee  Member")> _
    Public Class CommitteeMember
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.CommitteeInfo.ICommitteeMember

#Region " Constructors "

        Public Sub New()
            ' Default Constructor
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Nothing is cast to DataRow so that the (Container, Row) overload is chosen and the
        ''' object starts without a database row.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' default, when creating a new object
            MyBase.New(Container, DirectCast(Nothing, System.Data.DataRow))
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' when getting an object from the database
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' This constructor is called as part of the Define() method.
        ''' </summary>
        ''' <remarks>
        ''' Defines an empty object instance for use in Define methods only.
        ''' </remarks>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            ' This instance carries only the schema and is meant for Define methods.
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' This constructor is used when unserializing (moving an object from byte-stream to memory)
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Keep this exact signature: when a type implements ISerializable, the runtime looks
            ' for this constructor during deserialization and fails without it.
            MyBase.New(info, context)

        End Sub

#End Region


#Region " Instance Methods "


        ''' <summary>
        ''' Indicates the Container Type for objects of this type
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Global.System.Type
            Get
                ' The collection type for this object is CommitteeMembers.
                Return GetType(CommitteeMembers)
            End Get
        End Property


#End Region


        '***************************************************************
        '* SPOT 1 - CORE PROPERTY OVERRIDES
        '***************************************************************
        Public Property CommitteeMemberId As Long Implements ICommitteeMember.CommitteeMemberId
            Get
                ' CType turns a Nothing result into 0, but a DBNull value would raise
                ' InvalidCastException.
                Return CType(Me.Getter("CommitteeMemberId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("CommitteeMemberId", Value)
            End Set
        End Property

        Public Property CommitteeMasterCustomer As String Implements ICommitteeMember.CommitteeMasterCustomer
            Get
                Return CType(Me.Getter("CommitteeMasterCustomer"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("CommitteeMasterCustomer", Value)
            End Set
        End Property

        Public Property CommitteeSubCustomer As Integer Implements ICommitteeMember.CommitteeSubCustomer
            Get
                Return CType(Me.Getter("CommitteeSubCustomer"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("CommitteeSubCustomer", Value)
            End Set
        End Property

        Public Property MemberMasterCustomer As String Implements ICommitteeMember.MemberMasterCustomer
            Get
                Return CType(Me.Getter("MemberMasterCustomer"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("MemberMasterCustomer", Value)
            End Set
        End Property

        Public Property MemberSubCustomer As Integer Implements ICommitteeMember.MemberSubCustomer
            Get
                Return CType(Me.Getter("MemberSubCustomer"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("MemberSubCustomer", Value)
            End Set
        End Property

        Public Property PositionCode As CALNENIX.API.Core.ICode Implements ICommitteeMember.PositionCode
            Get
                Return DirectCast(Me.Getter("PositionCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("PositionCode", Value)
            End Set
        End Property


        Public Property PositionCodeString As String Implements ICommitteeMember.PositionCodeString
            Get
                ' The True argument asks Getter for the value that this property returns as a
                ' string instead of the ICode object.
                Return CType(Me.Getter("PositionCode", True), String)
            End Get
            Set(ByVal value As String)
                ' PositionCode.List is an instance call on the current code object, so this throws
                ' NullReferenceException while PositionCode is Nothing. The lookup result goes
                ' through the PositionCode setter, so it is stored by the same Setter path as a
                ' direct assignment.
                PositionCode = PositionCode.List(value).ToCodeObject
            End Set
        End Property

        Public Property BeginDate As Date Implements ICommitteeMember.BeginDate
            Get
                ' A Nothing result becomes Date.MinValue through CType, so an unset date reads as
                ' that value rather than failing.
                Return CType(Me.Getter("BeginDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Me.Setter("BeginDate", Value)
            End Set
        End Property

        Public Property EndDate As Date Implements ICommitteeMember.EndDate
            Get
                Return CType(Me.Getter("EndDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Me.Setter("EndDate", Value)
            End Set
        End Property

        Public Property RepresentingMasterCustomer As String Implements ICommitteeMember.RepresentingMasterCustomer
            Get
                Return CType(Me.Getter("RepresentingMasterCustomer"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("RepresentingMasterCustomer", Value)
            End Set
        End Property

        Public Property RepresentingSubCustomer As Integer Implements ICommitteeMember.RepresentingSubCustomer
            Get
                Return CType(Me.Getter("RepresentingSubCustomer"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("RepresentingSubCustomer", Value)
            End Set
        End Property

        Public Property ParticipationStatusCode As CALNENIX.API.Core.ICode Implements ICommitteeMember.ParticipationStatusCode
            Get
                Return DirectCast(Me.Getter("ParticipationStatusCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("ParticipationStatusCode", Value)
            End Set
        End Property
        Public Property ParticipationStatusCodeString As String
            Get
                Return CType(Me.Getter("ParticipationStatusCode", True), String)
            End Get
            Set(ByVal value As String)
                ' Same rule as PositionCodeString: ParticipationStatusCode must already hold a
                ' code object before a string can be assigned.
                ParticipationStatusCode = ParticipationStatusCode.List(value).ToCodeObject
            End Set
        End Property

        Public Property VotingStatusCode As CALNENIX.API.Core.ICode Implements ICommitteeMember.VotingStatusCode
            Get
                Return DirectCast(Me.Getter("VotingStatusCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("VotingStatusCode", Value)
            End Set
        End Property
        Public Property VotingStatusCodeString As String
            Get
                Return CType(Me.Getter("VotingStatusCode", True), String)
            End Get
            Set(ByVal value As String)
                ' Same rule as PositionCodeString: VotingStatusCode must already hold a code
                ' object before a string can be assigned.
                VotingStatusCode = VotingStatusCode.List(value).ToCodeObject
            End Set
        End Property

        Public Property PositionSubcode As CALNENIX.API.Core.ICode Implements ICommitteeMember.PositionSubcode
            Get
                Return DirectCast(Me.Getter("PositionSubcode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("PositionSubcode", Value)
            End Set
        End Property
        Public Property PositionSubcodeString As String
            Get
                Return CType(Me.Getter("PositionSubcode", True), String)
            End Get
            Set(ByVal value As String)
                ' Same rule as PositionCodeString: PositionSubcode must already hold a code object
                ' before a string can be assigned.
                PositionSubcode = PositionSubcode.List(value).ToCodeObject
            End Set
        End Property

        Public Property Comments As String Implements ICommitteeMember.Comments
            Get
                Return CType(Me.Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields have no setter, so their values come only through Getter.
        ''' </summary>
        Public ReadOnly Property AddedBy As String Implements ICommitteeMember.AddedBy
            Get
                Return CType(Me.Getter("AddedBy"), String)
            End Get

        End Property

        Public ReadOnly Property AddedOn As Date Implements ICommitteeMember.AddedOn
            Get
                Return CType(Me.Getter("AddedOn"), Date)
            End Get

        End Property

        Public ReadOnly Property ChangedBy As String Implements ICommitteeMember.ChangedBy
            Get
                Return CType(Me.Getter("ChangedBy"), String)
            End Get

        End Property

        Public ReadOnly Property ChangedOn As Date Implements ICommitteeMember.ChangedOn
            Get
                Return CType(Me.Getter("ChangedOn"), Date)
            End Get

        End Property

        ''' <summary>
        ''' Read-only here: the value is only ever read through Getter and never assigned in this
        ''' class.
        ''' </summary>
        Public ReadOnly Property ConcurrencyId As Long Implements ICommitteeMember.ConcurrencyId
            Get
                Return CType(Me.Getter("ConcurrencyId"), Long)
            End Get

        End Property

        '***************************************************************
        '* SPOT 2 - RELATED OBJECTS
        '***************************************************************

        Public ReadOnly Property CommitteeCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements ICommitteeMember.CommitteeCustomer
            Get
                ' Related records come through Getter like the stored fields and cannot be
                ' replaced through this class.
                Return DirectCast(Me.Getter("CommitteeCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public ReadOnly Property MemberCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements ICommitteeMember.MemberCustomer
            Get
                Return DirectCast(Me.Getter("MemberCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public ReadOnly Property RepresentedCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements ICommitteeMember.RepresentedCustomer
            Get
                Return DirectCast(Me.Getter("RepresentedCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public ReadOnly Property StructureMasters As CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters Implements ICommitteeMember.StructureMasters
            Get
                Return DirectCast(Me.Getter("StructureMasters"), CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
            End Get
        End Property



        '***************************************************************
        '* SPOT 4 COMMITTEE MEMBER ADDRESS

        Public Property MemberAddressTypeCode As CALNENIX.API.Core.ICode Implements ICommitteeMember.MemberAddressTypeCode

            Get
                Return DirectCast(Me.Getter("MemberAddressTypeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Me.Setter("MemberAddressTypeCode", Value)
            End Set
        End Property
        Public Property MemberAddressTypeCodeString As String
            Get
                Return CType(Me.Getter("MemberAddressTypeCode", True), String)
            End Get
            Set(ByVal value As String)
                ' Same rule as PositionCodeString: MemberAddressTypeCode must already hold a code
                ' object before a string can be assigned.
                MemberAddressTypeCode = DirectCast(MemberAddressTypeCode.List(value).ToCodeObject, ICode)
            End Set
        End Property

        Public Property MemberAddressId As Long Implements ICommitteeMember.MemberAddressId
            Get
                Return CType(Me.Getter("MemberAddressId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("MemberAddressId", Value)
            End Set
        End Property


        Public ReadOnly Property MemberAddress As CALNENIX.API.CustomerInfo.ICustomerAddress Implements ICommitteeMember.MemberAddress
            Get
                Return DirectCast(Me.Getter("MemberAddress"), CALNENIX.API.CustomerInfo.ICustomerAddress)
            End Get
        End Property


        '' Committee Member Schedule ''
        '----------------------------------
        Public ReadOnly Property CommitteeMemberLabelName As String Implements ICommitteeMember.CommitteeMemberLabelName
            Get
                ' The schedule fields below are held in Friend fields, not read through Getter, so
                ' Setter never sees them and only code in the same assembly can fill the read-only
                ' ones.
                Return _CommitteeMemberLabelName
            End Get

        End Property
        ''' <summary>
        ''' Starting at String.Empty means the property returns an empty string, not Nothing, until
        ''' a value is assigned.
        ''' </summary>
        Friend _CommitteeMemberLabelName As String = String.Empty


        ''' <summary>
        ''' Unlike the other schedule fields, this one is writable from outside, for example by a
        ''' grid selection column.
        ''' </summary>
        Public Property SelectMember As Boolean Implements ICommitteeMember.SelectMember
            Get
                Return _SelectMember
            End Get
            Set(value As Boolean)
                _SelectMember = value
            End Set
        End Property
        Friend _SelectMember As Boolean

        Public ReadOnly Property CommitteeMemberLastFirstName As String Implements ICommitteeMember.CommitteeMemberLastFirstName
            Get
                Return _CommitteeMemberLastFirstName
            End Get

        End Property
        Friend _CommitteeMemberLastFirstName As String = String.Empty

        Public ReadOnly Property PositionCodeDescriptionDisplay As String Implements ICommitteeMember.PositionCodeDescriptionDisplay
            Get
                Return _PositionCodeDescriptionDisplay
            End Get

        End Property
        Friend _PositionCodeDescriptionDisplay As String = String.Empty

        Public ReadOnly Property PositionCodeDisplayList As ICodeList Implements ICommitteeMember.PositionCodeDisplayList
            Get
                Return _PositionCodeDisplayList
            End Get

        End Property

        ''' <summary>
        ''' No initial value, so PositionCodeDisplayList returns Nothing until code in the same
        ''' assembly sets it.
        ''' </summary>
        Friend _PositionCodeDisplayList As ICodeList

        Public ReadOnly Property PrimaryPhone As String Implements ICommitteeMember.PrimaryPhone
            Get
                Return _PrimaryPhone
            End Get

        End Property
        Friend _PrimaryPhone As String = String.Empty

        Public ReadOnly Property PrimaryEmail As String Implements ICommitteeMember.PrimaryEmail
            Get
                Return _PrimaryEmail
            End Get

        End Property
        Friend _PrimaryEmail As String = String.Empty

        Public ReadOnly Property PositionDisplayOrder As Integer Implements ICommitteeMember.PositionDisplayOrder
            Get
                Return _PositionDisplayOrder
            End Get

        End Property
        ''' <summary>
        ''' Left unset this is 0, so unordered rows share the same display order value.
        ''' </summary>
        Friend _PositionDisplayOrder As Integer

        '--------------------------------------------------

        Public ReadOnly Property EmployerMasterCustomerId As String Implements ICommitteeMember.EmployerMasterCustomerId
            Get
                Return CType(Me.Getter("EmployerMasterCustomerId"), String)
            End Get

        End Property

        Public ReadOnly Property EmployerSubCustomerId As Integer Implements ICommitteeMember.EmployerSubCustomerId
            Get
                Return CType(Me.Getter("EmployerSubCustomerId"), Integer)
            End Get

        End Property


        Public Overridable Function IsCommitteeMemberAlreadyExist() As Boolean _
                                                   Implements CALNENIX.API.CommitteeInfo.ICommitteeMember.IsCommitteeMemberAlreadyExist
            ' Every call on this class throws, so a caller must hold a derived type that overrides
            ' this method.
            Throw New NotImplementedException(" IsCommitteeMemberAlreadyExist is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' Shadows on a Shared function hides the base version only for calls made through this
        ''' class name; a call through the base type still reaches the base implementation.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim propertyNames As String() = New String() {"CommitteeMemberId", "CommitteeMasterCustomer", "CommitteeSubCustomer", "MemberMasterCustomer", "MemberSubCustomer", "PositionCode", _
               "BeginDate", "EndDate", "RepresentingMasterCustomer", "RepresentingSubCustomer", "ParticipationStatusCode", "VotingStatusCode", "PositionSubcode", "Comments", _
               "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "MemberAddressTypeCode", _
               "MemberAddressId", "EmployerMasterCustomerId", "EmployerSubCustomerId"}
            ' The upper bound is 0, so this is a one-element array holding the single attribute
            ' filter.
            Dim Attributes(0) As Attribute

            Attributes(0) = New BindableAttribute(True)

            ' Only properties carrying Bindable(True) are requested, and they are read from the
            ' type found for ICommitteeMember rather than from this class directly.
            Dim objectProperties As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.CommitteeInfo.ICommitteeMember)), Attributes)

            ' Sort returns a new collection; the names listed come first in this order, and any
            ' other bindable property follows in the collection's default order. A name here must
            ' match the property name exactly, so keep this list in step when a property is
            ' renamed or added.
            Return objectProperties.Sort(propertyNames)

        End Function


    End Class


End Namespace
