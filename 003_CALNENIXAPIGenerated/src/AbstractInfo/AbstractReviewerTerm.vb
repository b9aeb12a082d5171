' Holds one reviewer term record as a business object whose public properties read and write named
' fields through the inherited Getter and Setter, so storage and conversion stay in the
' BusinessObject base. The constructors hand off to the base for an empty object, one owned by a
' collection, one filled from a DataRow, one built from a schema, or one restored by
' deserialization. Each code-typed property has a String companion that reads the same field as
' text and writes by looking the text up in the current code's List. IsCurrent and
' CustomerLastFirstName sit in Friend fields outside the field store. PropertyDescriptors returns
' the interface type's bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Shared

Namespace AbstractInfo
<System.ComponentModel.Description("Abstract Reviewer Term")> _
    <Serializable()> _
    Public Class [AbstractReviewerTerm]
    Inherits BusinessObject : Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm

#Region "Generated public constructors"
    ''' <summary>
    ''' Adds nothing to the implicit base call, so the object starts with whatever the parameterless
    ''' BusinessObject constructor sets up.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.new(Container)
    End Sub

    ''' <summary>
    ''' The row is passed straight to the base, so field values read by Getter come from however the
    ''' base stores this row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(Schema)
    End Sub
#End Region

#Region "Generated serialization constructors"
    ''' <summary>
    ''' Pairs with the Serializable attribute so the base can rebuild its state from the serialized
    ''' data.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.new(info, context)
    End Sub
#End Region

#Region "Required Business Object Method Overrides"
    ''' <summary>
    ''' Names the collection type that holds these objects, giving the base a way to know its
    ''' container type without a live container.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(AbstractReviewerTerms)
        End Get
    End Property
#End Region

#Region "Generated Interface and property getters and setters"
#Region "AbstractReviewerTermId Property"
    Public Overridable Property AbstractReviewerTermId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.AbstractReviewerTermId
        Get
            ' CLng converts whatever object Getter returns; a value that cannot be converted to
            ' Long raises InvalidCastException here rather than in the caller.
            Return CLng(Getter("AbstractReviewerTermId"))
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractReviewerTermId", Value)
        End Set
    End Property
#End Region

#Region "OrganizationId Property"
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.OrganizationId
        Get
            ' CStr returns Nothing when Getter returns Nothing, so callers of the string
            ' properties should expect Nothing as well as text.
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property
#End Region

#Region "OrganizationUnitId Property"
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
#End Region

#Region "MasterCustomerId Property"
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.MasterCustomerId
        Get
            Return CStr(Getter("MasterCustomerId"))
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property
#End Region

#Region "SubCustomerId Property"
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.SubCustomerId
        Get
            Return CInt(Getter("SubCustomerId"))
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property
#End Region

