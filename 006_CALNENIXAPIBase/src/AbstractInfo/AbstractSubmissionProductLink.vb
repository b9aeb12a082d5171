' Links a product to an abstract submission and, once validation passes, copies the submission's
' files and authors onto that product. Setting ProductId, and building a row, derives ProductCode,
' ParentProduct and Subsystem from ProductInfo, unlocking those fields only for the write.
' Validate asserts InvalidProductIssue unless the product resolves, is not yet linked to this
' submission, and fits the call's primary parent product. When the object then ends Valid with no
' errors, it adds product files and speaker relations from the submission.
Imports Milerel.DataServices.Common
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace AbstractInfo

    ''' <summary>
    ''' This class provides a representation of the the <see cref="CALNENIX.API.Generated.AbstractInfo.IAbstractSubmissionProductLink">AbstractSubmissionProductLink</see> business object.
    ''' You can use properties of this class to read or write values to the database using the CSLA framework.
    ''' To call methods for this object, use the interface <see cref="AbstractInfo.IAbstractSubmissionProductLink">IAbstractSubmissionProductLink</see>.
    ''' </summary>
    <Serializable()> _
    Public Class AbstractSubmissionProductLink
        Inherits Generated.AbstractInfo.AbstractSubmissionProductLink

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


''' <summary>
''' Every assignment re-derives the product fields, so ProductCode, ParentProduct and Subsystem
''' cannot drift from the chosen product.
''' </summary>
Public Overrides Property ProductId() As Long
    Get
        Return MyBase.ProductId
    End Get
    Set(Value As Long)
        MyBase.ProductId = Value
        OnProductIDChange()
    End Set
End Property

''' <summary>
''' Prefers the live title of the parent submission and falls back to the stored value only when no
''' parent is attached.
''' </summary>
Public Overrides ReadOnly Property AbstractTitle As String
    Get
        If Not AbstractSubmissionInfo Is Nothing Then
            Return AbstractSubmissionInfo.Title
        Else
            Return MyBase.AbstractTitle
        End If
    End Get
End Property


        ''' <summary>
        ''' A new row takes its product-derived fields from whatever ProductId it already holds,
        ''' then locks them.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            OnProductIDChange()
            SetProductReadOnlyFields(True)
        End Sub

        Public Overrides Sub OnFillComplete()
            ' Change notifications stay off through the base fill and the re-locking, and are
            ' switched back on afterwards.
            Me.DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            SetProductReadOnlyFields(True)
            Me.DisableNotifyPropertyChange = False
        End Sub

Public Overrides Sub Validate()
    ' Starts invalid; only the full chain of checks below clears it. If the call's
    ' PrimaryParentProduct is "X" and this ParentProduct is "Y", the issue is raised; an empty
    ' PrimaryParentProduct accepts any parent.
    Dim bIsInvalidProductGroup As Boolean = True

    MyBase.Validate()

    If Not (AbstractSubmissionInfo Is Nothing) AndAlso Not (AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo Is Nothing) AndAlso Not AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.AbstractCallInfo Is Nothing Then
        If Not ProductInfo Is Nothing AndAlso Not IsSubmissionProductExist() AndAlso Not AbstractSubmissionInfo Is Nothing AndAlso Not AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo Is Nothing AndAlso Not AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.AbstractCallInfo Is Nothing AndAlso
               (String.IsNullOrEmpty(AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.AbstractCallInfo.PrimaryParentProduct) OrElse ParentProduct = AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.AbstractCallInfo.PrimaryParentProduct) Then
            bIsInvalidProductGroup = False
        End If
    End If
    InvalidProductIssue.Assert(bIsInvalidProductGroup, Me)

    ' Copying happens only when the base validation and the product check leave the object Valid
    ' with zero errors.
    If ObjectState = BusinessObjectState.Valid AndAlso ValidationIssues.ErrorCount = 0 Then
        CopyProductFiles()
        CopyProductRelatedCustomers()
    End If
End Sub

''' <summary>
''' The product fields are unlocked for the write and relocked after; with no ProductInfo all three
''' are cleared to empty strings.
''' </summary>
Private Sub OnProductIDChange()

    SetProductReadOnlyFields(False)
    If Not ProductInfo Is Nothing Then
        ProductCode = ProductInfo.ProductCode
        ParentProduct = ProductInfo.ParentProduct
        Subsystem = ProductInfo.SubsystemString
    Else
        ProductCode = ""
        ParentProduct = ""
        Subsystem = ""
    End If
    SetProductReadOnlyFields(True)
End Sub

Private Sub SetProductReadOnlyFields(ByVal oReadOnly As Boolean)
    [ReadOnly]("ProductCode") = oReadOnly
    [ReadOnly]("ParentProduct") = oReadOnly
    [ReadOnly]("Subsystem") = oReadOnly
End Sub

''' <summary>
''' Looks for an existing row with this submission id and product id; Validate treats a match as an
''' invalid product group.
''' </summary>
Private Function IsSubmissionProductExist() As Boolean
    Dim oKeys As New Hashtable
    oKeys.Add("ABS_SUBMISSION_ID", AbstractSubmissionId)
    oKeys.Add("PRODUCT_ID", ProductId)
    Return AbstractCommon.IsRecordExists("ABS_SUBMISSION_PRODUCT_LINK", oKeys, Nothing)
