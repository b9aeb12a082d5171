' Declares a typed collection of customer activities, with typed add, create and remove members
' and helpers for contact tracking records, an extra filter string, deleting and saving one
' activity, and marking files for deletion.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivities classes implement.
  ''' </summary>
  Public Interface ICustomerActivities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerActivity
    Overloads Sub Fill(ByVal CustomerActivityId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivity) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerActivity
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerActivity
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivity)
    Function AddContactTrackingRecord() As CALNENIX.API.CustomerInfo.ICustomerActivity
    Function GetAdditionalFilter() As String
    Function DeleteActivityAndSave(ByVal ActivityId As Long) As Boolean
    ''' <summary>
    ''' The folder is given as a Long number, not as a path string.
    ''' </summary>
    Sub SetFilesToDelete(ByVal FileName As String, ByVal FolderName As Long)
  End Interface
End Namespace
