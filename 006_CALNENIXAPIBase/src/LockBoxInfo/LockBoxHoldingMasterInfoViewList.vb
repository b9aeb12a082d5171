' Extends the generated lock box holding master view list with its own IsDirty test. The list
' counts as changed if its Dataset has any deleted rows, or if any non-Nothing item reports
' IsDirty.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Namespace LockBoxInfo
    <Serializable()> _
    Public Class LockBoxHoldingMasterInfoViewList : Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxHoldingMasterInfoViewList


#Region " Constructors "
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region
        ''' <summary>
        ''' The Dataset check for deleted rows runs first. The loop then returns True at the first
        ''' item reporting IsDirty and skips Nothing entries, so False means neither test found a
        ''' change.
        ''' </summary>
        Public Overrides ReadOnly Property IsDirty As Boolean
            Get
                If Me.Dataset.HasChanges(Data.DataRowState.Deleted) = True Then
                    Return True
                End If
                Dim i As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView
                For Each i In Me
                    If IsNothing(i) = False Then
                        If i.IsDirty = True Then
                            Return True
                        End If
                    End If
                Next
                Return False
            End Get
        End Property
    End Class

End Namespace
