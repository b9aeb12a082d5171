Imports System.Runtime.Serialization

Namespace MarketingInfo
    ''' <summary>
    ''' If Marketing mapped functional subsystem is available Map it to subsystem Code Object
    ''' If ActivityCode is not passed or has blank value, Set the default Activity code as COMMUNICATION 
    ''' </summary>
    ''' 
    <Serializable()>
    Public Class MarketingProspectActivity
        Inherits Generated.MarketingInfo.MarketingProspectActivity

#Region "Constructors, destructors, and data providers"

        ''' <summary>
        ''' Used when the object is rebuilt from serialized data; the base class restores the state.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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
        ''' Set the default property values of Marketing prospect activity.
        ''' </summary>
        Private Sub SetDefaultPropertyValue()
            'Set the default activity code
            Me.ActivityCode = Me.ActivityCode.List("COMMUNICATION").ToCodeObject

            'Mapping the global placeholder to SubSystemCode
            If [Global].GlobalPlaceholder.Fetch("MarketingMapFunctionSubsystem") IsNot Nothing Then
                ' Subsystem is mapped only when the MarketingMapFunctionSubsystem placeholder is
                ' set. Otherwise it keeps the value the base row gave it. The placeholder is
                ' fetched a second time here to read its value.
                Me.Subsystem = Me.Subsystem.List([Global].GlobalPlaceholder.Fetch("MarketingMapFunctionSubsystem")).ToCodeObject
            End If
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Defaults are applied after the base row has been built. ActivityCode becomes
            ' COMMUNICATION on every built row, whatever value it held before.
            SetDefaultPropertyValue()
        End Sub

    End Class
End Namespace
