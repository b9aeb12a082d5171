' Declares the campaigns collection, forwarding its constructors to the generated base. After each
' save it clears the cached campaign list so that later reads reload it.
Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.Core

Namespace FundRaisingInfo
#Region "FundRaisingCampaigns"

    <Serializable()> Partial Public Class FundRaisingCampaigns
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCampaigns

#Region "Instance Declarations"

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Deserialization constructor needed for the Serializable attribute.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#End Region

        ''' <summary>
        ''' Handles the base AfterSave event; the cache is cleared whether or not SaveSuccessful is
        ''' True.
        ''' </summary>
        Private Sub FundRaisingCampaigns_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave

            App.CodeCache.Clear("(CampaignList)")

        End Sub

    End Class

#End Region

End Namespace
