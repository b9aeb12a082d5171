Namespace ApplicationInfo
    ''' <summary>
    ''' Validation issue keyed per object and type. Assert adds it when the expression is True and
    ''' removes it by key when False.
    ''' </summary>
    <Serializable()> _
    Public Class EFTSetupShouldHaveAValidDebitAccount
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The debit account has no GL cash account set up. Select a valid debit account.")
    End Sub

    ''' <summary>
    ''' Returns a key to uniquelly identify this Issue when appling it to a BusinessObject's ValidationIssues property.
    ''' </summary>
    ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>
    Public Shared Function GetKey(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

        ' Removal relies on this Guid-and-type key, for example
        ' "{guid}:CALNENIX...EFTSetupShouldHaveAValidDebitAccount:".
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EFTSetupShouldHaveAValidDebitAccount).FullName)
    End Function

    ''' <summary>
    ''' Asserts an instance of Me and adds it to the BusinessObject's ValidationIssues Collection 
    ''' or exert the instance from the ValidationIssues Collection.
    ''' </summary>
    ''' <param name="Expression">Determines if the Issue should be asserted or exerted.</param>    
    ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>    
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New EFTSetupShouldHaveAValidDebitAccount(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
