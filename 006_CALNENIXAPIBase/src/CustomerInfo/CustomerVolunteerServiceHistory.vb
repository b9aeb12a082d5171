' Extends the generated volunteer service history record with date checks that run from the start
' and end date setters. After either date is stored, the record is checked against itself and then
' against each sibling in its container collection. The check raises or clears
' ServiceStartDateIssue or OverlappingVolunteerServiceDateIssue on this record. Date.MinValue
' stands for an unset date throughout.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class CustomerVolunteerServiceHistory
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerVolunteerServiceHistory

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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


    Public Overrides ReadOnly Property ServiceEndDateString() As String
        Get
            ' An unset end date gives an empty string instead of the minimum date's text. Other
            ' dates use the current culture's short date format.
            If Not ServiceEndDate.Date = Date.MinValue Then
                Return ServiceEndDate.ToShortDateString
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Overrides Property ServiceEndDate() As Date
        Get
            Return MyBase.ServiceEndDate
        End Get
        Set(ByVal value As Date)
            ' The base value is stored before the check, so the check sees the new date. Both
            ' setters run the same check.
            MyBase.ServiceEndDate = value
            CheckServiceStartEndDatesValidity()
        End Set
    End Property

    Public Overrides Property ServiceStartDate() As Date
        Get
            Return MyBase.ServiceStartDate
        End Get
        Set(ByVal value As Date)
            MyBase.ServiceStartDate = value
            CheckServiceStartEndDatesValidity()
        End Set
    End Property

    Private Sub CheckServiceStartEndDatesValidity()
        Dim bIssue As Boolean = False

        ' For example, a start on day 10 with an end on day 8 raises the start-date issue and
        ' stops. An unset end never raises it.
        bIssue = ServiceEndDate <> Date.MinValue AndAlso ServiceStartDate > ServiceEndDate
        ServiceStartDateIssue.Assert(bIssue, Me)
        If bIssue Then
            Exit Sub
        End If

        bIssue = False
        ' With no start date, the overlap check is skipped and any existing overlap issue is left
        ' as it was.
        bIssue = (ServiceStartDate = Date.MinValue)
        If bIssue Then
            Exit Sub
        End If

        Dim oCustomerVolunteerServiceHistory As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory
        ' The container is cast to the history collection. For Each on a Nothing container throws
        ' NullReferenceException.
        For Each oCustomerVolunteerServiceHistory In CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories)

            ' Comparing UniqueKey skips this record itself.
            If UniqueKey <> oCustomerVolunteerServiceHistory.UniqueKey Then
                bIssue = False

                ' Two kinds of earlier record pass: one that ended before this start, and one
                ' still open. Equal start dates pass too. An earlier record ending on or after this
                ' start is flagged, and a later record is flagged unless this period ended before
                ' it starts: with this period from day 10 to day 11, one from day 5 to day 8 passes
                ' and one from day 12 passes.
                If oCustomerVolunteerServiceHistory.ServiceStartDate < ServiceStartDate AndAlso oCustomerVolunteerServiceHistory.ServiceEndDate <> Date.MinValue AndAlso oCustomerVolunteerServiceHistory.ServiceEndDate < ServiceStartDate Then
                Else
                    If oCustomerVolunteerServiceHistory.ServiceStartDate < ServiceStartDate AndAlso oCustomerVolunteerServiceHistory.ServiceEndDate = Date.MinValue Then
                    Else
                        If oCustomerVolunteerServiceHistory.ServiceStartDate > ServiceStartDate Then
                            ' A later sibling overlaps when this period is open-ended or ends on
                            ' or after the sibling's start.
                            bIssue = (ServiceEndDate = Date.MinValue OrElse ServiceEndDate >= oCustomerVolunteerServiceHistory.ServiceStartDate)
                        Else
                            bIssue = oCustomerVolunteerServiceHistory.ServiceStartDate < ServiceStartDate
                        End If
                    End If
                End If
                ' Each compared sibling sets or clears the overlap issue, and the loop stops at
                ' the first overlap. So the issue stays only if some sibling overlaps. A container
                ' with no other records leaves the issue untouched.
                OverlappingVolunteerServiceDateIssue.Assert(bIssue, Me)
                If bIssue Then
                    Exit Sub
                End If
            End If
        Next

    End Sub

End Class
End Namespace
