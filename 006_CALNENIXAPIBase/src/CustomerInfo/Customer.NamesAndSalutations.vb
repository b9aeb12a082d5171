' Derives the customer's display and lookup name fields, manages its formal, informal and family
' salutations, and performs setup for new and freshly loaded records. Each name builder tries a
' full form first and then drops or shortens parts in a fixed order until the text fits, which is
' 80 characters or the schema maximum for LastFirstName. Salutation logic compares stored values
' with their original, unsaved state (via GetOriginalPropertyValue) to tell generated text from
' user-customized text, and only regenerates generated text. Order balances are fetched lazily
' through a -9999 sentinel shared by the two balance properties, the fetch routine and the
' re-fetch method.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports System.Linq
Imports CALNENIX.API.ReferenceInfo
Imports CALNENIX.API.Base.Utilities
Imports CALNENIX.API.Base.Utilities.TextUtils

Namespace CustomerInfo

    Partial Public Class Customer
        Inherits Generated.CustomerInfo.Customer


#Region "Variables"

#End Region

#Region "Constants"

#End Region

#Region "Methods"

#Region " BusinessLayer "

        ''' <summary>
        ''' Builds SearchName as an upper-cased, semicolon-separated key in the order
        ''' last;first;middle;prefix;suffix;credentials, so every result has exactly five semicolons
        ''' even when parts are empty.
        ''' </summary>
        Protected Overrides Sub ComputeSearchName()
            Dim tempSearchName As String = String.Empty
            Dim tempPrefix As String = String.Empty
            Dim tempFirstName As String = String.Empty
            Dim tempMiddleName As String = String.Empty
            Dim tempLastName As String = String.Empty
            Dim tempSuffix As String = String.Empty
            Dim tempCredentials As String = String.Empty

            ' Prefix and last name are taken for every record type; first, middle, suffix and
            ' credentials are added only for individuals, so other types produce mostly empty
            ' slots.
            tempPrefix = NamePrefixString
            tempLastName = Me.LastName
            If (InternalRecordType = InternalRecordTypeEnum.Individual) Then
                tempFirstName = Me.FirstName
                tempMiddleName = Me.MiddleName
                tempSuffix = NameSuffixString
                tempCredentials = NameCredentialsDesc
            End If

            ' Companies and subgroups keep their first name but lose the prefix that was set
            ' above.
            If InternalRecordType = InternalRecordTypeEnum.Company OrElse
                InternalRecordType = InternalRecordTypeEnum.Subgroup Then

                tempFirstName = Me.FirstName
                tempPrefix = ""
            End If

            ' Example: prefix Dr, Jane, Q, Smith, suffix Jr, credentials PhD gives
            ' "SMITH;JANE;Q;DR;JR;PHD"; a company named Acme with no first name gives "ACME;;;;;".
            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, tempFirstName, tempMiddleName, tempLastName, tempSuffix, tempCredentials)

            ' The fallback starts only when the full key exceeds 80 characters; each case rebuilds
            ' the key from scratch rather than trimming the previous attempt.
            If tempSearchName.Length > 80 Then
                ' Cases 1 to 7 keep credentials while dropping suffix, then middle name, then
                ' first name in turn; cases 8 to 15 repeat the same sequence without credentials.
                For idx As Integer = 1 To 16
                    tempSearchName = ""
                    Select Case idx
                        Case 1
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, tempFirstName, tempMiddleName, tempLastName, "", tempCredentials)
                        Case 2
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, tempFirstName, "", tempLastName, tempSuffix, tempCredentials)
                        Case 3
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, tempFirstName, "", tempLastName, "", tempCredentials)
                        Case 4
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, "", tempMiddleName, tempLastName, tempSuffix, tempCredentials)
                        Case 5
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, "", tempMiddleName, tempLastName, "", tempCredentials)
                        Case 6
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, "", "", tempLastName, tempSuffix, tempCredentials)
                        Case 7
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, "", "", tempLastName, "", tempCredentials)
                        Case 8
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, tempFirstName, tempMiddleName, tempLastName, tempSuffix, "")
                        Case 9
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, tempFirstName, tempMiddleName, tempLastName, "", "")
                        Case 10
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, tempFirstName, "", tempLastName, tempSuffix, "")
                        Case 11
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, tempFirstName, "", tempLastName, "", "")
                        Case 12
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, "", tempMiddleName, tempLastName, tempSuffix, "")
                        Case 13
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, "", tempMiddleName, tempLastName, "", "")
                        Case 14
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, "", "", tempLastName, tempSuffix, "")
                        Case 15
                            tempSearchName = ConcatenateSearchNameComponents(tempPrefix, "", "", tempLastName, "", "")
                        Case 16
                            ' The last attempt keeps only the last name. If even that exceeds 80
                            ' characters, the loop ends with this value and it is assigned
                            ' unshortened.
                            tempSearchName = ConcatenateSearchNameComponents("", "", "", tempLastName, "", "")
                    End Select

                    ' The first variant that fits wins, so earlier cases take priority over later
                    ' ones.
                    If (tempSearchName.Length <= 80) Then
                        Exit For
                    End If
                Next
            End If

            ' SearchName is read-only in the schema, so that flag is lifted just long enough for
            ' the assignment below to be accepted.
            Schema.Schema("SearchName").IsReadOnly.OnInsert = False
            Schema.Schema("SearchName").IsReadOnly.OnUpdate = False

            SearchName = tempSearchName

            ' Restores read-only on both insert and update so that only this computation can write
            ' the field; this must follow the assignment.
            Schema.Schema("SearchName").IsReadOnly.OnInsert = True
            Schema.Schema("SearchName").IsReadOnly.OnUpdate = True
        End Sub

        ''' <summary>
        ''' The slot order and separators define the search key format, and empty arguments still
        ''' produce their semicolon, so the positions stay fixed.
        ''' </summary>
        Private Function ConcatenateSearchNameComponents(ByVal pstrPrefix As String, ByVal pstrFirstName As String, ByVal pstrMiddleName As String, ByVal pstrLastName As String, ByVal pstrSuffix As String, ByVal pstrCredentials As String) As String
            Dim sb As New System.Text.StringBuilder
            sb.Append(pstrLastName)
            sb.Append(";")
            sb.Append(pstrFirstName)
            sb.Append(";")
            sb.Append(pstrMiddleName)
            sb.Append(";")
            sb.Append(pstrPrefix)
            sb.Append(";")
            sb.Append(pstrSuffix)
            sb.Append(";")
            sb.Append(pstrCredentials)
            ' Upper-casing makes the key independent of the case in which the names were entered.
            Return sb.ToString.ToUpper
        End Function

        ''' <summary>
        ''' Builds LabelName as space-separated readable text, shortening it with up to 16 fallbacks
        ''' that swap full names for initials when it exceeds 80 characters.
        ''' </summary>
        Protected Overrides Sub ComputeLabelName()
            Dim tempLabelName As String = String.Empty
            Dim tempFirstNameInitials As String = String.Empty
            Dim tempMiddleNameInitials As String = String.Empty
            Dim tempPrefix As String = String.Empty
            Dim tempFirstName As String = String.Empty
            Dim tempMiddleName As String = String.Empty
            Dim tempLastName As String = String.Empty
            Dim tempSuffix As String = String.Empty
            Dim tempCredentials As String = String.Empty

            ' The prefix appears in label names only when this runtime parameter is on, and only
            ' if a prefix code object is set.
            If Global.App.ApplicationRuntimeParameters.IncludePrefixInLabelName Then
                If Not NamePrefix Is Nothing Then
                    tempPrefix = NamePrefix.Description
                End If
            End If

            tempLastName = Me.LastName

            ' For individuals the suffix uses the code's description rather than the code string
            ' used by the search name; credentials depend on a separate runtime parameter.
            If (InternalRecordType = InternalRecordTypeEnum.Individual) Then
                tempFirstName = Me.FirstName
                tempMiddleName = Me.MiddleName

                tempSuffix = NameSuffix.Description

                If (Global.App.ApplicationRuntimeParameters.UseCredentialsInLabelName) Then
                    tempCredentials = NameCredentialsDesc
                End If
            End If

            ' Unlike the search name, committees are also treated as organizations here; their
            ' prefix and suffix are cleared and their first name is kept.
            If InternalRecordType = InternalRecordTypeEnum.Company OrElse
                InternalRecordType = InternalRecordTypeEnum.Subgroup OrElse
                InternalRecordType = InternalRecordTypeEnum.Committee Then

                tempFirstName = Me.FirstName
                tempPrefix = ""
                tempSuffix = ""
            End If

            ' Example: Dr, Jane, Q, Smith, Jr, PhD gives "Dr Jane Q Smith, Jr, PhD".
            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstName, tempMiddleName, tempLastName, tempSuffix, tempCredentials)

            ' An initial is the first character of the untrimmed name; names that are blank after
            ' trimming give an empty initial, so no stray space is emitted.
            If (tempFirstName.Trim().Length = 0) Then
                tempFirstNameInitials = String.Empty
            Else
                tempFirstNameInitials = tempFirstName.Substring(0, 1)
            End If

            If (tempMiddleName.Trim().Length = 0) Then
                tempMiddleNameInitials = String.Empty
            Else
                tempMiddleNameInitials = tempMiddleName.Substring(0, 1)
            End If

            ' The fallbacks mirror the search-name order but shorten names to initials instead of
            ' dropping them. tempLabelName is overwritten each pass, so if nothing fits, the
            ' result is case 16.
            If Len(tempLabelName) > 80 Then
                For idx As Integer = 1 To 16
                    ' Takes preference to Full first name including all the way to the Last name at the end. Starts with Prefix.
                    Select Case idx
                        Case 1
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstName, tempMiddleName, tempLastName, "", tempCredentials)
                        Case 2
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstName, tempMiddleNameInitials, tempLastName, tempSuffix, tempCredentials)
                        Case 3
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstName, tempMiddleNameInitials, tempLastName, "", tempCredentials)
                        Case 4
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstNameInitials, tempMiddleName, tempLastName, tempSuffix, tempCredentials)
                        Case 5
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstNameInitials, tempMiddleName, tempLastName, "", tempCredentials)
                        Case 6
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstNameInitials, tempMiddleNameInitials, tempLastName, tempSuffix, tempCredentials)
                        Case 7
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstNameInitials, tempMiddleNameInitials, tempLastName, "", tempCredentials)
                        Case 8
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstName, tempMiddleName, tempLastName, tempSuffix, "")
                        Case 9
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstName, tempMiddleName, tempLastName, "", "")
                        Case 10
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstName, tempMiddleNameInitials, tempLastName, tempSuffix, "")
                        Case 11
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstName, tempMiddleNameInitials, tempLastName, "", "")
                        Case 12
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstNameInitials, tempMiddleName, tempLastName, tempSuffix, "")
                        Case 13
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstNameInitials, tempMiddleName, tempLastName, "", "")
                        Case 14
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstNameInitials, tempMiddleNameInitials, tempLastName, tempSuffix, "")
                        Case 15
                            tempLabelName = ConcatLabelNameORSalutationComponents(tempPrefix, tempFirstNameInitials, tempMiddleNameInitials, tempLastName, "", "")
                        Case 16
                            ' The final attempt drops the prefix and uses both initials with the
                            ' full last name, e.g. "J Q Smith".
                            tempLabelName = ConcatLabelNameORSalutationComponents("", tempFirstNameInitials, tempMiddleNameInitials, tempLastName, "", "")
                    End Select
                    If (tempLabelName.Length <= 80) Then
                        Exit For
                    End If
                Next
            End If
            ' LabelName is assigned directly, without the schema read-only toggling used for
            ' SearchName.
            LabelName = tempLabelName
        End Sub

        ''' <summary>
        ''' Replaces FormalSalutation with a freshly built value, but only for a new record or when
        ''' the stored original still equals what the original name fields would have generated, so
        ''' hand-edited salutations survive name changes.
        ''' </summary>
        Protected Overrides Sub ComputeFormalSalutation()
            ' A missing original becomes empty so that the string comparison below works.
            Dim _strOriginalFormalSalutationValue As String = CStr(Me.GetOriginalPropertyValue("FormalSalutation"))
            If _strOriginalFormalSalutationValue Is Nothing Then _strOriginalFormalSalutationValue = String.Empty

            ' ----------------------------------------------------
            ' If New record OR user has not customized the salutation -- THEN Override with computed value
            ' ----------------------------------------------------
            If IsNewObjectFlag OrElse Common.Utilities.StringsEqual(_strOriginalFormalSalutationValue, GetDefaultFormalSalutationBeforeNameChanged()) Then
                FormalSalutation = BuildFormalSalutation(FirstName, LastName, NamePrefixString, GenderCodeString, MaritalStatusCodeString)
            End If
        End Sub

        ''' <summary>
        ''' Set the default informal salutation name.
        ''' </summary>
        ''' <remarks>Use the first name, if any; otherwise use the last name.</remarks>
        Public Overrides Sub ComputeInformalSalutation()
            Dim _strOriginalFirstName As String = CStr(Me.GetOriginalPropertyValue("FirstName"))
            If _strOriginalFirstName Is Nothing Then _strOriginalFirstName = String.Empty

            Dim _strOriginalLastName As String = CStr(Me.GetOriginalPropertyValue("LastName"))
            If _strOriginalLastName Is Nothing Then _strOriginalLastName = String.Empty

            Dim _strOriginalSalutationValue As String = CStr(Me.GetOriginalPropertyValue("InformalSalutation"))
            If _strOriginalSalutationValue Is Nothing Then _strOriginalSalutationValue = String.Empty

            ' For existing records, continue only if the original salutation matched the original
            ' first name, or the original last name when there was no first name; any other
            ' original is treated as customized and kept.
            If Not IsNewObjectFlag Then
                If _strOriginalFirstName.Length > 0 AndAlso Common.Utilities.StringsEqual(_strOriginalFirstName, _strOriginalSalutationValue) Then
                ElseIf _strOriginalFirstName.Length = 0 AndAlso Common.Utilities.StringsEqual(_strOriginalLastName, _strOriginalSalutationValue) Then
                Else
                    Return
                End If
            End If
            ' Example: first name changed from Jane to Janet while the salutation was "Jane" gives
            ' "Janet"; a customized "JJ" is left as it is.
            If Me.FirstName.Length > 0 Then
                Me.InformalSalutation = Me.FirstName
            Else
                Me.InformalSalutation = Me.LastName
            End If
        End Sub
        ''' <summary>
        ''' Rebuilds the formal salutation from the original values of the name, prefix, gender and
        ''' marital status, giving the baseline that ComputeFormalSalutation compares against.
        ''' </summary>
        Public Overrides Function GetDefaultFormalSalutationBeforeNameChanged() As String
            Return BuildFormalSalutation(CStr(Me.GetOriginalPropertyValue("FirstName")), CStr(Me.GetOriginalPropertyValue("LastName")),
                                         CStr(Me.GetOriginalPropertyValue("NamePrefix")), CStr(Me.GetOriginalPropertyValue("GenderCode")),
                                         CStr(Me.GetOriginalPropertyValue("MaritalStatusCode")))
        End Function
        ''' <summary>
        ''' Returns a code's description with a trailing space, so that callers can join the last
        ''' name directly to it.
        ''' </summary>
        Private Function GetCodeDescription(ByVal Subsystem As String, ByVal AppType As String, ByVal AppCode As String) As String
            Dim oCode As API.ApplicationInfo.IApplicationCode
            oCode = CachedApplicationData.ApplicationDataCache.ApplicationCode(Subsystem, AppType, AppCode)
            If (oCode IsNot Nothing) Then
                ' Companies, subgroups and committees get no title at all when the code exists, so
                ' their formal salutation reduces to the bare last name.
                If InternalRecordType = InternalRecordTypeEnum.Company OrElse
                    InternalRecordType = InternalRecordTypeEnum.Subgroup OrElse
                    InternalRecordType = InternalRecordTypeEnum.Committee Then

                    Return String.Empty
                End If

                Return oCode.Description + " "
            Else
                If Not String.IsNullOrEmpty(AppCode) Then
                    ' When the code is not in the cache, the raw code is title-cased instead, e.g.
                    ' "MR" gives "Mr ". This path does not check the record type.
                    Return System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(AppCode.ToLower) & " "
                Else
                    Return String.Empty
                End If
            End If
        End Function

        ''' <summary>
        ''' Chooses a title by precedence: an explicit prefix, then gender MALE, then FEMALE with
        ''' marital status, then the plain name. The result is capped at 80 characters.
        ''' </summary>
        Private Function BuildFormalSalutation(ByVal strFirstName As String, ByVal strLastName As String,
                                               ByVal strPrefix As String, ByVal strGenderCode As String,
                                               ByVal strMaritalStatusCode As String) As String

            Dim strFormalSalutation As String = String.Empty
            ' Any explicit prefix wins over gender and marital status.
            If Not String.IsNullOrEmpty(strPrefix) Then
                strFormalSalutation = GetCodeDescription("CUS", "NAME_PREFIX", strPrefix) + strLastName
            ElseIf strGenderCode = "MALE" Then
                strFormalSalutation = GetCodeDescription("CUS", "NAME_PREFIX", "MR") + strLastName
            Else
                If strGenderCode = "FEMALE" Then
                    ' A female with no marital status, or DIVORCED, gets the MS title and jumps
                    ' past the remaining rules to the length cap.
                    If String.IsNullOrEmpty(strMaritalStatusCode) OrElse strMaritalStatusCode = "DIVORCED" Then
                        strFormalSalutation = GetCodeDescription("CUS", "NAME_PREFIX", "MS") + strLastName
                        GoTo CreateFormalSalutation_Exit
                    End If
                End If

                ' Only FEMALE plus MARRIED reaches MRS. Other combinations, such as FEMALE with
                ' SINGLE or an unknown gender, fall through to the name itself.
                If strGenderCode = "FEMALE" AndAlso strMaritalStatusCode = "MARRIED" Then
                    strFormalSalutation = GetCodeDescription("CUS", "NAME_PREFIX", "MRS") + strLastName
                ElseIf Not String.IsNullOrEmpty(strFirstName) Then
                    strFormalSalutation = strFirstName & " " & strLastName
                Else
                    strFormalSalutation = strLastName
                End If
            End If

