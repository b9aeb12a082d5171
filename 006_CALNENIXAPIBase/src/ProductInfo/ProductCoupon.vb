' Extends the generated product coupon link with checks that run as its fields change. Setting
' ProductId or CouponCode clears the related child's filled flag and then raises an issue when the
' product is missing or the coupon is not active. Validate repeats the coupon check. Changing the
' link status stamps the status date with the server date, briefly lifting the schema's read-only
' flags to allow it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Exceptions
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.Const

Namespace ProductInfo

    <Serializable()>
    Public Class ProductCoupon
        Inherits CALNENIX.API.Generated.ProductInfo.ProductCoupon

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

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Private Members "

        ''' <summary>
        ''' Clears the filled flag of the named child so it is not treated as already loaded; a
        ''' missing child is ignored.
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Not Me.Children(ChildObjectName) Is Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
            End If
        End Sub

#End Region

#Region " Properties "

        Public Overrides Property ProductId() As Long
            Set(ByVal Value As Long)
                ' Only new links may change product, and an id with no matching product raises
                ' InvalidProductIssue.
                If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Add Then
                    MyBase.ProductId = Value
                    RefreshChildObject("Product")
                    InvalidProductIssue.Assert(Me.Product Is Nothing, Me, CStr(Me.ProductId))
                End If
            End Set
            Get
                Return (MyBase.ProductId())
            End Get
        End Property


        Public Overrides Property CouponCode() As String
            Set(ByVal Value As String)
                MyBase.CouponCode = Value
                RefreshChildObject("OrderCoupon")
                ValidateCouponCode()
            End Set
            Get
                Return CStr(MyBase.CouponCode)
            End Get
        End Property

        ''' <summary>
        ''' The coupon passes only when OrderCoupon exists and has status A; a missing coupon or any
        ''' other status raises InvalidCouponIssue.
        ''' </summary>
        Private Sub ValidateCouponCode()
            If Not Me.OrderCoupon Is Nothing AndAlso Utilities.StringsEqual(MyBase.OrderCoupon.StatusCodeString, "A") Then
                InvalidCouponIssue.Assert(False, Me, CouponCode)
            Else
                InvalidCouponIssue.Assert(True, Me, CouponCode)
            End If
        End Sub
        Public Overrides Property LinkStatusCode() As CALNENIX.API.Core.ICode


            Set(ByVal Value As CALNENIX.API.Core.ICode)
                ' Only a real change stamps the date, so reassigning the same status leaves
                ' LinkStatusDate untouched.
                If Not Utilities.StringsEqual(Me.LinkStatusCodeString, Value.Code) Then
                    MyBase.LinkStatusCode = Value
                    ' LinkStatusDate is read-only in the schema, so the insert and update flags
                    ' are lifted just for this assignment and restored right after.
                    CType(Schema, IPropertyInfoList)("LinkStatusDate").IsReadOnly.OnInsert = False
                    CType(Schema, IPropertyInfoList)("LinkStatusDate").IsReadOnly.OnUpdate = False
                    LinkStatusDate = App.ServerDateTime.Date
                    CType(Schema, IPropertyInfoList)("LinkStatusDate").IsReadOnly.OnInsert = True
                    CType(Schema, IPropertyInfoList)("LinkStatusDate").IsReadOnly.OnUpdate = True
                End If
            End Set

            Get
                Return CType(Getter("LinkStatusCode"), ICode)
            End Get

        End Property

#End Region


#Region " Methods "
        ''' <summary>
        ''' Repeats the coupon check, so a coupon whose status is no longer A is reported even when
        ''' CouponCode was set earlier.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            ValidateCouponCode()
        End Sub

#End Region
    End Class

End Namespace
