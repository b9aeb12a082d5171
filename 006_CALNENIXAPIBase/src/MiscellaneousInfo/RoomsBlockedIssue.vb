Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.SqlObjects
Namespace MiscellaneousInfo

    <Serializable()>
    Public Class RoomsBlockedIssue
        Inherits IssueBase

#Region "Constructors"

        ''' <param name="BusinessObject">The object the issue is attached to</param>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
            ' Error severity, tied to the named property.
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

#End Region

#Region "Methods"

        Public Shadows Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            ' Assert removes by this key, built like the key the issue carries: the object's Guid,
            ' this type's full name and the property name. Issues on different properties
            ' therefore stay separate.
            Return BusinessObject.Guid & ":" & GetType(RoomsBlockedIssue).FullName & ":" & PropertyName
        End Function

#End Region

#Region "Assertions"

        ''' <summary>
        ''' Assert/Deassert an issue
        ''' </summary>
        ''' <param name="Expression">When True, assert the issue</param>
        ''' <param name="BusinessObject">BusinessObject containing the issue</param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                ' Chr(58) is a colon, so the text reads like "Rooms Blocked: Value should be …".
                Dim lMessage As String = PropertyName & Chr(58) & " Value should be greater than or eaqual to Number of room reserved."
                BusinessObject.ValidationIssues.Add(New RoomsBlockedIssue(BusinessObject, PropertyName,
                                                                lMessage))

            Else

                ' Called on every valid pass, so a corrected count clears the issue.
                BusinessObject.ValidationIssues.Remove(RoomsBlockedIssue.GetKey(BusinessObject, PropertyName))

            End If
        End Sub

#End Region

    End Class

End Namespace
