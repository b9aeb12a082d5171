' Records or clears an Error-severity validation issue for one property of a business object.
' Assert adds a new issue to the object's ValidationIssues when its expression is True. When it is
' False, Assert removes the issue under the key GetKey builds from the object's Guid, this type's
' full name and the property name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

#Region " Imports and class definition"


#End Region

    <Serializable()> _
    Public Class InvalidColumnValueIssue
        Inherits IssueBase

        ''' <summary>
        ''' Every issue of this type is created with Error severity and the caller's message, and
        ''' the remaining base arguments are fixed.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
            MyBase.new(BusinessObject, _
                    PropertyName, _
                    IssueSeverityEnum.Error, _
                    Nothing, _
                    False, _
                    Message)
        End Sub

        ''' <summary>
        ''' The property name is part of the key, so one object can hold a separate issue per
        ''' property, e.g. "{Guid}:...InvalidColumnValueIssue:SetupCode". A False assert clears only
        ''' that property's issue.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            ' The type's full name in the middle keeps this key distinct from other issue types
            ' recorded for the same object and property.
            Return String.Format("{0}:{1}:{2}", _
                                BusinessObject.Guid, _
                                GetType(InvalidColumnValueIssue).FullName, _
                                PropertyName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
            ' A True expression signals the invalid case here, so True records the issue and False
            ' clears it.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidColumnValueIssue(BusinessObject, PropertyName, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub

    End Class

End Namespace
