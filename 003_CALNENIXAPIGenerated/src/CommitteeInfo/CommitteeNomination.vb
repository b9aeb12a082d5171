' Wraps one committee nomination record as a business object whose state lives mostly in the base
' class and is reached by field name. Each row-backed property hands its field name to the base
' Getter or Setter and converts the result to its declared type. Each code-typed field also has a
' string property that goes through the same field. Two values, the nominee label and the status,
' sit in Friend fields outside the row. The shared PropertyDescriptors function gives data-binding
' code the bindable properties in a fixed order.
Option Strict On
Option Explicit On
Option Infer On

Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace CommitteeInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below, which hands all
''' restoring of state to the base class.
''' </summary>
<Serializable()>
<Description("Committee Nomination")>
Public Class CommitteeNomination
    Inherits BusinessObject
Implements ICommitteeNomination

    ''' <summary>
    ''' Not held in the row. It starts as an empty string, and because the matching property has no
    ''' setter, only code in the same assembly can change it.
    ''' </summary>
    Friend _NomineeLabelName As String = String.Empty
    ''' <summary>
    ''' Holds the enumeration's zero value until code in the same assembly assigns it, because
    ''' Status exposes no setter.
    ''' </summary>
    Friend _Status As CALNENIX.Enumerations.CommitteeInfo.CommitteeNominationStatus

