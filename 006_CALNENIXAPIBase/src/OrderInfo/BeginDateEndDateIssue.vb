' Defines a warning that needs no user response and carries the fixed message that the end date
' must be greater than the begin date.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo
    <Serializable()> _
   Public Class BeginDateEndDateIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "BeginDate EndDate Issue"
            Message = "End Date must be greater than the Begin Date"

        End Sub
        ''' <summary>
        ''' The key joins the object's Guid and this class's full type name, then ends with an empty
        ''' third segment, for example "&lt;guid&gt;:&lt;type name&gt;:", so keys differ only by
        ''' object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BeginDateEndDateIssue).FullName)
        End Function
    End Class
End Namespace
