' Collection of intercompany account records that adds nothing to its generated base except a
' parameterless Fill, which forwards to the base Fill with True. Every constructor hands its
' arguments unchanged to the matching base constructor.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Metadata

Namespace GeneralLedgerInfo

  ''' <summary>
  ''' Stores collection of intercompany account info details. 
  ''' </summary>
  <Serializable()> _
  Public Class GLIntercompanyAccounts
    Inherits CALNENIX.API.Generated.GeneralLedgerInfo.GLIntercompanyAccounts

    ''' <summary>
    ''' This signature follows the .NET serialization constructor pattern, which is used when a
    ''' serialized instance is restored.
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

    ''' <summary>
    ''' Fills collection with object.
    ''' </summary>
    Public Overrides Sub Fill()
      MyBase.Fill(True)
    End Sub

  End Class
End Namespace
