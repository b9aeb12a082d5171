' Overrides dirty checking for the nomination view list so that it scans the child items in
' parallel and reports True as soon as any one of them is dirty.
Imports System.Runtime.Serialization
Imports System.Threading.Tasks
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace AwardInfo
    <Serializable()>
    Public Class AwardNomineeNominationViewList
        Inherits API.Generated.AwardInfo.AwardNomineeNominationViewList

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property IsDirty As Boolean
            Get
                ' Threads running in parallel only ever write True into this shared flag, so the
                ' result does not depend on which child is found first.
                Dim dirty As Boolean = False

                ' The list's own state is not consulted, only its items; an empty list, or one
                ' holding only Nothing, gives False.
                Parallel.ForEach(Of IBusinessObject)(Items,
                                                     Sub(oChild, loopState)
                                                         If oChild IsNot Nothing Then
                                                             If oChild.IsDirty Then
                                                                 dirty = True
                                                                 ' Stop prevents new iterations from starting once a
                                                                 ' dirty child is found; iterations already running
                                                                 ' may still finish.
                                                                 loopState.Stop()
                                                             End If
                                                         End If
                                                     End Sub)

                Return dirty
            End Get
        End Property

    End Class
End Namespace
