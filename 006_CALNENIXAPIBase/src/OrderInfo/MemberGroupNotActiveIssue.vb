' Warns that an order cannot be created because a member group, named by the product name, is not
' active.
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
<Serializable()> Public Class MemberGroupNotActiveIssue
    Inherits IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ProductName As String)
        MyBase.New(BusinessObject)
        Severity = IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Member Group Not Active Issue"
        Message = "Member group " & ProductName & " not active. Order cannot be created"
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' Nothing follows the last colon, so the key is the same for every product on one object.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MemberGroupNotActiveIssue).FullName)
    End Function

    Private _ProductName As String
    Public Property ProductName() As String
        Get
            Return _ProductName
        End Get
        Set(value As String)
            _ProductName = value
            ' Reassigning rebuilds the same message; the constructor does not fill the field, so
            ' the getter returns Nothing until this runs.
            Message = "Member group " & ProductName & " not active. Order cannot be created"
        End Set
    End Property

End Class
End Namespace
