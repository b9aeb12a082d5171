' Keeps TotalPoints derived from its parts as SpacePoints plus ShowPoints plus SpecialPoints minus
' Violations. Each component setter recomputes the total after storing its value, and the
' TotalPoints getter recomputes before returning. A value written straight to TotalPoints is
' therefore replaced on the next read. Validation flags a negative total and a missing product.
Imports CALNENIX

Namespace ExhibitionInfo
<Serializable()> _
Public Class ExhibitionCustomerPoint
    Inherits CALNENIX.API.Generated.ExhibitionInfo.ExhibitionCustomerPoint

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, Byval context as System.Runtime.Serialization.StreamingContext)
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

#Region "Property Ovverrides"

    ''' <summary>
    ''' Each component setter writes through to the base first, so ResetTotalPoints reads the new
    ''' value when it rebuilds the total.
    ''' </summary>
    Public Overrides Property SpacePoints As Long
        Get
            Return MyBase.SpacePoints()
        End Get
        Set(ByVal value As Long)
            MyBase.SpacePoints() = value
            ResetTotalPoints()
        End Set
    End Property
    Public Overrides Property SpecialPoints As Long
        Get
            Return MyBase.SpecialPoints
        End Get
        Set(ByVal value As Long)
            MyBase.SpecialPoints = value
            ResetTotalPoints()
        End Set
    End Property
    Public Overrides Property ShowPoints As Long
        Get
            Return MyBase.ShowPoints
        End Get
        Set(ByVal value As Long)
            MyBase.ShowPoints = value
            ResetTotalPoints()
        End Set
    End Property
    Public Overrides Property Violations As Long
        Get
            Return MyBase.Violations
        End Get
        Set(ByVal value As Long)
            MyBase.Violations = value
            ResetTotalPoints()
        End Set
    End Property
    Public Overrides Property TotalPoints As Long
        Get
            ' The total is recomputed on every read. For example, space 10, show 5, special 2 and
            ' violations 4 give 13.
            ResetTotalPoints()
            Return MyBase.TotalPoints
        End Get
        Set(ByVal value As Long)
            ' The stored value lasts only until the next get, which overwrites it with the
            ' computed sum.
            MyBase.TotalPoints = value
        End Set
    End Property

    Public Overrides ReadOnly Property ExhibitionShortName() As String
        Get
            Dim sShortName = ""
            ' Returns an empty string rather than failing when no ProductInfo is attached.
            sShortName = If(Me.ProductInfo IsNot Nothing, Me.ProductInfo.ShortName, "")
            Return sShortName
        End Get
    End Property

#End Region

#Region "Validations"

    Public Overrides Sub Validate()
        MyBase.Validate()
        ' TotalPoints is read through the getter, so the check uses a freshly computed sum;
        ' violations larger than the other three points combined give a negative total here.
        IncorrectTotalPointIssue.Assert(Me.TotalPoints < 0, Me)
        RequiredProductIssue.Assert(Me.ProductInfo Is Nothing, Me)
    End Sub

#End Region

#Region "Reset Total Points"

    ''' <summary>
    ''' This is public so that callers can force the stored total back in line with the components;
    ''' it writes through MyBase to skip the override.
    ''' </summary>
    Public Sub ResetTotalPoints()
        MyBase.TotalPoints() = Me.SpacePoints + Me.ShowPoints + Me.SpecialPoints - Me.Violations
    End Sub

#End Region

End Class
End Namespace
