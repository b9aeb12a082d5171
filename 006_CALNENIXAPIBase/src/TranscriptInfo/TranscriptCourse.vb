Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports [Global]

Imports CALNENIX.Client.Implementation.ApplicationCache


Namespace TranscriptInfo
<Serializable()> _
Public Class TranscriptCourse
    Inherits Generated.TranscriptInfo.TranscriptCourse

#Region "Constructors"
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

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Validate the Object and all child objects bubbling the results
    ''' </summary>
    Public Overrides Sub Validate()
        ' Status code rules run before the base validation.
        ValidateDataIntegrity()

        MyBase.Validate()
    End Sub

#End Region

#Region "Private Variables"
    Private _IsProductAssociatedToAnotherCourse As Boolean = False
    Private _IsProductAssociatedToAnotherCourseFilled As Boolean = False
#End Region


#Region "Public Functions"


    ''' <summary>
    ''' The product education list is refilled before the base cancel runs.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        RefreshProductEducation()
        MyBase.CancelEdit()
    End Sub

    ''' <summary>
    ''' A course cannot be deleted while any related list holds rows: product education, transcript
    ''' programs, certification requirement details, customer requirement details, customer
    ''' transcripts, products or order details. A list that is Nothing counts as empty.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            If ProductEducationInfo IsNot Nothing Then
                If ProductEducationInfo.Count > 0 Then
                    Return False
                End If
            End If

            If TranscriptProgramInfo IsNot Nothing Then
                If TranscriptProgramInfo.Count > 0 Then
                    Return False
                End If
            End If

            If CertificationRequirementDetailInfo IsNot Nothing Then
                If CertificationRequirementDetailInfo.Count > 0 Then
                    Return False
                End If
            End If

            If CertificationCustomerRequirementDetailInfo IsNot Nothing Then
                If CertificationCustomerRequirementDetailInfo.Count > 0 Then
                    Return False
                End If
            End If

            If TranscriptCustomerTranscriptInfo IsNot Nothing Then
                If TranscriptCustomerTranscriptInfo.Count > 0 Then
                    Return False
                End If
            End If

            If ProductInfo IsNot Nothing Then
                If ProductInfo.Count > 0 Then
                    Return False
                End If
            End If

            If OrderDetailInfo IsNot Nothing Then
                If OrderDetailInfo.Count > 0 Then
                    Return False
                End If
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Associates the product to the course
    ''' </summary>
    ''' <param name="ProductId"></param>
    ''' <returns>true/false: success or failure</returns>
    Public Overrides Function AssociateProduct(ByVal ProductId As Long) As Boolean
        ' Returns False when CanAssociateProduct refuses or there is no product education list.
        Dim iCount As Integer = 0
        Dim bReturnValue As Boolean = False


        'validation before association
        If CanAssociateProduct(ProductId) Then
            If ProductEducationInfo Is Nothing Then
                Exit Function
            End If

            Dim oProductEducation As IProductEducation

            With ProductEducationInfo
                ' The count before the fill is kept so that a higher count afterwards shows the
                ' fill brought in a stored row for this product.
                iCount = .Count()

                Dim AddedPDSeminar As New CALNENIX.API.Core.FilterItem("product_id = " & ProductId)
                .Fill(False, AddedPDSeminar, True)


                'check the product is its associated to seminar in the business layer
                If .Count > iCount Then

                    ' A stored row for the product is reused. It is taken out of any program and
                    ' moved to this course instead of adding a second row.
                    oProductEducation = .FindObject("ProductId", ProductId)

                    'set the seminarcode for the product 
                    If Not oProductEducation Is Nothing Then

                        'make sure that the eduation is not linked into a program
                        If oProductEducation.ProgramId.Length > 0 Then
                            oProductEducation.ProgramId = ""
                        End If

                        'set the seminar code to the subscription 
                        oProductEducation.CourseCode = Me.CourseCode

                        bReturnValue = True

                    End If

                End If

            End With

            ' if no association was done then we can create one.... 
            If Not bReturnValue Then
                ' Reached when the fill found no stored row or FindObject returned Nothing; a new
                ' link row is added for this product and course.
                oProductEducation = ProductEducationInfo.AddNew
                oProductEducation.ProductId = ProductId
                oProductEducation.CourseCode = Me.CourseCode
                bReturnValue = True
            End If
        End If

        Return bReturnValue

    End Function


    ''' <summary>
    ''' Disassociates the product from the course
    ''' </summary>
    ''' <param name="ProductId"></param>
    ''' <returns>true/false: success or failure</returns>
    Public Overrides Function DisassociateProduct(ByVal ProductId As Long) As Boolean
        ' The product is unlinked by clearing CourseCode, not by removing the row. Returns False
        ' when the list is missing or empty, or the product is not in it.
        Dim oProductEducation As IProductEducation

        Dim bReturnValue As Boolean = False

        ' Make sure we have a collection
        If ProductEducationInfo Is Nothing Then
            Exit Function
        End If
        ' See if there is any subscriptions in the list
        If ProductEducationInfo.Count > 0 Then
            With ProductEducationInfo
                'check the product is linked to the seminar
                oProductEducation = .FindObject("ProductId", ProductId)
                If oProductEducation IsNot Nothing Then
                    'set the CourseCode to empty to disassociate the product from the Seminar
                    oProductEducation.CourseCode = ""
                    bReturnValue = True
                End If
            End With

        End If
        Return bReturnValue
    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Public Overrides Function RefreshProductEducation() As Boolean
        MyBase.ProductEducationInfo.Fill(False, True, False)

        Return True
    End Function

    ''' <summary>
    ''' Sets this course on the product's row only when the product is in the loaded list and the
    ''' course has CE rows; otherwise returns False.
    ''' </summary>
    Public Overrides Function RefreshProductEducationCECredits(ByVal ProductId As Long) As Boolean

        If ProductEducationInfo IsNot Nothing Then
            Dim oProductEducation As IProductEducation

            oProductEducation = ProductEducationInfo.FindObject("ProductId", ProductId)

            If Not oProductEducation Is Nothing Then
                If TranscriptCourseCEs.Count > 0 Then
                    oProductEducation.CourseCode = Me.CourseCode
                    Return True
                End If
            End If
        End If

        Return False
    End Function

#End Region

#Region "Private Functions"

    ''' <summary>
    '''  This method validates the data integrity
    ''' </summary>
    Private Sub ValidateDataIntegrity()

        'Customised Validation for Status Code related rules
        StatusCodeValidations()

    End Sub

    ''' <summary>
    ''' The checks run in order and the first match picks the action code passed to the issue. The
    ''' issue is asserted whenever a check failed, and a Yes response lets the association go ahead
    ''' anyway.
    ''' </summary>
    Private Function CanAssociateProduct(ByVal ProductId As Long) As Boolean
        Dim bCanAssociateProduct As Boolean
        Dim sAlreadyUsedCourseCode As String = ""
        Dim sActionString As String = "NO"

        bCanAssociateProduct = False


        ''Note : If there is any other validation that is to be checked before associating this object with the product then . Add it here
        ' so this function will be extended further with the Additional Conditional checks


        'Check whether the course already linked to same course
        sAlreadyUsedCourseCode = CourseAssociatedToThisProduct(ProductId)
        If sAlreadyUsedCourseCode = CourseCode Then
            sActionString = "DUPLICATE_PRODUCT"
            'check for the CANNOT_ASSOCIATE product - already used by another education object condition
        ElseIf sAlreadyUsedCourseCode <> "" Then
            sActionString = "COURSE_ALREADY_USED"
            'check for the CANNOT_ASSOCIATE product as this product already linked to a program condition
        ElseIf IsProductAssociatedToATranscriptProgram(ProductId) Then
            sActionString = "LINKED_TO_TRNPROGRAM"
            'check for the CANNOT_ASSOCIATE product as this product subsystem string is not from either SUB,MTG,INV,MISC and needed to be catched here
        ElseIf IsProductAssociatedFromTheValidSubsystem(ProductId) Then
            sActionString = "INVALD_SUBSYSTEM"
            'Right to associate objects without any conditional criterias to satisfy
        Else
            bCanAssociateProduct = True
        End If


        'Note : Right result validations and validations messages will be selected with the condtional checks above	
        If AssociateProductIssue.Assert(Not bCanAssociateProduct, Me, sActionString) = API.Core.Validation.StandardResponseEnum.Yes Then
            ' A Yes response overrides whichever check failed.
            bCanAssociateProduct = True
        End If

        Return bCanAssociateProduct
    End Function

    ''' <summary>
    ''' The course's loaded list is searched first and the database only when that gives no course
    ''' code. A database result counts only when exactly one row comes back; zero or several rows
    ''' give "".
    ''' </summary>
    Private Function CourseAssociatedToThisProduct(ByVal ProductId As Long) As String
        'Need to get the CourseCode to the associated if there is any
        Dim sCourseCode As String = ""
        Dim oProductEducationList As IProductEducationList

        'check is there any objects available
        If Me.ProductEducationInfo IsNot Nothing Then
            'check whether the ProductEducation Object is linked to same product
            Dim oProductEducation As IProductEducation = Me.ProductEducationInfo.FindObject("ProductId", ProductId)

            'check the subscription to see if it is already linked
            If Not oProductEducation Is Nothing Then
                'product is already linked
                sCourseCode = oProductEducation.CourseCode
            End If

        End If

        'database calls
        If sCourseCode = "" Then

            'create a collection
            oProductEducationList = GetCollection(NamespaceEnum.ProductInfo, "ProductEducationList")

            oProductEducationList.Fill(ProductId)

            If Not oProductEducationList Is Nothing Then
                If oProductEducationList.Count = 1 Then
                    sCourseCode = oProductEducationList(0).CourseCode
                End If
            End If

        End If

        Return sCourseCode
    End Function

    ''' <summary>
    ''' Works on a new list filled for the product, not on this course's loaded list. A non-empty
    ''' ProgramId on the found row means the product belongs to a program.
    ''' </summary>
    Private Function IsProductAssociatedToATranscriptProgram(ByVal ProductId As Long) As Boolean

        Dim bIsProductAssociatedToAProgram As Boolean = False
        Dim oProductEducation As IProductEducation

        'Need to check whether this ProductEducation object is not in an existing program first

        'Checking from the objects in the database
        Dim oProductEducationList As IProductEducationList
        oProductEducationList = GetCollection(NamespaceEnum.ProductInfo, "ProductEducationList")

        oProductEducationList.Fill(ProductId)

        If oProductEducationList IsNot Nothing Then

            oProductEducation = oProductEducationList.FindObject("ProductId", ProductId)

            'If there is a product education for the subscription
            If Not oProductEducation Is Nothing Then
                'Need to check whether this ProductEducation object is not in an existing program first

                'checking is in a program
                If oProductEducation.ProgramId <> "" Then
                    bIsProductAssociatedToAProgram = True
                End If

            End If

        End If

        Return bIsProductAssociatedToAProgram

    End Function

    Private Function IsProductAssociatedFromTheValidSubsystem(ByVal ProductId As Long) As Boolean
        Dim bIsProductNotFromValidSubsystem As Boolean = False

        'Check whether the product for the product education is not coming from the MISC,MTG,INV and SUB Subsystems if its a SEI the product education has to be
        'checked additionally as well

        'check the product is associated from the valid subsystem
        If Me.ProductEducationInfo IsNot Nothing Then

            'check whether the ProductEducation Object is linked to same product
            Dim oProductEducation As IProductEducation = Me.ProductEducationInfo.FindObject("ProductId", ProductId)

            'Second condition will be a newly added condition which can check whether the product is associated from the expected subsystem
            If Not oProductEducation Is Nothing Then
                If Not oProductEducation.Product Is Nothing Then
                    ' True only for products outside MTG, MISC, INV and SUB. False when the product
                    ' is not in this course's loaded list or its Product is Nothing.
                    Select Case oProductEducation.Product.SubsystemString
                        Case "MTG", "MISC", "INV", "SUB"
                            bIsProductNotFromValidSubsystem = False
                        Case Else
                            bIsProductNotFromValidSubsystem = True
                    End Select
                End If
            End If

        End If


        Return bIsProductNotFromValidSubsystem

    End Function

    '''*****************************************************************************************
    ''' Implements the Latest Customer Schedueling #236338 
    '''	Aug-29-14
    '''*****************************************************************************************
    ''' <summary>
    ''' Status Code Violations -> Course cannot be active if Expiration date is in the past 
    ''' </summary>
    Private Sub StatusCodeValidations()

        'Rule: Cannot select Active Code if the Expiration Date is in the past ex:- Date is in the past when saving is a rule in addition to all other requirements of the enddate is past 		

        Dim iExpirationDateOnServerToday As Integer

        'Coureses Expiration Date
        If StatusCodeString = "A" AndAlso Not Functions.IsNullDate(ExpirationDate) AndAlso App.ServerDateTime.Date > ExpirationDate Then
            iExpirationDateOnServerToday = 1
        Else
            iExpirationDateOnServerToday = 0
        End If
        ' Asserted on every validation with the current result, so it follows the latest status
        ' and date.
        InvalidDateIssue.Assert(iExpirationDateOnServerToday = 1, Me, "ACTIVE_COURSE_TODAY_<_ED")

    End Sub


#End Region

End Class
End Namespace
