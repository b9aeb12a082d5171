' Extends the generated organization-unit address collection and changes only how a plain Fill()
' loads. The constructors forward to the base unchanged.
Imports System
Imports System.Runtime.Serialization
Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationOrganizationUnitAddresses
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationOrganizationUnitAddresses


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

    ''' <summary>
    ''' Uses the Fill(True) overload instead of the parameterless base path.
    ''' </summary>
    Public Overrides Sub Fill()
      ' Any caller that uses Fill() gets the base's one-Boolean overload with True, exactly as if
      ' it had called Fill(True) directly.
      MyBase.Fill(True)
    End Sub
  End Class
End Namespace
