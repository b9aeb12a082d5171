' Declares a standard letter record built on IBusinessObject. The letter type, view name and
' subsystem are ICode values, while the file name, description and organization keys are strings.
' It also carries active, personalized and update flags, a read-only customer activities
' collection and a CanChangeFile flag. Three file functions return either a String or a Boolean.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationStandardLetter classes implement.
  ''' </summary>
  Public Interface IApplicationStandardLetter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property LetterTypeCode() As CALNENIX.API.Core.ICode
    Property FileName() As String
    Property LetterDescription() As String
    Property ActiveFlag() As Boolean
    Property PersonalizedFlag() As Boolean
    ReadOnly Property CustomerActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property CanChangeFile() As Boolean
    Property ViewName() As CALNENIX.API.Core.ICode
    Property OrganizationUnitId() As String
    Property OrganizationId() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property UpdateLastUsedAcsFlag() As Boolean
    Property FullLocalPath() As String
    Function DowloadFileForPreview() As String
    Function DeleteFileFromServer() As Boolean
    Function UploadFileOnTheServer() As Boolean
  End Interface
End Namespace
