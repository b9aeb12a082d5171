Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of Property Cannot Changed Issue.
    ''' </summary>
    <Serializable()> Public Class PropertyCannotChangeIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a Property Cannot Changed Issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String)
            ' Critical severity. PropertyName is both the issue's property and part of the default
            ' message; for example, "Status" gives "Property Status cannot be changed.".
            MyBase.New(BusinessObject, PropertyName, Core.Validation.IssueSeverityEnum.Critical, Nothing, False, String.Format("Property {0} cannot be changed.", PropertyName))

        End Sub
        ''' <summary>
        ''' Same severity and property as the other constructor, but the caller supplies the whole
        ''' message.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
            MyBase.New(BusinessObject, PropertyName, Core.Validation.IssueSeverityEnum.Critical, Nothing, False, Message)

        End Sub

        ''' <summary>
        ''' PropertyName is the third key segment, so each property gets its own issue. For example,
        ''' "Status" gives "{Guid}:{type full name}:Status".
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(PropertyCannotChangeIssue).FullName, PropertyName)
        End Function
        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String)
            ' Raises with the default message. False removes only this property's issue.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New PropertyCannotChangeIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
        ''' <summary>
        ''' Shares the key with the other overload, so either overload clears an issue the other
        ''' raised. Message is used only when raising.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New PropertyCannotChangeIssue(BusinessObject, PropertyName, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub

    End Class
End Namespace