CreateFormalSalutation_Exit:
            ' Truncates at 80 characters rather than shortening word by word.
            If strFormalSalutation.Length > 80 Then strFormalSalutation = strFormalSalutation.Substring(0, 80)
            Return strFormalSalutation
        End Function

        ''' <summary>
        ''' Default informal salutation used by ResetSalutations; it uses the same
        ''' first-name-else-last-name rule as ComputeInformalSalutation but ignores the original
        ''' values.
        ''' </summary>
        Private Function BuildInformalSalutation() As String
            '-------------------------------------------------
            ' Determine the best default informal salutation
            ' 
            ' Uses either the firstname or lastname
            '--------------------------------------------------

            Dim strInformalSalutation As String = String.Empty
            If Not String.IsNullOrEmpty(Me.FirstName) Then
                strInformalSalutation = Me.FirstName
            Else
                strInformalSalutation = Me.LastName
            End If

            Return strInformalSalutation
        End Function

        Public Overrides Function GetFamilySalutation(ByVal strFirstName As String, ByVal strLastName As String) As String
            '-------------------------------------------------
            '
            ' This is family(out of parent family) salutation
            ' this method calculates family salutation based on the first name and last name passed.
            '--------------------------------------------------

            Dim strFamilySalutation As String = String.Empty
            ' Example: ("Jane", "Smith") gives "Family of Jane Smith" and ("", "Smith") gives
            ' "Family of Smith". The first name must not be Nothing, which is why UpdateSalutation
            ' first turns missing originals into empty strings.
            If strFirstName.Length > 0 Then
                strFamilySalutation = String.Format("Family of {0} {1}", strFirstName, strLastName)
            Else
                strFamilySalutation = String.Format("Family of {0}", strLastName)
            End If

            Return strFamilySalutation
        End Function
        ''' <summary>
        ''' Creates or refreshes the salutation row of one type from the customer's current values;
        ''' types other than FORMAL, INFORMAL and FAMILY are ignored.
        ''' </summary>
        Public Overrides Sub CreateSalutation(ByVal strSalutationType As String)
            Dim objSalutation As ICustomerSalutation = Nothing
            Dim strNewSalutation As String = String.Empty
            If CALNENIX.Common.Utilities.StringInArr(strSalutationType, {"FORMAL", "INFORMAL", "FAMILY"}) Then
                If Not Salutations Is Nothing Then
                    ' An existing row of the same type is reused, so repeated calls do not add
                    ' duplicate rows; a new row is added only when none exists.
                    objSalutation = CType(Salutations.FindObject("SalutationTypeCode", strSalutationType), ICustomerSalutation)
                    If objSalutation Is Nothing Then
                        objSalutation = Salutations.AddNew()
                    End If
                End If

                If Not objSalutation Is Nothing Then

                    ' The type code is set even on a reused row, so a newly added row gets its
                    ' type before its text.
                    objSalutation.SalutationTypeCode = objSalutation.SalutationTypeCode.List(strSalutationType).ToCodeObject

                    Select Case strSalutationType
                        Case "FORMAL"
                            objSalutation.Salutation = Me.FormalSalutation
                        Case "INFORMAL"
                            objSalutation.Salutation = Me.InformalSalutation
                        ' The family text is computed from the current names and not stored on the
                        ' customer, unlike the formal and informal values.
                        Case "FAMILY"
                            objSalutation.Salutation = GetFamilySalutation(Me.FirstName, Me.LastName)
                    End Select
                End If
            End If
        End Sub

        ''' <summary>
        ''' Keeps a salutation row and the matching customer field in step, in both directions,
        ''' using the row's original value to decide which side is authoritative.
        ''' </summary>
        Public Overrides Sub UpdateSalutation(ByVal strSalutationType As String)
            Dim objSalutation As ICustomerSalutation = Nothing
            Dim strMsgBoxPrompt As String = String.Empty
            ' Original names are normalized to empty so that GetFamilySalutation and the equality
            ' checks below can use them.
            Dim _strOriginalFirstNameValue As String = CStr(Me.GetOriginalPropertyValue("FirstName"))
            If _strOriginalFirstNameValue Is Nothing Then _strOriginalFirstNameValue = String.Empty

            Dim _strOriginalLastNameValue As String = CStr(Me.GetOriginalPropertyValue("LastName"))
            If _strOriginalLastNameValue Is Nothing Then _strOriginalLastNameValue = String.Empty

            Dim _strOriginalSalutationValue As String = String.Empty

            If Not Me.Salutations Is Nothing Then
                objSalutation = CType(Salutations.FindObject("SalutationTypeCode", strSalutationType), ICustomerSalutation)
            End If
            If Not objSalutation Is Nothing Then
                ' The row's original value tells a row that had text loaded apart from one that
                ' was just created or was empty.
                _strOriginalSalutationValue = CStr(objSalutation.GetOriginalPropertyValue("Salutation"))
                If _strOriginalSalutationValue Is Nothing Then _strOriginalSalutationValue = String.Empty

                If Common.Utilities.StringsEqual(strSalutationType, "FORMAL") Then
                    ' If the row had saved text and the customer's non-empty formal salutation now
                    ' differs from it, the customer value is copied onto the row.
                    If Not String.IsNullOrEmpty(_strOriginalSalutationValue) AndAlso
                        Not Common.Utilities.StringsEqual(objSalutation.Salutation, Me.FormalSalutation) AndAlso
                        Me.FormalSalutation.Length > 0 Then

                        objSalutation.Salutation = Me.FormalSalutation
                    Else
                        ' Otherwise, a row that was originally empty but now has text pushes that
                        ' text back into the customer field.
                        If Common.Utilities.StringsEqual(_strOriginalSalutationValue, String.Empty) AndAlso
                           Not Common.Utilities.StringsEqual(objSalutation.Salutation, String.Empty) Then

                            Me.FormalSalutation = objSalutation.Salutation
                        End If
                    End If
                ElseIf Common.Utilities.StringsEqual(strSalutationType, "INFORMAL") Then
                    If Not String.IsNullOrEmpty(_strOriginalSalutationValue) AndAlso
                        Not Common.Utilities.StringsEqual(objSalutation.Salutation, Me.InformalSalutation) AndAlso
                        Me.InformalSalutation.Length > 0 Then

                        objSalutation.Salutation = Me.InformalSalutation
                    Else
                        If Common.Utilities.StringsEqual(_strOriginalSalutationValue, String.Empty) AndAlso
                            Not Common.Utilities.StringsEqual(objSalutation.Salutation, String.Empty) Then

                            Me.InformalSalutation = objSalutation.Salutation
                        End If
                    End If
                ElseIf Common.Utilities.StringsEqual(strSalutationType, "FAMILY") Then
                    ' If the names are unchanged on an existing record and the row text was edited
                    ' since loading, the user's edit is kept.
                    If _strOriginalFirstNameValue = FirstName AndAlso _strOriginalLastNameValue = LastName AndAlso
                        Not IsNewObjectFlag AndAlso _strOriginalSalutationValue <> objSalutation.Salutation Then
                        Exit Sub
                    End If
                    ' Regenerates only when the saved text was exactly the default built from the
                    ' original names, e.g. "Family of Jane Smith" becomes "Family of Jane Jones"
                    ' after the last name changes.
                    If Common.Utilities.StringsEqual(_strOriginalSalutationValue, GetFamilySalutation(_strOriginalFirstNameValue, _strOriginalLastNameValue)) Then
                        objSalutation.Salutation = GetFamilySalutation(Me.FirstName, Me.LastName)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Reset the Formal and Informal Salutation fields to defaults based on the first and last name
        ''' </summary>
        ''' <remarks>
        ''' The Formal Salutation is computed from these customer attributes: GenderCode, MaritalStatusCode, LastName, FirstName, and NamePrefix.
        ''' The Informal Salutation is computed from these customer attributes: LastName, and FirstName.
        ''' </remarks>
        Public Overrides Sub ResetSalutations()
            ' Unlike ComputeFormalSalutation, this overwrites any customized formal salutation
            ' unconditionally.
            Me.FormalSalutation = BuildFormalSalutation(Me.FirstName, Me.LastName, Me.NamePrefixString, Me.GenderCodeString, Me.MaritalStatusCodeString)
            ' Informal salutations are reset only for individuals; other record types keep theirs.
            If Me.InternalRecordType = InternalRecordTypeEnum.Individual Then
                Me.InformalSalutation = BuildInformalSalutation()
            End If
        End Sub


        ''' <summary>
        ''' Joins the non-empty parts with single spaces, puts ", " before the suffix and the
        ''' credentials, and removes the trailing space at the end.
        ''' </summary>
        Private Function ConcatLabelNameORSalutationComponents(ByVal pstrPrefix As String, ByVal pstrFirstName As String, ByVal pstrMiddleName As String, ByVal pstrLastName As String,
                                                        ByVal pstrSuffix As String, Optional ByVal pstrCredentials As String = "") As String
            Dim strBuilder As New System.Text.StringBuilder
            ' Len returns 0 for Nothing, so missing parts are skipped like empty ones.
            If Len(pstrPrefix) > 0 Then
                strBuilder.Append(pstrPrefix)
                strBuilder.Append(" ")
            End If
            If Len(pstrFirstName) > 0 Then
                strBuilder.Append(pstrFirstName)
                strBuilder.Append(" ")
            End If
            If Len(pstrMiddleName) > 0 Then
                strBuilder.Append(pstrMiddleName)
                strBuilder.Append(" ")
            End If
            If Len(pstrLastName) > 0 Then
                strBuilder.Append(pstrLastName)
                strBuilder.Append(" ")
            End If
            If Len(pstrSuffix) > 0 Then
                If Right(strBuilder.ToString, 1) = " " Then
                    ' Replacing the whole content with itself minus its last character trims the
                    ' trailing space before the comma. This runs only when the builder ends in a
                    ' space, so an output with only a suffix gets no leading comma.
                    strBuilder.Replace(strBuilder.ToString, Left(strBuilder.ToString, Len(strBuilder.ToString) - 1))
                    strBuilder.Append(", ")
                End If
                strBuilder.Append(pstrSuffix)
                strBuilder.Append(" ")
            End If
            ' Credentials are appended without a trailing space, so the final trim below has
            ' nothing to remove in that case.
            If Len(pstrCredentials) > 0 Then
                If Right(strBuilder.ToString, 1) = " " Then
                    strBuilder.Replace(strBuilder.ToString, Left(strBuilder.ToString, Len(strBuilder.ToString) - 1))
                    strBuilder.Append(", ")
                End If
                strBuilder.Append(pstrCredentials)
            End If
            ' Removes the space left after the last part that was appended; an empty builder is
            ' returned as an empty string.
            If strBuilder.Length > 0 Then
                If Right(strBuilder.ToString, 1) = " " Then
                    strBuilder.Replace(strBuilder.ToString, Left(strBuilder.ToString, Len(strBuilder.ToString) - 1))
                End If
            End If
            Return strBuilder.ToString
        End Function

        ''' <summary>
        ''' Builds LastFirstName as "Last, First" within the schema's maximum length, falling back
        ''' to "Last, F" and then to the last name truncated to the maximum.
        ''' </summary>
        Protected Overrides Sub ComputeLastFirstName()
            ' The limit comes from the schema's string metadata rather than a fixed 80, so it
            ' follows the column definition.
            Dim maxLengthOfLastFirstName As Integer = CType(Schema.ValueProperties.Item("LastFirstName"), CALNENIX.API.Core.IStringValuePropertyInfo).MaxLength
            Dim strValueFirstName As String
            Dim strValueLastName As String = LastName
            Dim strBuilder As System.Text.StringBuilder

            If InternalRecordType = InternalRecordTypeEnum.Individual OrElse
                InternalRecordType = InternalRecordTypeEnum.Company OrElse
                InternalRecordType = InternalRecordTypeEnum.Subgroup Then

                strValueFirstName = FirstName
            Else
                ' Record types other than individual, company and subgroup put the name prefix
                ' code in the first-name position.
                strValueFirstName = NamePrefixString
            End If

            Try
                strBuilder = New System.Text.StringBuilder()
                strBuilder.Append(strValueLastName)
                If strValueFirstName.Trim <> "" Then
                    strBuilder.Append(", ")
                    strBuilder.Append(strValueFirstName)
                End If
                ' The full form is kept if it fits, e.g. "Smith, Jane" with a maximum of 20.
                If strBuilder.ToString().Length <= maxLengthOfLastFirstName Then
                    LastFirstName = strBuilder.ToString()
                    Exit Sub
                Else
                    strBuilder = New System.Text.StringBuilder()
                    strBuilder.Append(strValueLastName)

                    If strValueFirstName.Trim <> "" Then
                        strBuilder.Append(", ")
                        ' Second attempt with one initial: with a maximum of 10, "Smithson, Jane"
                        ' (14) becomes "Smithson, J" (11), which still fails.
                        strBuilder.Append(strValueFirstName.Substring(0, 1))
                    Else
                        ' Reached only when the last name alone already exceeds the maximum, so
                        ' this Substring stays within range.
                        LastFirstName = strBuilder.ToString.Substring(0, maxLengthOfLastFirstName)
                        Exit Sub
                    End If
                End If
                If strBuilder.ToString().Length <= maxLengthOfLastFirstName Then
                    LastFirstName = strBuilder.ToString()
                    Exit Sub
                Else
                    ' Last resort, the last name alone, capped by Math.Min: "Smithson" (8) fits a
                    ' maximum of 10 unchanged.
                    strBuilder = New System.Text.StringBuilder()
                    strBuilder.Append(strValueLastName)
                    LastFirstName = strBuilder.ToString.Substring(0, Math.Min(maxLengthOfLastFirstName, strBuilder.Length))
                    Exit Sub
                End If
            Catch ex As Exception
                Throw ex
            Finally
                strBuilder = Nothing
            End Try
        End Sub


