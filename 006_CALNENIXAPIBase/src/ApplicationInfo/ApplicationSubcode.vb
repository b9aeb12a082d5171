' Adds editing rules to an application subcode: a trimmed Subcode, option captions taken from the
' parent code, read-only fields when the application type has fixed codes, and a status change
' date stamped during validation. BuildRow and OnFillComplete both call SetFieldsReadonly, so new
' and loaded rows get the same locks. A PRODUCT_OPTIONS subcode may carry an image. Its bytes are
' held in memory, its file name is kept in Option1, and LoadProductOptionImageBytes fetches it by
' that name. For such subcodes in subsystem ORD, deletion is refused while a PRODUCT_OPTION row
' refers to them.
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Namespace ApplicationInfo
    <Serializable()> _
    Public Class ApplicationSubcode
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSubcode
#Region "Constructors"

        ''' <summary>
        ''' Used by serialization. Do not use this constructor.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates a new object.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            'for daa object
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new object.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates a new object populated with data from the DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates an instance of this class
        ''' </summary>
        ''' <param name="Schema">Metadata about this class.</param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
            'place non-database dependent setup code here
        End Sub
#End Region
#Region "Properties"
        Public Overrides Property Subcode() As String
            Get
                Return MyBase.Subcode
            End Get
            Set(ByVal value As String)
                ' Surrounding spaces are removed before storing, so " AB " is saved as "AB".
                MyBase.Subcode = value.Trim()
            End Set
        End Property

        Public Overrides ReadOnly Property SubCodeOption1Caption() As String
            Get
                ' Falls back to the schema caption when there is no parent code or its caption is
                ' empty. A colon is always added, so a caption "Color" becomes "Color:"; the
                ' Option2 and Option3 captions follow the same rule.
                If Me.ApplicationCode Is Nothing OrElse Me.ApplicationCode.SubcodeOption1Caption.Length = 0 Then
                    Return Me.Schema.Item("Option1").Caption & ":"
                End If
                Return Me.ApplicationCode.SubcodeOption1Caption & ":"
            End Get
        End Property

        Public Overrides ReadOnly Property SubCodeOption2Caption() As String
            Get
                If Me.ApplicationCode Is Nothing OrElse Me.ApplicationCode.SubcodeOption2Caption.Length = 0 Then
                    Return Me.Schema.Item("Option2").Caption & ":"
                End If
                Return Me.ApplicationCode.SubcodeOption2Caption & ":"
            End Get
        End Property

        Public Overrides ReadOnly Property SubCodeOption3Caption() As String
            Get
                If Me.ApplicationCode Is Nothing OrElse Me.ApplicationCode.SubcodeOption3Caption.Length = 0 Then
                    Return Me.Schema.Item("Option3").Caption & ":"
                End If
                Return Me.ApplicationCode.SubcodeOption3Caption & ":"
            End Get
        End Property
