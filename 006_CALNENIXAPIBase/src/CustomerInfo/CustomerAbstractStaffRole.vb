' The constructors only forward to the generated staff role base, and ActiveFlag is worked out
' from the role's date range against the server clock rather than read from data.
Imports System.Runtime.Serialization

Namespace CustomerInfo
  <Serializable()>
  Public Class CustomerAbstractStaffRole : Inherits Generated.CustomerInfo.CustomerAbstractStaffRole

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#Region "Properties"

        Public Overrides ReadOnly Property ActiveFlag As Boolean
      Get
        ' The role is active when BeginDate is not after server time and EndDate is unset or still
        ' in the future; an EndDate equal to server time counts as inactive.
        If (BeginDate > App.ServerDateTime) _
           OrElse (EndDate <> Nothing AndAlso EndDate <= App.ServerDateTime) Then
          Return False
        Else
          Return True
        End If
      End Get
    End Property

#End Region

  End Class
End Namespace