#End Region

#End Region

#Region "Support Methods"

#Region " Validation "

        ''' <summary>
        ''' Records an issue on ValidationIssues when the value is empty, when the column is not in
        ''' the map, or according to how the customer's RecordType compares with the column's mapped
        ''' list of record-type letters.
        ''' </summary>
        Private Sub ValidateIsColumnSettableForRecordType(ByVal PropertyName As String, ByVal PropertyValue As String)

            Dim errorFound As Boolean
            Dim columnRecordTypeMapping = New Hashtable
            errorFound = False
            Dim RecordTypeList As String

            ' Each value is a string of record-type letters such as "CS"; the check below is a
            ' substring search on that string.
            With columnRecordTypeMapping
                .Add(C_ANNUAL_INCOME_RANGE_CODE, "IC")
                .Add(C_REVENUE_RANGE_CODE, "CS")
                .Add(C_BILL_PRIMARY_ACCOUNT_FLAG, "I")
                .Add(C_BILL_PRIMARY_EMPLOYER_FLAG, "I")
                .Add(C_BIRTH_DATE, "I")
                .Add(C_ETHNICITY_CODE, "I")
                .Add(C_GENDER_CODE, "I")
                .Add(C_JOB_FUNCTION_CODE, "I")
                .Add(C_MIDDLE_NAME, "I")
                .Add(C_NAME_CREDENTIALS, "I")
                .Add(C_NAME_PREFIX, "I")
                .Add(C_NAME_SUFFIX, "I")
                .Add(C_NICKNAME, "I")
                .Add(C_SSN, "I")
                .Add(C_STAFF_RANGE_CODE, "CS")
                .Add(C_TAX_EXEMPT_ID, "CT")
                .Add(C_VAT_ID, "CT")


                ' The preferred communication method column is mapped only to the customer's own
                ' type, and only when that type is I, C, S or T.
                If CALNENIX.Common.Utilities.StringInArr(RecordType.ToUpper(), {"I", "C", "S", "T"}) Then
                    .Add(C_PREFERRED_COMM_METHOD_CODE, RecordType.ToUpper)
                End If

            End With

            'This is bascially same as literal bussiness rule message below
            If PropertyValue = "" Then
                errorFound = True
            End If

            If Not errorFound Then
                If columnRecordTypeMapping.Contains(PropertyName) Then
                    ' Columns missing from the map are always flagged, like empty values.
                    RecordTypeList = CStr(columnRecordTypeMapping(PropertyName))
                    'Disallow, if the listing in columnRecordTypeMapping does not include the customer's record type                    
                    errorFound = RecordTypeList.IndexOf(RecordType) > -1
                Else
                    'This is bascially same as literal bussiness rule message below
                    errorFound = True
                End If
            End If

            ' The issue is raised when errorFound is True; otherwise the assertion passes and
            ' nothing is recorded.
            CustomerAttributeCannotBeSetIssue.Assert(errorFound = False, ValidationIssues, Me, PropertyName)

        End Sub

#End Region

#Region " PrimarySearchGroup "

        ''' <summary>
        ''' Sets _PrimarySearchGroupName to "code - label" from the label name of a CHAPTER subgroup
        ''' record whose primary search group matches this customer's.
        ''' </summary>
        Private Sub SetPrimarySearchGroupName()
            Dim resultSet As IResultSet
            ' The search group value is passed through QuoteString before it is concatenated into
            ' the SQL text.
            resultSet = App.GetData(New SimpleRequest("SearchGroup", "SELECT LABEL_NAME FROM CUSTOMER (nolock) " &
                                                                        " WHERE RECORD_TYPE = 'S' AND CUSTOMER_CLASS_CODE = 'CHAPTER' AND PRIMARY_SEARCH_GROUP = " & CALNENIX.Common.Functions.QuoteString(Me.PrimarySearchGroup), Nothing))
            Dim ds As DataSet = resultSet.Unpack()
            ' With no matching row, _PrimarySearchGroupName keeps its previous value; with several
            ' matches, the first row returned is used.
            If Not ds Is Nothing AndAlso
                ds.Tables.Count = 1 AndAlso
                ds.Tables(0).Rows.Count > 0 Then
                _PrimarySearchGroupName = String.Format("{0} - {1}", Me.PrimarySearchGroup, ds.Tables(0).Rows(0)(0).ToString())
            End If
        End Sub

#End Region

#End Region

#Region " BusinessFacade "

        ''' <summary>
        ''' Runs the order balance stored procedure for this customer and organization unit and
        ''' fills both cached balances from its two output parameters.
        ''' </summary>
        Private Sub FetchCurrentOrderBalances()
            Dim request As IStoredProcedureRequest
            request = New StoredProcedureRequest("usp_CustomerOrderBalance")
            With request.InvocationParameters
                .Add(New StoredProcedureParameterItem("@ip_MasterCustomerId", Me.MasterCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@ip_SubCustomerId", Me.SubCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@ip_OrgId", Me.BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@ip_OrgUnitId", Me.BusinessContext.OrgUnitId, ParameterDirection.Input))
                ' The output parameters start at 0; their values come back as rows of the result
                ' table, not through these objects.
                .Add(New StoredProcedureParameterItem("@op_OrderBalance", 0, ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("@op_ActiveOrderBalance", 0, ParameterDirection.Output))
            End With

            If Not request Is Nothing Then

                Dim query As IQueryRequest = New QueryRequest(request, Nothing)
                Dim result As IQueryResult = App.Execute(query)
                ' The results are used only when exactly two rows come back: row 0 is the order
                ' balance and row 1 is the active order balance. Otherwise both fields keep their
                ' values, so a -9999 sentinel stays and the next access fetches again.
                If result.Success AndAlso
                    Not result.DataSet Is Nothing AndAlso
                    result.DataSet.Tables.Count > 0 AndAlso result.DataSet.Tables(0).Rows.Count = 2 Then
                    _OrderCurrentBalance = CType(result.DataSet.Tables(0).Rows(0)("ParameterValue"), Decimal)
                    _ActiveOrderBalance = CType(result.DataSet.Tables(0).Rows(1)("ParameterValue"), Decimal)

                End If
            End If
        End Sub

#Region " common computed "
        ''' <summary>
        ''' Initializes a newly created customer row after the base class has built it.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' Captures the master customer ID at creation so it can later be compared with the
            ' current one.
            strOriginalMasterCustomerID = MasterCustomerId

            With Me
                .CreateDefaultAliasRecord()
                .CreateDefaultCreditLimitRecord()
                .CustomerStatusDate = App.ServerDateTime.Date
                ' The currency defaults to the currency of the business context's organization,
                ' taken from the cached application data.
                .CurrencyCode.Code = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
            End With

            If CType(App.ApplicationRuntimeParameters.UseofConstituentRoles, Boolean) Then
                If CALNENIX.Common.Utilities.StringInArr(RecordType, {"I", "C"}) Then
                    Me.AutoPopulateConstituentRoles()
                End If
            End If

            MakeSolicitationFlagsReadonly()
            SetOriginalSourceCodeReadOnly()

            ' Credentials are made read-only on new rows; edits go through the credentials data
            ' rather than this description.
            Me.[ReadOnly]("NameCredentialsDesc") = True

            Me.SSOCustomerTokenNeeded = True

            ' Whether a new customer chooses a password follows the application's default SSO
            ' password reset email setting.
            Me.SSONewCustomerChoosePassword = App.ApplicationRuntimeParameters.AllowDefaultSSOPasswordResetEmail

        End Sub

        ''' <summary>
        ''' After loading from the database, reapplies the read-only rules and the individual
        ''' salutation requirement, which loading does not carry over.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            MakeSolicitationFlagsReadonly()
            SetOriginalSourceCodeReadOnly()
            SetReadOnlyFields()
            SetPrimarySearchControlsReadOnly()
            SalutationRequiredForIndividual()
            ' The CRM 360 score multiplier is cleared to Nothing on every fill.
            _CRM360ScoreMultiplier = Nothing
        End Sub

