' EFT info collection that forwards each constructor unchanged to the generated base and makes the
' parameterless Fill always call the base Fill with True.
Imports CALNENIX.Extensions
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.CommunicationLayer
Imports System.Runtime.Serialization

Namespace ApplicationInfo
<Serializable()> _
Public Class ApplicationEftInfoList
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationEftInfoList

#Region "Contructor"
    ''' <summary>
    ''' Deserialization constructor; the Serializable collection is rebuilt through it from the
    ''' given SerializationInfo and StreamingContext.
    ''' </summary>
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
    ''' Overriding Fill fixes the base argument at True for every parameterless call on this class.
    ''' </summary>
    Public Overrides Sub Fill()
        MyBase.Fill(True) 'Defaults to eager loading 1:1 objects and children
    End Sub  'Fill

End Class  'ApplicationEftInfoList			
End Namespace
