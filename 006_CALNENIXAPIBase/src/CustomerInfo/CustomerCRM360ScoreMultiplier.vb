' Keeps pairs of fields on a customer score-multiplier record equal: the gift and pledge
' transaction weights, and the award nominee and award nomination weights. Each overridden
' property reads its own base value. Its setter writes the same value to both members of its pair,
' so a caller can set either one and both end up matching. Text descriptions are linked the same
' way.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core


Namespace CustomerInfo
<Serializable()> Public Class CustomerCRM360ScoreMultiplier
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerCRM360ScoreMultiplier


#Region " Constructors "
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Both setters write through MyBase rather than Me. Calling the partner's overridden setter
    ''' would call back into this one, and the two would recurse without end.
    ''' </summary>
    Public Overrides Property GiftTransaction() As Decimal
        Get
            Return MyBase.GiftTransaction
        End Get
        Set(ByVal value As Decimal)
            MyBase.GiftTransaction = value
            MyBase.PledgeTransaction = value
        End Set
    End Property

    Public Overrides Property PledgeTransaction() As Decimal
        Get
            Return MyBase.PledgeTransaction
        End Get
        Set(ByVal value As Decimal)
            MyBase.PledgeTransaction = value
            MyBase.GiftTransaction = value
        End Set
    End Property

    ''' <summary>
    ''' AwardNominee and AwardNominationSubmitted mirror each other whichever one is assigned. For
    ''' example, setting AwardNominee to 2.5 also makes AwardNominationSubmitted return 2.5.
    ''' </summary>
    Public Overrides Property AwardNominee() As Decimal
        Get
            Return MyBase.AwardNominee
        End Get
        Set(ByVal value As Decimal)
            MyBase.AwardNominee = value
            MyBase.AwardNominationSubmitted = value
        End Set
    End Property

    Public Overrides Property AwardNominationSubmitted() As Decimal
        Get
            Return MyBase.AwardNominationSubmitted
        End Get
        Set(ByVal value As Decimal)
            MyBase.AwardNominee = value
            MyBase.AwardNominationSubmitted = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning either award description copies the text into both description fields, just as the
    ''' award numeric pair does.
    ''' </summary>
    Public Overrides Property AwardNominationSubmittedDescription() As String
        Get
            Return MyBase.AwardNominationSubmittedDescription
        End Get
        Set(ByVal value As String)
            MyBase.AwardNomineeDescription = value
            MyBase.AwardNominationSubmittedDescription = value
        End Set
    End Property

    Public Overrides Property AwardNomineeDescription() As String
        Get
            Return MyBase.AwardNomineeDescription
        End Get
        Set(ByVal value As String)
            MyBase.AwardNomineeDescription = value
            MyBase.AwardNominationSubmittedDescription = value
        End Set
    End Property

    ''' <summary>
    ''' The gift description is copied into the pledge description. PledgeTransactionDescription is
    ''' not overridden in this class, so setting it directly changes only the pledge text.
    ''' </summary>
    Public Overrides Property GiftTransactionDescription() As String
        Get
            Return MyBase.GiftTransactionDescription
        End Get
        Set(ByVal value As String)
            MyBase.GiftTransactionDescription = value
            MyBase.PledgeTransactionDescription = value
        End Set
    End Property


#End Region

End Class


End Namespace
