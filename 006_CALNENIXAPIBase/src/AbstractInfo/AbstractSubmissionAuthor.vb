Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Validation.StandardResponseEnum
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports System.Text

Namespace AbstractInfo

	''' <summary>
	''' This is an author on an abstract submission. Its required and read-only fields depend on the
	''' author flags and on whether a customer is linked, and its name fields are rebuilt whenever a
	''' name part changes.
	''' </summary>
	<Serializable()> _
	Public Class AbstractSubmissionAuthor
		Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionAuthor

#Region "Enums"
		Private Enum InternalRecordTypeEnum
			Individual = 0
			Company = 1
			Committee = 2
			Subgroup = 3
			Unknown = -1
		End Enum
#End Region

#Region " Constructors "

		''' <summary>
		''' Loading a Clone
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

		''' <summary>
		''' Create a new instance of the <see cref="AbstractSubmissionAuthor" /> class.
		''' </summary>
		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		'''  When you need to construct 
		''' </summary>
		''' <param name="Container"></param>
		''' <remarks></remarks>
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

#Region "Properties"
		''' <summary>
		''' Key is internal because Company and Committee Author Types inheriting this class hide this key
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Private ReadOnly Property InternalRecordType() As InternalRecordTypeEnum
			Get
				' This always returns Individual in this class, so the Individual branches below
				' are the ones that run.
				Return InternalRecordTypeEnum.Individual
			End Get
		End Property

		Public Overrides Property MasterCustomerId As String
			Get
				Return MyBase.MasterCustomerId
			End Get
			Set(ByVal value As String)
				MyBase.MasterCustomerId = value
				' MasterCustomerId must not be Nothing here. An empty id clears the address type
				' requirement.
				Required("AddressTypeCode") = MasterCustomerId.Length > 0
				' The customer address id is never required, whatever the customer id.
				Me.Required("CustomerAddressId") = False
			End Set
		End Property

		Public Overrides Property SubCustomerId As Integer
			Get
				Return MyBase.SubCustomerId
			End Get
			Set(ByVal value As Integer)
				MyBase.SubCustomerId = value
			End Set
		End Property

		Public Overrides Property PresentingAuthorFlag As Boolean
			Get
				Return MyBase.PresentingAuthorFlag
			End Get
			Set(ByVal value As Boolean)
				MyBase.PresentingAuthorFlag = value
				Me.Required("MasterCustomerId") = PresentingAuthorFlag OrElse CorrespondingAuthorFlag OrElse PrimaryAuthorFlag
			End Set
		End Property

		Public Overrides Property PrimaryAuthorFlag As Boolean
			Get
				Return MyBase.PrimaryAuthorFlag
			End Get
			Set(ByVal value As Boolean)
				MyBase.PrimaryAuthorFlag = value
				Me.Required("MasterCustomerId") = PresentingAuthorFlag OrElse CorrespondingAuthorFlag OrElse PrimaryAuthorFlag
				' An email address is required for a primary or corresponding author.
				Me.Required("EmailAddress") = PrimaryAuthorFlag OrElse CorrespondingAuthorFlag
			End Set
		End Property

		Public Overrides Property CorrespondingAuthorFlag As Boolean
			Get
				Return MyBase.CorrespondingAuthorFlag
			End Get
			Set(ByVal value As Boolean)
				MyBase.CorrespondingAuthorFlag = value
				Me.Required("MasterCustomerId") = PresentingAuthorFlag OrElse CorrespondingAuthorFlag OrElse PrimaryAuthorFlag
				Me.Required("Address1") = CorrespondingAuthorFlag
				' City, state and postal code are tied to the flag only for a USA address. For
				' other countries they are left as they were.
				If StringsEqual(CountryCodeString, "USA") Then
					Me.Required("City") = CorrespondingAuthorFlag
					Me.Required("State") = CorrespondingAuthorFlag
					Me.Required("PostalCode") = CorrespondingAuthorFlag
				End If
				' Country and first address line are tied to the flag for every country.
				Me.Required("CountryCode") = CorrespondingAuthorFlag
				Me.Required("EmailAddress") = PrimaryAuthorFlag OrElse CorrespondingAuthorFlag
			End Set
		End Property

		Public Overrides Property CustomerAddressId As Long
			Get
				Return MyBase.CustomerAddressId
			End Get
			Set(ByVal value As Long)
				MyBase.CustomerAddressId = value
			End Set
		End Property

		Public Overrides Property AddressTypeCode As API.Core.ICode
			Get
				Return MyBase.AddressTypeCode
			End Get
			Set(ByVal value As API.Core.ICode)
				MyBase.AddressTypeCode = value
			End Set
		End Property
#End Region

