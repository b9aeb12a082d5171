' Exposes a read-only record whose values are all fetched by field name through the inherited
' Getter and converted to the types that IWebCustomerCommitteeInfoView declares, so the class
' keeps no fields of its own and its state lives in the BusinessObject base. Four code-typed
' values are offered twice: once as ICode by direct cast, and once as a string through a
' two-argument Getter call. PropertyDescriptors builds a fixed order over the bindable properties
' for data binding. The constructors only forward their arguments to the base, optionally linking
' the object to a container collection and a DataRow.
Option Strict On
Option Explicit On

#Region "Imports statements"
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Shared
#End Region

Namespace WebInfo

    ''' <summary>
    ''' Serializable marks the type for runtime serialization, and the constructor taking
    ''' SerializationInfo at the end of the class is the matching way back in.
    ''' </summary>
    <Serializable(), Description("Web Customer Committee Info View")> _
    Public Class WebCustomerCommitteeInfoView
        Inherits BusinessObject
        Implements IWebCustomerCommitteeInfoView

#Region "Properties"

        ''' <summary>
        ''' Reports WebCustomerCommitteeInfoViewList as the collection type for this object,
        ''' returning the Type itself so that no list is created here.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(WebCustomerCommitteeInfoViewList)
            End Get
        End Property

#Region "MasterCustomerId"

        Public Overridable ReadOnly Property MasterCustomerId As String Implements IWebCustomerCommitteeInfoView.MasterCustomerId
            Get
                ' String properties follow this pattern. CStr of Nothing yields Nothing, so a
                ' missing value reaches the caller as Nothing rather than an empty string, while a
                ' DBNull.Value result would make CStr throw InvalidCastException.
                Return CStr(Getter("MasterCustomerId"))
            End Get
        End Property


#End Region

#Region "SubCustomerId"

        Public Overridable ReadOnly Property SubCustomerId As Integer Implements IWebCustomerCommitteeInfoView.SubCustomerId
            Get
                ' CInt turns Nothing into 0, so an absent value cannot be told apart from a real
                ' zero. It rounds half to even, so a Double 2.5 would come back as 2.
                Return CInt(Getter("SubCustomerId"))
            End Get
        End Property


#End Region

#Region "OrganizationId"

        Public Overridable ReadOnly Property OrganizationId As String Implements IWebCustomerCommitteeInfoView.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
        End Property


#End Region

#Region "OrganizationUnitId"

        Public Overridable ReadOnly Property OrganizationUnitId As String Implements IWebCustomerCommitteeInfoView.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
        End Property


#End Region

#Region "LabelName"

        Public Overridable ReadOnly Property LabelName As String Implements IWebCustomerCommitteeInfoView.LabelName
            Get
                Return CStr(Getter("LabelName"))
            End Get
        End Property


#End Region

#Region "SearchName"

        Public Overridable ReadOnly Property SearchName As String Implements IWebCustomerCommitteeInfoView.SearchName
            Get
                Return CStr(Getter("SearchName"))
            End Get
        End Property


#End Region

#Region "PrimaryPhone"

        Public Overridable ReadOnly Property PrimaryPhone As String Implements IWebCustomerCommitteeInfoView.PrimaryPhone
            Get
                Return CStr(Getter("PrimaryPhone"))
            End Get
        End Property


#End Region

#Region "PrimaryFax"

        Public Overridable ReadOnly Property PrimaryFax As String Implements IWebCustomerCommitteeInfoView.PrimaryFax
            Get
                Return CStr(Getter("PrimaryFax"))
            End Get
        End Property


#End Region

#Region "PrimaryEmailAddress"

        Public Overridable ReadOnly Property PrimaryEmailAddress As String Implements IWebCustomerCommitteeInfoView.PrimaryEmailAddress
            Get
                Return CStr(Getter("PrimaryEmailAddress"))
            End Get
        End Property


#End Region

#Region "AllowEmailFlag"

        Public Overridable ReadOnly Property AllowEmailFlag As Boolean Implements IWebCustomerCommitteeInfoView.AllowEmailFlag
            Get
                ' CBool maps Nothing and 0 to False and any nonzero number, such as 1 or -1, to
                ' True. The string "True" converts, but a string like "Y" throws
                ' InvalidCastException.
                Return CBool(Getter("AllowEmailFlag"))
            End Get
        End Property


#End Region

#Region "PublishPrimaryEmailFlag"

        Public Overridable ReadOnly Property PublishPrimaryEmailFlag As Boolean Implements IWebCustomerCommitteeInfoView.PublishPrimaryEmailFlag
            Get
                Return CBool(Getter("PublishPrimaryEmailFlag"))
            End Get
        End Property


#End Region

#Region "CommitteeMemberId"

        Public Overridable ReadOnly Property CommitteeMemberId As Long Implements IWebCustomerCommitteeInfoView.CommitteeMemberId
            Get
                ' CLng yields a 64-bit value and maps Nothing to 0. A numeric value beyond
                ' Long.MaxValue raises OverflowException instead of wrapping.
                Return CLng(Getter("CommitteeMemberId"))
            End Get
        End Property


#End Region

#Region "CommitteeMasterCustomer"

        Public Overridable ReadOnly Property CommitteeMasterCustomer As String Implements IWebCustomerCommitteeInfoView.CommitteeMasterCustomer
            Get
                Return CStr(Getter("CommitteeMasterCustomer"))
            End Get
        End Property


#End Region

#Region "CommitteeSubCustomer"

        Public Overridable ReadOnly Property CommitteeSubCustomer As Integer Implements IWebCustomerCommitteeInfoView.CommitteeSubCustomer
            Get
                Return CInt(Getter("CommitteeSubCustomer"))
            End Get
        End Property


#End Region

#Region "PositionCode"

        Public Overridable ReadOnly Property PositionCode As ICode Implements IWebCustomerCommitteeInfoView.PositionCode
            Get
                ' DirectCast performs no conversion. Nothing passes through as Nothing, and a
                ' value that does not implement ICode throws InvalidCastException rather than
                ' being coerced.
                Return DirectCast(Getter("PositionCode"), ICode)
            End Get
        End Property


        ''' <summary>
        ''' Not Overridable and not tied to the interface, and its name is missing from the
        ''' PropertyDescriptors ordering list.
        ''' </summary>
        Public ReadOnly Property PositionCodeString() As String
            Get
                ' Reads the same field as PositionCode but through Getter with a second argument
                ' of True, casting the result to String. CType of Nothing gives Nothing here as
                ' well.
                Return CType(Getter("PositionCode", True), String)
            End Get
        End Property


#End Region

#Region "BeginDate"

        Public Overridable ReadOnly Property BeginDate As System.DateTime Implements IWebCustomerCommitteeInfoView.BeginDate
            Get
                ' CDate of Nothing gives the default Date, so a missing BeginDate surfaces as
                ' DateTime.MinValue rather than as an error.
                Return CDate(Getter("BeginDate"))
            End Get
        End Property


#End Region

#Region "EndDate"

        Public Overridable ReadOnly Property EndDate As System.DateTime Implements IWebCustomerCommitteeInfoView.EndDate
            Get
                ' Converted the same way as BeginDate, so comparing the two dates when either is
                ' missing compares against DateTime.MinValue.
                Return CDate(Getter("EndDate"))
            End Get
        End Property


#End Region

#Region "VotingStatusCode"

        Public Overridable ReadOnly Property VotingStatusCode As ICode Implements IWebCustomerCommitteeInfoView.VotingStatusCode
            Get
                Return DirectCast(Getter("VotingStatusCode"), ICode)
            End Get
        End Property


        ''' <summary>
        ''' Same two-argument Getter pairing as PositionCodeString, giving the string form of the
        ''' voting status field.
        ''' </summary>
        Public ReadOnly Property VotingStatusCodeString() As String
            Get
                Return CType(Getter("VotingStatusCode", True), String)
            End Get
        End Property


#End Region

#Region "PositionSubcode"

        Public Overridable ReadOnly Property PositionSubcode As ICode Implements IWebCustomerCommitteeInfoView.PositionSubcode
            Get
                Return DirectCast(Getter("PositionSubcode"), ICode)
            End Get
        End Property


        ''' <summary>
        ''' String counterpart of PositionSubcode, read through the same two-argument Getter call.
        ''' </summary>
        Public ReadOnly Property PositionSubcodeString() As String
            Get
                Return CType(Getter("PositionSubcode", True), String)
            End Get
        End Property


