Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <System.Serializable()> _
    Partial Public Class FutureSalesExistsIssue
        Inherits YesNoIssue
        Shared Function GetKey(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(FutureSalesExistsIssue).FullName)
        End Function
        ''' <summary>
        ''' oBusinessObject must not be Nothing, because there is no guard. This overload fixes the
        ''' mode to "Cancellation" and the date to DateTime.MinValue.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                oBusinessObject.ValidationIssues.Add(New FutureSalesExistsIssue(oBusinessObject, "Cancellation", DateTime.MinValue))
            Else
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
            End If
        End Sub
        ''' <summary>
        ''' The mode and sale date chosen by the caller go to the constructor. Both overloads share
        ''' one key, so either overload can clear the other's issue.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal mode As String, saleDate As DateTime)
            If Expression Then
                oBusinessObject.ValidationIssues.Add(New FutureSalesExistsIssue(oBusinessObject, mode, saleDate))
            Else
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
            End If
        End Sub
    End Class
End Namespace
