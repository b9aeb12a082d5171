Namespace FundRaisingInfo
    ''' <summary>
    ''' Appeal premium business object. It flags a product id that does not resolve to a product.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingAppealPremium
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingAppealPremium

#Region " Constructors "

        ''' <summary>
        ''' Deserialize a <see cref="FundRaisingAppealPremium">FundRaisingAppealPremium</see> instance.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAppealPremium">FundRaisingAppealPremium</see> without a collection.
        ''' </summary>
        ''' <remarks>This should only be used when creating an independently-tracked child object.</remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        '''  Creates a new instance of <see cref="FundRaisingAppealPremium">FundRaisingAppealPremium</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="CALNENIX.API.Core.IBusinessObjectCollection">collection</see> containing the object.</param>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAppealPremium">FundRaisingAppealPremium</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="CALNENIX.API.Core.IBusinessObjectCollection">collection</see> containing the object.</param>
        ''' <param name="Row">The <see cref="DataRow"/> containing the data for this object.</param>
        ''' <remarks>This constructor should only called when rehydrating objects from the database.</remarks>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                MyBase.ProductId = value
                ' CStr of a Long never returns an empty string, so this condition depends only on
                ' whether ProductInfo resolves.
                Dim test As Boolean = Not String.IsNullOrEmpty(CStr(value)) AndAlso ProductInfo Is Nothing
                InvalidPremiumProductIssue.Assert(test, Me, String.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Returns the ShortName of the associated product
        ''' </summary>
        Public Overrides ReadOnly Property ProductShortName() As String
            Get
                ' With no resolvable product, an empty short name is returned instead of failing.
                If ProductInfo Is Nothing Then Return String.Empty
                Return ProductInfo.ShortName
            End Get
        End Property

    End Class
End Namespace
