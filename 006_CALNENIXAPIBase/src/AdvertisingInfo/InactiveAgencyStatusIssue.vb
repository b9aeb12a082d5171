' Raises or clears a yes/no confirmation on a business object before its agency is set inactive.
' Assert adds a new issue when its condition is true. Otherwise it removes whatever the object's
' issue list holds under the GetKey string, so repeating the check with false undoes an earlier
' true.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    ''' <summary>
    ''' Yes/no question about agency status, keyed per object. Assert takes no message text.
    ''' </summary>
    <Serializable()> _
    Public Class InactiveAgencyStatusIssue
        Inherits YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Setting the agency inactive removes it from its advertisers, advertisements and contracts. Do you want to continue?"
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key joins the Guid and this type's full name, each followed by a colon, giving
            ' one such key per object.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InactiveAgencyStatusIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InactiveAgencyStatusIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