#Region "Name Properties"

        Public Overrides Property LastName() As String
            Get
                Return MyBase.LastName
            End Get
            Set(ByVal Value As String)
                MyBase.LastName = Value
                ComputeNameFields()
            End Set
        End Property

        Public Overrides Property FirstName() As String
            Get
                Return MyBase.FirstName
            End Get
            Set(ByVal Value As String)
                MyBase.FirstName = Value
                'the informal salutation is set (default) to the author's firstname for a new individual
                If InternalRecordType = InternalRecordTypeEnum.Individual AndAlso IsNewObjectFlag Then
                    ' This assignment happens before ComputeNameFields. For an existing author the
                    ' salutation is left to the original-value check there.
                    Me.InformalSalutation = Value
                End If
                ComputeNameFields()
            End Set
        End Property

        Public Overrides Property MiddleName() As String
            Get
                Return MyBase.MiddleName
            End Get
            Set(ByVal Value As String)
                MyBase.MiddleName = Value
                ComputeNameFields()
            End Set
        End Property

        Public Overrides Property NamePrefix() As ICode
            Get
                Return MyBase.NamePrefix
            End Get
            Set(ByVal Value As ICode)
                MyBase.NamePrefix = Value
                ComputeNameFields()
            End Set
        End Property

        Public Overrides Property NameSuffix() As ICode
            Get
                Return MyBase.NameSuffix
            End Get
            Set(ByVal Value As ICode)
                MyBase.NameSuffix = Value
                ComputeNameFields()
            End Set
        End Property

        Public Overrides Property NameCredentials() As String
            Get
                Return MyBase.NameCredentials
            End Get
            Set(ByVal Value As String)
                MyBase.NameCredentials = Value
                ComputeNameFields()
            End Set
        End Property

#End Region

#Region "Methods"

		Protected Overrides Sub BuildRow()

			MyBase.BuildRow()

            ' A customer id is required when the author is presenting, corresponding or primary.
            Me.Required("MasterCustomerId") = PresentingAuthorFlag OrElse CorrespondingAuthorFlag OrElse PrimaryAuthorFlag
			' MemberFlag always comes from the linked customer and is never edited directly.
			Me.[ReadOnly]("MemberFlag") = True
			Me.Required("CustomerAddressId") = False
			Me.Required("AddressTypeCode") = MasterCustomerId.Length > 0
			' The address id and address type can be chosen only once a customer is linked.
			Me.[ReadOnly]("CustomerAddressId") = MasterCustomerId.Length = 0
			Me.[ReadOnly]("AddressTypeCode") = MasterCustomerId.Length = 0
			Me.Required("EmailAddress") = PrimaryAuthorFlag OrElse CorrespondingAuthorFlag

		End Sub

		Public Overrides Sub SetDefaults()

			MyBase.SetDefaults()

			AuthorSequence = GetNextAuthorSequence()

			' This is set through MyBase, so the Required updates in the overriding setter are
			' skipped. The flag becomes True only when no author in the container holds it yet, so
			' the first author added becomes the corresponding author.
			MyBase.CorrespondingAuthorFlag = GetAbstractSubmissionAuthorCount("CorrespondingAuthorFlag") = 0

		End Sub

		Public Overrides Sub OnFillComplete()

			' Change notifications stay off through the base fill completion and the Required
			' recompute. They must be switched back on afterwards, or later edits raise no
			' notifications.
			DisableNotifyPropertyChange = True

            MyBase.OnFillComplete()

            ' Recomputed from all three flags together, as in each flag setter.
            Me.Required("MasterCustomerId") = PresentingAuthorFlag OrElse CorrespondingAuthorFlag OrElse PrimaryAuthorFlag
            Me.Required("AddressTypeCode") = MasterCustomerId.Length > 0
            Me.Required("EmailAddress") = PrimaryAuthorFlag OrElse CorrespondingAuthorFlag

			DisableNotifyPropertyChange = False

		End Sub

		Public Overrides Sub Validate()

			MyBase.Validate()

			ValidateSubmissionAuthor("CorrespondingAuthorFlag")
			ValidateSubmissionAuthor("PrimaryAuthorFlag")

            ' This check runs only on update and needs ParentObject to be an AbstractSubmission.
            ' It raises the issue when the submission reports that this primary author may not
            ' submit.
            If PrimaryAuthorFlag And Me.ObjectState = BusinessObjectState.Update Then
                SubmissionNotAllowed.Assert(Not CType(ParentObject, AbstractSubmission).IsPrimaryAuthorAllowToSubmit(MasterCustomerId, SubCustomerId), Me, "Primary author not allowed to submit.")
            End If
		End Sub

