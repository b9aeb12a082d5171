' Extends the generated product-option collection with duplicate checks at validation time.
' Validate runs two checks, one for repeated product pairs and one for repeated or conflicting
' option codes. Each check returns an empty string when it finds nothing, or a message for the
' first problem. Both messages are combined into a single ProductionOptionDuplicateProduct issue.
Imports CALNENIX.API.Base.ProductInfo.Issues
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo.Issues

Namespace ProductInfo
    <Serializable()>
    Public Class ProductOptions
        Inherits CALNENIX.API.Generated.ProductInfo.ProductOptions

        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        Protected Overrides Function Validate() As Boolean
            MyBase.Validate()
            ' The issue is keyed with Nothing, so there is a single collection-wide duplicate
            ' issue. It is removed first so that a duplicate fixed since the last run no longer
            ' blocks validation.
            Dim key As String = ProductionOptionDuplicateProduct.GetKey(Nothing)

            If ValidationIssues.Contains(key) Then
                ValidationIssues.Remove(key)
            End If

            'Check Unique Product ID
            Dim sIF_Duplicate_PID As String = CheckUniquePID()

            'Check Unique Product Option ID and subID
            Dim sIF_Duplicate_OID As String = CheckUniqueOptions()

            ' One issue carries both messages, separated by a newline. If only one check failed,
            ' the other part is empty.
            If sIF_Duplicate_PID.Length > 0 Or sIF_Duplicate_OID.Length > 0 Then
                ValidationIssues.Assert(True, New ProductionOptionDuplicateProduct(Nothing, String.Format("{0}{1}{2}", sIF_Duplicate_PID, Environment.NewLine, sIF_Duplicate_OID)))
            End If

            Return Me.IsValid
        End Function

        ''' <summary>
        ''' Builds the key "ProductId:OptionProductId" for each row and adds it to a dictionary. For
        ''' example, two rows that both give "12:40" make Dictionary.Add throw ArgumentException at
        ''' the second row.
        ''' </summary>
        Private Function CheckUniquePID() As String
            'Verify that the duplication has not been entered
            Dim foundProducts As New Dictionary(Of String, String)
            Dim strKey As String = String.Empty
            Dim intP As Integer = 0
            Dim strIF_Duplicate_PID As String = String.Empty

            Try
                ' intP is declared outside the loop so that the Catch block can still read the
                ' index of the row that failed. Only the first duplicate is reported, and an empty
                ' collection returns "".
                For intP = 0 To Me.Count - 1
                    strKey = String.Format("{0}:{1}", Convert.ToString(Me(intP).ProductId), Convert.ToString(Me(intP).OptionProductId))
                    foundProducts.Add(strKey, Convert.ToString(Me(intP).OptionProductId))
                Next
            Catch ex As ArgumentException
                strIF_Duplicate_PID = String.Format("Duplicate Product. The Product {0}:{1} has been selected multiple times.", Me(intP).OptionParentProduct, Me(intP).OptionProductCode)
            End Try

            Return strIF_Duplicate_PID
        End Function

        ''' <summary>
        ''' Checks each row in two ways: a row must not use the same code for option 1 and option 2,
        ''' and no two rows may share the same option codes and subcodes. The first problem of
        ''' either kind ends the scan.
        ''' </summary>
        Private Function CheckUniqueOptions() As String
            Dim foundOptions As New Dictionary(Of String, String)
            Dim strKey As String = String.Empty
            Dim intP As Integer = 0
            Dim strIF_Duplicate_OID As String = String.Empty
            Dim strOption2Code As String
            Dim strOption2Subcode As String

            Try
                For intP = 0 To Me.Count - 1
                    ' The same-code test ignores case through ToUpper, so "Color" and "COLOR"
                    ' count as the same. It only applies when both codes are present.
                    If Not String.IsNullOrEmpty(Me(intP).ProductOption1CodeString) AndAlso
                    Not String.IsNullOrEmpty(Me(intP).ProductOption2CodeString) AndAlso
                    String.Equals(Me(intP).ProductOption1CodeString.ToUpper(), Me(intP).ProductOption2CodeString.ToUpper()) Then

                        strIF_Duplicate_OID = String.Format("Same Option for Option 1 and Option 2. The Option {0}:{1} has been selected multiple times.",
                                                          Me(intP).ProductOption1Code.Description, Me(intP).ProductOption2Code.Description)
                        Exit For
                    Else

                        ' A missing option-2 code or subcode is stored as "0", so rows without a
                        ' second option still get comparable keys. For example, code COLOR with
                        ' subcode RED and no option 2 gives "COLOR:RED:0:0", and a second such row
                        ' throws on Add. Option-1 values are not filled in this way.
                        If String.IsNullOrEmpty(Me(intP).ProductOption2CodeString) Then
                            strOption2Code = "0"
                        Else
                            strOption2Code = Me(intP).ProductOption2CodeString
                        End If

                        If String.IsNullOrEmpty(Me(intP).ProductOption2SubcodeString) Then
                            strOption2Subcode = "0"
                        Else
                            strOption2Subcode = Me(intP).ProductOption2SubcodeString
                        End If

                        strKey = String.Format("{0}:{1}:{2}:{3}", Me(intP).ProductOption1CodeString, Me(intP).ProductOption1SubcodeString, strOption2Code, strOption2Subcode)
                        foundOptions.Add(strKey, Convert.ToString(Me(intP).OptionProductId))
                    End If
                Next
            Catch ex As ArgumentException
                strIF_Duplicate_OID = String.Format("Duplicate Option. The Option {0}:{1} has been selected multiple times.",
                                                  Me(intP).ProductOption1Subcode.Description, Me(intP).ProductOption2Subcode.Description)
            End Try

            Return strIF_Duplicate_OID
        End Function


    End Class
End Namespace
