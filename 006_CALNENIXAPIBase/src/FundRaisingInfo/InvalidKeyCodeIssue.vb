' Attaches a fixed "invalid key code" error to a business object. Callers report their key code
' check through Assert. True adds a fresh issue to ValidationIssues. False removes the existing
' one under the key GetKey derives from the object's Guid and this type's full name.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

    ''' <summary>
    ''' "Invalid Key Code."
    ''' </summary> 
    <Serializable()> _
    Public Class InvalidKeyCodeIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Key Code.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidKeyCodeIssue).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidKeyCodeIssue).FullName)
            End If
        End Function

        ''' <summary>
        ''' A null object skips both branches and leaves every collection untouched.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidKeyCodeIssue(BusinessObject))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub
    End Class

End Namespace