#Region "ReviewerApprovedForCode Property"
    Public Overridable Property ReviewerApprovedForCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ReviewerApprovedForCode
        Get
            ' The cast lets Nothing through unchanged, but a stored value that does not implement
            ' ICode raises InvalidCastException.
            Return CType(Getter("ReviewerApprovedForCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ReviewerApprovedForCode", Value)
        End Set
    End Property
    Public Property ReviewerApprovedForCodeString As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ReviewerApprovedForCodeString
        Get
            ' Reads the same field as ReviewerApprovedForCode but passes True to Getter and
            ' converts with CStr, giving the text form of the code instead of the ICode object.
            Return CStr(Getter("ReviewerApprovedForCode", True))
        End Get
        Set(value As String)
            ' Reads the current code object first and calls List on it, so this setter needs
            ' ReviewerApprovedForCode to be non-Nothing; otherwise it raises
            ' NullReferenceException before anything is stored.
            ReviewerApprovedForCode = ReviewerApprovedForCode.List(value).ToCodeObject()
        End Set
    End Property
#End Region

#Region "BeginDate Property"
    Public Overridable Property BeginDate() As Date Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.BeginDate
        Get
            Return CDate(Getter("BeginDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("BeginDate", Value)
        End Set
    End Property
#End Region

#Region "EndDate Property"
    Public Overridable Property EndDate() As Date Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.EndDate
        Get
            Return CDate(Getter("EndDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("EndDate", Value)
        End Set
    End Property
#End Region

#Region "AvailableFlag Property"
    Public Overridable Property AvailableFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.AvailableFlag
        Get
            Return CBool(Getter("AvailableFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("AvailableFlag", Value)
        End Set
    End Property
#End Region

#Region "Comments Property"
    Public Overridable Property Comments() As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property
#End Region

#Region "AddedOn Property"
    ''' <summary>
    ''' The audit and concurrency properties below have no setter here, so their values can only
    ''' come in through the base, such as from a loaded row.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property
#End Region

#Region "AddedBy Property"
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property
#End Region

#Region "ChangedOn Property"
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property
#End Region

#Region "ChangedBy Property"
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property
#End Region

#Region "ConcurrencyId Property"
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property
#End Region

#Region "ActiveFlag Property"
    Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ActiveFlag
        Get
            Return CBool(Getter("ActiveFlag"))
        End Get
    End Property
#End Region

#Region "ReviewerAppointmentCode Property"
    Public Overridable Property ReviewerAppointmentCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ReviewerAppointmentCode
        Get
            Return CType(Getter("ReviewerAppointmentCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ReviewerAppointmentCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other String companions, this one has no Implements clause, so it is reachable
    ''' only through the class and not through IAbstractReviewerTerm.
    ''' </summary>
    Public Property ReviewerAppointmentCodeString As String
        Get
            Return CStr(Getter("ReviewerAppointmentCode", True))
        End Get
        Set(value As String)
            ' Like the other companions, this depends on ReviewerAppointmentCode already holding a
            ' code object to call List on.
            ReviewerAppointmentCode = ReviewerAppointmentCode.List(value).ToCodeObject()
        End Set
    End Property
#End Region

#Region "ReviewerRoleCode Property"
    Public Overridable Property ReviewerRoleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ReviewerRoleCode
        Get
            Return CType(Getter("ReviewerRoleCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ReviewerRoleCode", Value)
        End Set
    End Property
    Public Property ReviewerRoleCodeString As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.ReviewerRoleCodeString
        Get
            Return CStr(Getter("ReviewerRoleCode", True))
        End Get
        Set(value As String)
            ReviewerRoleCode = ReviewerRoleCode.List(value).ToCodeObject()
        End Set
    End Property
#End Region

#Region "IsCurrent Property"
    Public Overridable ReadOnly Property IsCurrent() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.IsCurrent
        Get
            ' Comes from a plain field, not from Getter, so it is not part of the field store and
            ' stays False until code in this assembly assigns _IsCurrent.
            Return _IsCurrent
        End Get
    End Property
    Friend _IsCurrent As Boolean
#End Region

#Region "CustomerInfo Property"
    Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.CustomerInfo
        Get
            ' The customer is read from a field named CustomerInfo through the same Getter path
            ' and cast to ICustomer, raising InvalidCastException if the stored object is of
            ' another type.
            Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property
#End Region

#Region "CustomerLastFirstName Property"
    Public Overridable ReadOnly Property CustomerLastFirstName As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerTerm.CustomerLastFirstName
        Get
            Return _CustomerLastFirstName
        End Get
    End Property
    ''' <summary>
    ''' Starts as String.Empty, so the property returns an empty string rather than Nothing until
    ''' something in the assembly assigns a name.
    ''' </summary>
    Friend _CustomerLastFirstName As String = String.Empty
#End Region
#End Region

    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' Fixes the display order for the 18 stored fields; the String companions, IsCurrent,
        ' CustomerInfo and CustomerLastFirstName are not listed and so come after these.
        Dim properties() As System.String = New System.String() {"AbstractReviewerTermId", "OrganizationId", "OrganizationUnitId", "MasterCustomerId", "SubCustomerId", "ReviewerApprovedForCode", "BeginDate", "EndDate", "AvailableFlag", "Comments", "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId", "ActiveFlag", "ReviewerAppointmentCode", "ReviewerRoleCode"}
        ' Passed as a filter so that only properties carrying BindableAttribute(True) are
        ' returned.
        Dim attributes() As Attribute = New Attribute() {New BindableAttribute(True)}
        Dim descriptors As ComponentModel.PropertyDescriptorCollection

        ' Asks the application for the API type registered for the interface instead of using this
        ' class directly, so a registered subtype's properties are the ones described.
        descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerTerm)), attributes)
        ' Sort places the listed names first in array order and the rest alphabetically after
        ' them; for example, descriptors ActiveFlag, IsCurrent and AbstractReviewerTermId come out
        ' as AbstractReviewerTermId, ActiveFlag, then IsCurrent.
        Return descriptors.Sort(properties)
    End Function
End Class
End Namespace
