' Builds and checks the customer-relationship rows held by this collection and keeps each row's
' reciprocal in step. CreateCorporateRelationship chooses between a one-row employee/employer link
' and a linked pair of subcommittee/parent rows, based on the parent customer's RecordType. On
' save, Validate runs the pairwise overlap check first. If the base validation passes, it then
' copies changed values from each modified row onto its reciprocal row and stores that row's
' update command on the modified row. BeforeSave attaches a stored-procedure request to each new,
' manually entered link to another customer, and AfterSave clears those requests again.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.DataAccess
Imports CALNENIX.API.CustomerInfo
Imports System.Runtime.Serialization
Imports System.Text

Namespace CustomerInfo
    <Serializable()> Public Class CustomerRelationships
        Inherits Generated.CustomerInfo.CustomerRelationships

        ''' <summary>
        ''' Set by the first successful employee/employer creation, and nothing shown resets it. Any
        ''' later CreateEmployee_EmployerRelationship call on the same instance therefore adds no
        ''' row.
        ''' </summary>
        Private _PrimaryEmployeeEmployerCreated As Boolean = False
        ''' <summary>
        ''' Backing store for CanFireOnPrimaryEmployementChange. UpdateReciprocalRelationship turns
        ''' it off on the related customer's collection only while it copies PrimaryEmployerFlag.
        ''' </summary>
        Private _CanFireOnPrimaryEmployementChange As Boolean = True

        ''' <summary>
        ''' Deserialization constructor; the base restores the state from the serialization info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' A parent of ICustomer type whose RecordType is "t" (case-insensitive) gets a
        ''' subcommittee/parent pair instead. In that case IsEntryAutoCreated is ignored, because
        ''' those rows are always auto-created. Any other parent, or no parent at all, gets a single
        ''' employee/employer row.
        ''' </summary>
        Public Overrides Function CreateCorporateRelationship(ByVal EmployeeCustomerID As String, ByVal EmployeeSubCustomerID As Integer, ByVal EmployerCustomerID As String, ByVal EmployerSubCustomerID As Integer, ByVal IsEntryAutoCreated As Boolean) As Boolean

            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.CustomerInfo.ICustomer Then
                Dim Customer As CALNENIX.API.CustomerInfo.ICustomer
                Customer = DirectCast(Me.ParentObject, CALNENIX.API.CustomerInfo.ICustomer)

                If Customer.RecordType.ToLower() = "t" Then
                    ' Dont add corporate relationship for committee 
                    Return Me.CreateSubCommittee_ParentRelationship(EmployeeCustomerID, EmployeeSubCustomerID, EmployerCustomerID, EmployerSubCustomerID)
                End If
            End If

            Return Me.CreateEmployee_EmployerRelationship(EmployeeCustomerID, EmployeeSubCustomerID, EmployerCustomerID, EmployerSubCustomerID, IsEntryAutoCreated)

        End Function

        ''' <summary>
        ''' Four-argument overload; it treats the entry as auto-created.
        ''' </summary>
        Public Overrides Function CreateCorporateRelationship(ByVal EmployeeCustomerID As String, ByVal EmployeeSubCustomerID As Integer, ByVal EmployerCustomerID As String, ByVal EmployerSubCustomerID As Integer) As Boolean
            Return Me.CreateCorporateRelationship(EmployeeCustomerID, EmployeeSubCustomerID, EmployerCustomerID, EmployerSubCustomerID, True)
        End Function

        ''' <summary>
        ''' Returns True only when a row was added. If the once-only flag is already set, nothing is
        ''' added and the function's default False comes back. If either ID is empty, an issue is
        ''' asserted and False comes back.
        ''' </summary>
        Private Function CreateEmployee_EmployerRelationship(ByVal EmployeeCustomerID As String, ByVal EmployeeSubCustomerID As Integer, ByVal EmployerCustomerID As String, ByVal EmployerSubCustomerID As Integer, _
        ByVal boolIsEntryAutoCreated As Boolean) As Boolean
            If Not _PrimaryEmployeeEmployerCreated Then
                ' Dont create flag can be true here for some reason which will cause hanging issues
                If EmployeeCustomerID.Length > 0 AndAlso EmployerCustomerID.Length > 0 Then
                    Dim Rel As ICustomerRelationship
                    With Me
                        ' AddNew places the row in this collection, so it is validated and saved
                        ' with the others.
                        Rel = .AddNew()

                        With Rel
                            If boolIsEntryAutoCreated = True Then
                                .IsEntryAutoCreated = True
                            Else
                                .IsEntryAutoCreated = False
                            End If

                            .MasterCustomerId = EmployeeCustomerID
                            .SubCustomerId = EmployeeSubCustomerID
                            .RelatedMasterCustomerId = EmployerCustomerID
                            .RelatedSubCustomerId = EmployerSubCustomerID
                            ' The type and both codes are looked up by key in their code lists.
                            ' The employee row records "Employer" as the reciprocal so the other
                            ' side reads the link in reverse.
                            .RelationshipType = .RelationshipType.List.Item("Employment").ToCodeObject()
                            .RelationshipCode = .RelationshipCode.List.Item("Employee").ToCodeObject()
                            .ReciprocalCode = .ReciprocalCode.List.Item("Employer").ToCodeObject()
                            ' Uses only the date part of the server's clock, so the begin date has
                            ' no time-of-day part.
                            .BeginDate = [Global].App.ServerDateTime.Date
                            ' The auto-created employment is marked primary. A second
                            ' primary-employer row in this collection whose dates overlap this one
                            ' would make ValidateNewOrModifiedItems report a conflict.
                            .PrimaryEmployerFlag = True
                        End With
                        _PrimaryEmployeeEmployerCreated = True
                    End With
                    Return True
                Else
                    CreateCorporateRelationshipIssue.Assert(True, Me)

                End If

            End If
        End Function

        ''' <summary>
        ''' Adds two mirrored rows: the subcommittee points to the parent and the parent points
        ''' back, with codes swapped. With empty IDs it asserts the issue and returns the default
        ''' False.
        ''' </summary>
        Public Function CreateSubCommittee_ParentRelationship(ByVal SubCommitteeCustomerID As String, ByVal SubCommitteeSubCustomerID As Integer, ByVal ParentCustomerID As String, ByVal ParentSubCustomerID As Integer) As Boolean

            If SubCommitteeCustomerID.Length > 0 AndAlso ParentCustomerID.Length > 0 Then
                Dim SubCommitteeRelationship As ICustomerRelationship
                Dim ParentRelationship As ICustomerRelationship
                With Me
                    SubCommitteeRelationship = .AddNew()
                    With SubCommitteeRelationship
                        .IsEntryAutoCreated = True
                        .MasterCustomerId = SubCommitteeCustomerID
                        .SubCustomerId = SubCommitteeSubCustomerID
                        .RelatedMasterCustomerId = ParentCustomerID
                        .RelatedSubCustomerId = ParentSubCustomerID
                        .RelationshipType = .RelationshipType.List.Item("Committee").ToCodeObject()
                        .RelationshipCode = .RelationshipCode.List.Item("SubCommittee").ToCodeObject()
                        .ReciprocalCode = .ReciprocalCode.List.Item("Parent").ToCodeObject()
                        .BeginDate = [Global].App.ServerDateTime.Date
                    End With

                    ' The parent-side row repeats the Committee type, and its RelationshipCode and
                    ' ReciprocalCode are the reverse of the first row's.
                    ParentRelationship = .AddNew()
                    With ParentRelationship
                        .IsEntryAutoCreated = True
                        .MasterCustomerId = ParentCustomerID
                        .SubCustomerId = ParentSubCustomerID
                        .RelatedMasterCustomerId = SubCommitteeCustomerID
                        .RelatedSubCustomerId = SubCommitteeSubCustomerID
                        .RelationshipType = .RelationshipType.List.Item("Committee").ToCodeObject()
                        .RelationshipCode = .RelationshipCode.List.Item("Parent").ToCodeObject()
                        .ReciprocalCode = .ReciprocalCode.List.Item("SubCommittee").ToCodeObject()
                        .BeginDate = [Global].App.ServerDateTime.Date
                    End With
                    ' The cross-linking can only happen after both rows exist, because each
                    ' ReciprocalId is read from the other row's CustomerRelationshipId, which is
                    ' available as soon as AddNew returns.
                    ParentRelationship.ReciprocalId = SubCommitteeRelationship.CustomerRelationshipId
                    SubCommitteeRelationship.ReciprocalId = ParentRelationship.CustomerRelationshipId
                End With
                Return True
            Else
                CreateCorporateRelationshipIssue.Assert(True, Me)

            End If
        End Function

        ''' <summary>
        ''' Clears the requests BeforeSave attached, so they belong to one save only, whether or not
        ''' that save succeeded.
        ''' </summary>
        Private Sub CustomerRelationships_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            Dim CustomerRel As ICustomerRelationship
            For Each CustomerRel In Me
                CustomerRel.AdditionalRequests = Nothing
            Next
        End Sub

        ''' <summary>
        ''' Nothing is attached when validation has already recorded errors. Otherwise only added
        ''' rows that name a related customer ID, were entered manually and have a loaded
        ''' RelatedCustomer get an extra request.
        ''' </summary>
        Private Sub CustomerRelationships_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave
            Dim CustomerRelationship As ICustomerRelationship
            Dim sb As StringBuilder = Nothing
            If Me.ValidationIssues.ErrorCount() = 0 Then
                For Each CustomerRelationship In Me
                    If CustomerRelationship.SourceRow.RowState = DataRowState.Added AndAlso CustomerRelationship.RelatedMasterCustomerId <> "" Then
                        If Not CustomerRelationship.IsEntryAutoCreated AndAlso CustomerRelationship.RelatedCustomer IsNot Nothing Then
                            sb = New StringBuilder()
                            ' The related customer's keys go first and this row's keys second, and
                            ' ReciprocalCode is placed before RelationshipCode. This gives the
                            ' related side's view of the same link in the argument order the
                            ' procedure takes.
                            sb.Append("exec usp_AddRelationshipForRelatedCustomer ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.RelatedMasterCustomerId))
                            sb.Append(", ")
                            sb.Append(CustomerRelationship.RelatedSubCustomerId.ToString())
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.MasterCustomerId))
                            sb.Append(", ")
                            sb.Append(CustomerRelationship.SubCustomerId.ToString())
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CType(CustomerRelationship.ReciprocalId, String)))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.RelationshipTypeString))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.ReciprocalCodeString))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.RelationshipCodeString))
                            sb.Append(", ")
                            sb.Append(CustomerRelationship.CustomerRelationshipId.ToString())
                            sb.Append(", ")
                            ' Dates are formatted in an invariant form and then quoted, so the
                            ' call text does not depend on the current culture.
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(CustomerRelationship.BeginDate)))
                            sb.Append(", ")
                            ' DateTime.MinValue stands for "no end date" here, so it is sent as
                            ' NULL rather than as a date.
                            If CustomerRelationship.EndDate.Equals(DateTime.MinValue) Then
                                sb.Append("NULL")
                            Else
                                sb.Append(CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(CustomerRelationship.EndDate)))
                            End If
                            sb.Append(", ")
                            ' Boolean flags are sent as quoted "Y"/"N" strings.
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CType(IIf(CustomerRelationship.PrimaryEmployerFlag = True, "Y", "N"), String)))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CType(IIf(CustomerRelationship.FullTimeFlag = True, "Y", "N"), String)))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.JobFunctionCodeString))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.SupervisorName))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CType(IIf(CustomerRelationship.PrimaryContactFlag = True, "Y", "N"), String)))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.Comments))
                            sb.Append(", ")
                            sb.Append(CALNENIX.Common.Functions.QuoteString(CustomerRelationship.Customer.LastFirstName))
                            sb.Append(", ")
                            ' The customer's last/first name and the operator alias fill the last
                            ' named arguments. The two trailing NULLs fill the remaining parameter
                            ' slots.
                            sb.Append(CALNENIX.Common.Functions.QuoteString(Me.AddModOperatorAlias))
                            sb.Append(", ")
                            sb.Append("NULL")
                            sb.Append(", ")
                            sb.Append("NULL")
                            ' Each qualifying row gets its own new RequestSet, which replaces any
                            ' set left on it.
                            CustomerRelationship.AdditionalRequests = New CALNENIX.DataAccess.RequestSet()
                            CustomerRelationship.AdditionalRequests.Add(New CALNENIX.DataAccess.SimpleRequest("usp_AddRelationshipForRelatedCustomer", sb.ToString(), Nothing))

                        End If

                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' InvalidCustomerRelationshipIssue is raised when ValidateNewOrModifiedItems returns True,
        ''' meaning an overlapping duplicate was found. Reciprocal rows are only updated when the
        ''' base validation passes, so a failed check changes no other rows.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            InvalidCustomerRelationshipIssue.Assert(ValidateNewOrModifiedItems(), Me)

            If MyBase.Validate() Then
                UpdateReciprocalRelationship()
            Else
                Return False
            End If
            Return True
        End Function


        ''' <summary>
        ''' Returns True when any two added or modified rows conflict and their date ranges overlap.
        ''' Each pair is checked once, with j starting after i.
        ''' </summary>
        Public Overrides Function ValidateNewOrModifiedItems() As Boolean
            Dim returnVal As Boolean = False
            Dim i As Integer
            Dim j As Integer
            Dim CustomerRelationship1 As ICustomerRelationship
            Dim CustomerRelationship2 As ICustomerRelationship
            For i = 0 To Me.Count - 1
                If Me.Item(i).ObjectState = BusinessObjectState.Added OrElse Me.Item(i).ObjectState = BusinessObjectState.Modified Then
                    CustomerRelationship1 = Me.Item(i)
                    For j = i + 1 To Me.Count - 1
                        CustomerRelationship2 = Me.Item(j)
                        If CustomerRelationship2.ObjectState = BusinessObjectState.Added OrElse CustomerRelationship2.ObjectState = BusinessObjectState.Modified Then
                            ' Two entries with the same CustomerRelationshipId are the same
                            ' relationship, so they are never compared.
                            If CustomerRelationship1.CustomerRelationshipId <> CustomerRelationship2.CustomerRelationshipId Then

                                ' A pair conflicts in three cases. First, it has the same
                                ' customer, the same related party and the same type and codes.
                                ' The related party is compared by RelatedName when the first row
                                ' has no related ID, and otherwise by related master and sub ID.
                                ' Second, both rows are primary contacts. Third, both are primary
                                ' employers.
                                If (Utilities.StringsEqual(CustomerRelationship1.MasterCustomerId, CustomerRelationship2.MasterCustomerId) AndAlso CustomerRelationship1.SubCustomerId = CustomerRelationship2.SubCustomerId _
                                    AndAlso ((String.IsNullOrEmpty(CustomerRelationship1.RelatedMasterCustomerId) AndAlso Utilities.StringsEqual(CustomerRelationship1.RelatedName, CustomerRelationship2.RelatedName)) _
                                        OrElse (Not String.IsNullOrEmpty(CustomerRelationship1.RelatedMasterCustomerId) AndAlso CustomerRelationship1.RelatedMasterCustomerId = CustomerRelationship2.RelatedMasterCustomerId AndAlso CustomerRelationship1.RelatedSubCustomerId = CustomerRelationship2.RelatedSubCustomerId)) _
                                    AndAlso CustomerRelationship1.RelationshipCodeString = CustomerRelationship2.RelationshipCodeString AndAlso CustomerRelationship1.RelationshipTypeString = CustomerRelationship2.RelationshipTypeString AndAlso CustomerRelationship1.ReciprocalCodeString = CustomerRelationship2.ReciprocalCodeString) _
                                    OrElse (CustomerRelationship1.PrimaryContactFlag = True AndAlso CustomerRelationship2.PrimaryContactFlag = True) _
                                    OrElse (CustomerRelationship1.PrimaryEmployerFlag = True AndAlso CustomerRelationship2.PrimaryEmployerFlag = True) Then
                                    ' Only conflicts whose periods overlap count. The same link at
                                    ' separate times is allowed.
                                    If IsDuplicateRelationExist(CustomerRelationship1.BeginDate, CustomerRelationship2.BeginDate, CustomerRelationship1.EndDate, CustomerRelationship2.EndDate) Then
                                        returnVal = True
                                    End If
                                End If

                            End If
                        End If
                    Next
                End If
            Next

            Return returnVal

        End Function

        ''' <summary>
        ''' Treats an end date of MinValue as open-ended by replacing it with MaxValue. Example: row
        ''' 1 runs from day 1 to day 10, and row 2 starts on day 10 with no end. EndDate2 becomes
        ''' MaxValue, BeginDate1 &lt;= BeginDate2 and EndDate1 &gt;= BeginDate2, so this returns
        ''' True. A shared boundary day counts as an overlap.
        ''' </summary>
        Private Function IsDuplicateRelationExist(ByVal BeginDate1 As DateTime, ByVal BeginDate2 As DateTime, ByVal EndDate1 As DateTime, ByVal EndDate2 As DateTime) As Boolean
            Dim FlagValue As Boolean = False
            If EndDate1 = DateTime.MinValue Then
                EndDate1 = DateTime.MaxValue
            End If
            If EndDate2 = DateTime.MinValue Then
                EndDate2 = DateTime.MaxValue
            End If

            If ((BeginDate1 <= BeginDate2) AndAlso (EndDate1 >= BeginDate2)) _
                OrElse ((BeginDate1 <= EndDate2) AndAlso (EndDate1 >= BeginDate2)) _
                OrElse ((BeginDate1 >= BeginDate2) AndAlso (BeginDate1 <= EndDate2)) Then
                FlagValue = True
            End If

            Return FlagValue
        End Function

        ''' <summary>
        ''' Lets other code suppress its handling of primary-employment changes on this collection.
        ''' UpdateReciprocalRelationship uses this on the related customer's collection.
        ''' </summary>
        Public Overrides Property CanFireOnPrimaryEmployementChange() As Boolean
            Get
                Return _CanFireOnPrimaryEmployementChange

            End Get
            Set(ByVal value As Boolean)
                _CanFireOnPrimaryEmployementChange = value

            End Set
        End Property

        ''' <summary>
        ''' Runs after validation succeeds. For every modified row with a reciprocal it can find, it
        ''' copies type, codes, dates, comments, job function, supervisor and flags onto that
        ''' reciprocal. It then stores the reciprocal's update command on the modified row.
        ''' </summary>
        Private Sub UpdateReciprocalRelationship()
            Dim contactfound As Boolean = False
            Dim fireevents As Boolean = False

            Dim relationships As CALNENIX.API.CustomerInfo.ICustomerRelationships
            Dim relationshipstouse As CALNENIX.API.CustomerInfo.ICustomerRelationships = Nothing

            ' A separate collection gathers the modified rows, so the loop below works on those
            ' rows only.
            relationships = Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerRelationships")


            Dim ReciprocalIdStr As String = String.Empty
            For Each customerrelationship As ICustomerRelationship In Me
                If customerrelationship.ObjectState = BusinessObjectState.Modified Then
                    ' Builds a comma-separated ID list. For example, reciprocal IDs 5 and 9 give
                    ' "5,9,", and the trailing comma is removed below to give "5,9".
                    ReciprocalIdStr = String.Format("{0}{1}{2}", ReciprocalIdStr, customerrelationship.ReciprocalId, ",")
                    relationships.Add(customerrelationship)

                End If
            Next
            ' Every modified row adds at least a comma. So whenever the relationships collection
            ' holds a row, relationshipstouse has been created and filled, and the query below has
            ' a source.
            If ReciprocalIdStr.Length > 0 Then
                ReciprocalIdStr = ReciprocalIdStr.Substring(0, ReciprocalIdStr.Length - 1)
                relationshipstouse = Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerRelationships")
                ' Loads the reciprocal rows from storage with an IN filter on their IDs.
                relationshipstouse.Filter.Add("CustomerRelationshipId", QueryOperatorEnum.In, ReciprocalIdStr)
                relationshipstouse.Fill()
            End If

            For Each customerrelationship As ICustomerRelationship In relationships
                Dim sameCustomerReciprocalRelationship As ICustomerRelationship = Nothing
                If customerrelationship.RelatedCustomer IsNot Nothing Then


                    ' The copy loaded from storage is tried first. A reciprocal that is only in
                    ' this collection, such as one added by CreateSubCommittee_ParentRelationship,
                    ' is found through FindObject.
                    sameCustomerReciprocalRelationship = (From cr As ICustomerRelationship In relationshipstouse Where cr.CustomerRelationshipId = customerrelationship.ReciprocalId Select cr).FirstOrDefault()
                    If sameCustomerReciprocalRelationship Is Nothing Then
                        sameCustomerReciprocalRelationship = Me.FindObject("CustomerRelationshipId", customerrelationship.ReciprocalId)
                    End If

                    If sameCustomerReciprocalRelationship IsNot Nothing Then

                        ' A different type means the reciprocal is rewritten completely: same
                        ' type, with the two codes swapped relative to this row.
                        If Utilities.StringsEqual(customerrelationship.RelationshipTypeString, sameCustomerReciprocalRelationship.RelationshipTypeString) = False Then
                            sameCustomerReciprocalRelationship.RelationshipType.Code = customerrelationship.RelationshipTypeString
                            sameCustomerReciprocalRelationship.RelationshipCode.Code = customerrelationship.ReciprocalCodeString
                            sameCustomerReciprocalRelationship.ReciprocalCode.Code = customerrelationship.RelationshipCodeString

                            If fireevents Then
                                contactfound = True
                            End If
                        ElseIf Utilities.StringsEqual(customerrelationship.RelationshipTypeString, sameCustomerReciprocalRelationship.RelationshipTypeString) AndAlso Utilities.StringsEqual(customerrelationship.RelationshipCodeString, sameCustomerReciprocalRelationship.ReciprocalCodeString) = False Then

                            sameCustomerReciprocalRelationship.RelationshipCode.Code = customerrelationship.ReciprocalCodeString
                            sameCustomerReciprocalRelationship.ReciprocalCode.Code = customerrelationship.RelationshipCodeString

                            If fireevents Then
                                contactfound = True
                            End If

                        ElseIf Utilities.StringsEqual(customerrelationship.RelationshipTypeString, sameCustomerReciprocalRelationship.RelationshipTypeString) AndAlso Utilities.StringsEqual(customerrelationship.RelationshipCodeString, sameCustomerReciprocalRelationship.ReciprocalCodeString) AndAlso Utilities.StringsEqual(customerrelationship.ReciprocalCodeString, sameCustomerReciprocalRelationship.RelationshipCodeString) = False Then

                            sameCustomerReciprocalRelationship.RelationshipCode = customerrelationship.ReciprocalCode

                            If fireevents Then
                                contactfound = True
                            End If
                        End If
                    End If


                    ' Dates, text fields and flags are mirrored one by one. Each is assigned only
                    ' when it differs, so a reciprocal that already matches is left unchanged.
                    If sameCustomerReciprocalRelationship IsNot Nothing Then

                        If customerrelationship.BeginDate <> sameCustomerReciprocalRelationship.BeginDate Then
                            sameCustomerReciprocalRelationship.BeginDate = customerrelationship.BeginDate

                            If fireevents Then
                                contactfound = True
                            End If
                        End If

                        If customerrelationship.EndDate <> sameCustomerReciprocalRelationship.EndDate Then
                            sameCustomerReciprocalRelationship.EndDate = customerrelationship.EndDate

                            If fireevents Then
                                contactfound = True
                            End If
                        End If

                        If String.Equals(customerrelationship.Comments, sameCustomerReciprocalRelationship.Comments) = False Then
                            sameCustomerReciprocalRelationship.Comments = customerrelationship.Comments

                            If fireevents Then
                                contactfound = True
                            End If
                        End If

                        If String.Equals(customerrelationship.JobFunctionCodeString, sameCustomerReciprocalRelationship.JobFunctionCodeString) = False Then
                            sameCustomerReciprocalRelationship.JobFunctionCode = customerrelationship.JobFunctionCode

                            If fireevents Then
                                contactfound = True
                            End If
                        End If

                        If String.Equals(customerrelationship.SupervisorName, sameCustomerReciprocalRelationship.SupervisorName) = False Then
                            sameCustomerReciprocalRelationship.SupervisorName = customerrelationship.SupervisorName

                            If fireevents Then
                                contactfound = True
                            End If
                        End If


                        If customerrelationship.PrimaryEmployerFlag <> sameCustomerReciprocalRelationship.PrimaryEmployerFlag Then

                            ' Suppression is turned off on the related customer's collection only
                            ' for this assignment and is then set back to True, not to whatever
                            ' value it had before.
                            customerrelationship.RelatedCustomer.Relationships.CanFireOnPrimaryEmployementChange = False
                            sameCustomerReciprocalRelationship.PrimaryEmployerFlag = customerrelationship.PrimaryEmployerFlag
                            customerrelationship.RelatedCustomer.Relationships.CanFireOnPrimaryEmployementChange = True
                            If fireevents Then
                                contactfound = True
                            End If
                        End If

                        If customerrelationship.FullTimeFlag <> sameCustomerReciprocalRelationship.FullTimeFlag Then
                            sameCustomerReciprocalRelationship.FullTimeFlag = customerrelationship.FullTimeFlag

                            If fireevents Then
                                contactfound = True
                            End If
                        End If

                        If customerrelationship.PrimaryContactFlag <> sameCustomerReciprocalRelationship.PrimaryContactFlag Then
                            sameCustomerReciprocalRelationship.PrimaryContactFlag = customerrelationship.PrimaryContactFlag

                            If fireevents Then
                                contactfound = True
                            End If
                        End If
                    End If
                End If

                ' Only rows whose reciprocal was found carry an update request. The request is the
                ' reciprocal's own update command, built after all the values above were copied.
                If customerrelationship IsNot Nothing AndAlso sameCustomerReciprocalRelationship IsNot Nothing Then
                    customerrelationship.UpdateReciprocalRelationshipRequest = DirectCast(sameCustomerReciprocalRelationship, BusinessObject).GetUpdateCommand
                End If

            Next
        End Sub


    End Class

End Namespace
