' Extends the generated transcript exam with rules for exam status, deletion and links to product
' education rows. Setting the status or finishing a fill makes ExpirationDate required exactly
' when the status string equals "EXPIRED". Validation raises an issue for an active exam whose
' expiration date is before the server's date. AssociateProduct first runs CanAssociateProduct, a
' chain of lookups that may raise an issue the user can override. It then reuses or adds a row in
' ProductEducationInfo and stamps it with this exam's ExamCode. DisassociateProduct and the
' refresh methods work on that same child list, which CancelEdit reloads before the base cancel.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports Milerel.ApplicationServices

Namespace TranscriptInfo

  <Serializable()>
  Public Class TranscriptExam
    Inherits CALNENIX.API.Generated.TranscriptInfo.TranscriptExam

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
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

#Region "Public Properties"

    Public Overrides Property ExamStatusCode() As ICode
      Get
        Return MyBase.ExamStatusCode
      End Get
      Set(value As ICode)
        ' The base value is stored first so that ExamStatusCodeString below reads the new status
        ' when the rule is worked out.
        MyBase.ExamStatusCode = value

        'CACRC6235 - EXPIRATION DATE REQUIRED WHEN STATUS IS "EXPIRED"
        Me.Required("ExpirationDate") = Utilities.StringsEqual(Me.ExamStatusCodeString, "EXPIRED")
      End Set
    End Property

#End Region

#Region "Private Properties"

    Private _IsProductAssociatedToAnotherExam As Boolean = False
    Private _IsProductAssociatedToAnotherExamFilled As Boolean = False

#End Region

#Region "Public Functions"

    'CACRC6235 - EXPIRATION DATE REQUIRED WHEN STATUS IS "EXPIRED"
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()

      ' Recomputed after loading so the flag matches a stored status, not only one assigned
      ' through the property setter.
      Me.Required("ExpirationDate") = Utilities.StringsEqual(Me.ExamStatusCodeString, "EXPIRED")
    End Sub

    Public Overrides Sub Validate()
      'CSSCH6219 - INVALID DATE - THE DATE YOU HAVE ENTERED IS INVALID.
      Me.ValidateDataIntegrity()

      ' Local checks run before the base validation.
      MyBase.Validate()
    End Sub

    Public Overrides Sub CancelEdit()
      'CACRC6225 - REFRESH THE LIST AFTER CANCEL
      Me.RefreshProductEducation()

      ' The child list is reloaded before the base cancel runs.
      MyBase.CancelEdit()
    End Sub

#End Region

#Region "Non-persistent Properties"

    Public Overrides ReadOnly Property CanDelete As Boolean
      Get
        Dim Result As Boolean

        ' AndAlso binds tighter than OrElse, so each line is its own "loaded and non-empty" test.
        ' A collection that is Nothing counts as empty, and any one non-empty list among the seven
        ' blocks deletion.
        If Me.ProductEducationInfo IsNot Nothing AndAlso Me.ProductEducationInfo.Count > 0 OrElse
           Me.TranscriptProgramInfo IsNot Nothing AndAlso Me.TranscriptProgramInfo.Count > 0 OrElse
           Me.CertificationRequirementDetailInfo IsNot Nothing AndAlso Me.CertificationRequirementDetailInfo.Count > 0 OrElse
           Me.CertificationCustomerRequirementDetailInfo IsNot Nothing AndAlso Me.CertificationCustomerRequirementDetailInfo.Count > 0 OrElse
           Me.TranscriptCustomerTranscriptInfo IsNot Nothing AndAlso Me.TranscriptCustomerTranscriptInfo.Count > 0 OrElse
           Me.ProductInfo IsNot Nothing AndAlso Me.ProductInfo.Count > 0 OrElse
           Me.OrderDetailInfo IsNot Nothing AndAlso Me.OrderDetailInfo.Count > 0 _
        Then
          Result = False
        Else
          Result = True
        End If

        Return Result
      End Get
    End Property

