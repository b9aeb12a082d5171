' Defines an error-level validation issue requiring at least one record to have its Default Queue
' flag set; it is raised or cleared on a business object through the shared Assert.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo
    ''' <summary>
    ''' atleast one record for default queue must have default flag set to Y
    ''' </summary>
    <Serializable()> _
    Public Class NoDefaultQueueIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, Optional ByVal strMsg As String = "")
            MyBase.new(BusinessObject, _
                        "", _
                        IssueSeverityEnum.Error, _
                        Nothing, _
                        False, _
                        strMsg)
        End Sub

        ''' <summary>
        ''' Formats the key as Guid, colon, this type's full name, colon; Assert passes this same
        ''' string to Remove.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                BusinessObject.Guid, _
                                GetType(NoDefaultQueueIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds a new issue carrying the fixed at-least-one-default text; False removes it by
        ''' the key from GetKey.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New NoDefaultQueueIssue(BusinessObject, "Atleast one record for Default Queue flag must have a default value of Yes."))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
