' Asks, through a yes/no issue on a business object, whether a closed contract should be
' reactivated. Assert adds a newly built issue when the condition holds and otherwise removes the
' entry stored under GetKey's Guid-and-type string.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation


Namespace AdvertisingInfo
    ''' <summary>
    ''' Yes/no question about changing the contract status code. There is one per object, and Assert
    ''' takes no message argument.
    ''' </summary>
    <Serializable()> _
    Public Class UpdateContractStatusCodeIssue
        Inherits YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "The contract is closed. Do you want to reactivate it?"
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UpdateContractStatusCodeIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New UpdateContractStatusCodeIssue(BusinessObject))
            Else
                ' Removal needs only the object, since the key is rebuilt from its Guid rather
                ' than taken from a stored issue.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
