' Defines the warning raised when a hotel blocking room's date falls outside the event period,
' with a shared Assert that adds it to or removes it from a business object.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.SqlObjects
Namespace MiscellaneousInfo

    <Serializable()>
    Public Class RoomDateIssue
        Inherits IssueBase

#Region "Constructors"

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Created at Warning severity with an empty property name, so the issue applies to the
            ' object as a whole.
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Warning, Nothing, False, "Block Date: Date specified is not within the period covered by the event.")
        End Sub

#End Region

#Region "Methods"

        Public Shadows Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key is the object's Guid, the type's full name and an empty property part, so
            ' Assert with False removes this object's date warning.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RoomDateIssue).FullName)
        End Function

#End Region

#Region "Assertions"

        ''' <summary>
        ''' Assert/Deassert an issue
        ''' </summary>
        ''' <param name="Expression">When True, assert the issue</param>
        ''' <param name="BusinessObject">BusinessObject containing the issue</param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' Room validation passes True when the date is out of range and False when it is in
            ' range, so this adds or removes the warning on each validation.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New RoomDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(RoomDateIssue.GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class

End Namespace
