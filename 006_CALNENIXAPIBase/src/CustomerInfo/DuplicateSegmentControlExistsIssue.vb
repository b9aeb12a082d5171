' Reports, as an Error, duplicate segment control records on a business object collection rather
' than on a single object. The issue carries no owner and its key has no Guid, so a single key
' stands for the condition in a collection's ValidationIssues. Assert checks Contains before both
' adding and removing. As a result, repeated true calls keep one issue, and false calls on a
' collection without it do nothing.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()> _
 Public Class DuplicateSegmentControlExistsIssue
    Inherits API.Core.Validation.IssueBase
#Region " Constructors "
    ''' <summary>
    ''' Passes no business object to the base; the collection argument is not stored here.
    ''' </summary>
    Public Sub New(ByVal BusinessObjectCollection As API.Core.IBusinessObjectCollection)
      MyBase.New(Nothing)
      ' Severity, caption and message are set here because the one-argument base constructor
      ' receives only Nothing.
      Me.Severity = IssueSeverityEnum.Error
      Me.Caption = "Duplicate Segment Control Records Exists"
      Me.Message = "Duplicate Segment Control Records Exists in Segments this Customer Controls / Employee Segments Rule"
    End Sub
#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' The key holds no Guid and ignores the argument, giving
    ''' ":CALNENIX.API.Base.CustomerInfo.DuplicateSegmentControlExistsIssue:" for every collection.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
      Return String.Format(":{0}:", GetType(DuplicateSegmentControlExistsIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
      ' The key is computed once and used for both Contains checks and the removal.
      Dim strKey As String = GetKey(BusinessObjectCollection)
      If Expression Then
        ' Skipping the add when the key exists keeps repeated true calls from adding more
        ' instances under the same key.
        If Not BusinessObjectCollection.ValidationIssues.Contains(strKey) Then
          BusinessObjectCollection.ValidationIssues.Add(New DuplicateSegmentControlExistsIssue(BusinessObjectCollection))
        End If
      Else
        If BusinessObjectCollection.ValidationIssues.Contains(strKey) Then
          BusinessObjectCollection.ValidationIssues.Remove(strKey)
        End If
      End If
    End Sub
#End Region
  End Class
End Namespace