#Region "Hidden"

		''' <summary>
		''' Runs for one flag property at a time, and only when this author holds the flag, is new
		''' or changed it, and more than one author in the container holds it. On the first pass it
		''' raises an issue. Once the issue is answered, Yes keeps the flag here
		''' and clears it on the other authors; any other answer clears it on this author. The issue
		''' is then removed. An unanswered issue stays in place. When fewer than two authors hold
		''' the flag, the issue is cleared.
		''' </summary>
		Private Sub ValidateSubmissionAuthor(ByVal oProperty As String)

			'Primary and Corresponding Authors
			If CBool(GetPropertyValue(oProperty)) AndAlso _
					(IsNewObjectFlag OrElse IsPropertyValueChanged(oProperty)) AndAlso _
					GetAbstractSubmissionAuthorCount(oProperty) > 1 Then
				If Not ValidationIssues.Contains(SubmissionAuthorIssue.GetKey(Me, oProperty)) Then
					SubmissionAuthorIssue.Assert(True, Me, oProperty)
				Else
					Dim oIssue As IIssue = ValidationIssues(SubmissionAuthorIssue.GetKey(Me, oProperty))
					If oIssue IsNot Nothing Then
						If oIssue.Responded Then
							If oIssue.Response.StandardResponseValue = Yes Then
								UpdateSubmissionAuthor(oProperty)
							Else
								SetPropertyValue(Schema(oProperty), False, ValuePropogationFlags.None)
							End If
							ValidationIssues.Remove(oIssue)
						End If
					End If
				End If
			Else
				SubmissionAuthorIssue.Assert(False, Me, oProperty)
			End If
		End Sub

		Private Sub UpdateSubmissionAuthor(ByVal oProperty As String)
			Dim AbstractSubmissionAuthorRows() As IBusinessObject
			Dim oAuthor As API.AbstractInfo.IAbstractSubmissionAuthor
			Dim oBO As IBusinessObject

			AbstractSubmissionAuthorRows = Me.Container.FindAll(oProperty, True)

			' Nothing is cleared unless at least two authors hold the flag.
			If AbstractSubmissionAuthorRows IsNot Nothing AndAlso AbstractSubmissionAuthorRows.Length > 1 Then
				For Each oBO In AbstractSubmissionAuthorRows
					oAuthor = CType(oBO, API.AbstractInfo.IAbstractSubmissionAuthor)
					' The author that won the response keeps its flag; all others are set to
					' False.
					If oAuthor IsNot Me Then	'Only modify other objects
						DirectCast(oAuthor, IBusinessObject).SetPropertyValue(DirectCast(oAuthor, IBusinessObject).Schema(oProperty), False, ValuePropogationFlags.None)
					End If
				Next
			End If
		End Sub

		''' <summary>
		''' Counts the authors in the container whose flag is True, and returns 0 when the search
		''' returns Nothing.
		''' </summary>
		Private Function GetAbstractSubmissionAuthorCount(ByVal oProperty As String) As Integer
			Dim AbstractSubmissionAuthorRows() As IBusinessObject

			AbstractSubmissionAuthorRows = Me.Container.FindAll(oProperty, True)

			If AbstractSubmissionAuthorRows IsNot Nothing Then
				Return AbstractSubmissionAuthorRows.Length
			Else
				Return 0
			End If

		End Function

		Private Function GetNextAuthorSequence() As Integer

			Dim oSortedList As System.Collections.Generic.List(Of IBusinessObject) = Container.GetSortedList("AuthorSequence", System.ComponentModel.ListSortDirection.Descending)
			' Returns the highest sequence plus one only when the sorted list has at least two
			' entries and its top entry is another author. For example, existing sequences 1, 2
			' and 3 give 4. With fewer than two entries, or when this author already has the top
			' sequence, the result is 1.
			If oSortedList IsNot Nothing AndAlso oSortedList.Count > 1 AndAlso Not StringsEqual(oSortedList(0).UniqueKey, UniqueKey) Then
				Return (CType(oSortedList(0), API.AbstractInfo.IAbstractSubmissionAuthor).AuthorSequence) + 1
			End If

			Return 1

		End Function

		''' <summary>
		''' Set author Info when Author Id is assigned
		''' </summary>
		Private Sub SetAuthorInfo()

			'Note:  assume the name fields have been automatically populated
			SetReadOnlyAuthorFields(False)

			If CustomerInfo IsNot Nothing Then
				' Writing through MyBase skips the overriding setters, so ComputeNameFields does
				' not overwrite the customer's own label name, search name and salutations.
				MyBase.LabelName = CustomerInfo.LabelName
				MyBase.SearchName = CustomerInfo.SearchName
				MyBase.NamePrefix = CustomerInfo.NamePrefix
				MyBase.FirstName = CustomerInfo.FirstName
				MyBase.MiddleName = CustomerInfo.MiddleName
				MyBase.LastName = CustomerInfo.LastName
				MyBase.NameSuffix = CustomerInfo.NameSuffix
				MyBase.NameCredentials = CustomerInfo.NameCredentials
				MyBase.FormalSalutation = CustomerInfo.FormalSalutation
				MyBase.InformalSalutation = CustomerInfo.InformalSalutation
				MyBase.Phone = CustomerInfo.PrimaryPhone
				MyBase.Fax = CustomerInfo.PrimaryFax
				MyBase.EmailAddress = CustomerInfo.PrimaryEmailAddress
				' This goes through the overriding setter and needs CustomerInfo.PrimaryAddress to
				' be present.
				AddressTypeCode = AddressTypeCode.List(CustomerInfo.PrimaryAddress.AddressTypeCodeString).ToCodeObject()
			Else
				MyBase.LabelName = ""
				MyBase.SearchName = ""
				MyBase.NamePrefix.ResetCodeValue()
				MyBase.FirstName = ""
				MyBase.MiddleName = ""
				MyBase.LastName = ""
				MyBase.NameSuffix.ResetCodeValue()
				MyBase.NameCredentials = ""
				MyBase.FormalSalutation = ""
				MyBase.InformalSalutation = ""
				MyBase.Phone = ""
				MyBase.Fax = ""
				MyBase.EmailAddress = ""
				SetNull("CustomerAddressId")
				AddressTypeCode.ResetCodeValue()
			End If

			'Newly Added Author
			If Me.IsNewObjectFlag Then
				' A new author's copied fields are locked only when a customer is linked. An
				' existing author's fields are also locked when the submission has been
				' transferred.
				SetReadOnlyAuthorFields(MasterCustomerId.Length > 0)
			Else
                SetReadOnlyAuthorFields((MasterCustomerId.Length > 0) OrElse AbstractSubmissionInfo.TransferredFlag)
			End If

			' These must come after SetReadOnlyAuthorFields, which locked both fields when a
			' customer is linked. Here they become editable when a customer is linked and
			' read-only when none is.
			[ReadOnly]("CustomerAddressId") = MasterCustomerId.Length = 0
			[ReadOnly]("AddressTypeCode") = MasterCustomerId.Length = 0

			' MemberFlag is read-only everywhere else. It is unlocked only for this single write
			' and locked again at once.
			[ReadOnly]("MemberFlag") = False
			' True only when a linked customer is an associate member. It is False when no
			' customer is linked.
			MyBase.MemberFlag = CustomerInfo IsNot Nothing AndAlso CustomerInfo.IsAnAssociateMember
			[ReadOnly]("MemberFlag") = True

		End Sub

		''' <summary>
		''' Set Read-Only the Author Name Fields when changing from a Non-KeyAuthor to KeyAuthor
		''' </summary>
		''' <param name="oReadOnly"></param>
		''' <remarks></remarks>
		Private Sub SetReadOnlyAuthorFields(ByVal oReadOnly As Boolean)

			[ReadOnly]("LabelName") = oReadOnly
			[ReadOnly]("SearchName") = oReadOnly
			[ReadOnly]("NamePrefix") = oReadOnly
			[ReadOnly]("FirstName") = oReadOnly
			[ReadOnly]("MiddleName") = oReadOnly
			[ReadOnly]("LastName") = oReadOnly
			[ReadOnly]("NameSuffix") = oReadOnly
			[ReadOnly]("NameCredentials") = oReadOnly
			[ReadOnly]("FormalSalutation") = oReadOnly
			[ReadOnly]("InformalSalutation") = oReadOnly
			[ReadOnly]("Phone") = oReadOnly
			[ReadOnly]("Fax") = oReadOnly
			[ReadOnly]("EmailAddress") = oReadOnly
			[ReadOnly]("CustomerAddressId") = oReadOnly
			[ReadOnly]("AddressTypeCode") = oReadOnly

		End Sub

        ''' <summary>
        ''' Set author Address Info when Customer Address Detail is assigned
        ''' </summary>
        Private Sub SetAuthorAddressInfo()

            SetReadOnlyAuthorAddressFields(False)

            If CustomerAddressDetailInfo IsNot Nothing Then
                '*There is a need to set individual properties of CustomerAddressDetailInfo bus obj
                MyBase.CompanyInstitutionName = CustomerAddressDetailInfo.CompanyName
                MyBase.Address1 = CustomerAddressDetailInfo.Address.Address1
                MyBase.Address2 = CustomerAddressDetailInfo.Address.Address2
                MyBase.Address3 = CustomerAddressDetailInfo.Address.Address3
                MyBase.Address4 = CustomerAddressDetailInfo.Address.Address4
                MyBase.CountryCode = CustomerAddressDetailInfo.Address.CountryCode
                MyBase.State = CustomerAddressDetailInfo.Address.State
                MyBase.PostalCode = CustomerAddressDetailInfo.Address.PostalCode
                MyBase.City = CustomerAddressDetailInfo.Address.City

            Else
                MyBase.CompanyInstitutionName = ""
                MyBase.Department = ""
                MyBase.Address1 = ""
                MyBase.Address2 = ""
                MyBase.Address3 = ""
                MyBase.Address4 = ""
                MyBase.CountryCode.ResetCodeValue()
                MyBase.State = ""
                MyBase.PostalCode = ""
                MyBase.City = ""
            End If

            ' For a new author the address fields stay unlocked, as set at the start of this
            ' method.
            If Not Me.IsNewObjectFlag Then
                SetReadOnlyAuthorAddressFields((MasterCustomerId.Length > 0) OrElse AbstractSubmissionInfo.TransferredFlag)
            End If

        End Sub

        ''' <summary>
        ''' Set Read-Only the Author Address Fields when changing from a non-key author to key author
        ''' </summary>
        ''' <param name="oReadOnly"></param>
        ''' <remarks></remarks>
		Private Sub SetReadOnlyAuthorAddressFields(ByVal oReadOnly As Boolean)

			[ReadOnly]("CompanyInstitutionName") = oReadOnly
			[ReadOnly]("Department") = oReadOnly
			[ReadOnly]("Address1") = oReadOnly
			[ReadOnly]("Address2") = oReadOnly
			[ReadOnly]("Address3") = oReadOnly
			[ReadOnly]("Address4") = oReadOnly
			[ReadOnly]("City") = oReadOnly
			[ReadOnly]("State") = oReadOnly
			[ReadOnly]("PostalCode") = oReadOnly
			[ReadOnly]("CountryCode") = oReadOnly

		End Sub
