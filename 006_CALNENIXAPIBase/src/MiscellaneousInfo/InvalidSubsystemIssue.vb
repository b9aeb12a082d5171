Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.SqlObjects

Namespace MiscellaneousInfo

    <Serializable()>
    Public Class InvalidSubsystemIssue
        Inherits IssueBase

#Region "Constructors"

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Error severity with no property name, so there is one subsystem issue per object.
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Invalid Subsystem defined.")
        End Sub

#End Region

#Region "Methods"

        Public Shadows Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Assert removes by this key, built like the key the issue carries: the object's Guid
            ' and this type's full name.
            Return BusinessObject.Guid & ":" & GetType(InvalidSubsystemIssue).FullName & ":"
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
            ' True adds and False removes by key, so a corrected subsystem clears on the next
            ' Validate.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidSubsystemIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidSubsystemIssue.GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class

End Namespace
