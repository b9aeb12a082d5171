Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.ThirdPartyInterfaces
Imports CALNENIX.API.BusinessInterfaceDB


Namespace FundRaisingInfo
    <Serializable()> _
    Public Class FundRaisingFunds
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingFunds

        ''' <summary>
        ''' Handles the case where the view objects need to be deserialized
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ' Specifies the objects that should be loaded for organization unit obtained by user.[Do not remove this Sub]
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Runs after every save, whether or not it succeeded. It clears the cached "(FundList)"
        ''' entries so code lists built from funds are rebuilt with the saved changes.
        ''' </summary>
        Private Sub FundRaisingFunds_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            [Global].App.CodeCache.Clear("(FundList)")
        End Sub
    End Class

End Namespace
