' Marks, as an Error, a customer EFT begin date that is later than today. GetKey pairs the
' business object's Guid with this type's full name. Assert adds a new issue on a true Expression
' or removes the one at that key on false.
Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerEFTInvalidBeginDateIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
      ' The message is fixed; the caller compares the begin date with today before calling Assert.
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Begin Date must be less than or equal to Today's Date")
    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerEFTInvalidBeginDateIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New CustomerEFTInvalidBeginDateIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
