' Refreshes the global interface parameters after every save of the parameter detail list.
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.Common

Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationInterfaceParameterDetails
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationInterfaceParameterDetails

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Private Sub ApplicationInterfaceParameterDetails_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
      ' Runs whether or not the save succeeded, unlike the other AfterSave handlers here, which
      ' check SaveSuccessful.
      [Global].RefreshInterfaceParameters()
    End Sub
  End Class
End Namespace
