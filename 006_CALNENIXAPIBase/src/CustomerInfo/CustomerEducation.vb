' Education record for a customer that checks its institution as soon as it is set, and checks its
' dates and owning customer during Validate. Setting Institution runs a customer lookup that fills
' InstitutionName and raises or clears the not-a-valid-customer issue, so the name stays in step
' with the ID. Validate adds the date-order and missing-customer checks after the base rules.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Base.CustomerInfo

Namespace CustomerInfo
<Serializable()> _
Public Class CustomerEducation
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerEducation

#Region "Constructors"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region "Friend Properites"
    ''' <summary>
    ''' Set customer institution id
    ''' </summary>
    Public Overrides Property Institution As String
        Get
            Return MyBase.Institution
        End Get
        Set(ByVal value As String)
            MyBase.Institution = value
            ValidateInstitutionInformation()
        End Set
    End Property
#End Region

#Region "Private methods"
    ''' <summary>
    ''' An empty institution counts as valid and clears the issue. Otherwise the institution must
    ''' match a customer's MasterCustomerID. When several rows match, they are sorted by
    ''' SubCustomerID, so item 0 has the lowest sub customer and its label name becomes
    ''' InstitutionName. With no match, InstitutionName is left as it was and the issue is raised.
    ''' </summary>
    Private Sub ValidateInstitutionInformation()
        Dim IsValid As Boolean = False
        If Institution.Length = 0 Then
            IsValid = True
        Else
            Dim filteredCustomer As API.CustomerInfo.ICustomers = GetCollection(NamespaceEnum.CustomerInfo, "Customers")
            With filteredCustomer
                .Filter.Add("MasterCustomerID", QueryOperatorEnum.Equals, Institution)
                .Fill()
                If .Count > 1 Then
                    filteredCustomer.Sort("SubCustomerID", ListSortDirection.Ascending)
                End If
                If .Count > 0 Then
                    InstitutionName = .Item(0).LabelName
                    IsValid = True
                End If
            End With
        End If
        CustomerIDIsNotAValidCustomerIssue.Assert(Not IsValid, Me.ValidationIssues, Me, Institution, 0)
    End Sub
#End Region

#Region "Public methods"

    Public Overrides Sub Validate()
        MyBase.Validate()
        Dim strDateIsValid As Integer
        ' A missing end date always passes; otherwise the begin date must not be after the end
        ' date. The 0 or 1 is used as the assert condition, so 1, for example a begin date after
        ' the end date, raises the issue.
        If EndDate = Nothing OrElse BeginDate <= EndDate Then
            strDateIsValid = 0
        Else
            strDateIsValid = 1
        End If
        ValueShouldBeGreaterOrEqualIssue.Assert(strDateIsValid, Me.ValidationIssues, Me, "End Date", "Start Date")
        ' Raises an invalid property value issue when no owning customer resolves, quoting the
        ' master and sub customer IDs joined by a comma.
        Me.ValidationIssues.Assert(Me.Customer Is Nothing, New CALNENIX.API.Core.Validation.InvalidPropertyValue(Me, MasterCustomerId & "," & SubCustomerId))
    End Sub
#End Region

End Class

End Namespace
