Imports CALNENIX
Namespace GeneralLedgerInfo
  ''' <summary>
  ''' Collection of GL cash accounts. Construction and Fill go straight to the generated base class,
  ''' which holds the rest of the behaviour.
  ''' </summary>
  <Serializable()> _
  Public Class GLCashAccounts
    Inherits Generated.GeneralLedgerInfo.GLCashAccounts


#Region " Constructors "

    ''' <summary>
    ''' Serialization constructor. It hands the stored state to the base so the Serializable
    ''' collection can be rebuilt.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgID As String, ByVal OrgUnitId As String)
      MyBase.New(OrgID, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

    ''' <summary>
    ''' Execute the default fill for the object with the default class contstants sproc
    ''' This call should be overridden by the Framework Object - and called by the base object level
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Fill()
      MyBase.Fill(True)
    End Sub

  End Class
End Namespace
