' Poses a yes/no question on a business object about pushing its override agency commission
' percent onto all the agency's contracts. Assert is the entry point: a true condition adds a
' freshly built issue, and a false one removes by the key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    ''' <summary>
    ''' Yes/no question about overriding the agency commission percent. There is one per object, and
    ''' Assert takes no message text.
    ''' </summary>
    <Serializable()> _
    Public Class OverrideAgencyCommissionPercentIssue
        Inherits YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' The base receives an empty message, and the fixed question is assigned straight
            ' after, replacing it.
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Do you want to apply the override agency commission percent to all of this agency's contracts?"
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OverrideAgencyCommissionPercentIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New OverrideAgencyCommissionPercentIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