#End Region

        Public Overrides ReadOnly Property MastCustSubCustID As String
            Get
                ' Combines the two ID parts with a hyphen, e.g. master 000123 and sub 0 give
                ' "000123-0".
                Return (Me.MasterCustomerId & "-" & Me.SubCustomerId)

            End Get
        End Property

        Public Overrides ReadOnly Property OrderCurrentBalance As Decimal
            Get
                ' -9999 marks the balance as not yet fetched; a single fetch fills both this field
                ' and the active balance.
                If _OrderCurrentBalance = -9999D Then
                    FetchCurrentOrderBalances()
                End If
                Return _OrderCurrentBalance
            End Get

        End Property

        ''' <summary>
        ''' Resets only the active balance to the sentinel; the next read of ActiveOrderBalance
        ''' calls the fetch again, which also refreshes the order balance.
        ''' </summary>
        Public Overrides Sub ReFetchActiveOrderBalance()
            _ActiveOrderBalance = -9999D
        End Sub

        Public Overrides ReadOnly Property ActiveOrderBalance As Decimal
            Get
                ' Same lazy fetch as OrderCurrentBalance, sharing FetchCurrentOrderBalances and
                ' its two-row result.
                If _ActiveOrderBalance = -9999D Then
                    FetchCurrentOrderBalances()
                End If
                Return _ActiveOrderBalance
            End Get

        End Property
#End Region

    End Class

End Namespace
