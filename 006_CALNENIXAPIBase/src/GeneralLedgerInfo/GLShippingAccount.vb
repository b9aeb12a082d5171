' Shipping account whose effective date range is checked whenever either date changes. BuildRow
' defaults the begin date to the server's current date, and each date setter calls ValidateDates
' to add or remove the date-range issue.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
<Serializable()> Public Class GLShippingAccount
    Inherits Generated.GeneralLedgerInfo.GLShippingAccount

#Region "Constructors"

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    Protected Overrides Sub BuildRow()
        'Setting effective begin date
        MyBase.BuildRow()
        ' Goes through the overridden setter, so the date check runs at once.
        Me.EffectiveBeginDate = [Global].App.ServerDateTime.Date
    End Sub

    Public Overrides Property EffectiveBeginDate As Date
        Get
            Return MyBase.EffectiveBeginDate
        End Get
        Set(ByVal value As Date)
            MyBase.EffectiveBeginDate = value
            ValidateDates()
        End Set
    End Property

    Public Overrides Property EffectiveEndDate As Date
        Get
            Return MyBase.EffectiveEndDate
        End Get
        Set(ByVal value As Date)
            MyBase.EffectiveEndDate = value
            ValidateDates()
        End Set
    End Property

    Private Sub ValidateDates()
        ' Flags only when both dates are set, meaning neither is Date.MinValue, and the begin date
        ' is later than the end date; an unset end date or equal dates pass.
        InvalidGLShippingAccountEffectiveBeginAndEndDateIssue.Assert(Me.EffectiveBeginDate <> Date.MinValue AndAlso Me.EffectiveEndDate <> Date.MinValue AndAlso Me.EffectiveBeginDate > Me.EffectiveEndDate, Me)
    End Sub


End Class
End Namespace
