Option Strict On
Imports CALNENIX.API.Base.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Database
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo

  ''' <summary>
  ''' This issue belongs to a collection, not a single object. The base gets Nothing, and the key
  ''' is ":<full type name>:" for every collection.
  ''' </summary>
  <System.Serializable()>
  Public Class ContactTrackingInactiveCodeIssue
    Inherits IssueBase

#Region " Constructors "

    Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
      MyBase.New(Nothing)

      Severity = IssueSeverityEnum.Error
      ResponseRequired = False

      Caption = "Contact Tracking Code Issue"
      Message = "Contact Tracking Code must exist and be active in order to create a new record with Subsystem: CUS, Type: ACTIVITY and Code: CONTACTTRACKING"
    End Sub

#End Region

#Region " Shared Functions "

    ''' <summary>
    ''' Every collection gets the same key; the argument is not used.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObjectCollection As IBusinessObjectCollection) As String
      Return String.Format(":{0}:", GetType(ContactTrackingInactiveCodeIssue).FullName)
    End Function

    ''' <summary>
    ''' Contains is checked both ways, so repeated asserts never add a second copy and never remove
    ''' a missing one.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObjectCollection As IBusinessObjectCollection)
      Dim key As String = GetKey(BusinessObjectCollection)
      If Expression = True Then
        If BusinessObjectCollection.ValidationIssues.Contains(key) = False Then
          BusinessObjectCollection.ValidationIssues.Add(New ContactTrackingInactiveCodeIssue(BusinessObjectCollection))
        End If
      Else
        If BusinessObjectCollection.ValidationIssues.Contains(key) = True Then
          BusinessObjectCollection.ValidationIssues.Remove(key)
        End If
      End If
    End Sub

#End Region

  End Class
End Namespace
