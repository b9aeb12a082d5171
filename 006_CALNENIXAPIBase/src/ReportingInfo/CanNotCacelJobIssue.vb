' Defines a warning-level validation issue saying cancel is not allowed on this application.
' Callers raise or clear it on a business object through the shared Assert, and GetKey gives the
' key it is removed by.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

#Region " Imports and class definition"


#End Region

    ''' <summary>
    ''' Can not cancel job, actions are not allowed
    ''' </summary>
    <Serializable()> _
    Public Class CanNotCacelJobIssue
        Inherits IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.new(BusinessObject, _
                       "", _
                        IssueSeverityEnum.Warning, _
                        Nothing, _
                        False, _
                       "Cancel is not allowed on this application.")
        End Sub

#End Region

#Region " Shared Methods "

        ''' <summary>
        ''' Joins the object's Guid, a colon, this type's full name and a trailing colon. Because
        ''' the type name is part of the key, one object has a single key for this issue and other
        ''' issue types on it never share that key.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                BusinessObject.Guid, _
                                GetType(CanNotCacelJobIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New CanNotCacelJobIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

#End Region

    End Class

End Namespace