#End Region

#Region "Comments"

        Public Overridable ReadOnly Property Comments As String Implements IWebCustomerCommitteeInfoView.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
        End Property


#End Region

#Region "Address1"

        Public Overridable ReadOnly Property Address1 As String Implements IWebCustomerCommitteeInfoView.Address1
            Get
                Return CStr(Getter("Address1"))
            End Get
        End Property


#End Region

#Region "Address2"

        Public Overridable ReadOnly Property Address2 As String Implements IWebCustomerCommitteeInfoView.Address2
            Get
                Return CStr(Getter("Address2"))
            End Get
        End Property


#End Region

#Region "Address3"

        Public Overridable ReadOnly Property Address3 As String Implements IWebCustomerCommitteeInfoView.Address3
            Get
                Return CStr(Getter("Address3"))
            End Get
        End Property


#End Region

#Region "Address4"

        Public Overridable ReadOnly Property Address4 As String Implements IWebCustomerCommitteeInfoView.Address4
            Get
                Return CStr(Getter("Address4"))
            End Get
        End Property


#End Region

#Region "City"

        Public Overridable ReadOnly Property City As String Implements IWebCustomerCommitteeInfoView.City
            Get
                Return CStr(Getter("City"))
            End Get
        End Property


#End Region

#Region "State"

        Public Overridable ReadOnly Property State As String Implements IWebCustomerCommitteeInfoView.State
            Get
                Return CStr(Getter("State"))
            End Get
        End Property