#End Region

#End Region

#Region "Name"
        ''' <summary>
        ''' Compute Name Fields: SearchName, LabelName, InformalSalutation and FormalSalutation
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ComputeNameFields()

            ComputeSearchName()
            ComputeLabelName()
            ComputeFormalSalutation()
            ComputeInformalSalutation()

        End Sub

        ''' <summary>
        ''' Compute Search Name from the person's name which includes the names components strings:
        ''' prefix, firstname, middlename, lastname, suffix and credentials in the correct order
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ComputeSearchName()

            Dim nPos As Integer
            Dim strSearchName As String = String.Empty
            Dim strPrefix As String = String.Empty
            Dim strFirstName As String = String.Empty
            Dim strMiddleName As String = String.Empty
            Dim strLastName As String = String.Empty
            Dim strSuffix As String = String.Empty
            Dim strCredentials As String = String.Empty

            strPrefix = Me.NamePrefixString
            strLastName = Me.LastName

            If InternalRecordType = InternalRecordTypeEnum.Individual Then
                strFirstName = Me.FirstName
                strMiddleName = Me.MiddleName
                strSuffix = Me.NameSuffixString
                strCredentials = Me.NameCredentials
            End If

            If InternalRecordType = InternalRecordTypeEnum.Company OrElse
             InternalRecordType = InternalRecordTypeEnum.Subgroup Then
                strFirstName = Me.FirstName
                'DO NOT put the names into "name credentials" field, or some override table
            End If

            'place in order that items will be truncated, until all items are below a certain length
            'first try removing all middle names because they are least local to sort, or who we will call him
            'Next, if that doesn't work we will remove suffix
            'Next, also remove the firstname initial
            'Last name, prefix, and initial of the firstname itself should come in last. //do not remove because we need a truncation rule to cover this situation.
            'Remove credentials from all.  In some cases, this is almost redundant (suffix) or the beginning of the name, like dr. 
            strSearchName = ConcatenateSearchNameComponents(strPrefix, strFirstName, strMiddleName, strLastName, strSuffix, strCredentials)

            ' Past 80 characters, up to 16 shorter combinations are tried in order and the first
            ' one of 80 or fewer is kept. Cases 1 to 7 keep credentials, cases 8 to 15 drop them,
            ' and case 16 keeps only the last name. If nothing fits, the case 16 result is kept
            ' even when it is still too long. That result is the last name plus five separators,
            ' so the last name must be 75 characters or fewer to fit.
            If strSearchName.Length > 80 Then

                For nPos = 1 To 16

                    ' Each attempt starts from scratch, so a failed longer attempt is never
                    ' reused.
                    strSearchName = ""

                    Select Case nPos
                        Case 1
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, strFirstName, strMiddleName, strLastName, "", strCredentials)
                        Case 2
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, strFirstName, "", strLastName, strSuffix, strCredentials)
                        Case 3
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, strFirstName, "", strLastName, "", strCredentials)
                        Case 4
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, "", strMiddleName, strLastName, strSuffix, strCredentials)
                        Case 5
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, "", strMiddleName, strLastName, "", strCredentials)
                        Case 6
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, "", "", strLastName, strSuffix, strCredentials)
                        Case 7
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, "", "", strLastName, "", strCredentials)
                            'start removing credentials
                        Case 8
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, strFirstName, strMiddleName, strLastName, strSuffix, "")
                        Case 9
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, strFirstName, strMiddleName, strLastName, "", "")
                        Case 10
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, strFirstName, "", strLastName, strSuffix, "")
                        Case 11
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, strFirstName, "", strLastName, "", "")
                        Case 12
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, "", strMiddleName, strLastName, strSuffix, "")
                        Case 13
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, "", strMiddleName, strLastName, "", "")
                        Case 14
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, "", "", strLastName, strSuffix, "")
                        Case 15
                            strSearchName = ConcatenateSearchNameComponents(strPrefix, "", "", strLastName, "", "")
                        Case 16
                            'remove prefix
                            strSearchName = ConcatenateSearchNameComponents("", "", "", strLastName, "", "")
                    End Select

                    ' Stops at the first attempt that fits, so the earlier cases take priority.
                    If strSearchName.Length <= 80 Then
                        'we found a name that is not longer than 80 so lets exit and use it
                        Exit For
                    End If

                Next

            End If

            '*******This enables the set below to work*********
            'PropertyChanged is turned off so the Dirty flag is not getting set
            Me.Schema.Schema("SearchName").IsReadOnly.OnInsert = False
            Me.Schema.Schema("SearchName").IsReadOnly.OnUpdate = False

            SearchName = strSearchName

            'reset back to original ReadOnly values
            '*******This enables the SearchName set above to work*********
            Me.Schema.Schema("SearchName").IsReadOnly.OnInsert = True
            Me.Schema.Schema("SearchName").IsReadOnly.OnUpdate = True

        End Sub

        ''' <summary>
        ''' Concatenate all person's name components to the search name and insert ";" as delimiter
        ''' </summary>
        ''' <param name="pstrPrefix"></param>
        ''' <param name="pstrFirstName"></param>
        ''' <param name="pstrMiddleName"></param>
        ''' <param name="pstrLastName"></param>
        ''' <param name="pstrSuffix"></param>
        ''' <param name="pstrCredentials"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ConcatenateSearchNameComponents(ByVal pstrPrefix As String,
                                                         ByVal pstrFirstName As String,
                                                         ByVal pstrMiddleName As String,
                                                         ByVal pstrLastName As String,
                                                         ByVal pstrSuffix As String,
                                                         ByVal pstrCredentials As String) As String

            ' The order is last, first, middle, prefix, suffix, credentials, joined by ";" and
            ' upper-cased. Empty parts keep their separators. For example, last Smith, first Ann,
            ' prefix code DR and credentials PhD give "SMITH;ANN;;DR;;PHD".
            Dim strSearchName As StringBuilder = New StringBuilder

            'Rule is to place last info first, then first name, middle name etc...

            strSearchName.Append(pstrLastName)
            strSearchName.Append(";")
            strSearchName.Append(pstrFirstName)
            strSearchName.Append(";")
            strSearchName.Append(pstrMiddleName)
            strSearchName.Append(";")
            strSearchName.Append(pstrPrefix)
            strSearchName.Append(";")
            strSearchName.Append(pstrSuffix)
            strSearchName.Append(";")
            strSearchName.Append(pstrCredentials)

            Return strSearchName.ToString.ToUpper()

        End Function

        ''' <summary>
        ''' Compute the Label Name to be displayed from the person's name which includes the names components strings:
        ''' prefix, firstname, middlename, lastname, suffix and credentials in the correct order
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ComputeLabelName()

            Dim strLabelName As String = String.Empty
            Dim strFirstNameInitial As String = String.Empty
            Dim strMiddleNameInitial As String = String.Empty
            Dim strPrefix As String = String.Empty
            Dim strFirstName As String = String.Empty
            Dim strMiddleName As String = String.Empty
            Dim strLastName As String = String.Empty
            Dim strSuffix As String = String.Empty
            Dim strCredentials As String = String.Empty
            Dim nPos As Integer

            ' Label name and salutations use the prefix and suffix descriptions, while the search
            ' name uses their codes. NamePrefix and NameSuffix must therefore not be Nothing here.
            strPrefix = Me.NamePrefix.Description 'string name used for display instead of code
            strLastName = Me.LastName

            If InternalRecordType = InternalRecordTypeEnum.Individual Then
                strFirstName = Me.FirstName
                strMiddleName = Me.MiddleName
                strSuffix = Me.NameSuffix.Description
                strCredentials = Me.NameCredentials
            End If

            If InternalRecordType = InternalRecordTypeEnum.Company OrElse
             InternalRecordType = InternalRecordTypeEnum.Subgroup Then
                strFirstName = Me.FirstName
            End If

            ' The prefix appears in the label name only when the runtime parameter allows it. It
            ' is still used in the search name and the formal salutation.
            If Not [Global].App.ApplicationRuntimeParameters.IncludePrefixInLabelName Then
                strPrefix = ""
            End If

            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstName, strMiddleName, strLastName, strSuffix, strCredentials)

            ' The initials are the first character of the name. A blank name gives an empty
            ' initial.
            If strFirstName.Trim.Length = 0 Then
                strFirstNameInitial = ""
            Else
                strFirstNameInitial = strFirstName.Substring(0, 1)
            End If

            If strMiddleName.Trim.Length = 0 Then
                strMiddleNameInitial = ""
            Else
                strMiddleNameInitial = strMiddleName.Substring(0, 1)
            End If

            ' Same 16-step order as the search name, except that first and middle names shrink to
            ' their initials instead of being removed. LabelName is assigned only when an attempt
            ' fits in 80 characters. If none fits, LabelName keeps its previous value.
            If Len(strLabelName) > 80 Then

                'place in order that items will be truncated, until all items are below a certain length
                'first try removing all middle names because they are least local to sort, or who we will call him
                'Next, if that doesn't work we will remove suffix
                'Next, also remove the firstname initial
                'Last name, prefix, and initial of the firstname itself should come in last. //do not remove because we need a truncation rule to cover this situation.
                'Remove credentials from all.  In some cases, this is almost redundant (suffix) or the beginning of the name, like dr. 

                For nPos = 1 To 16

                    Select Case nPos
                        Case 1
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstName, strMiddleName, strLastName, "", strCredentials)
                        Case 2
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstName, strMiddleNameInitial, strLastName, strSuffix, strCredentials)
                        Case 3
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstName, strMiddleNameInitial, strLastName, "", strCredentials)
                        Case 4
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstNameInitial, strMiddleName, strLastName, strSuffix, strCredentials)
                        Case 5
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstNameInitial, strMiddleName, strLastName, "", strCredentials)
                        Case 6
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstNameInitial, strMiddleNameInitial, strLastName, strSuffix, strCredentials)
                        Case 7
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstNameInitial, strMiddleNameInitial, strLastName, "", strCredentials)
                            'start removing credentials
                        Case 8
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstName, strMiddleName, strLastName, strSuffix, "")
                        Case 9
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstName, strMiddleName, strLastName, "", "")
                        Case 10
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstName, strMiddleNameInitial, strLastName, strSuffix, "")
                        Case 11
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstName, strMiddleNameInitial, strLastName, "", "")
                        Case 12
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstNameInitial, strMiddleName, strLastName, strSuffix, "")
                        Case 13
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstNameInitial, strMiddleName, strLastName, "", "")
                        Case 14
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstNameInitial, strMiddleNameInitial, strLastName, strSuffix, "")
                        Case 15
                            strLabelName = ConcatLabelNameORSalutationComponents(strPrefix, strFirstNameInitial, strMiddleNameInitial, strLastName, "", "")
                        Case 16
                            'remove prefix
                            strLabelName = ConcatLabelNameORSalutationComponents("", strFirstNameInitial, strMiddleNameInitial, strLastName, "", "")
                    End Select


                    If strLabelName.Length <= 80 Then
                        'we found a name that is not longer than 80 so lets exit and use it
                        Me.LabelName = strLabelName
                        Exit For
                    End If
                Next

            Else
                Me.LabelName = strLabelName
            End If

        End Sub

        ''' <summary>
        ''' Compute the Formal Salutation from the person's name which includes the names components strings:
        ''' prefix, firstname, middlename, lastname, suffix and credentials in the correct order
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ComputeFormalSalutation()

            Dim strLabelName As String = String.Empty
            Dim strPrefix As String = String.Empty
            Dim strFirstName As String = String.Empty
            Dim strMiddleName As String = String.Empty
            Dim strLastName As String = String.Empty
            Dim strSuffix As String = String.Empty
            Dim strCredentials As String = String.Empty

            strPrefix = Me.NamePrefix.Description
            strLastName = Me.LastName

            If InternalRecordType = InternalRecordTypeEnum.Individual Then
                strFirstName = Me.FirstName
                strMiddleName = Me.MiddleName
                strSuffix = Me.NameSuffix.Description
                strCredentials = Me.NameCredentials
            End If
            ' With a prefix the salutation is prefix plus last name, e.g. "Dr. Smith". Otherwise
            ' credentials containing exactly "DR." or "PHD.", period included, give "Dr. Smith".
            ' Any other credentials give the full name without the prefix. When the credentials
            ' are Nothing, the salutation stays empty.
            If strPrefix IsNot Nothing AndAlso strPrefix.Trim <> "" Then
                strLabelName = strPrefix & " " & strLastName
            Else
                'use dr. if it is in credentials, instead of personal name, ok just keep it formal salutatoin is new code though!
                If strCredentials IsNot Nothing Then

                    If InStr(strCredentials, "DR.") > 0 Or InStr(strCredentials, "PHD.") > 0 Then
                        strLabelName = "Dr. " & strLastName
                    Else
                        strLabelName = ConcatLabelNameORSalutationComponents("", strFirstName, strMiddleName, strLastName, strSuffix, strCredentials)
                    End If

                End If

            End If

            ' This is a hard cut at 80 characters, unlike the step-wise shortening used for the
            ' label and search names.
            If strLabelName.Length > 80 Then
                Me.FormalSalutation = strLabelName.Substring(0, 80)
            Else
                Me.FormalSalutation = strLabelName
            End If

        End Sub

        ''' <summary>
        ''' Concatenate all person's name components for the label name and formal salutation
        ''' </summary>
        ''' <param name="pstrPrefix"></param>
        ''' <param name="pstrFirstName"></param>
        ''' <param name="pstrMiddleName"></param>
        ''' <param name="pstrLastName"></param>
        ''' <param name="pstrSuffix"></param>
        ''' <param name="pstrCredentials"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ConcatLabelNameORSalutationComponents(ByVal pstrPrefix As String,
                                                               ByVal pstrFirstName As String,
                                                               ByVal pstrMiddleName As String,
                                                               ByVal pstrLastName As String,
                                                               ByVal pstrSuffix As String,
                                                               Optional ByVal pstrCredentials As String = "") As String

            Dim strLabelName As StringBuilder = New StringBuilder

            If Len(pstrPrefix) > 0 Then
                strLabelName.Append(pstrPrefix)
                strLabelName.Append(" ")
            End If
            If Len(pstrFirstName) > 0 Then
                strLabelName.Append(pstrFirstName)
                strLabelName.Append(" ")
            End If
            If Len(pstrMiddleName) > 0 Then
                strLabelName.Append(pstrMiddleName)
                strLabelName.Append(" ")
            End If
            If Len(pstrLastName) > 0 Then
                strLabelName.Append(pstrLastName)
                strLabelName.Append(" ")
            End If
            If Len(pstrSuffix) > 0 Then
                strLabelName.Append(pstrSuffix)
                strLabelName.Append(" ")
            End If
            ' A trailing space is swapped for ", " before the credentials. For example, "Ann Smith
            ' " plus PhD gives "Ann Smith, PhD". Credentials alone get no comma. Len treats
            ' Nothing as 0, so missing parts are skipped.
            If Len(pstrCredentials) > 0 Then
                If Right(strLabelName.ToString, 1) = " " Then
                    ' Replacing the whole text with itself minus its last character drops the
                    ' trailing space.
                    strLabelName.Replace(strLabelName.ToString, Left(strLabelName.ToString, Len(strLabelName.ToString) - 1))
                    strLabelName.Append(", ")
                End If
                strLabelName.Append(pstrCredentials)
            End If

            ' Removes the single trailing space left by the last appended part.
            If strLabelName.Length > 0 Then
                If Right(strLabelName.ToString, 1) = " " Then
                    strLabelName.Replace(strLabelName.ToString, Left(strLabelName.ToString, Len(strLabelName.ToString) - 1))
                End If
            End If
            Return strLabelName.ToString()

        End Function

        ''' <summary>
        ''' Compute Informal Salutation to either firstname if entered or lastname
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ComputeInformalSalutation()

            ' These are the original values, not the current ones. The informal salutation is
            ' recomputed only for a new author, or when the stored salutation still matches the
            ' original first name, or the original last name when there was no first name. For
            ' example, original first name Ann with salutation Ann becomes Anna when the first
            ' name changes to Anna, but a salutation of Annie is left alone.
            Dim strFirstName As String = CStr(GetOriginalPropertyValue("FirstName"))
            If strFirstName Is Nothing Then strFirstName = String.Empty
            Dim strLastName As String = CStr(GetOriginalPropertyValue("LastName"))
            If strLastName Is Nothing Then strLastName = String.Empty
            Dim strInformalSalutation As String = CStr(GetOriginalPropertyValue("InformalSalutation"))
            If strInformalSalutation Is Nothing Then strInformalSalutation = String.Empty
            Dim blnComputeInformalSalutation As Boolean

            ' this must be within method rather than event quadruples calls to it
            'based on whether or not original firstname is equal to current informal salutation
            'or if original firstname is empty and original lastname is equal to current informal salutation
            If Not IsNewObjectFlag Then
                If strFirstName.Length > 0 AndAlso StringsEqual(strFirstName, strInformalSalutation) Then
                    blnComputeInformalSalutation = True
                ElseIf strFirstName.Length = 0 AndAlso StringsEqual(strLastName, strInformalSalutation) Then
                    blnComputeInformalSalutation = True
                End If
            Else
                blnComputeInformalSalutation = True
            End If

            If blnComputeInformalSalutation Then
                ' This uses the current first name and falls back to the last name when the first
                ' name is empty.
                If FirstName.Length > 0 Then
                    InformalSalutation = FirstName
                Else
                    InformalSalutation = LastName
                End If
            End If

        End Sub

#End Region


	End Class

End Namespace
