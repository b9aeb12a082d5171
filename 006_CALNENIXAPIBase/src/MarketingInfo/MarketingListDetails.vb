' Concrete wrapper over the generated MarketingListDetails collection: four constructors forward
' their arguments to the base, and a private handler is attached to the base BeforeSave event.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace MarketingInfo
    <Serializable()>
    Public Class MarketingListDetails
        Inherits Generated.MarketingInfo.MarketingListDetails

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Forwards a name and a parent business object to the base unchanged; nothing else is done
        ''' here.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Private Sub CheckForDuplicateData(ByVal Value As String)
            Me.FindObject("", Me)
        End Sub

        Private Sub MarketingListDetails_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave

        End Sub


    End Class


End Namespace
