' Handles a product's mobile ("Web Display") settings: it checks the display begin and end dates
' against the product's availability and expiration dates, and supplies small and large image
' sizes. Validate runs the base checks, then the begin-date check, and runs the end-date check
' only if the begin-date check passed. Each check either asserts its issue with a message or
' clears it. Date.MinValue means an unset date, and such a date skips the comparisons. The four
' image dimensions load lazily and all at once from cached application codes on the first read of
' any of them.
Imports System.Drawing.Imaging
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CachedApplicationData
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.CodeNames

Namespace ProductInfo
<Serializable()>
Public Class ProductMobileControl
    Inherits CALNENIX.API.Generated.ProductInfo.ProductMobileControl

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' The checks run in order, and the first failure asserts InvalidBeginDateIssue with Message as
    ''' the prefix of its text, then returns False. When there is no Product, the date is always
    ''' accepted.
    ''' </summary>
    Private Function BeginDateIsValid(ByVal DateToValidate As Date, ByVal Message As String) As Boolean
        'Date cannot be less than the Product Available date.
        If Product IsNot Nothing Then
            Dim SELLING_PRODUCT As IProduct = Product
            If DateToValidate <> Date.MinValue AndAlso DateToValidate < SELLING_PRODUCT.AvailableDate Then
                InvalidBeginDateIssue.Assert(Me, True, Message & " cannot be less than Product Availability Date")
                Return False
            End If

            If DateToValidate <> Date.MinValue AndAlso SELLING_PRODUCT.ExpirationDate <> Date.MinValue AndAlso DateToValidate > SELLING_PRODUCT.ExpirationDate Then
                InvalidBeginDateIssue.Assert(Me, True, Message & " cannot be greater than Product Expiration Date")
                Return False
            End If

            If DateToValidate <> Date.MinValue AndAlso DateToValidate < MobileBeginDate Then
                InvalidBeginDateIssue.Assert(Me, True, Message & " cannot be less than Web Display Begin Date")
                Return False
            End If
        End If

        Return True
    End Function


    Dim _SmallImageUpdateRequiredOnSave As Boolean = False
    Dim _LargeImageUpdateRequiredOnSave As Boolean = False

    Dim _SmallImageDeleteRequiredOnSave As Boolean = False
    Dim _LargeImageDeleteRequiredOnSave As Boolean = False

    Dim _SmallImageFullPath As String = ""
    Dim _LargeImageFullPath As String = ""

    ''' <summary>
    ''' These stay Nothing until the first dimension read. After that, SetMobileImageDimensions has
    ''' given all four a value.
    ''' </summary>
    Dim _SmallImageHeight As Integer?
    Dim _SmallImageWidth As Integer?

    Dim _LargeImageHeight As Integer?
    Dim _LargeImageWidth As Integer?

    ''' <summary>
    ''' All four fields are zeroed first, so each one has a value even when a code is missing, and
    ''' the cache is read only once.
    ''' </summary>
    Private Sub SetMobileImageDimensions()
        _SmallImageWidth = 0
        _SmallImageHeight = 0
        _LargeImageWidth = 0
        _LargeImageHeight = 0

        'Get the Small Image Dimensions
        Dim imgSizeCode As IApplicationCode = ApplicationDataCache.ApplicationCode("APP", "PROD_MOBILE_IMAGE_SIZE", CodeNames.MobileImageSize.SMALL.ToString)
        ' Both options must be present, with Option1 as the width and Option2 as the height.
        ' Otherwise the size stays 0. Convert.ToInt16 throws on text that is not numeric or is
        ' above 32767.
        If imgSizeCode IsNot Nothing AndAlso Not String.IsNullOrEmpty(imgSizeCode.Option2) AndAlso Not String.IsNullOrEmpty(imgSizeCode.Option1) Then
            _SmallImageWidth = Convert.ToInt16(imgSizeCode.Option1)
            _SmallImageHeight = Convert.ToInt16(imgSizeCode.Option2)
        End If

        'Get the Large Image Dimensions
        imgSizeCode = ApplicationDataCache.ApplicationCode("APP", "PROD_MOBILE_IMAGE_SIZE", CodeNames.MobileImageSize.LARGE.ToString)
        If imgSizeCode IsNot Nothing AndAlso Not String.IsNullOrEmpty(imgSizeCode.Option2) AndAlso Not String.IsNullOrEmpty(imgSizeCode.Option1) Then
            _LargeImageWidth = Convert.ToInt16(imgSizeCode.Option1)
            _LargeImageHeight = Convert.ToInt16(imgSizeCode.Option2)
        End If
    End Sub

    Public Overrides ReadOnly Property SmallImageHeight As Integer
        Get
            ' Reading any one of the four properties loads all four, so the first read decides
            ' every dimension.
            If Not _SmallImageHeight.HasValue Then
                SetMobileImageDimensions()
            End If

            Return _SmallImageHeight
        End Get
    End Property

    Public Overrides ReadOnly Property SmallImageWidth As Integer
        Get
            If Not _SmallImageWidth.HasValue Then
                SetMobileImageDimensions()
            End If

            Return _SmallImageWidth
        End Get
    End Property

    Public Overrides ReadOnly Property LargeImageHeight As Integer
        Get
            If Not _LargeImageHeight.HasValue Then
                SetMobileImageDimensions()
            End If

            Return _LargeImageHeight
        End Get
    End Property

    Public Overrides ReadOnly Property LargeImageWidth As Integer
        Get
            If Not _LargeImageWidth.HasValue Then
                SetMobileImageDimensions()
            End If

            Return _LargeImageWidth
        End Get
    End Property

    Public Overrides Sub Validate()
        MyBase.Validate()

        ' Because the end-date check is skipped once the begin date fails, at most one of the two
        ' date issues is asserted in a pass.
        If Not ValidateBeginDates() Then Exit Sub
        If Not ValidateEndDates() Then Exit Sub
    End Sub

    Private Function ValidateBeginDates() As Boolean
        ' Both the begin-date and end-date issues are removed before revalidating. This stops an
        ' end-date issue from an earlier pass surviving when the begin-date check now fails first.
        Dim KeyString = InvalidBeginDateIssue.GetKey(Me)
        If ValidationIssues.Contains(KeyString) Then
            ValidationIssues.Remove(KeyString)
        End If
        KeyString = InvalidEndDateIssue.GetKey(Me)
        If ValidationIssues.Contains(KeyString) Then
            ValidationIssues.Remove(KeyString)
        End If

        If BeginDateIsValid(MobileBeginDate, "Web Display Begin Date") Then
            ' On success, the issue is asserted with False and an empty message, in place of a
            ' failure text.
            InvalidBeginDateIssue.Assert(Me, False, "")
        Else
            Return False
        End If

        Return True
    End Function

    Private Function ValidateEndDates() As Boolean

        If EndDateIsValid(MobileEndDate, MobileBeginDate, "Web Display End Date") Then
            InvalidEndDateIssue.Assert(Me, False, "")
        Else
            Return False
        End If

        Return True
    End Function

    Private Function EndDateIsValid(ByVal NewEndDate As Date, ByVal BeginDate As Date, ByVal Message As String) As Boolean

        ' An end date with no begin date is rejected, and this check runs even when there is no
        ' Product.
        If NewEndDate <> Date.MinValue AndAlso BeginDate = Date.MinValue Then
            InvalidEndDateIssue.Assert(Me, True, "Please specify a corresponding valid Begin date for " & Message)
            Return False
        End If

        If Product IsNot Nothing Then
            Dim SELLING_PRODUCT As IProduct = Product

            'End Date cannot be less than the Product Available date or Begin Date.
            If NewEndDate <> Date.MinValue Then
                ' The end date fails if it falls before either the availability date or the begin
                ' date. An end date after availability but before the begin date is still
                ' rejected.
                If NewEndDate < SELLING_PRODUCT.AvailableDate OrElse NewEndDate < BeginDate Then
                    InvalidEndDateIssue.Assert(Me, True, Message & " cannot be less than Product Availability Date or Begin Date")
                    Return False
                End If
            End If

            'End Date cannot be greater than the Product Expiry date.
            If NewEndDate <> Date.MinValue AndAlso SELLING_PRODUCT.ExpirationDate <> Date.MinValue Then
                ' This only applies when the product has an expiration date. An unset expiration
                ' date leaves the end date open.
                If NewEndDate > SELLING_PRODUCT.ExpirationDate Then
                    InvalidEndDateIssue.Assert(Me, True, Message & " cannot be greater than Product Expiry date")
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    Private Sub ResetIsFilledForChildObject(ByVal ChildObjectName As String)
        If Children(ChildObjectName) IsNot Nothing Then
            Children(ChildObjectName).IsFilled = False
        End If
    End Sub

End Class
End Namespace
