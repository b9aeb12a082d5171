' Extends the generated GDPR activity business object to control which resolution fields can be
' edited and to stamp or clear who resolved it and when. EnableDisable reapplies the locks after a
' row is built, after a fill and whenever the activity code changes. Validate marks the customer
' for anonymization when a saved activity moves from unresolved to resolved.
Imports CALNENIX.API.Core
Namespace CustomerInfo

  <Serializable()> _
  Public Class CustomerGdprActivity
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerGdprActivity

#Region "Constructors"
    'deserializing constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
      End Sub
    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.new(Container)
    End Sub
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.new(Container, Row)
    End Sub
    Public Sub New(Schema As ISchema)
      MyBase.new(Schema)
    End Sub
#End Region 'Constructors

#Region "overrides"
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      EnableDisable()
    End Sub
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      EnableDisable()
    End Sub

    Private Sub EnableDisable()
      ' The flag is editable on new objects or when the code is RIGHT_TO_FORGET; an existing
      ' record with any other code gets it locked.
      [ReadOnly]("ResolvedFlag") = (Not Me.IsNewObjectFlag AndAlso Not GdprActivityCodeString.Equals("RIGHT_TO_FORGET"))
      [ReadOnly]("ResolvedDate") = True
      [ReadOnly]("ResolvedBy") = True
    End Sub

    Public Overrides Property GdprActivityCode As ICode
      Get
        Return MyBase.GdprActivityCode
      End Get
      Set(value As ICode)
        MyBase.GdprActivityCode = value
        EnableDisable()
      End Set
    End Property

    Public Overrides Sub Validate()
      MyBase.Validate()
      '- this customer is anonymized when the gdpr activity is resolved
      Dim strOriginalResolvedFlag As String = CStr(GetOriginalPropertyValue("ResolvedFlag"))
      ' Reset on every call so an earlier validation cannot leave a stale True.
      Me.IsCustomerAnonymized = False
      If Not Me.IsNewObjectFlag Then
        If String.IsNullOrEmpty(strOriginalResolvedFlag) OrElse strOriginalResolvedFlag.Equals("N") Then
          If ResolvedFlag Then
            Me.IsCustomerAnonymized = True
          End If
        End If
      End If
    End Sub

    Public Overrides Property ResolvedFlag As Boolean
      Get
        Return MyBase.ResolvedFlag
      End Get
      Set(value As Boolean)
        ' Captured before assignment so only a false-to-true change stamps date and user; setting
        ' True again keeps the existing stamp.
        Dim varOriginal As Boolean = MyBase.ResolvedFlag
        MyBase.ResolvedFlag = value
        If ResolvedFlag AndAlso Not varOriginal Then
          '- set the activity as resolved when user checks the check box
          [ReadOnly]("ResolvedDate") = False
          ResolvedDate = [Global].ServerDateTime.Date
          [ReadOnly]("ResolvedDate") = True

          [ReadOnly]("ResolvedBy") = False
          ResolvedBy = [Global].App.Context.UserId
          [ReadOnly]("ResolvedBy") = True
        End If

        If Not ResolvedFlag Then
          '- set the activity as unresolved when user unchecks the check box
          [ReadOnly]("ResolvedDate") = False
          ResolvedDate = Nothing
          [ReadOnly]("ResolvedDate") = True

          [ReadOnly]("ResolvedBy") = False
          ResolvedBy = String.Empty
          [ReadOnly]("ResolvedBy") = True
        End If
      End Set
    End Property

#End Region 'overrides

  End Class
End Namespace