End Function

''' <summary>
''' Adds one product file per submission file, carrying its file name, description and type looked
''' up by code string. Each is marked active with no upload required.
''' </summary>
Private Sub CopyProductFiles()
    Dim oProdFiles As API.ProductInfo.IProductFile = Nothing

    For Each oFiles As IAbstractSubmissionFile In AbstractSubmissionInfo.AbstractSubmissionFiles
        oProdFiles = ProductFiles.AddNew()
        With oProdFiles
            ' AbstractSubmissionFileId is read-only on insert, so it is unlocked just for this
            ' assignment and locked again.
            .Schema.Item("AbstractSubmissionFileId").IsReadOnly.OnInsert = False
            .AbstractSubmissionFileId = oFiles.AbstractSubmissionFileId
            .Schema.Item("AbstractSubmissionFileId").IsReadOnly.OnInsert = True
            .FileSpec = oFiles.FileName
            .FileTypeCode = .FileTypeCode.List(oFiles.FileTypeCodeString).ToCodeObject
            .Description = oFiles.Description
            .ActiveFlag = True
            .IsFileUploadRequired = False
        End With
    Next oFiles
End Sub

''' <summary>
''' Presenting authors take precedence. If any author is flagged presenting, only those are added,
''' with PresentingAuthorFlag true; otherwise primary authors are added with it false. Given author
''' A as primary and B as presenting, only B is linked. All added relations get SPEAKER and
''' ASSIGNED, and, for subsystem "MTG", the submission title.
''' </summary>
Private Sub CopyProductRelatedCustomers()
    Dim oProdRelatedCustomer As API.ProductInfo.IProductRelatedCustomer = Nothing

    If IsPresentingAuthorExist() Then

        For Each oAuthor As IAbstractSubmissionAuthor In AbstractSubmissionInfo.AbstractSubmissionAuthors
            If oAuthor.PresentingAuthorFlag = True Then
                oProdRelatedCustomer = ProductRelatedCustomers.AddNew()
                With oProdRelatedCustomer
                    .MasterCustomerId = oAuthor.MasterCustomerId
                    .SubCustomerId = oAuthor.SubCustomerId
                    .Subsystem = Subsystem
                    .CusrelationCode = .CusrelationCode.List("SPEAKER").ToCodeObject
                    .RelationStatusCode = .RelationStatusCode.List("ASSIGNED").ToCodeObject
                    ' The author id is read-only on insert, so it is opened only for this
                    ' assignment.
                    .Schema.Item("AbstractSubmissionAuthorId").IsReadOnly.OnInsert = False
                    .AbstractSubmissionAuthorId = oAuthor.AbstractSubmissionAuthorId
                    .Schema.Item("AbstractSubmissionAuthorId").IsReadOnly.OnInsert = True
                    .PresentingAuthorFlag = True
                    If Utilities.StringsEqual(Subsystem, "MTG") Then
                        .PresentingTitle = AbstractSubmissionInfo.Title
                    End If
                End With
            End If
        Next oAuthor
    Else
        For Each oAuthor As IAbstractSubmissionAuthor In AbstractSubmissionInfo.AbstractSubmissionAuthors
            If oAuthor.PrimaryAuthorFlag = True Then
                oProdRelatedCustomer = ProductRelatedCustomers.AddNew()
                With oProdRelatedCustomer
                    .MasterCustomerId = oAuthor.MasterCustomerId
                    .SubCustomerId = oAuthor.SubCustomerId
                    .Subsystem = Subsystem
                    .CusrelationCode = .CusrelationCode.List("SPEAKER").ToCodeObject
                    .RelationStatusCode = .RelationStatusCode.List("ASSIGNED").ToCodeObject
                    .Schema.Item("AbstractSubmissionAuthorId").IsReadOnly.OnInsert = False
                    .AbstractSubmissionAuthorId = oAuthor.AbstractSubmissionAuthorId
                    .Schema.Item("AbstractSubmissionAuthorId").IsReadOnly.OnInsert = True
                    .PresentingAuthorFlag = False
                    If Utilities.StringsEqual(Subsystem, "MTG") Then
                        .PresentingTitle = AbstractSubmissionInfo.Title
                    End If
                End With
            End If
        Next oAuthor
    End If
End Sub

''' <summary>
''' Both a Nothing and an empty FindAll result count as no presenting author, which sends
''' CopyProductRelatedCustomers to the primary-author branch.
''' </summary>
Private Function IsPresentingAuthorExist() As Boolean
    Dim bSuccessFound As Boolean = False
    Dim oBOFound = AbstractSubmissionInfo.AbstractSubmissionAuthors.FindAll("PresentingAuthorFlag", True)

    If Not oBOFound Is Nothing AndAlso oBOFound.Length > 0 Then bSuccessFound = True
    Return bSuccessFound
End Function

End Class

End Namespace
