' Error stating that a digital-edition subscriber needs an email address before the issue can be
' fulfilled; Assert adds it on a true expression and otherwise clears it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo


    <Serializable()> Public Class EmailAdressNotAvailableforDigitalSubscriberIssue : Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Email address missing for digital subscriber Issue "
            Message = "Subscribers for Digital edtion must have an email adress to fulfill the issue. Please make sure that email address is provided for the subscriber."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EmailAdressNotAvailableforDigitalSubscriberIssue).FullName)
        End Function

        ''' <summary>
        ''' Takes the concrete BusinessObject type, unlike the interface taken by the constructor
        ''' and GetKey.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New EmailAdressNotAvailableforDigitalSubscriberIssue(BusinessObject))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Remove is reached only when Contains reports the key, so clearing an issue that
                ' was never raised does nothing.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class
End Namespace
