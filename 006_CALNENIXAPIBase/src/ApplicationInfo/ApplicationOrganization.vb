' Holds an organization's general-ledger account format and keeps its related settings consistent.
' The fixed-length flag setter reverts changes that conflict with existing account structures or
' masters, and locks or unlocks GLAccountLength to match; BuildRow and OnFillComplete apply the
' same lock. From the segment structures, sorted by SegmentNumber, the class derives a validation
' pattern on read. Through ComputeAccountMask it also derives a positional account mask, for which
' SetStartPositionForEachSegment numbers each segment's start.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Base.GeneralLedgerInfo
Imports CALNENIX.API.GeneralLedgerInfo

Namespace ApplicationInfo
    
    <Serializable()>
    Public Class ApplicationOrganization
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationOrganization

#Region " Class Implementation "


#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Records created inside a collection start with an empty OrganizationId and a
        ''' FiscalYearEnd of 0.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)

            With Me
                .OrganizationId = ""
                .FiscalYearEnd = 0
            End With

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region
        ''' <summary>
        ''' Fixed GL Account Length Flag
        ''' </summary>
        Public Overrides Property FixedGLAcctLengthFlag As Boolean
            Get
                Return MyBase.FixedGLAcctLengthFlag
            End Get
            Set(Value As Boolean)
                ' get the original value for flag when it was filled
                Dim OriginalValue As Boolean = False
                Dim Issue As Boolean = False
                Dim currentValue As Boolean = MyBase.FixedGLAcctLengthFlag
                MyBase.FixedGLAcctLengthFlag = Value

                ' The original value is the one loaded from storage; only the text "Y" counts as
                ' True.
                If GetOriginalPropertyValue(NameOf(FixedGLAcctLengthFlag)) = "Y" Then
                    OriginalValue = True
                End If

                ' Changes are judged against the loaded value, not the current one. Turning the
                ' flag off is blocked while any GL account structure exists, and turning it on is
                ' blocked while any GL account master exists. Setting the flag back to its loaded
                ' value never raises the issue, for example loaded True, set False, then set True
                ' again.
                If Not OriginalValue = Value AndAlso Not Value Then

                    If GLAccountStructures.Count > 0 Then
                        Issue = True
                    End If
                ElseIf Not OriginalValue = Value Then
                    If GLAccountMasters.Count > 0 Then
                        Issue = True
                    End If
                End If
                ' The issue object receives the computed outcome on every set, whether it is True
                ' or False.
                CannotModifyFixedLengthFlagIssue.Assert(Issue, Me)


                ' The base value was already written above. A blocked change puts back the value
                ' held before this set. An allowed switch to False unlocks GLAccountLength and
                ' resets it to 0.
                If Not currentValue = Value Then
                    If Issue Then
                        MyBase.FixedGLAcctLengthFlag = currentValue
                    Else
                        If Not Value Then
                            Me.[ReadOnly](NameOf(GLAccountLength)) = False
                            MyBase.GLAccountLength = 0
                        End If

                    End If

                End If

                ' GLAccountLength stays editable only while the stored flag is True, so turning
                ' the flag off leaves it read-only at 0.
                Me.[ReadOnly](NameOf(GLAccountLength)) = Not MyBase.FixedGLAcctLengthFlag
            End Set
        End Property

        ''' <summary>
        ''' GLAccountRegularExpression
        ''' </summary>
        Public Overrides Property GLAccountRegularExpression As String
            Get
                ' Always computed from the current segment structures; the setter discards any
                ' assigned value.
                Return ReturnGLAccountRegularExpression()
            End Get
            Set(value As String)
            End Set
        End Property

        ''' <summary>
        ''' Compute Account Masks
        ''' </summary>
        Public Overrides Sub ComputeAccountMask()
            ' Each structure recomputes the mask of the organization it points to and stores it on
            ' this organization too. With no structures, nothing changes.
            Me.GLAccountStructures.IsFilled = False
            Dim i As Integer
            For i = 0 To Me.GLAccountStructures.Count - 1
                ValidateAccountStructure(Me.GLAccountStructures(i))
            Next
        End Sub


        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Only new records take defaults. Country, currency, accounting method and credit
            ' terms are copied from the cached organization for BusinessContext.OrgId, and nothing
            ' is copied when that entry is Nothing.
            If IsNewObjectFlag Then
                If CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId) IsNot Nothing Then
                    Me.DefaultCountryCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCode
                    Me.CurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCode
                    Me.AccountingMethodCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).AccountingMethodCode
                    Me.DefaultCreditTerms = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCreditTerms
                    Me.[ReadOnly](NameOf(GLAccountLength)) = Not MyBase.FixedGLAcctLengthFlag
                End If
            End If

        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded records get the same GLAccountLength lock rule as the flag setter, based on
            ' the stored flag.
            Me.[ReadOnly](NameOf(GLAccountLength)) = Not MyBase.FixedGLAcctLengthFlag
        End Sub

        ''' <summary>
        ''' Return regular expression for GL account valiation
        ''' </summary>
        Private Function ReturnGLAccountRegularExpression() As String
            ' The pattern is anchored at both ends. Without structures, the whole account is one
            ' run of allowed characters: exactly GLAccountLength long when the fixed-length flag
            ' is set (8 gives ^[a-zA-Z0-9+-. ]{8}$), otherwise one or more.
            Dim sbReg As New Text.StringBuilder
            Dim sCurGlSegment As GLAccountStructure
            Dim CurSeparator As String = String.Empty
            Dim hasBeginExpr As String = "^"
            Dim hasEndExpr As String = "$"

            CurSeparator = ""
            sbReg.Append(hasBeginExpr)
            If Me.GLAccountStructures.Count = 0 Then
                If Me.FixedGLAcctLengthFlag Then
                    sbReg.Append("[a-zA-Z0-9+-. ]{" & Me.GLAccountLength.ToString & "}")
                Else
                    sbReg.Append("[a-zA-Z0-9+-. ]+")
                End If
                sbReg.Append(hasEndExpr)
                Return sbReg.ToString
            End If

            ' UseContextInQuery is off while the structures are sorted and read, and is set back
            ' to True afterwards.
            UseContextInQuery = False
            Me.GLAccountStructures.Sort(NameOf(CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure.SegmentNumber), System.ComponentModel.ListSortDirection.Ascending)
            ' Segments are joined in SegmentNumber order, with the escaped separator between them
            ' and none before the first. A segment becomes its list of allowed values when
            ' ValidateGLSegmentFlag is set and it has details. Otherwise it is a run of
            ' SegmentLength characters under the fixed-length flag, or one or more characters. Two
            ' fixed segments of 4 and 3 with separator "." give ^[a-zA-Z0-9+-. ]{4}\.[a-zA-Z0-9+-.
            ' ]{3}$.
            For Each sCurGlSegment In Me.GLAccountStructures
                sbReg.Append(CurSeparator)
                If Me.ValidateGLSegmentFlag AndAlso sCurGlSegment.Details.Count > 0 Then
                    sbReg.Append(ReturnValidValuesForGLSegmentsinRegexFormat(sCurGlSegment))
                ElseIf Me.FixedGLAcctLengthFlag Then
                    sbReg.Append("[a-zA-Z0-9+-. ]{" & sCurGlSegment.SegmentLength.ToString & "}")
                Else
                    sbReg.Append("[a-zA-Z0-9+-. ]+")
                End If
                CurSeparator = Text.RegularExpressions.Regex.Escape(GLAccountSeparator)
            Next
            UseContextInQuery = True

            sbReg.Append(hasEndExpr)
            Return sbReg.ToString
        End Function

        ''' <summary>
        ''' Allowed values are regex-escaped, joined with "|" and grouped, so values 100 and 200
        ''' give (100|200). A structure with no details gives an empty string.
        ''' </summary>
        Private Function ReturnValidValuesForGLSegmentsinRegexFormat(poAccountStructure As GLAccountStructure) As String
            Dim sbReg As New Text.StringBuilder
            Dim seprator As String = ""
            Dim i As Integer
            If poAccountStructure.Details.Count = 0 Then Return ""
            sbReg.Append("(")
            For i = 0 To poAccountStructure.Details.Count - 1
                sbReg.Append(seprator)
                sbReg.Append(Text.RegularExpressions.Regex.Escape(poAccountStructure.Details(i).SegmentValue))
                seprator = "|"
            Next
            sbReg.Append(")")
            Return sbReg.ToString
        End Function


        Private Function ValidateAccountStructure(poAccountStructure As IGLAccountStructure) As Boolean
            ' The new mask starts as GLAccountLength "$" characters. Each non-deleted segment of
            ' the owning organization, in SegmentNumber order, overwrites the "$" run at its index
            ' with its GLAccountMaskByLine when it fits within that length. Only fitting masks are
            ' added to the current mask. Example: length 6, separator "-", masks "AAAA" and "BB"
            ' have start positions 1 and 6, so indexes 0 and 4, and the mask becomes "AAAABB".
            Dim iMaskLength As Integer = Me.GLAccountLength
            Dim sAccountSeprator As String = GLAccountSeparator
            Dim sbCurrentMask As New Text.StringBuilder
            Dim sbNewMask As New Text.StringBuilder
            Dim sbExsistingMask As New Text.StringBuilder
            Dim iCurrentSegemntStart As Integer = 0
            Dim iNewSegmentStart As Integer = 0
            Dim i As Integer = 0
            Dim j As Integer = 0
            Try
                sbNewMask.Append("$"c, iMaskLength)
                UseContextInQuery = False
                If poAccountStructure.OrganizationInfo IsNot Nothing Then
                    poAccountStructure.OrganizationInfo.GLAccountStructures.Sort(NameOf(CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure.SegmentNumber), System.ComponentModel.ListSortDirection.Ascending)
                    For i = 0 To poAccountStructure.OrganizationInfo.GLAccountStructures.Count - 1
                        If poAccountStructure.OrganizationInfo.GLAccountStructures(i).ObjectState <> Enumerations.BusinessObjectState.Delete Then
                            Dim sbDummyExMask As New Text.StringBuilder
                            sbExsistingMask.Append(poAccountStructure.OrganizationInfo.GLAccountStructures(i).GLAccountMaskByLine)
                            sbDummyExMask.Append("$"c, poAccountStructure.OrganizationInfo.GLAccountStructures(i).GLAccountMaskByLine.Length)
                            SetStartPositionForEachSegment(poAccountStructure.OrganizationInfo.GLAccountStructures(i))
                            ' The 1-based start counts separators, so one separator length is
                            ' taken off for any segment after the first before it is used as a
                            ' StringBuilder index.
                            iCurrentSegemntStart = CInt(poAccountStructure.OrganizationInfo.GLAccountStructures(i).SegmentStartPosition)
                            iCurrentSegemntStart = iCurrentSegemntStart - 1
                            If iCurrentSegemntStart > 0 Then iCurrentSegemntStart -= sAccountSeprator.Length
                            If iCurrentSegemntStart + poAccountStructure.OrganizationInfo.GLAccountStructures(i).GLAccountMaskByLine.ToString.Length <= iMaskLength Then
                                If sbDummyExMask.ToString.Length > 0 Then
                                    sbNewMask.Replace(sbDummyExMask.ToString, poAccountStructure.OrganizationInfo.GLAccountStructures(i).GLAccountMaskByLine.ToString, iCurrentSegemntStart, poAccountStructure.OrganizationInfo.GLAccountStructures(i).GLAccountMaskByLine.ToString.Length)
                                End If
                                If poAccountStructure.OrganizationInfo.GLAccountStructures(i).GLAccountMaskByLine.ToString.Length > 0 Then
                                    sbCurrentMask.Append(poAccountStructure.OrganizationInfo.GLAccountStructures(i).GLAccountMaskByLine.ToString)
                                End If
                            End If
                        End If
                    Next
                End If
                If poAccountStructure.OrganizationInfo IsNot Nothing AndAlso poAccountStructure.OrganizationInfo.GLAccountStructures.Count > 0 Then
                    ' When every segment fitted, both joined strings match, and the overlaid
                    ' fixed-length mask is stored on both organizations.
                    If sbExsistingMask.ToString = sbCurrentMask.ToString Then
                        Me.GLAccountMask = sbNewMask.ToString
                        poAccountStructure.OrganizationInfo.GLAccountMask = sbNewMask.ToString
                    Else
                        ' Otherwise the mask stored on both organizations is the in-range segment
                        ' masks joined.
                        Me.GLAccountMask = sbCurrentMask.ToString
                        poAccountStructure.OrganizationInfo.GLAccountMask = sbCurrentMask.ToString
                    End If
                End If
            Finally
                ' Runs even when a step throws, so UseContextInQuery is left True.
                UseContextInQuery = True
            End Try

        End Function

        Private Sub SetStartPositionForEachSegment(poAccountStructure As IGLAccountStructure)
            ' Writes 1-based start positions that count the separators before each segment:
            ' lengths 4, 2 and 3 with separator "-" give 1, 6 and 9. The caller's
            ' UseContextInQuery setting is saved and restored, not forced to True.
            Dim j As Integer = 0
            Dim i As Integer
            Dim iCurrentSum As Integer
            Dim iCurrentSegemntLength As Integer
            Dim iStartPossition As Integer
            Dim currentSeparator As String
            Dim oaVIausStructures As IGLAccountStructures

            currentSeparator = poAccountStructure.OrganizationInfo.GLAccountSeparator
            iCurrentSegemntLength = 0
            Dim bPreviousUseContext As Boolean = UseContextInQuery

            Try
                oaVIausStructures = poAccountStructure.OrganizationInfo.GLAccountStructures
                UseContextInQuery = False
                poAccountStructure.OrganizationInfo.GLAccountStructures.Sort(NameOf(CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure.SegmentNumber), System.ComponentModel.ListSortDirection.Ascending)
                For i = 0 To poAccountStructure.OrganizationInfo.GLAccountStructures.Count - 1
                    If i = 0 Then
                        iStartPossition = 1
                    Else
                        iStartPossition = iStartPossition + currentSeparator.Length + iCurrentSegemntLength
                    End If
                    iCurrentSegemntLength = CInt(poAccountStructure.OrganizationInfo.GLAccountStructures(i).SegmentLength)
                    poAccountStructure.OrganizationInfo.GLAccountStructures(i).SegmentStartPosition = iStartPossition
                Next
            Finally
                oaVIausStructures = Nothing
                UseContextInQuery = bPreviousUseContext
            End Try

        End Sub

#End Region

    End Class

End Namespace
