' Currency collection that forwards its constructors to the generated base and, after each save,
' clears the "AvailableCurrencyCode" entry from the application code cache.
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.Extensions
Imports CALNENIX.CommunicationLayer
Imports System.Runtime.Serialization

Namespace ApplicationInfo
<Serializable()> _
Public Class ApplicationCurrencies
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationCurrencies

#Region "Constructors"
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
    ''' SaveSuccessful is not checked, so the cache entry is cleared after failed saves as well as
    ''' successful ones.
    ''' </summary>
    Private Sub ApplicationCurrencies_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
        [Global].App.CodeCache.Clear("AvailableCurrencyCode")
    End Sub
End Class  'ApplicationCurrencies			
End Namespace
