' Extends the generated reporting application parameters list so that, after the base Fill loads
' it, the existing sort settings are cleared and the list is sorted by DisplayOrder; the
' constructors only pass their arguments to the base.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo


Namespace ReportingInfo
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1032")> _
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1018")> _
<Serializable()> _
Public Class ReportingApplicationParameters
    Inherits CALNENIX.API.Generated.ReportingInfo.ReportingApplicationParameters

    Dim oReportingApplication As IReportingApplication

#Region " Constructors "

    ''' <summary>
    ''' Used when the object is deserialized; it hands the stored data straight to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

#End Region

    Public Overrides Sub Fill()
        Dim sSQL As New System.Text.StringBuilder
        Dim sorts(0) As ISortPropertyInfo

        sorts(0) = New SortPropertyInfo("DisplayOrder")

        MyBase.Fill()

        ' Sort settings left from the base fill are cleared before the one-entry DisplayOrder sort
        ' is applied.
        Me.SortProperties.Clear()

        Me.Sort(sorts)

    End Sub

End Class
End Namespace