#Region "Constructors"
    ''' <summary>
    ''' Leaves all setup to the base class's parameterless constructor.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object belongs to the collection without any initial data
    ''' row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)

        MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    ''' Ties the object to an existing DataRow, from which the Getter-based properties then read.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

        MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Lets the base class build the object from a schema instead of from a container or a row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)

        MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Called when a serialized instance is rebuilt; this class adds no state of its own on top of
    ''' the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Names CommitteeNominations as the collection type that holds these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type

        Get

            Return GetType(CommitteeNominations)

        End Get

    End Property

    Public Overridable Property CommitteeNominationId As Long _
     Implements ICommitteeNomination.CommitteeNominationId

        Get

            ' Under Option Strict the conversion must be written out; a stored value that CLng
            ' cannot convert raises InvalidCastException.
            Return CLng(Getter("CommitteeNominationId"))

        End Get

        Set(ByVal Value As Long)

            Setter("CommitteeNominationId", Value)

        End Set

    End Property

    Public Overridable Property CommitteeMasterCustomer As String _
     Implements ICommitteeNomination.CommitteeMasterCustomer

        Get

            Return CStr(Getter("CommitteeMasterCustomer"))

        End Get

        Set(ByVal Value As String)

            Setter("CommitteeMasterCustomer", Value)

        End Set

    End Property

    Public Overridable Property CommitteeSubCustomer As Integer _
     Implements ICommitteeNomination.CommitteeSubCustomer

        Get

            Return CInt(Getter("CommitteeSubCustomer"))

        End Get

        Set(ByVal Value As Integer)

            Setter("CommitteeSubCustomer", Value)

        End Set

    End Property

    Public Overridable Property MemberMasterCustomer As String _
     Implements ICommitteeNomination.MemberMasterCustomer

        Get

            Return CStr(Getter("MemberMasterCustomer"))

        End Get

        Set(ByVal Value As String)

            Setter("MemberMasterCustomer", Value)

        End Set

    End Property

    Public Overridable Property MemberSubCustomer As Integer _
     Implements ICommitteeNomination.MemberSubCustomer

        Get

            Return CInt(Getter("MemberSubCustomer"))

        End Get

        Set(ByVal Value As Integer)

            Setter("MemberSubCustomer", Value)

        End Set

    End Property

    Public Overridable Property PositionCode As ICode _
     Implements ICommitteeNomination.PositionCode

        Get

            ' CType allows both a direct ICode reference and any conversion that VB supports,
            ' unlike the DirectCast reads further down.
            Return CType(Getter("PositionCode"), ICode)

        End Get

        Set(ByVal Value As ICode)

            Setter("PositionCode", Value)

        End Set

    End Property

    Public Property PositionCodeString As String _
     Implements ICommitteeNomination.PositionCodeString

        Get

            ' Reads the same PositionCode field as PositionCode, but through Getter's two-argument
            ' overload, and converts the result with CStr.
            Return CStr(Getter("PositionCode", True))

        End Get

        Set(ByVal Value As String)

            ' Looks up Value in the list that belongs to the current code object and stores the
            ' code object it finds. PositionCode must therefore already hold an object, or this
            ' line throws NullReferenceException.
            Me.PositionCode = Me.PositionCode.List(Value).ToCodeObject

        End Set

    End Property

    Public Overridable Property TermBeginDate As Date _
     Implements ICommitteeNomination.TermBeginDate

        Get

            Return CDate(Getter("TermBeginDate"))

        End Get

        Set(ByVal Value As Date)

            Setter("TermBeginDate", Value)

        End Set

    End Property

    Public Overridable Property TermEndDate As Date _
     Implements ICommitteeNomination.TermEndDate

        Get

            Return CDate(Getter("TermEndDate"))

        End Get

        Set(ByVal Value As Date)

            Setter("TermEndDate", Value)

        End Set

    End Property

    Public Overridable Property SuggestedByMasterCustomer As String _
     Implements ICommitteeNomination.SuggestedByMasterCustomer

        Get

            Return CStr(Getter("SuggestedByMasterCustomer"))

        End Get

        Set(ByVal Value As String)

            Setter("SuggestedByMasterCustomer", Value)

        End Set

    End Property

    Public Overridable Property SuggestedBySubCustomer As Integer _
     Implements ICommitteeNomination.SuggestedBySubCustomer

        Get

            Return CInt(Getter("SuggestedBySubCustomer"))

        End Get

        Set(ByVal Value As Integer)

            Setter("SuggestedBySubCustomer", Value)

        End Set

    End Property

    Public Overridable Property SuggestedDate As Date _
     Implements ICommitteeNomination.SuggestedDate

        Get

            Return CDate(Getter("SuggestedDate"))

        End Get

        Set(ByVal Value As Date)

            Setter("SuggestedDate", Value)

        End Set

    End Property

    Public Overridable Property NominatedByMasterCustomer As String _
     Implements ICommitteeNomination.NominatedByMasterCustomer

        Get

            Return CStr(Getter("NominatedByMasterCustomer"))

        End Get

        Set(ByVal Value As String)

            Setter("NominatedByMasterCustomer", Value)

        End Set

    End Property

    Public Overridable Property NominatedBySubCustomer As Integer _
     Implements ICommitteeNomination.NominatedBySubCustomer

        Get

            Return CInt(Getter("NominatedBySubCustomer"))

        End Get

        Set(ByVal Value As Integer)

            Setter("NominatedBySubCustomer", Value)

        End Set

    End Property

    Public Overridable Property RepresentingMasterCustomer As String _
     Implements ICommitteeNomination.RepresentingMasterCustomer

        Get

            Return CStr(Getter("RepresentingMasterCustomer"))

        End Get

        Set(ByVal Value As String)

            Setter("RepresentingMasterCustomer", Value)

        End Set

    End Property

    Public Overridable Property RepresentingSubCustomer As Integer _
     Implements ICommitteeNomination.RepresentingSubCustomer

        Get

            Return CInt(Getter("RepresentingSubCustomer"))

        End Get

        Set(ByVal Value As Integer)

            Setter("RepresentingSubCustomer", Value)

        End Set

    End Property

    Public Overridable Property NominatedDate As Date _
     Implements ICommitteeNomination.NominatedDate

        Get

            Return CDate(Getter("NominatedDate"))

        End Get

        Set(ByVal Value As Date)

            Setter("NominatedDate", Value)

        End Set

    End Property

    Public Overridable Property AppointedDate As Date _
     Implements ICommitteeNomination.AppointedDate

        Get

            Return CDate(Getter("AppointedDate"))

        End Get

        Set(ByVal Value As Date)

            Setter("AppointedDate", Value)

        End Set

    End Property

    Public Overridable Property Comments As String _
     Implements ICommitteeNomination.Comments

        Get

            Return CStr(Getter("Comments"))

        End Get

        Set(ByVal Value As String)

            Setter("Comments", Value)

        End Set

    End Property

    Public Overridable ReadOnly Property AddedBy As String _
     Implements ICommitteeNomination.AddedBy

        Get

            ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters, so callers
            ' can read these fields but not write them through this class.
            Return CStr(Getter("AddedBy"))

        End Get

    End Property

    Public Overridable ReadOnly Property AddedOn As Date _
     Implements ICommitteeNomination.AddedOn

        Get

            Return CDate(Getter("AddedOn"))

        End Get

    End Property

    Public Overridable ReadOnly Property ChangedBy As String _
     Implements ICommitteeNomination.ChangedBy

        Get

            Return CStr(Getter("ChangedBy"))

        End Get

    End Property

    Public Overridable ReadOnly Property ChangedOn As Date _
     Implements ICommitteeNomination.ChangedOn

        Get

            Return CDate(Getter("ChangedOn"))

        End Get

    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long _
     Implements ICommitteeNomination.ConcurrencyId

        Get

            Return CLng(Getter("ConcurrencyId"))

        End Get

    End Property

    Public Overridable ReadOnly Property CommitteeCustomer As CALNENIX.API.CustomerInfo.ICustomer _
     Implements ICommitteeNomination.CommitteeCustomer

        Get

            ' DirectCast needs the stored object to implement ICustomer or be Nothing, and it
            ' performs no conversion. A value of any other type throws InvalidCastException.
            Return DirectCast(Getter("CommitteeCustomer"), CALNENIX.API.CustomerInfo.ICustomer)

        End Get

    End Property

    Public Overridable ReadOnly Property MemberCustomer As CALNENIX.API.CustomerInfo.ICustomer _
     Implements ICommitteeNomination.MemberCustomer

        Get

            Return DirectCast(Getter("MemberCustomer"), CALNENIX.API.CustomerInfo.ICustomer)

        End Get

    End Property

    Public Overridable ReadOnly Property SuggestedByCustomer As CALNENIX.API.CustomerInfo.ICustomer _
     Implements ICommitteeNomination.SuggestedByCustomer

        Get

            Return DirectCast(Getter("SuggestedByCustomer"), CALNENIX.API.CustomerInfo.ICustomer)

        End Get

    End Property

    Public Overridable ReadOnly Property NominatedByCustomer As CALNENIX.API.CustomerInfo.ICustomer _
     Implements ICommitteeNomination.NominatedByCustomer

        Get

            Return DirectCast(Getter("NominatedByCustomer"), CALNENIX.API.CustomerInfo.ICustomer)

        End Get

    End Property

    Public Overridable ReadOnly Property RepresentingCustomer As CALNENIX.API.CustomerInfo.ICustomer _
     Implements ICommitteeNomination.RepresentingCustomer

        Get

            Return DirectCast(Getter("RepresentingCustomer"), CALNENIX.API.CustomerInfo.ICustomer)

        End Get

    End Property

    Public Overridable ReadOnly Property CommitteeStructureMasters As ICommitteeStructureMasters _
     Implements ICommitteeNomination.CommitteeStructureMasters

        Get

            ' Returns the related collection object as stored; with no setter, callers can change
            ' its contents but cannot replace it.
            Return DirectCast(Getter("CommitteeStructureMasters"), ICommitteeStructureMasters)

        End Get

    End Property

    Public Overridable ReadOnly Property CommitteeMembers As ICommitteeMembers _
     Implements ICommitteeNomination.CommitteeMembers

        Get

            Return DirectCast(Getter("CommitteeMembers"), ICommitteeMembers)

        End Get

    End Property

    Public Overridable Property PositionSubCode As ICode _
     Implements ICommitteeNomination.PositionSubCode

        Get

            Return CType(Getter("PositionSubCode"), ICode)

        End Get

        Set(ByVal Value As ICode)

            Setter("PositionSubCode", Value)

        End Set

    End Property

    Public Property PositionSubCodeString As String _
     Implements ICommitteeNomination.PositionSubCodeString

        Get

            Return CStr(Getter("PositionSubCode", True))

        End Get

        Set(ByVal Value As String)

            ' Works like PositionCodeString, but for PositionSubCode: the current sub-code object
            ' supplies the list that Value is looked up in.
            Me.PositionSubCode = Me.PositionSubCode.List(Value).ToCodeObject

        End Set

    End Property

    Public Overridable ReadOnly Property NomineeLabelName As String _
     Implements ICommitteeNomination.NomineeLabelName

        Get

            ' Comes from the Friend field and not from the row, so Setter changes never affect it.
            Return _NomineeLabelName

        End Get

    End Property

    Public Overridable ReadOnly Property Status As CALNENIX.Enumerations.CommitteeInfo.CommitteeNominationStatus _
     Implements ICommitteeNomination.Status

        Get

            ' Also read from a Friend field, so it is independent of the row and of
            ' PropertyDescriptors.
            Return _Status

        End Get

    End Property

    Public Overridable Property NominationCode As ICode _
     Implements ICommitteeNomination.NominationCode

        Get

            Return CType(Getter("NominationCode"), ICode)

        End Get

        Set(ByVal Value As ICode)

            Setter("NominationCode", Value)

        End Set

    End Property

    Public Property NominationCodeString As String _
     Implements ICommitteeNomination.NominationCodeString

        Get

            Return CStr(Getter("NominationCode", True))

        End Get

        Set(ByVal Value As String)

            ' Same lookup pattern as the other string setters, so NominationCode must hold an
            ' object before a string is assigned.
            Me.NominationCode = Me.NominationCode.List(Value).ToCodeObject

        End Set

    End Property

    ''' <summary>
    ''' Shadows hides the base class's shared function of the same name, so which version runs
    ''' depends on the type the call is made through.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Upper bound 24 gives 25 slots, one for each name assigned below; a new name needs both a
        ' larger bound and a new assignment.
        Dim props(24) As String
        Dim atts(0) As Attribute

        ' The order of these names sets the order of the descriptors: CommitteeNominationId comes
        ' first and NominationCode comes last.
        props(0) = "CommitteeNominationId"
        props(1) = "CommitteeMasterCustomer"
        props(2) = "CommitteeSubCustomer"
        props(3) = "MemberMasterCustomer"
        props(4) = "MemberSubCustomer"
        props(5) = "PositionCode"
        props(6) = "TermBeginDate"
        props(7) = "TermEndDate"
        props(8) = "SuggestedByMasterCustomer"
        props(9) = "SuggestedBySubCustomer"
        props(10) = "SuggestedDate"
        props(11) = "NominatedByMasterCustomer"
        props(12) = "NominatedBySubCustomer"
        props(13) = "RepresentingMasterCustomer"
        props(14) = "RepresentingSubCustomer"
        props(15) = "NominatedDate"
        props(16) = "AppointedDate"
        props(17) = "Comments"
        props(18) = "AddedBy"
        props(19) = "AddedOn"
        props(20) = "ChangedBy"
        props(21) = "ChangedOn"
        props(22) = "ConcurrencyId"
        ' PositionSubCode and NominationCode sit after ConcurrencyId and not next to PositionCode,
        ' so they also come after the audit fields in the sorted result.
        props(23) = "PositionSubCode"
        props(24) = "NominationCode"
        ' Only properties marked Bindable(True) are taken; the array has room for exactly this one
        ' filter attribute.
        atts(0) = New BindableAttribute(True)

        ' The properties come from the type that the app maps to ICommitteeNomination, not
        ' directly from this class. PropertyDescriptorCollection.Sort puts the listed names first
        ' in array order and then sorts the rest alphabetically, so the string-form, customer and
        ' collection properties come after NominationCode if they pass the filter.
        PropertyDescriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICommitteeNomination)), atts).Sort(props)

        Return PropertyDescriptors

    End Function

#End Region

End Class
End Namespace
