' Represents a user's quick-pick entry for a product on top of the generated base class. The
' record is always tied to the current context user, both in the container constructor and in the
' UserId setter. Changing ProductId drops the loaded Product child and checks the new id with
' InvalidProductIDForQuickPickSetupIssue. Validate adds checks for public picks: a database lookup
' for the same product published by other users, and an expiration date check against the server
' date.
Imports CALNENIX.API.Core

Namespace ProductInfo
<Serializable>
Public Class ProductQuickPick
  Inherits CALNENIX.API.Generated.ProductInfo.ProductQuickPick


#Region "Constructors"

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
    ' Only new records built for a container get the context user here; rows loaded from a DataRow
    ' keep their stored user.
    Me.UserId = Me.UserId.List(App.Context.UserId).ToCodeObject
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

#End Region

#Region "Attributes"

  Public Overrides Property ProductId As Long
    Get
      Return MyBase.ProductId
    End Get
    Set(ByVal Value As Long)
      ' When the id changes, the Product child is marked not filled so the product loaded for the
      ' old id is not reused.
      If Me.ProductID <> Value AndAlso Me.Children("Product") IsNot Nothing Then
        Me.Children("Product").IsFilled = False
      End If
      MyBase.ProductId = Value
      InvalidProductIDForQuickPickSetupIssue.Assert(Me.Product Is Nothing, Me)
    End Set
  End Property

  Public Overrides Property UserId As CALNENIX.API.Core.ICode
    Get
      Return MyBase.UserId
    End Get
    Set(value As Core.ICode)
      ' The incoming value is ignored, so any assignment stores the context user.
      MyBase.UserId = MyBase.UserId.List(App.Context.UserId).ToCodeObject()
    End Set
  End Property

  Public Overrides ReadOnly Property ProductDescription As String
    Get
      Return If(MyBase.Product() Is Nothing, String.Empty, MyBase.Product().ShortName)
    End Get
  End Property

  Public Overrides ReadOnly Property PublicProductsExists As Boolean
    Get
      ' The query returns 1 when another user has a public, unexpired quick pick for the same
      ' organization, unit and product.
      Dim wsSQL As String = "SELECT TOP 1 1 FROM PRODUCT_QUICK_PICK WHERE (EXPIRATION_DATE IS NULL OR EXPIRATION_DATE >= CAST(GETDATE() AS DATE)) AND PUBLIC_FLAG='Y' AND ORG_ID={0} AND ORG_UNIT_ID={1} AND PRODUCT_ID={2} AND USER_ID <> {3}"
      wsSQL = String.Format(wsSQL, CALNENIX.Common.Functions.QuoteString(OrganizationId), CALNENIX.Common.Functions.QuoteString(OrganizationUnitId), ProductId, CALNENIX.Common.Functions.QuoteString(UserIdString))
      Return CALNENIX.API.CommonHelper.ExecuteSQLAndReturnSingleValue(Of Integer)(wsSQL) = 1
    End Get
  End Property

#End Region

#Region "Behaviors"

  Public Overrides Sub Validate()
    MyBase.Validate()

    ' AndAlso skips the database query when the pick is not public.
    Dim wnPublicProductExists As Integer = If(Me.PublicFlag AndAlso Me.PublicProductsExists, 1, 0)
    InvalidPublicProductIDForQuickPickSetupIssue.Assert(wnPublicProductExists <> 0, Me)

    ' Nothing is Date.MinValue, so an unset date is skipped. For example, an expiration of
    ' yesterday compares below today's server date and yields 1.
    Dim wnIsPublicAndInvalidExpDate As Integer = If(Me.PublicFlag AndAlso Date.Compare(Me.ExpirationDate, Nothing) <> 0 AndAlso Date.Compare(Me.ExpirationDate, App.ServerDateTime.Date) < 0, 1, 0)
    InvalidDateIssue.Assert(wnIsPublicAndInvalidExpDate <> 0, Me, "Expiration Date", "Expiration date cannot be less than current date for public Quick Pick Product.")
  End Sub

#End Region

End Class
End Namespace
