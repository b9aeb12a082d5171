' Collection of abstract submissions that, after each successful save, asks every submission
' flagged for it to delete its server-side submission file.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports System.Runtime.Serialization

Namespace AbstractInfo

    <Serializable()> _
    Public Class AbstractSubmissions
        Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissions

#Region " Constructors "
        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Sub New()
            MyBase.new()
        End Sub

        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

#End Region

        Private Sub AbstractSubmissions_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If (SaveSuccessful) Then
                For Each lItem As CALNENIX.API.AbstractInfo.IAbstractSubmission In Me
                    If lItem.IsSubmissionFileDeleteRequired Then
                        ' The flag stays set when the deletion returns False, so it is tried again
                        ' after the next successful save.
                        lItem.IsSubmissionFileDeleteRequired = Not lItem.DeleteServerSideSubmissionFile()
                    End If
                Next
            End If
        End Sub
    End Class
End Namespace
