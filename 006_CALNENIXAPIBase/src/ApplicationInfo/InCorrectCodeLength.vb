Namespace ApplicationInfo
    ''' <summary>
    ''' Error raised when an application type's code length is shorter than one of its existing
    ''' codes.
    ''' </summary>
    <Serializable()> _
    Public Class InCorrectCodeLength
    Inherits CALNENIX.API.Core.Validation.IssueBase

    ''' <summary>
    ''' Creates a new InCorrectCodeLength Instance.
    ''' </summary>
    ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>
    Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
        ' Error severity, so the object stays invalid until the length fits every code.
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Code Length")
    End Sub

    ''' <summary>
    ''' Returns a key to uniquely identify this Issue when appling it to a BusinessObject's ValidationIssues property.
    ''' </summary>
    ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>
    Public Shared Function GetKey(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

        ' Assert(False) removes the issue by this key, which clears it once the code length is
        ' fixed.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InCorrectCodeLength).FullName)
    End Function

    ''' <summary>
    ''' Asserts an instance of Me and adds it to the BusinessObject's ValidationIssues Collection 
    ''' or exert the instance from the ValidationIssues Collection.
    ''' </summary>
    ''' <param name="Expression">Determines if the Issue should be asserted or exerted.</param>    
    ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>    
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InCorrectCodeLength(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
