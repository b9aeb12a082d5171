' Clears committee data that does not apply to each customer certification just before the
' collection is saved. Every constructor, including the deserialization one, attaches the same
' BeforeSave handler, so the cleanup runs however the collection was created. For each item, the
' ad hoc flag decides which side is kept: ad hoc items lose their committee master customer and
' sub customer, and all other items lose their committee list.
Imports CALNENIX.API.BusinessBaseExtensionMethods
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.SqlObjects

Namespace CertificationInfo
<Serializable()>
Public Class CertificationCustomerCertifications
    Inherits Generated.CertificationInfo.CertificationCustomerCertifications

#Region "Constructor"
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        AddHandler Me.BeforeSave, AddressOf Me.CertificationCustomerCertifications_BeforeSave
    End Sub
    Public Sub New()
        MyBase.New()
        AddHandler Me.BeforeSave, AddressOf Me.CertificationCustomerCertifications_BeforeSave
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
        AddHandler Me.BeforeSave, AddressOf Me.CertificationCustomerCertifications_BeforeSave
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
        AddHandler Me.BeforeSave, AddressOf Me.CertificationCustomerCertifications_BeforeSave
    End Sub

#End Region
    ''' <summary>
    ''' Cancel is never set, so this handler only adjusts data and never stops a save.
    ''' </summary>
    Private Sub CertificationCustomerCertifications_BeforeSave(ByRef Cancel As Boolean)
        If Me.Count > 0 Then
            Dim i As Integer
            For i = 0 To Me.Count - 1
                If Me.Item(i).AdhocCommitteeFlag Then
                    Me.Item(i).CommitteeMasterCustomer = Nothing
                    Me.Item(i).CommitteeSubCustomer = 0
                Else
                    If Me.Item(i).Committees.Count > 0 Then
                        Dim j As Integer
                        ' Runs from the last index down so each RemoveAt leaves the indexes still
                        ' to be visited unchanged.
                        For j = Me.Item(i).Committees.Count - 1 To 0 Step -1
                            Me.Item(i).Committees.RemoveAt(j)
                        Next
                    End If
                End If
            Next
        End If

    End Sub

End Class
End Namespace