#End Region

#Region "PBI 15285"

    'CACRC6279 Function to link a Product to an Exam
    'IN_PRODUCT_ID
    Public Overrides Function AssociateProduct(ByVal ProductId As Long) As Boolean

      Dim lvFilter As IFilterItem
      Dim lvTotRowsBefore As Integer = 0
      Dim lvIsProductAssociated As Boolean = False
      Dim lvProductEducationObj As CALNENIX.API.ProductInfo.IProductEducation
      Dim lvProductEducationInfo As CALNENIX.API.ProductInfo.IProductEducationList


      ' When the check fails and is not overridden, or the child list is Nothing, nothing changes
      ' and False is returned.
      If CanAssociateProduct(ProductId) = True Then

        If Me.ProductEducationInfo IsNot Nothing Then

          lvProductEducationInfo = Me.ProductEducationInfo
          ' The row count before the fill shows whether the fill brought in a stored row for this
          ' product.
          lvTotRowsBefore = lvProductEducationInfo.Count
          lvFilter = New FilterItem("product_id = " & ProductId)


          'This method fill all its children -- CSJHF-4961 new function to fill the collection list
          lvProductEducationInfo.Fill(False, lvFilter, True)

          If lvProductEducationInfo.Count > lvTotRowsBefore Then

            lvProductEducationObj = CType(lvProductEducationInfo.FindObject("ProductId", ProductId), CALNENIX.API.ProductInfo.IProductEducation)

            If lvProductEducationObj IsNot Nothing Then
              If lvProductEducationObj.ProgramId.length > 0 Then
                ' A reused row loses its program link, so it is tied to this exam rather than to a
                ' transcript program.
                lvProductEducationObj.ProgramId = ""
              End If
              lvProductEducationObj.ExamCode = Me.ExamCode
              lvIsProductAssociated = True
            End If

          End If

          lvProductEducationInfo = Nothing

          'Product does not exist on the database
          If lvIsProductAssociated = False Then

            ' The new row gets only the product id and this exam's code.
            lvProductEducationObj = Me.ProductEducationInfo.AddNew
            lvProductEducationObj.ProductId = ProductId
            lvProductEducationObj.ExamCode = Me.ExamCode
            lvIsProductAssociated = True

          End If


        End If
      End If
      ' True whenever a row was reused or added, which is every case in which the check passed and
      ' the child list exists.
      Return lvIsProductAssociated

    End Function


    ''' <summary>
    ''' Unlinking clears ExamCode on the matching row instead of removing it. Returns False when the
    ''' list is Nothing, empty, or has no row for the product.
    ''' </summary>
    Public Overrides Function DisassociateProduct(ByVal ProductId As Long) As Boolean
      Dim lvProductEducationObj As CALNENIX.API.ProductInfo.IProductEducation
      Dim lvIsProductDisassiciated As Boolean = False

      If Me.ProductEducationInfo IsNot Nothing AndAlso Me.ProductEducationInfo.Count > 0 Then


        With Me.ProductEducationInfo
          lvProductEducationObj = CType(.FindObject("ProductId", ProductId), CALNENIX.API.ProductInfo.IProductEducation)
          If lvProductEducationObj IsNot Nothing Then
            lvProductEducationObj.ExamCode = ""
            lvIsProductDisassiciated = True
          End If
        End With

      End If

      Return lvIsProductDisassiciated
    End Function

    'CACRC6225
    Public Overrides Function RefreshProductEducation() As Boolean
      ' Reloads the child list and always returns True. There is no Nothing check here, so
      ' ProductEducationInfo must already be set.
      Me.ProductEducationInfo.Fill(False, True, False)
      Return True
    End Function

    'CACRC6225 -FUNCTION TO REFRESH EACH PRODUCT EDUCATION OBJECT
    Public Overrides Function RefreshProductEducationCECredits(ByVal ProductId As Long) As Boolean

      Dim lvProductEducationObj As CALNENIX.API.ProductInfo.IProductEducation

      If Me.ProductEducationInfo IsNot Nothing Then

        lvProductEducationObj = CType(Me.ProductEducationInfo.FindObject("ProductId", ProductId), CALNENIX.API.ProductInfo.IProductEducation)

        If lvProductEducationObj IsNot Nothing Then
          ' The row is stamped again only when the exam has at least one CE entry. Otherwise the
          ' method returns False even though the row exists.
          If Me.TranscriptExamCEs.Count > 0 Then
            lvProductEducationObj.ExamCode = Me.ExamCode
            Return True
          End If

        End If
      End If
      Return False

    End Function

