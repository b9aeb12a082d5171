' Adds a customer id check to speaker appearance validation, on top of the generated base
' validation.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Data
Imports CALNENIX.API.SettingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Generated
Imports System.Timers
Imports CALNENIX.API.FinanceInfo
Imports clientInterface = CALNENIX.API.Interfaces
Imports CALNENIX.Shared
Imports CALNENIX.Shared.Base
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo


Namespace SpeakerInfo


#Region "Implementation"

    <Serializable()> _
    Public Class SpeakerAppearance
        Inherits CALNENIX.API.Generated.SpeakerInfo.SpeakerAppearance

#Region "Generated Code"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        ''' <summary>
        ''' Base validation runs first. The shared customer validator then checks the
        ''' MasterCustomerId and SubCustomerId properties of this object, with the two empty strings
        ''' and True passed as given.
        ''' </summary>
        Public Overrides Sub Validate()
            'set issue in case the Customer Id validation fails
            MyBase.Validate()

            ' The property names are plain strings, so renaming either property is not caught by
            ' the compiler.
            CALNENIX.API.Base.CustomerInfo.CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
        End Sub

    End Class

#End Region

End Namespace