#End Region
#Region "Methods"
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            SetFieldsReadonly()

        End Sub
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetFieldsReadonly()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            'place your custom validation statements here. 
            'NOTE: to invalidate the object, add a ValidationIssue to the ValidationIssues list.
            If Me.ObjectState = BusinessObjectState.NewObject Then
                ' StatusChangeDate is read-only on insert, so the flag is lifted just long enough
                ' to stamp the server time and is then set back.
                Me.Schema.Item("StatusChangeDate").IsReadOnly.OnInsert = False
                Me.StatusChangeDate = [Global].App.ServerDateTime
                Me.Schema.Item("StatusChangeDate").IsReadOnly.OnInsert = True
            ElseIf Me.IsPropertyValueChanged("ActiveFlag") Then
                Me.Schema.Item("StatusChangeDate").IsReadOnly.OnUpdate = False
                Me.StatusChangeDate = [Global].App.ServerDateTime
                Me.Schema.Item("StatusChangeDate").IsReadOnly.OnUpdate = True
            End If

        End Sub

        Private Sub SetFieldsReadonly()
            ' Without an application type nothing is changed, and any earlier locks stay as they
            ' were.
            If Me.ApplicationType Is Nothing Then Return
            ' FixedCodesFlag on the type decides every lock below.
            Dim FixedCode As Boolean = CType(Me.ApplicationType, CALNENIX.API.ApplicationInfo.IApplicationType).FixedCodesFlag
            Me.ReadOnly("Subcode") = FixedCode
            Me.ReadOnly("ScreenRestriction") = FixedCode
            ' An option is locked only when it already holds a value and codes are fixed. With
            ' fixed codes, Option1 "XL" is locked while an empty Option2 stays editable.
            Me.ReadOnly("Option1") = Option1.Length > 0 AndAlso FixedCode
            Me.ReadOnly("Option2") = Option2.Length > 0 AndAlso FixedCode
            Me.ReadOnly("Option3") = Option3.Length > 0 AndAlso FixedCode
            Me.ReadOnly("ActiveFlag") = FixedCode
        End Sub

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get

                Dim bReturnValue As Boolean = False

                ' Only ORD product option subcodes are checked for use; for any other subcode
                ' bReturnValue stays False and only the base rule applies.
                If Utilities.StringsEqual(Me.Subsystem, "ORD") AndAlso Utilities.StringsEqual(Me.Type, "PRODUCT_OPTIONS") Then

                    bReturnValue = DoProductOptionsExist(Me.Code, Me.Subcode)
                    ' The issue is added when product options use the subcode and removed when
                    ' none do.
                    CannotDeleteAppCodeIssue.Assert(bReturnValue, Me, "PRODUCT_OPTIONS")

                End If

                ' Deletion needs both the base rule's consent and no product option using this
                ' code and subcode.
                If MyBase.CanDelete = False OrElse bReturnValue = True Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        Private Function DoProductOptionsExist(ByVal OptionCode As String, ByVal OptionSubCode As String) As Boolean
            Dim oDs As System.Data.DataSet
            Dim oSearchRequest As CALNENIX.DataAccess.SimpleRequest
            Dim oSearchResult As CALNENIX.DataAccess.MilerelResultSet

            Dim oSb As New System.Text.StringBuilder

            With oSb
                .Append(" SELECT Count(*) from PRODUCT_OPTION")
                ' Matches the code and subcode in either option slot. Single quotes are doubled
                ' and Nothing becomes empty, so a subcode O'NEIL is written as 'O''NEIL' in the
                ' SQL.
                .AppendFormat(" WHERE (PRODUCT_OPTION1_CODE = '{0}' AND PRODUCT_OPTION1_SUBCODE = '{1}') OR (PRODUCT_OPTION2_CODE = '{0}' AND PRODUCT_OPTION2_SUBCODE = '{1}' )", If(OptionCode, "").Replace("'", "''"), If(OptionSubCode, "").Replace("'", "''"))
            End With

            oSearchRequest = New CALNENIX.DataAccess.SimpleRequest("Relationships", oSb.ToString, Nothing)

            oSearchResult = [Global].App.GetData(oSearchRequest)

            oDs = oSearchResult.Unpack()

            ' Returns True only when the count is above zero; without a table or row the function
            ' falls through to the Boolean default False.
            If oDs.Tables.Count > 0 Then
                If oDs.Tables(0).Rows.Count > 0 Then
                    If oDs.Tables(0).Rows(0).Item(0) > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        End Function

        Public Overrides Function ClearProductOptionImage() As Boolean
            'Clear the content of byte array
            If Me.ProductOptionImageBytes IsNot Nothing Then Array.Clear(Me.ProductOptionImageBytes, 0, Me.ProductOptionImageBytes.Length)
            'Shrink the array to zero length
            Array.Resize(Me.ProductOptionImageBytes, 0)
            ' Option1 holds the image file name, so clearing it detaches the image. Array.Resize
            ' above receives the property ByRef, so VB writes the empty array back through the
            ' setter. The function sets no result and returns False.
            Option1 = ""
        End Function

        Public Overrides Function SetProductOptionImage(ByVal ImagePath As String) As Boolean

            ' An empty path changes nothing. Otherwise the whole file is read into memory and
            ' stored; for example, "C:\Images\red.png" leaves Option1 as "red.png".
            If Not String.IsNullOrEmpty(ImagePath) Then
                Dim stream As System.IO.FileStream = New System.IO.FileStream(ImagePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                Dim raw(CInt(stream.Length) - 1) As Byte
                stream.Read(raw, 0, CInt(stream.Length))
                stream.Close()

                Me.ProductOptionImageBytes = raw

                Dim ImageInfoObj As System.IO.FileInfo
                ImageInfoObj = New System.IO.FileInfo(ImagePath)
                ' Flags the image as changed; this method itself does not upload it.
                Me.IsProductOptionImageChanged = True
                ' Option1 is emptied before the file name is set, so it passes through an empty
                ' value even when the new name equals the old one.
                Me.Option1 = ""
                Me.Option1 = ImageInfoObj.Name
            End If
        End Function

        ''' <summary>
        ''' The image bytes live only in this field, outside the row data, and are filled by
        ''' SetProductOptionImage or LoadProductOptionImageBytes.
        ''' </summary>
        Private _ProductOptionImageBytes As Byte()
        Public Overrides Property ProductOptionImageBytes As Byte()
            Get
                Return _ProductOptionImageBytes
            End Get
            Set(value As Byte())
                _ProductOptionImageBytes = value
            End Set
        End Property

        Public Overrides Sub LoadProductOptionImageBytes()
            Try
                ' Only PRODUCT_OPTIONS subcodes with a file name in Option1 are fetched, looked up
                ' by that name with an empty key.
                If (Me.Type = "PRODUCT_OPTIONS") AndAlso (Me.Option1.Length > 0) Then
                    ' An IOOperationException from the download is caught and ignored, which
                    ' leaves the bytes as they were.
                    Me.ProductOptionImageBytes = CALNENIX.ThirdPartyInterfaces.FileOperation.DownLoadFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.ProductOptionImage, Me.Option1, "")
                End If
            Catch ex As CALNENIX.Server.BusinessMessages.FileUploadDownload.IOOperationException
            End Try
        End Sub
#End Region

    End Class
End Namespace
