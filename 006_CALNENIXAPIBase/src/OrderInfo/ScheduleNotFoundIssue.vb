' Warns that pricing depends on a dues schedule that is missing, or whose details are missing, for
' a product. The constructor always uses the missing-schedule text. The details text appears only
' when ScheduleDetailsNotFound is set to True before ProductName is assigned, because only the
' ProductName setter rereads the flag.
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
<Serializable()> Public Class ScheduleNotFoundIssue
    Inherits IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ProductName As String)
        MyBase.New(BusinessObject)
        Severity = IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Dues Schedule Not Found Issue"
        Message = "Pricing is based on schedule, but schedule is not available for " & ProductName & "."
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ScheduleNotFoundIssue).FullName)
    End Function

    Private _ProductName As String
    Public Property ProductName() As String
        Get
            Return _ProductName
        End Get
        Set(value As String)
            _ProductName = value
            ' Setting the flag afterwards leaves the message as it was until ProductName is
            ' assigned again.
            If ScheduleDetailsNotFound Then
                Message = "Schedule details not defined for " & ProductName & "."
            Else
                Message = "Pricing is based on schedule, but schedule is not available for " & ProductName & "."
            End If
        End Set
    End Property

    Private _ScheduleDetailsNotFound As Boolean
    Public Property ScheduleDetailsNotFound() As Boolean
        Get
            Return _ScheduleDetailsNotFound
        End Get
        Set(value As Boolean)
            _ScheduleDetailsNotFound = value
        End Set
    End Property

    ''' <summary>
    ''' The object comes first here, then the expression; there is no Nothing check, so the object
    ''' must be set.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Expression As Boolean, ByVal ProductName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ScheduleNotFoundIssue(BusinessObject, ProductName))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
