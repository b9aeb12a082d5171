Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.SqlObjects
Namespace MiscellaneousInfo

    <Serializable()>
    Public Class CompensatoryPerIssue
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
            ' this type's full name and the property name.
            Return BusinessObject.Guid & ":" & GetType(CompensatoryPerIssue).FullName & ":" & PropertyName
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
                ' The range in this message matches the 0 to 10000 check in
                ' HotelBlockingMaster.Validate, so change both together.
                Dim lMessage As String = PropertyName & Chr(58) & " Valid value must be between 0 and 10000."
                BusinessObject.ValidationIssues.Add(New CompensatoryPerIssue(BusinessObject, PropertyName,
                                                                lMessage))

            Else

                ' Called on every valid pass, so a corrected rate clears the issue.
                BusinessObject.ValidationIssues.Remove(CompensatoryPerIssue.GetKey(BusinessObject, PropertyName))

            End If
        End Sub

#End Region

    End Class

End Namespace