#End Region

#Region "Private Functions"

    Private Sub ValidateDataIntegrity()
      Me.StatusCodeValidations()
    End Sub

    Private Function CanAssociateProduct(ByVal ProductId As Long) As Boolean
      Dim lvAssociatedExamCode As String = ""
      Dim canAssociate As Boolean
      Dim lvMessage = "NO"

      canAssociate = False

      lvAssociatedExamCode = ExamAssociatedToThisProduct(ProductId)

      ' The checks are tried in order, and the first match decides the message. A product already
      ' on this exam is therefore reported as a duplicate before any of the later checks run.
      If lvAssociatedExamCode = Me.ExamCode Then
        'CACRC6225 - THIS PRODUCT HAS ALREADY BEEN ASSOCIATED TO EXAM
        lvMessage = "DUPLICATE_PRODUCT"
      ElseIf lvAssociatedExamCode <> "" Then
        'CACRC6225-PRODUCT LINKED TO ANOTHER EXAM CODE: ASSOCIATED_EXAM_CODE
        lvMessage = "EXAM_ALREADY_USED"
      ElseIf IsProductAssociatedToATranscriptProgram(ProductId) = True Then
        'CACRC6225-THIS PRODUCT HAS BEEN ASSOCIATED WITH THE TRANSCRIPT PROGRAM,PRODUCT CANT BE ASSOCIATED TO AN EXAM
        lvMessage = "LINKED_TO_TRNPROGRAM"
      ElseIf IsProductAssociatedFromTheValidSubsystem(ProductId) = True Then
        'CACRC6225 INVALID PRODUCT, ONLY EDUCATION PRODUCTS OR SPECIAL PRODUCTS CAN BE LINKED TO AN EXAM.
        lvMessage = "INVALD_SUBSYSTEM"
      Else
        canAssociate = True
      End If

      ' The issue is raised only when association is blocked, carrying the chosen message key. A
      ' user response of OverrideOK lets the link go ahead despite the failed check.
      If AssociateProductIssue.Assert(Not canAssociate, Me, lvMessage) = StandardResponseEnum.OverrideOK Then
        canAssociate = True
      End If

      Return canAssociate

    End Function

    Private Function ExamAssociatedToThisProduct(ByVal ProductId As Long) As String
      Dim lvExamCode As String = ""
      Dim lvProductEducationObj As CALNENIX.API.ProductInfo.IProductEducation
      Dim lvProductEducationInfo As CALNENIX.API.ProductInfo.IProductEducationList

      ' The exam's own loaded rows are searched first. The stored rows are consulted only when
      ' these give no exam code.
      If Me.ProductEducationInfo IsNot Nothing Then

        lvProductEducationObj = CType(Me.ProductEducationInfo.FindObject("ProductId", ProductId), CALNENIX.API.ProductInfo.IProductEducation)

        If lvProductEducationObj IsNot Nothing Then

          lvExamCode = lvProductEducationObj.ExamCode

        End If

      End If

      If lvExamCode = "" Then

        'THIS WILL CHECK THE OLD COLLECTION
        lvProductEducationInfo = CType(Me.GetCollection(NamespaceEnum.ProductInfo, "ProductEducationList"), CALNENIX.API.ProductInfo.IProductEducationList)

        ' The fresh list is filled by product id. Its exam code is used only when exactly one row
        ' comes back, so zero or several rows leave the result empty.
        lvProductEducationInfo.Fill(ProductId)

        If lvProductEducationInfo IsNot Nothing AndAlso lvProductEducationInfo.Count = 1 Then
          lvExamCode = lvProductEducationInfo(0).ExamCode
        End If

      End If

      Return lvExamCode
    End Function

    Private Function IsProductAssociatedToATranscriptProgram(ByVal ProductId As Long) As Boolean
      Dim lvIsProductAssociatedToAProgram As Boolean = False
      Dim lvProductEducationInfo As CALNENIX.API.ProductInfo.IProductEducationList
      Dim lvProductEducation As CALNENIX.API.ProductInfo.IProductEducation

      'THIS WILL CHECK THE OLD COLLECTION
      lvProductEducationInfo = CType(Me.GetCollection(NamespaceEnum.ProductInfo, "ProductEducationList"), CALNENIX.API.ProductInfo.IProductEducationList)

      lvProductEducationInfo.Fill(ProductId)

      If lvProductEducationInfo IsNot Nothing Then
        lvProductEducation = CType(lvProductEducationInfo.FindObject("ProductId", ProductId), CALNENIX.API.ProductInfo.IProductEducation)
        If lvProductEducation IsNot Nothing AndAlso
           lvProductEducation.ProgramId <> "" Then

          lvIsProductAssociatedToAProgram = True

        End If

      End If
      Return lvIsProductAssociatedToAProgram
    End Function

    ''' <summary>
    ''' Returns True for products of the MTG, MISC, INV or SUB subsystems, and a True result blocks
    ''' the link. The product is read by its id, so one not yet linked to any exam is checked
    ''' too; an unknown product id returns False and passes this check.
    ''' </summary>
    Private Function IsProductAssociatedFromTheValidSubsystem(ByVal ProductId As Long) As Boolean
      Dim lvIsProductAssociatedToASubsysten As Boolean = False
      Dim lvProducts As CALNENIX.API.ProductInfo.IProducts


      ' Also returns False, letting the check pass, when this exam's product education list is
      ' Nothing.
      If Me.ProductEducationInfo IsNot Nothing Then
        lvProducts = CType(Me.GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)
        lvProducts.Filter.Add("ProductId", CStr(ProductId))
        lvProducts.Fill()

        If lvProducts.Count > 0 Then

          ' Only the first returned product's subsystem is examined.
          Select Case lvProducts(0).SubsystemString
            Case "MTG"
              lvIsProductAssociatedToASubsysten = True
            Case "MISC"
              lvIsProductAssociatedToASubsysten = True
            Case "INV"
              lvIsProductAssociatedToASubsysten = True
            Case "SUB"
              lvIsProductAssociatedToASubsysten = True
            Case Else
              lvIsProductAssociatedToASubsysten = False
          End Select
        End If
      End If
      Return lvIsProductAssociatedToASubsysten
    End Function

    'CSSCH6219 - INVALID DATE - THE DATE YOU HAVE ENTERED IS INVALID.
    Private Sub StatusCodeValidations()

      Dim lvIsInvalidDate As Boolean

      ' For example, status "A" with an expiration date the day before the server's date is
      ' flagged. An expiration date equal to the server date passes, and so does a null date.
      lvIsInvalidDate = (Me.ExamStatusCodeString = "A" AndAlso
                         Not Functions.IsNullDate(Me.ExpirationDate) AndAlso Global.App.ServerDateTime.Date > Me.ExpirationDate)

      ' Raises the issue under this message key only when the condition above is True.
      InvalidDateIssue.Assert(lvIsInvalidDate, Me, "ACTIVE_EXAM_TODAY_<_ED")

    End Sub

#End Region

  End Class

End Namespace