#End Region

#Region "PostalCode"

        Public Overridable ReadOnly Property PostalCode As String Implements IWebCustomerCommitteeInfoView.PostalCode
            Get
                Return CStr(Getter("PostalCode"))
            End Get
        End Property


#End Region

#Region "FormattedAddress"

        ''' <summary>
        ''' Returned as a stored value, not assembled from Address1 through PostalCode, so changing
        ''' those fields does not alter this result within this class.
        ''' </summary>
        Public Overridable ReadOnly Property FormattedAddress As String Implements IWebCustomerCommitteeInfoView.FormattedAddress
            Get
                Return CStr(Getter("FormattedAddress"))
            End Get
        End Property


#End Region

#Region "CompanyName"

        Public Overridable ReadOnly Property CompanyName As String Implements IWebCustomerCommitteeInfoView.CompanyName
            Get
                Return CStr(Getter("CompanyName"))
            End Get
        End Property


#End Region

#Region "JobTitle"

        Public Overridable ReadOnly Property JobTitle As String Implements IWebCustomerCommitteeInfoView.JobTitle
            Get
                Return CStr(Getter("JobTitle"))
            End Get
        End Property


#End Region

#Region "ParticipationStatusCode"

        Public Overridable ReadOnly Property ParticipationStatusCode As ICode Implements IWebCustomerCommitteeInfoView.ParticipationStatusCode
            Get
                Return DirectCast(Getter("ParticipationStatusCode"), ICode)
            End Get
        End Property


        ''' <summary>
        ''' String counterpart of ParticipationStatusCode, following the same pattern as the other
        ''' code string properties.
        ''' </summary>
        Public ReadOnly Property ParticipationStatusCodeString() As String
            Get
                Return CType(Getter("ParticipationStatusCode", True), String)
            End Get
        End Property


#End Region

#End Region

        ''' <summary>
        ''' Returns descriptors for the bindable properties of the type that implements
        ''' IWebCustomerCommitteeInfoView, reordered so that binding consumers see them in the
        ''' sequence listed below.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' A VB upper bound of 30 gives 31 slots, numbered 0 to 30, and every one is filled
            ' below. Adding a name without raising the bound throws IndexOutOfRangeException.
            Dim propertyNames(30) As String
            Dim attributes(0) As Attribute

            ' Array order becomes display order. Only the interface properties are listed, and the
            ' String companions of the code properties are not.
            propertyNames(0) = "MasterCustomerId"
            propertyNames(1) = "SubCustomerId"
            propertyNames(2) = "OrganizationId"
            propertyNames(3) = "OrganizationUnitId"
            propertyNames(4) = "LabelName"
            propertyNames(5) = "SearchName"
            propertyNames(6) = "PrimaryPhone"
            propertyNames(7) = "PrimaryFax"
            propertyNames(8) = "PrimaryEmailAddress"
            propertyNames(9) = "AllowEmailFlag"
            propertyNames(10) = "PublishPrimaryEmailFlag"
            propertyNames(11) = "CommitteeMemberId"
            propertyNames(12) = "CommitteeMasterCustomer"
            propertyNames(13) = "CommitteeSubCustomer"
            propertyNames(14) = "PositionCode"
            propertyNames(15) = "BeginDate"
            propertyNames(16) = "EndDate"
            propertyNames(17) = "VotingStatusCode"
            propertyNames(18) = "PositionSubcode"
            propertyNames(19) = "Comments"
            propertyNames(20) = "Address1"
            propertyNames(21) = "Address2"
            propertyNames(22) = "Address3"
            propertyNames(23) = "Address4"
            propertyNames(24) = "City"
            propertyNames(25) = "State"
            propertyNames(26) = "PostalCode"
            propertyNames(27) = "FormattedAddress"
            propertyNames(28) = "CompanyName"
            propertyNames(29) = "JobTitle"
            propertyNames(30) = "ParticipationStatusCode"

            ' Passed as the filter argument, so only properties marked with
            ' BindableAttribute(True) are requested.
            attributes(0) = New BindableAttribute(True)
            ' Resolves the interface to its API type through Global.App before reading properties,
            ' so the descriptors describe that type rather than this class directly.
            Dim descriptors As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IWebCustomerCommitteeInfoView)), attributes)
            ' Sort with a name array returns a new collection. Matching properties come first in
            ' the given order and any others follow in alphabetical order.
            Return descriptors.Sort(propertyNames)
        End Function

        ''' <summary>
        ''' Creates an object with no container and no row, leaving setup to the base parameterless
        ''' constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Attaches to a container but passes Nothing as the row, so no data row is supplied at
        ''' construction.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.new(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Supplies both the owning collection and the DataRow that holds the values the properties
        ''' later read through Getter.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub
        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.new(Schema)
        End Sub

        ''' <summary>
        ''' Has the signature used for custom deserialization and hands SerializationInfo and
        ''' StreamingContext to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

End Namespace
