Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo


Namespace ReportingInfo
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1032")> _
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1018")> _
<Serializable()> _
Public Class ReportingApplicationFiles
    Inherits CALNENIX.API.Generated.ReportingInfo.ReportingApplicationFiles

#Region " Constructors "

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


#Region " Overridable Methods "

    ''' <summary>
    ''' Renumbers FileSeq from 1 in the current FileSeq order, skipping deleted rows: 2, 5 (deleted)
    ''' and 9 become 1, 5 and 2.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean

		Dim iCounter As Integer = 0

        MyBase.Validate()

        'Get the list sorted by FileSeq
        Dim cList As List(Of IBusinessObject) = Me.GetSortedList("FileSeq", ComponentModel.ListSortDirection.Ascending)

		For Each file As IReportingApplicationFile In cList
			' Deleted files keep their old FileSeq and use up no number, so the remaining files
			' stay gap-free.
			If file.ObjectState <> Enumerations.BusinessObjectState.Deleted Then
				file.FileSeq = iCounter + 1
				iCounter = iCounter + 1
			End If
        Next

        Return Me.IsValid
    End Function

#End Region

End Class
End Namespace
