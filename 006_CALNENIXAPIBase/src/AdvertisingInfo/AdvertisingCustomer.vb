Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.Common.Functions
Imports CALNENIX.Common.Utilities
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Interfaces
Imports UpdateRequest = CALNENIX.DataAccess.UpdateRequest


Namespace AdvertisingInfo

	''' <summary>
	''' This is the advertising customer record. Its setters validate status and address changes and
	''' collect prompt answers, and GetCommands turns those answers into relationship, contract and
	''' order updates.
	''' </summary>
	<Serializable()> Public Class AdvertisingCustomer
		Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingCustomer

#Region " PrivateMembers "

		' flag indicating whether to delete the advertising relationships
		Private _DeleteAdvertisingRelationship As Boolean = False
		''' <summary>
		''' These flags carry the user's prompt answers from the property setters to
		''' GetOtherCommands, which resets them after building commands.
		''' </summary>
		Private _UpdateContractForPrimaryAgency As Boolean = False
		Private _UpdateOrderMasterForPrimaryAgency As Boolean = False
		'If there are unprocessed insertion Order(s) for the current contract, update it with the new agency, else quietly update it.
		Private _UpdateUninvoicedInsertionOrder As Boolean = False
		'If the advertiser has a primary advertising agency when a customer advertising record with no 
		'relationship record exists, save the primary advertising agency and create a relationship record and the reciprocal record as well.
		Private _CreateRelationshipForOldPrimaryAgency As Boolean = False
        ''' <summary>
        ''' These are set by the contact and agency setters and cleared at the end of
        ''' GetOtherCommands.
        ''' </summary>
        Private _PrimaryAdvContactChanged As Boolean = False
        Private _PrimaryAgencyChanged As Boolean = False
        Private _PrimaryAgencyContactChanged As Boolean = False

#End Region

		''' <summary>
		''' This constructor is used when an instance of this Serializable type is deserialized.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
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

#Region " Properties "
		''' <summary>
		''' Use background customer Viz. Primary Agency Customer, PrimaryAdvertising Contact 
		''' Customer and PrimaryAgency Contact Customer for masterCustomerId property  
		''' When background has copied here with back end key value 
		''' </summary>
		Public Overrides Property MasterCustomerId() As String
			Get
				Return MyBase.MasterCustomerId
			End Get
			Set(ByVal Value As String)
				MyBase.MasterCustomerId = Value
				' The directory name and address are refreshed for the customer the new key
				' selects.
				ActionsOnCustomerChange()
			End Set
		End Property

		''' <summary>
		''' Use background customer Viz. Primary Agency Customer, PrimaryAdvertising Contact 
		''' Customer and PrimaryAgency Contact Customer for subCustomerId property  when 
		''' background has copied here with back end key value 
		''' </summary>
		Public Overrides Property SubCustomerId() As Integer
			Get
				Return MyBase.SubCustomerId
			End Get
			Set(ByVal Value As Integer)
				MyBase.SubCustomerId = Value
				ActionsOnCustomerChange()
			End Set
		End Property


		''' <summary>
		''' Update AdvertiserStatusDate when AdvertiserStatusCode is changed.
		''' </summary>
		''' <remarks>
        '''     AdvertiserStatus only can be changed to INACTIVE -  
        '''         A warning message will be displayed if there are uninvoiced order(s) for the advertiser,
        '''         An error message and rollback advertiserStatus will be displayed if there is 
        '''         an active advertising contract.
        ''' </remarks>
		Public Overrides Property AdvertiserStatusCode() As CALNENIX.API.Core.ICode
			Get
				Return MyBase.AdvertiserStatusCode
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' When validation fails, the previous status and status date are kept. Value must
				' not be Nothing, because its Code is read first.
				If IsValidStatusCode(Value.Code) Then
					MyBase.AdvertiserStatusCode = Value
					' AdvertiserStatusDate is kept read-only for users. It is unlocked only long
					' enough to stamp the server time, then locked again.
					Me.ReadOnly("AdvertiserStatusDate") = False
					Me.AdvertiserStatusDate = App.ServerDateTime
					Me.ReadOnly("AdvertiserStatusDate") = True
				End If

			End Set
		End Property

		''' <summary>
		''' Update primary agency 
		''' </summary>
		''' <remarks>
        '''     when the agency is changed, it will search through the advertiser's existing contracts.
        '''     If no contract existing, quietly update it 
        '''     else check if there is current contract.
        '''         If no current contract, quietly update it 
        '''         else if the contract is billed internally, check if there is any uninvoiced order 
        ''' </remarks>
        Public Overrides Property PrimaryAgencyMasterCustomerId As String
            Get
                Return MyBase.PrimaryAgencyMasterCustomerId
            End Get
            Set(ByVal Value As String)
                ' Setting a non-empty master id alone does not mark the agency as changed. Only
                ' clearing it does. A new agency is recognised when PrimaryAgencySubCustomerId is
                ' set.
                MyBase.PrimaryAgencyMasterCustomerId = Value
                Me._PrimaryAgencyChanged = False
                If MyBase.PrimaryAgencyMasterCustomerId.Length = 0 Then
                    ClearChildObject("PrimaryAgencyCustomer")
                    Me.NotifyPropertyChanged("PrimaryAgencyCustomer")
                    ClearAgencyContact()
                    ActionOnPrimaryAgencyChange()
                    Me._PrimaryAgencyChanged = True
                End If
            End Set
        End Property

        Public Overrides Property PrimaryAgencySubCustomerId As Integer
            Get
                Return MyBase.PrimaryAgencySubCustomerId
            End Get
            Set(ByVal Value As Integer)
                ' The flag is cleared first and set last. The prompts in
                ' ActionOnPrimaryAgencyChange run in between, with the flag False.
                MyBase.PrimaryAgencySubCustomerId = Value
                Me._PrimaryAgencyChanged = False
                ' The cached agency customer is marked unfilled so that it reloads for the new
                ' key.
                RefreshChildObject("PrimaryAgencyCustomer")
                Me.NotifyPropertyChanged("PrimaryAgencyCustomer")
                ' The contact of the previous agency is cleared whenever the agency changes.
                ClearAgencyContact()
                ActionOnPrimaryAgencyChange()
                Me._PrimaryAgencyChanged = True
            End Set
        End Property

        ''' <summary>
        ''' UpdatePrimaryAdvertiserContact in case the new search  screen is introduced for contact
        ''' </summary>
        Public Overrides Property PrimaryAdvertisingContactMasterCustomerId As String
            Get
                Return MyBase.PrimaryAdvertisingContactMasterCustomerId
            End Get
            Set(ByVal Value As String)
                MyBase.PrimaryAdvertisingContactMasterCustomerId = Value
                Me._PrimaryAdvContactChanged = False
                If MyBase.PrimaryAdvertisingContactMasterCustomerId.Length = 0 Then
                    ClearChildObject("PrimaryAdvertisingContactCustomer")
                    Me.NotifyPropertyChanged("PrimaryAdvertisingContactCustomer")
                    Me._PrimaryAdvContactChanged = True
                End If
            End Set
        End Property

        Public Overrides Property PrimaryAdvertisingContactSubCustomerId As Integer
            Get
                Return MyBase.PrimaryAdvertisingContactSubCustomerId
            End Get
            Set(ByVal Value As Integer)
                MyBase.PrimaryAdvertisingContactSubCustomerId = Value
                Me._PrimaryAdvContactChanged = False
                RefreshChildObject("PrimaryAdvertisingContactCustomer")
                Me.NotifyPropertyChanged("PrimaryAdvertisingContactCustomer")
                Me._PrimaryAdvContactChanged = True
            End Set
        End Property

        Public Overrides Property PrimaryAgencyContactMasterCustomerId As String
            Get
                Return MyBase.PrimaryAgencyContactMasterCustomerId
            End Get
            Set(ByVal Value As String)
                MyBase.PrimaryAgencyContactMasterCustomerId = Value
                Me._PrimaryAgencyContactChanged = False
                If MyBase.PrimaryAgencyContactMasterCustomerId.Length = 0 Then
                    ClearChildObject("PrimaryAgencyContactCustomer")
                    Me.NotifyPropertyChanged("PrimaryAgencyContactCustomer")
                    Me._PrimaryAgencyContactChanged = True
                End If
            End Set
        End Property

        Public Overrides Property PrimaryAgencyContactSubCustomerId As Integer
            Get
                Return MyBase.PrimaryAgencyContactSubCustomerId
            End Get
            Set(ByVal Value As Integer)
                MyBase.PrimaryAgencyContactSubCustomerId = Value
                Me._PrimaryAgencyContactChanged = False
                RefreshChildObject("PrimaryAgencyContactCustomer")
                Me.NotifyPropertyChanged("PrimaryAgencyContactCustomer")
                Me._PrimaryAgencyContactChanged = True
            End Set
        End Property

        Public Overrides Property CustomerAddressId() As Long
            Get
                Return MyBase.CustomerAddressId
            End Get
            Set(ByVal Value As Long)
                MyBase.CustomerAddressId = Value
                ValidateAndSetAddressInfo(True)
            End Set
        End Property

#End Region

#Region "Overrridden Behavior"
		''' <summary>
		''' Confirm Delete Advertising Relationship if the customer advertising has relationship record
		''' Allow delete, If no contract and advertisement exist
		''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                Dim zDetailsExist As Boolean
                Dim zCanDelete As Boolean
                Dim zRelationship As ICustomerRelationship = Nothing
                Dim zRelationships As ICustomerRelationships = Nothing

                ' This getter has side effects. It raises the can't-delete and confirm-delete
                ' issues, and after a Yes it removes relationships from the parent customer's
                ' collection.
                zDetailsExist = Me.IsDetailsExist()
                If Not MyBase.CanDelete OrElse zDetailsExist Then
                    zCanDelete = False
                Else
                    zCanDelete = True
                End If

                ' The can't-delete issue is raised only for existing contracts, advertisements or
                ' orders. A refusal coming only from MyBase.CanDelete raises nothing here.
                CannotDeleteIssue.Assert(zDetailsExist, Me)

                'confirm to delete advertising relationships if exists 
                If Not Me.IsNewObjectFlag Then
                    If zCanDelete Then
                        _DeleteAdvertisingRelationship = False
                        ConfirmDeleteRelationship()
                        If _DeleteAdvertisingRelationship Then
                            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is ICustomer Then
                                zRelationships = CType(Me.ParentObject, ICustomer).Relationships
                                ' delete from customer object's relationship collection
                                For i As Integer = zRelationships.Count - 1 To 0 Step -1
                                    zRelationship = zRelationships(i)
                                    'remove records from customer object's relationship collection
                                    'The rest will be handled at save object level
                                    If StringsEqual(zRelationship.RelationshipTypeString.ToUpper(), "ADVERTISING") AndAlso _
                                     StringsEqual(zRelationship.RelationshipCodeString.ToUpper(), "ADVERTISER") AndAlso _
                                     StringsEqual(zRelationship.MasterCustomerId, Me.MasterCustomerId) AndAlso _
                                     StringsEqual(zRelationship.SubCustomerId, Me.SubCustomerId) Then
                                        zRelationships.Remove(zRelationship)
                                    End If
                                Next
                            End If
                            ' The flag carries the answer only within this call. It is cleared so
                            ' that the next call starts from No.
                            _DeleteAdvertisingRelationship = False
                        End If
                    End If
                End If

                Return zCanDelete
            End Get
        End Property

        ''' <summary>
        ''' Get Address label
        ''' </summary>
        Public Overrides ReadOnly Property AddressLabel() As String
            Get
                Dim AddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail

                Dim ReturnString As String = String.Empty
                Dim FindRequest As New System.Collections.Specialized.ListDictionary

                FindRequest.Add("CustomerAddressId", CustomerAddressId)
                FindRequest.Add("AddressTypeCode", AddressTypeCodeString)
                ' Both the address id and the address type must match. No match gives an empty
                ' label.
                AddressDetail = Customer.AddressDetails.FindObject(FindRequest)

                If AddressDetail IsNot Nothing Then
                    ReturnString = AddressDetail.AddressLabel
                End If

                Return ReturnString
            End Get
        End Property
        ''' <summary>
        ''' Validate the customers and report the inactive ones.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()

            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
            ' Each inactive check fires only when that customer is loaded and inactive. A missing
            ' customer raises no issue here.
            InactiveCustomerIssue.Assert(Customer IsNot Nothing AndAlso Not Customer.IsCustomerActive, Me, "ADVCUSTOMER", "Advertising Customer is Inactive.")
            InactiveCustomerIssue.Assert(PrimaryAgencyCustomer IsNot Nothing AndAlso Not PrimaryAgencyCustomer.IsCustomerActive, Me, "AGENCYCUSTOMER", "Primary Agency Customer is Inactive.")
            InactiveCustomerIssue.Assert(PrimaryAgencyContactCustomer IsNot Nothing AndAlso Not PrimaryAgencyContactCustomer.IsCustomerActive, Me, "AGENCYCONTACTCUSTOMER", "Primary Agency Contact Customer is Inactive.")
            InactiveCustomerIssue.Assert(PrimaryAdvertisingContactCustomer IsNot Nothing AndAlso Not PrimaryAdvertisingContactCustomer.IsCustomerActive, Me, "ADVCONTACTCUSTOMER", "Primary Advertising Contact Customer is Inactive.")

        End Sub

        ''' <summary>
        ''' After filling the customer, need to check the setting of readonly properties
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetReadOnly()
        End Sub

        'Set readonly propertyes after customer copy
        Protected Overrides Sub BuildRow()
            ' The directory name, address and read-only flags are recomputed from the copied
            ' customer after the base row is built.
            MyBase.BuildRow()
            ActionsOnCustomerChange()
            SetReadOnly()
        End Sub

        ''' <summary>
        ''' Append more commands based on different flags
        ''' </summary>
        ''' <remarks>
        ''' Call MyBase.GetCommands to get standard command then call 
        ''' Get additional commands
        ''' </remarks>

        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
            Dim zAppendCommands As IRequestSet
            Dim zCommandSet As IRequestSet = MyBase.GetCommands()

            zAppendCommands = GetOtherCommands()
            ' Extra commands are appended after the base commands, and only when there are any.
            If zAppendCommands IsNot Nothing AndAlso zAppendCommands.Count > 0 Then
                zCommandSet.Add(zAppendCommands)
            End If
            Return zCommandSet
        End Function

        ''' <summary>
        ''' Copy the directory description of the customer.
        ''' </summary>
        Public Overrides Sub CopyCustomerDirectoryDescription()
            ' If the customer or its directory is missing, the current description is left as it
            ' is.
            If Customer IsNot Nothing AndAlso Customer.Directory IsNot Nothing Then
                Me.DirectoryDescription = Customer.Directory.DirectoryDescription
            End If
        End Sub

#End Region

#Region "Methods and Private functions"

        ''' <summary>
        ''' Refresh child object, if there is any update has been done on the child object and parent object is then reffilled
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            ' When the child has not been created, there is nothing to reload or clear.
            If (Me.Children(ChildObjectName) IsNot Nothing) Then
                Me.Children(ChildObjectName).IsFilled = False
            End If
        End Sub


        ''' <summary>
        ''' Clear child object
        ''' </summary>
        Private Sub ClearChildObject(ByVal ChildObjectName As String)
            If (Me.Children(ChildObjectName) IsNot Nothing) Then
                Me.Children(ChildObjectName).Clear()
            End If
        End Sub

        ''' <summary>
        ''' Update directory name with customer labelname
        ''' </summary>
        Private Sub ActionsOnCustomerChange()
            If Customer IsNot Nothing Then
                Me.DirectoryName = Customer.LabelName

                ' A customer change passes False, so any previously chosen address id is not
                ' validated against the new customer. It is cleared or reported instead.
                ValidateAndSetAddressInfo(False)
            End If
        End Sub

        ''' <summary>
        ''' If the advertiser is still have ACTIVE contracts with future delivery, the user won't be allowed to inactivate advertiser
        ''' If the advertiser is have future delivery but no contract, a warning message will be displayed for INACTIVE
        ''' </summary>
        Private Function IsValidStatusCode(ByVal CodeValue As String) As Boolean
            Dim CancelSet = False
            Dim ConfirmSet = False
            Dim zIssue As IIssue

            Dim Message As String = Nothing

            ' Only a change to INACTIVE is checked. Every other code is accepted as is.
            If StringsEqual(CodeValue, "INACTIVE") Then
                'If the advertiser is still have active contracts still having future delivery, the user won`t be allowed to inactivate
                'If the advertiser has no active contracts and only in insertion order state, then prodide a warning message to inactivate
                'the customer.
				If (Contracts).Count > 0 Then
					For Each AdvertisingContract As CALNENIX.API.AdvertisingInfo.IAdvertisingContract In Contracts
                        ' Only a contract that is ACTIVE and expires after the current server time
                        ' blocks inactivation.
                        If StringsEqual(AdvertisingContract.ContractStatusCodeString, "ACTIVE") AndAlso AdvertisingContract.ExpirationDate > App.ServerDateTime Then
                            Message = "The advertiser you are trying to inactivate has an active advertising contract, so this action is not allowed."
                            CancelSet = True
                            Exit For
                        End If
                    Next
                ElseIf IsOrderExists() Then
                    Message = String.Format("The advertiser you are trying to inactivate has an active insertion order.  {0}Do you still want to inactivate this advertiser?", Environment.NewLine)
                    ConfirmSet = True
                End If
            End If

            InvalidStatusCodeIssue.Assert(CancelSet, Me, Message)
            ConfirmStatusCodeChangeIssue.Assert(ConfirmSet, Me, Message)

            ' The first pass raises the confirmation and returns False, so the new status is not
            ' stored. When the setter runs again and the user has answered Yes, ConfirmSet clears
            ' and the value is accepted. Any other answer keeps the status unchanged.
            If ConfirmSet Then
                zIssue = Me.ValidationIssues(ConfirmStatusCodeChangeIssue.GetKey(Me))
                If zIssue IsNot Nothing AndAlso zIssue.Responses.SelectedResponse IsNot Nothing Then
                    If zIssue.Responses.SelectedResponse.Value = zIssue.Responses(StandardResponseEnum.Yes).Value Then
                        ConfirmSet = False
                    End If
                    'attach the possible used "Cancel" response object to a newly loaded issue object
                    Me.ValidationIssues.Remove(zIssue)
                End If
            End If

            ' CancelSet and ConfirmSet come from exclusive branches, so at most one is true.
            ' Either of them rejects the new code.
            If CancelSet OrElse ConfirmSet Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Clear agency contact due to primary agency is reset 
        ''' </summary>
        Private Sub ClearAgencyContact()
            Me.ReadOnly("PrimaryAgencyContactMasterCustomerId") = False
            Me.ReadOnly("PrimaryAgencyContactSubCustomerId") = False
            ' Assigning through the properties fires the contact setters. Clearing the agency
            ' therefore also marks the agency contact as changed, and its old relationship is
            ' ended on save.
            Me.PrimaryAgencyContactMasterCustomerId = ""
            Me.PrimaryAgencyContactSubCustomerId = 0
            ' The agency contact stays read-only while no agency is set.
            Me.ReadOnly("PrimaryAgencyContactMasterCustomerId") = String.IsNullOrEmpty(Me.PrimaryAgencyMasterCustomerId)
            Me.ReadOnly("PrimaryAgencyContactSubCustomerId") = String.IsNullOrEmpty(Me.PrimaryAgencyMasterCustomerId)
        End Sub

        ''' <summary>
        ''' Set readonly propertyes after customer copy
        ''' </summary>
        Private Sub SetReadOnly()
            ' The same rule applies as in ClearAgencyContact: no agency means the agency contact
            ' is locked. The status date is always read-only.
            Me.ReadOnly("PrimaryAgencyContactMasterCustomerId") = String.IsNullOrEmpty(PrimaryAgencyMasterCustomerId)
            Me.ReadOnly("PrimaryAgencyContactSubCustomerId") = String.IsNullOrEmpty(PrimaryAgencyMasterCustomerId)
            Me.ReadOnly("AdvertiserStatusDate") = True
        End Sub

        ''' <summary>
        ''' When customerAddressId is selected by the user, validate the address
        ''' If no address is found, invalid address issue will be added to the ValidationIssues collection
        ''' </summary>
        Private Sub ValidateAndSetAddressInfo(ByVal AddressManuallyChanged As Boolean)
            Dim arSelectedAddress As Core.IBusinessObject()

            Dim invalidAddressFound As Boolean = False
            Dim addressStatus As String = String.Empty
            Dim zKey As String = String.Empty
            Dim zAddressSelected As Boolean = False
            Dim AddAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = Nothing

            'Validate the address only when it is manually changed by the user
            If Me.CustomerAddressId <> 0 AndAlso AddressManuallyChanged Then
                arSelectedAddress = Customer.GetAddressDetailArray(CustomerAddressId)

                If arSelectedAddress IsNot Nothing AndAlso arSelectedAddress.Length > 0 Then
                    zAddressSelected = True
                    AddAddressDetail = Customer.GetAddressDetail(arSelectedAddress, Me.AddressTypeCodeString)

                    ' Nothing here means the address exists but not with the current
                    ' AddressTypeCode.
                    If AddAddressDetail IsNot Nothing Then
                        addressStatus = AddAddressDetail.AddressStatusCodeString
                    Else
                        'It may happen when the user first selected address is valid, then manually choose the Invalid AddressTypeCode
                        invalidAddressFound = True
                    End If
                Else
                    invalidAddressFound = True
                End If

            ElseIf Customer.PrimaryAddress Is Nothing Then
                invalidAddressFound = True
            Else
                MyBase.SetNull("CustomerAddressId")
            End If

            If invalidAddressFound Then
                If zAddressSelected Then
                    ValidationIssues.Add(New CALNENIX.API.Base.CustomerInfo.InvalidAddress(Me, String.Format("Address not found for selected AddressTypeCode:{0}", Me.AddressTypeCodeString)))
                Else
                    ValidationIssues.Add(New CALNENIX.API.Base.CustomerInfo.InvalidAddress(Me, "Address not found or the selected address is not deliverable"))
                End If
            Else
                ' A valid outcome removes any earlier InvalidAddress issue so that a stale error
                ' does not remain.
                zKey = CALNENIX.API.Base.CustomerInfo.InvalidAddress.GetKey(Me)
                If ValidationIssues.Contains(zKey) Then
                    ValidationIssues.Remove(zKey)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Get request for Update advertising for changing primary agency
        '''		1) No contract existing 							-	quietly update it 
        ''' 	2) Or no current contract						-	quietly update it 
        '''		3) Or current contract existing						
        ''' 		3.1) UnInvoiced Order existing					-	Update it if user select Yes to Confirm prompt 
        ''' 		3.2) UnInvoiced Order not existing
        ''' </summary>
        ''' <returns>request</returns>
        Private Function GetOtherCommands() As CALNENIX.Interfaces.IRequestSet
            'these following flag are set based on the user's choice in prompts caused by user changes
            Dim zCommand As IRequest = Nothing
            Dim zCommandSet As CALNENIX.Interfaces.IRequestSet = Nothing
            Dim zUpdateCustomerCommands As IRequestSet = Nothing

            zCommandSet = New RequestSet
            ' Ending old relationships applies only to saved records being modified, because only
            ' they have original values to end. The creation blocks below also run for new
            ' records.
            If Me.ObjectState = BusinessObjectState.Modify Then
                'add command to update relationship record if there is old primary agency  
                If _PrimaryAgencyChanged Then
                    If _
                        Me.IsPropertyValueChanged("PrimaryAgencyMasterCustomerId") OrElse _
                        Me.IsPropertyValueChanged("PrimaryAgencySubCustomerId") Then
                        ' An empty original agency means there is no earlier relationship to end
                        ' or reciprocate.
                        If Not String.IsNullOrEmpty(Me.GetOriginalPropertyValue("PrimaryAgencyMasterCustomerId")) Then
                            zCommand = GetUpdateRelationshipCommand("primary agency")
                            If zCommand IsNot Nothing Then zCommandSet.Add(zCommand)
                            'insert new relationship record between customer and original primary agencies
                            If _CreateRelationshipForOldPrimaryAgency Then
                                ' With the user's consent, a relationship with code "Agency" is
                                ' recorded between the customer and the agency being replaced.
                                zUpdateCustomerCommands = AdvertisingCommon.GetCommandForCreateRelationship(Container.BusinessContext.OrgId, _
                                                                                          Container.BusinessContext.OrgUnitId, _
                                                                                          Me.Customer, _
                                                                                          Me.GetOriginalPropertyValue("PrimaryAgencyMasterCustomerId"), _
                                                                                          Me.GetOriginalPropertyValue("PrimaryAgencySubCustomerId"), _
                                                                                          "Advertising", "Advertiser", "Agency", DateTime.MinValue)
                                If zUpdateCustomerCommands IsNot Nothing Then
                                    zCommandSet.Add(zUpdateCustomerCommands)
                                End If
                                _CreateRelationshipForOldPrimaryAgency = False
                            End If
                            'Update primary agency/update unprocessed insertion order
                            If Not String.IsNullOrEmpty(Me.PrimaryAgencyMasterCustomerId) Then
                                If _UpdateContractForPrimaryAgency OrElse _UpdateOrderMasterForPrimaryAgency OrElse _UpdateUninvoicedInsertionOrder Then
                                    zUpdateCustomerCommands = GetPrimaryAgencyChangeCommands()
                                    If zUpdateCustomerCommands IsNot Nothing AndAlso zUpdateCustomerCommands.Count > 0 Then
                                        zCommandSet.Add(zUpdateCustomerCommands)
                                    End If
                                End If
                                _UpdateContractForPrimaryAgency = False
                                _UpdateOrderMasterForPrimaryAgency = False
                                _UpdateUninvoicedInsertionOrder = False
                            End If
                        End If
                    End If
                End If

                'Update the relationship records of the original primary advertising contact.
                If _PrimaryAdvContactChanged Then
                    If _
                      Me.IsPropertyValueChanged("PrimaryAdvertisingContactMasterCustomerId") OrElse _
                      Me.IsPropertyValueChanged("PrimaryAdvertisingContactSubCustomerId") Then
                        If Not String.IsNullOrEmpty(Me.GetOriginalPropertyValue("PrimaryAdvertisingContactMasterCustomerId")) Then
                            zCommand = GetUpdateRelationshipCommand("primary contact")
                            If zCommand IsNot Nothing Then zCommandSet.Add(zCommand)
                        End If
                    End If
                End If

                If _PrimaryAgencyContactChanged Then
                    If _
                        Me.IsPropertyValueChanged("PrimaryAgencyContactMasterCustomerId") OrElse _
                        Me.IsPropertyValueChanged("PrimaryAgencyContactSubCustomerId") Then
                        If Not String.IsNullOrEmpty(Me.GetOriginalPropertyValue("PrimaryAgencyContactMasterCustomerId")) Then
                            zCommand = GetUpdateRelationshipCommand("primary agency contact")
                            If zCommand IsNot Nothing Then zCommandSet.Add(zCommand)
                        End If
                    End If
                End If
            End If

            If _PrimaryAgencyChanged Then
                'Event option to create RelationShip record with "Primary Adv Agency",
                'if user assign a primary agency when a customer advertising record with no 
                'relationship record exists.
                If PrimaryAgencyCustomer IsNot Nothing AndAlso PrimaryAgencyCustomer.AdvertisingAgencyCustomer Is Nothing Then
                    'Add procedure to add adv_agency record in command factory
                    zUpdateCustomerCommands = AdvertisingCommon.GetCommandForCreateAdvAgencyCustomer(Me.PrimaryAgencyCustomer)
                    If zUpdateCustomerCommands IsNot Nothing Then
                        zCommandSet.Add(zUpdateCustomerCommands)
                    End If
                End If

                If Not String.IsNullOrEmpty(Me.PrimaryAgencyMasterCustomerId) Then
                    zUpdateCustomerCommands = AdvertisingCommon.GetCommandForCreateRelationship(Container.BusinessContext.OrgId, _
                                                               Container.BusinessContext.OrgUnitId, _
                                                               Me.Customer, _
                                                               Me.PrimaryAgencyMasterCustomerId, _
                                                               Me.PrimaryAgencySubCustomerId, _
                                                               "Advertising", _
                                                               "Advertiser", _
                                                               "Primary Adv Agency", _
                                                               DateTime.MinValue)
                    If zUpdateCustomerCommands IsNot Nothing Then
                        zCommandSet.Add(zUpdateCustomerCommands)
                    End If
                End If
            End If

            'Event option to set up Relationship record with "Primary Adv Contact" ,
            'if there is no existing one
            If _PrimaryAdvContactChanged Then
                If Not String.IsNullOrEmpty(Me.PrimaryAdvertisingContactMasterCustomerId) Then
                    zUpdateCustomerCommands = AdvertisingCommon.GetCommandForCreateRelationship(Container.BusinessContext.OrgId, _
                                                               Container.BusinessContext.OrgUnitId, _
                                                               Me.Customer, _
                                                               Me.PrimaryAdvertisingContactMasterCustomerId, _
                                                               Me.PrimaryAdvertisingContactSubCustomerId, _
                                                               "Advertising", _
                                                               "Advertiser", _
                                                               "Primary Adv Contact", _
                                                               DateTime.MinValue)
                    If zUpdateCustomerCommands IsNot Nothing Then zCommandSet.Add(zUpdateCustomerCommands)
                End If
            End If
            'Event option to set up Relationship record with "Primary Agency Contact" ,
            'if there is no existing one
            If _PrimaryAgencyContactChanged Then
                If Not String.IsNullOrEmpty(Me.PrimaryAgencyContactMasterCustomerId) Then
                    zUpdateCustomerCommands = AdvertisingCommon.GetCommandForCreateRelationship(Container.BusinessContext.OrgId, _
                                                               Container.BusinessContext.OrgUnitId, _
                                                               Me.Customer, _
                                                               Me.PrimaryAgencyContactMasterCustomerId, _
                                                               Me.PrimaryAgencyContactSubCustomerId, _
                                                               "Advertising", _
                                                               "Advertiser", _
                                                               "Primary Agency Contact", _
                                                               DateTime.MinValue)
                    If zUpdateCustomerCommands IsNot Nothing Then zCommandSet.Add(zUpdateCustomerCommands)
                End If
            End If

            ' The change flags are cleared once the commands are built, so a second GetCommands
            ' call does not repeat these inserts and updates.
            Me._PrimaryAdvContactChanged = False
            Me._PrimaryAgencyChanged = False
            Me._PrimaryAgencyContactChanged = False
            Return zCommandSet

        End Function


        ''' <summary>
        ''' Get update relationship command
        ''' </summary>
        ''' <param name="UpdateType">
        ''' 1.	Primary agency
        ''' 2.	Primary contact
        ''' 3.	Primary agency contact
        ''' </param>
        ''' <returns>IRequest</returns>
        Private Function GetUpdateRelationshipCommand(ByVal UpdateType As String) As CALNENIX.Interfaces.IRequest

            Dim zUpdateRequest As UpdateRequest = New UpdateRequest

            zUpdateRequest.TableName = "CUS_RELATIONSHIP"
            ' Rows are closed by setting END_DATE to today's server date rather than being
            ' deleted.
            zUpdateRequest.AddColumn("END_DATE", QuoteString(InvariantDateFormat(App.ServerDateTime.Date)))

            ' UpdateType is matched case-insensitively. An unrecognised value returns Nothing, and
            ' every caller skips a Nothing result.
            Select Case UpdateType.ToLower
                Case "primary agency"
                    ' This ends both directions of the relationship. It matches the
                    ' advertiser-to-related row and the reciprocal row with the ids and codes
                    ' swapped. For example, with advertiser A/0 and old agency B/1, it ends
                    ' A/0→B/1 (Advertiser / Primary Adv Agency) and B/1→A/0 (Primary Adv Agency /
                    ' Advertiser).
                    zUpdateRequest.AddCondition(String.Format("RELATIONSHIP_TYPE='Advertising' AND ((MASTER_CUSTOMER_ID='{0}' AND SUB_CUSTOMER_ID={1} " & _
                                                              "AND RELATED_MASTER_CUSTOMER_ID='{2}' AND RELATED_SUB_CUSTOMER_ID={3} AND RELATIONSHIP_CODE='{4}' AND RECIPROCAL_CODE='{5}')" & _
                                                              " OR (MASTER_CUSTOMER_ID='{2}' AND SUB_CUSTOMER_ID={3} AND RELATED_MASTER_CUSTOMER_ID='{0}' AND RELATED_SUB_CUSTOMER_ID={1} " & _
                                                              "AND RELATIONSHIP_CODE='{5}' AND RECIPROCAL_CODE='{4}'))", _
                                                                Replace(Me.MasterCustomerId, "'", "''"), _
                                                                Me.SubCustomerId, _
                                                                Replace(Me.GetOriginalPropertyValue("PrimaryAgencyMasterCustomerId").ToString, "'", "''"), _
                                                                Me.GetOriginalPropertyValue("PrimaryAgencySubCustomerId").ToString, _
                                                                "Advertiser", "Primary Adv Agency"))
                Case "primary contact"
                    zUpdateRequest.AddCondition(String.Format("RELATIONSHIP_TYPE='Advertising' AND ((MASTER_CUSTOMER_ID='{0}' AND SUB_CUSTOMER_ID={1} " & _
                                                              "AND RELATED_MASTER_CUSTOMER_ID='{2}' AND RELATED_SUB_CUSTOMER_ID={3} AND RELATIONSHIP_CODE='{4}' AND RECIPROCAL_CODE='{5}')" & _
                                                              " OR (MASTER_CUSTOMER_ID='{2}' AND SUB_CUSTOMER_ID={3} AND RELATED_MASTER_CUSTOMER_ID='{0}' AND RELATED_SUB_CUSTOMER_ID={1} " & _
                                                              "AND RELATIONSHIP_CODE='{5}' AND RECIPROCAL_CODE='{4}'))", _
                                                                Replace(Me.MasterCustomerId, "'", "''"), _
                                                                Me.SubCustomerId, _
                                                                Replace(Me.GetOriginalPropertyValue("PrimaryAdvertisingContactMasterCustomerId").ToString, "'", "''"), _
                                                                Me.GetOriginalPropertyValue("PrimaryAdvertisingContactSubCustomerId").ToString, _
                                                                "Advertiser", "Primary Adv Contact"))
                Case "primary agency contact"
                    zUpdateRequest.AddCondition(String.Format("RELATIONSHIP_TYPE='Advertising' AND ((MASTER_CUSTOMER_ID='{0}' AND SUB_CUSTOMER_ID={1} " & _
                                          "AND RELATED_MASTER_CUSTOMER_ID='{2}' AND RELATED_SUB_CUSTOMER_ID={3} AND RELATIONSHIP_CODE='{4}' AND RECIPROCAL_CODE='{5}')" & _
                                          " OR (MASTER_CUSTOMER_ID='{2}' AND SUB_CUSTOMER_ID={3} AND RELATED_MASTER_CUSTOMER_ID='{0}' AND RELATED_SUB_CUSTOMER_ID={1} " & _
                                          "AND RELATIONSHIP_CODE='{5}' AND RECIPROCAL_CODE='{4}'))", _
                                            Replace(Me.MasterCustomerId, "'", "''"), _
                                            Me.SubCustomerId, _
                                            Replace(Me.GetOriginalPropertyValue("PrimaryAgencyContactMasterCustomerId").ToString, "'", "''"), _
                                            Me.GetOriginalPropertyValue("PrimaryAgencyContactSubCustomerId").ToString, _
                                            "Advertiser", "Primary Agency Contact"))
                Case Else
                    Return Nothing
            End Select


            Return zUpdateRequest

        End Function

        '''<summary>
        '''Get Commandset for updating advertising for changing primary agency
        'For Primary Agency Update
        '	1) No contract existing 							-	quietly update it 
        '	2) Or no current contract							-	quietly update it 
        '	3) Or current contract existing						-	Confirm to update contract
        '		3.1) UnInvoiced Order existing					-	Update it if user select Yes to Confirm prompt 
        '		3.2) UnInvoiced Order not existing
        ''' </summary>
        ''' <returns>request</returns>
        Private Function GetPrimaryAgencyChangeCommands() As CALNENIX.Interfaces.IRequestSet

            'Update order_adv_detail if contact
            Dim command As IRequest
            Dim commandSet As IRequestSet = Nothing
            Dim zOldAgencyMasterCustomerId As String
            Dim zOldAgencySubCustomerId As Int32
            Dim sqlCmd As StringBuilder = New StringBuilder

            commandSet = New RequestSet
            zOldAgencyMasterCustomerId = Me.GetOriginalPropertyValue("PrimaryAgencyMasterCustomerId").ToString
            ' The original sub id is converted through its string form. A value that is not
            ' numeric throws here.
            zOldAgencySubCustomerId = CType(Me.GetOriginalPropertyValue("PrimaryAgencySubCustomerId").ToString, Int32)

            ' The three flags are nested. _UpdateUninvoicedInsertionOrder is only set once
            ' _UpdateOrderMasterForPrimaryAgency is set, and that one only once
            ' _UpdateContractForPrimaryAgency is set, so this statement never runs without the
            ' other two.
            If _UpdateUninvoicedInsertionOrder Then
                'If there is uninvoiced order let user decide whether he/she wants to update uninvoiced IOs with the new agency, or just quietly update the contract
                With sqlCmd
                    ' A single StringBuilder is reused for every statement, so it is emptied
                    ' before each one is built.
                    .Remove(0, .Length)
                    .Append("UPDATE ORDER_ADV_DETAIL ")
                    .Append(String.Format(" SET ADV_AGENCY_MAST_CUST_ID = '{0}', ADV_AGENCY_SUB_CUST_ID = {1} ", Replace(Me.PrimaryAgencyMasterCustomerId, "'", "''"), Me.PrimaryAgencySubCustomerId))
                    .Append(" FROM	ADV_CONTRACT AC, ORDER_MASTER OM, ORDER_ADV_DETAIL OAD, ORDER_DETAIL OD ")
                    .Append(String.Format(" Where AC.ADVERTISER_MAST_CUST_ID='{0}' AND AC.ADVERTISER_SUB_CUST_ID={1} ", Replace(Me.MasterCustomerId, "'", "''"), Me.SubCustomerId))
                    .Append(String.Format(" AND AC.AGENCY_MAST_CUST_ID='{0}' AND AC.AGENCY_SUB_CUST_ID={1} ", Replace(zOldAgencyMasterCustomerId, "'", "''"), zOldAgencySubCustomerId))
                    ' The statement is limited to this advertiser's contracts under the old agency
                    ' that are billed to someone other than the agency and expire after today. The
                    ' same filter is repeated in the ORDER_MASTER and ADV_CONTRACT statements.
                    .Append(" AND NOT (AC.BILL_MAST_CUST_ID=AC.AGENCY_MAST_CUST_ID AND AC.BILL_SUB_CUST_ID=AC.AGENCY_SUB_CUST_ID) ")
                    .Append(String.Format(" AND AC.EXPIRATION_DATE>{0}", QuoteString(InvariantDateFormat(App.ServerDateTime.Date))))
                    .Append(" AND AC.CONTRACT_ID = OM.ADV_CONTRACT_ID ")
                    .Append(String.Format("  AND OM.ADV_AGENCY_MAST_CUST_ID='{0}' AND OM.ADV_AGENCY_SUB_CUST_ID={1} ", Replace(zOldAgencyMasterCustomerId, "'", "''"), zOldAgencySubCustomerId))
                    .Append("  AND OM.ORDER_NO=OAD.ORDER_NO  AND OAD.ORDER_NO=OD.ORDER_NO AND OAD.ORDER_LINE_NO=OD.ORDER_LINE_NO ")
                    ' Only order lines with no invoice are moved to the new agency. The detail row
                    ' must also still carry the old agency, so lines already pointing elsewhere
                    ' are left alone.
                    .Append("  AND OD.INVOICE_NO IS NULL ")
                    .Append(String.Format(" AND OAD.ADV_AGENCY_MAST_CUST_ID='{0}' AND OAD.ADV_AGENCY_SUB_CUST_ID={1} ", Replace(zOldAgencyMasterCustomerId, "'", "''"), zOldAgencySubCustomerId))
                End With

                command = New CALNENIX.DataAccess.SimpleRequest("UpdateOrderAdvDetail", sqlCmd.ToString, Nothing)
                commandSet.Add(command)
            End If
            If _UpdateOrderMasterForPrimaryAgency Then
                'Update the orders of the current contracts with the new agency
                With sqlCmd
                    .Remove(0, .Length)
                    .Append("UPDATE ORDER_MASTER ")
                    .Append(String.Format(" SET ADV_AGENCY_MAST_CUST_ID = '{0}', ADV_AGENCY_SUB_CUST_ID = {1} ", Replace(Me.PrimaryAgencyMasterCustomerId, "'", "''"), Me.PrimaryAgencySubCustomerId))
                    .Append(" FROM	ADV_CONTRACT AC, ORDER_MASTER OM ")
                    .Append(String.Format(" Where AC.ADVERTISER_MAST_CUST_ID='{0}' AND AC.ADVERTISER_SUB_CUST_ID={1} ", Replace(Me.MasterCustomerId, "'", "''"), Me.SubCustomerId))
                    .Append(String.Format(" AND AC.AGENCY_MAST_CUST_ID='{0}' AND AC.AGENCY_SUB_CUST_ID={1} ", Replace(zOldAgencyMasterCustomerId, "'", "''"), zOldAgencySubCustomerId))
                    .Append(" AND NOT (AC.BILL_MAST_CUST_ID=AC.AGENCY_MAST_CUST_ID AND AC.BILL_SUB_CUST_ID=AC.AGENCY_SUB_CUST_ID) ")
                    .Append(String.Format(" AND AC.EXPIRATION_DATE>{0}", QuoteString(InvariantDateFormat(App.ServerDateTime.Date))))
                    .Append(" AND AC.CONTRACT_ID = OM.ADV_CONTRACT_ID ")
                    .Append(String.Format("  AND OM.ADV_AGENCY_MAST_CUST_ID='{0}' AND OM.ADV_AGENCY_SUB_CUST_ID={1} ", Replace(zOldAgencyMasterCustomerId, "'", "''"), zOldAgencySubCustomerId))
                End With

                command = New CALNENIX.DataAccess.SimpleRequest("UpdateOrderMaster", sqlCmd.ToString, Nothing)
                commandSet.Add(command)
            End If
            If _UpdateContractForPrimaryAgency Then
                'Update the agency of the current contracts
                With sqlCmd
                    ' The contract update is added after the ORDER_ADV_DETAIL and ORDER_MASTER
                    ' statements because those statements find their rows through
                    ' AC.AGENCY_MAST_CUST_ID and AC.AGENCY_SUB_CUST_ID still holding the old
                    ' agency. Once this statement changes those columns, the earlier filters would
                    ' no longer match.
                    .Remove(0, .Length)
                    .Append("UPDATE ADV_CONTRACT ")
                    .Append(String.Format(" SET AGENCY_MAST_CUST_ID = '{0}', AGENCY_SUB_CUST_ID = {1} ", Replace(Me.PrimaryAgencyMasterCustomerId, "'", "''"), Me.PrimaryAgencySubCustomerId))
                    .Append(" FROM	ADV_CONTRACT AC")
                    .Append(String.Format(" Where AC.ADVERTISER_MAST_CUST_ID='{0}' AND AC.ADVERTISER_SUB_CUST_ID={1} ", Replace(Me.MasterCustomerId, "'", "''"), Me.SubCustomerId))
                    .Append(String.Format(" AND AC.AGENCY_MAST_CUST_ID='{0}' AND AC.AGENCY_SUB_CUST_ID={1} ", Replace(zOldAgencyMasterCustomerId, "'", "''"), zOldAgencySubCustomerId))
                    .Append(" AND NOT (AC.BILL_MAST_CUST_ID=AC.AGENCY_MAST_CUST_ID AND AC.BILL_SUB_CUST_ID=AC.AGENCY_SUB_CUST_ID) ")
                    .Append(String.Format(" AND AC.EXPIRATION_DATE>{0}", QuoteString(InvariantDateFormat(App.ServerDateTime.Date))))
                End With

                command = New CALNENIX.DataAccess.SimpleRequest("UpdateAdvContract", sqlCmd.ToString, Nothing)
                commandSet.Add(command)

            End If

            Return commandSet

        End Function
        ''' <summary>
        ''' Confirmation to delete all the relationship records in cust_relationship if the
        ''' customer is deleted
        ''' </summary>
        Private Sub ConfirmDeleteRelationship()
            Dim zIssue As IIssue

            ' A customer with no Advertising relationship is never asked, and
            ' _DeleteAdvertisingRelationship stays False.
            If Customer.Relationships.FindObject("RelationshipType", "Advertising") IsNot Nothing Then
                DeleteAdvertisingRelationshipsIssue.Assert(True, Me)
            Else
                Exit Sub
            End If

            zIssue = ValidationIssues(DeleteAdvertisingRelationshipsIssue.GetKey(Me))
            If zIssue IsNot Nothing AndAlso zIssue.Responses.SelectedResponse IsNot Nothing Then
                If zIssue.Responses.SelectedResponse.Value = zIssue.Responses(StandardResponseEnum.Yes).Value Then
                    _DeleteAdvertisingRelationship = True
                End If

                'attach the possible used "Cancel" response object to a newly loaded issue object
                ValidationIssues.Remove(zIssue)
            End If

        End Sub

        ''' <summary>
        ''' Find if an active uninvoiced advertising order line exists for the customer
        ''' </summary>
        Private Function IsOrderExists() As Boolean
            ' This matches active ('A') ADV lines shipped to this customer. INVOICE_NO is paired
            ' with the IsNull operator rather than an equality match.
            Dim fields As New Hashtable
            Dim operators As New Hashtable

            fields.Add("SHIP_MASTER_CUSTOMER_ID", Me.MasterCustomerId)
            fields.Add("SHIP_SUB_CUSTOMER_ID", Me.SubCustomerId)
            fields.Add("SUBSYSTEM", "ADV")
            fields.Add("LINE_STATUS_CODE", "A")
            fields.Add("INVOICE_NO", "")
            operators.Add("INVOICE_NO", QueryOperatorType.IsNull)

            Return AdvertisingCommon.IsRecordExist("ORDER_DETAIL", fields, operators)

        End Function


        ''' <summary>
        ''' Detect if contract information exists for the customer to set delete allowed flag
        ''' </summary>
        ''' <remarks>Either a contract or adveritsement record linked to the customer will stop</remarks>
        Private Function IsDetailsExist() As Boolean
            ' Detect if there are any contracts, customer as 'Advertiser'
            If Contracts.Count <= 0 AndAlso Advertisements.Count <= 0 Then
                ' Detect if there are any contracts, customer as 'Agency'
                If Not IsInContractExists() Then
                    ' Detect if there are any insertion orders, customer as agency
                    If Not IsInsertionOrderAgencyCustomerExists() Then
                        'detect if there are any insertion orders
                        If IsInsertionOrderExists() Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If

        End Function

        ''' <summary>
        ''' Detect if there is any insertion order for the customer as a Ship To customer
        ''' </summary>
        Private Function IsInsertionOrderExists() As Boolean
            Dim zFields As New Hashtable
            zFields.Add("SHIP_MASTER_CUSTOMER_ID", Me.MasterCustomerId)
            zFields.Add("SHIP_SUB_CUSTOMER_ID", Me.SubCustomerId)
            zFields.Add("SUBSYSTEM", "ADV")

            Return AdvertisingCommon.IsRecordExist("ORDER_DETAIL", zFields, Nothing)
        End Function

        ''' <summary>
        ''' Detect if there is any insertion order for the customer as an AdvertisingAgencyMasterCustomerId
        ''' </summary>
        Private Function IsInsertionOrderAgencyCustomerExists() As Boolean
            Dim zFields As New Hashtable
            zFields.Add("ADV_AGENCY_MAST_CUST_ID", Me.MasterCustomerId)
            zFields.Add("ADV_AGENCY_SUB_CUST_ID", Me.SubCustomerId)

            Return AdvertisingCommon.IsRecordExist("ORDER_ADV_DETAIL", zFields, Nothing)
        End Function

        ''' <summary>
        ''' Detect if there is any contract in which the customer is an Agency
        ''' </summary>
        Private Function IsInContractExists() As Boolean
            Dim zFields As New Hashtable
            zFields.Add("AGENCY_MAST_CUST_ID", Me.MasterCustomerId)
            zFields.Add("AGENCY_SUB_CUST_ID", Me.SubCustomerId)

            Return AdvertisingCommon.IsRecordExist("ADV_CONTRACT", zFields, Nothing)
        End Function

        Private Function IsInAdvertisementExists() As Boolean
            Dim zFields As New Hashtable
            zFields.Add("ADVERTISER_MAST_CUST_ID", Me.MasterCustomerId)
            zFields.Add("ADVERTISER_SUB_CUST_ID", Me.SubCustomerId)

            Return AdvertisingCommon.IsRecordExist("ADV_ADVERTISEMENT", zFields, Nothing)
        End Function
        ''' <summary>
        ''' 1.1	If there are no advertising contracts, allow the update without user intervention;
        ''' </summary>
        Private Sub ActionOnPrimaryAgencyChange()
            '	1.2 If there are advertising contracts, determine on the contract's expiration date:
            ' * 1.2.1	If no contracts are current, no further action is needed.

            'reinitialize flags that instruct the save behaviors to the default state
            _UpdateContractForPrimaryAgency = False
            _UpdateOrderMasterForPrimaryAgency = False
            _UpdateUninvoicedInsertionOrder = False
            _CreateRelationshipForOldPrimaryAgency = False

            ' Prompts are raised only when a saved record has its agency replaced, meaning both
            ' the original and the new agency are non-empty. A first assignment or clearing the
            ' agency asks nothing, and those flags stay False.
            If Me.ObjectState = BusinessObjectState.Modify Then

                'If PrimaryAgencyMasterCustomerId is changed

                If _
                    Me.IsPropertyValueChanged("PrimaryAgencyMasterCustomerId") OrElse _
                    Me.IsPropertyValueChanged("PrimaryAgencySubCustomerId") Then

                    'if the customer has a primary agency
                    If Not String.IsNullOrEmpty(Me.GetOriginalPropertyValue("PrimaryAgencyMasterCustomerId")) AndAlso _
                        Not String.IsNullOrEmpty(Me.PrimaryAgencyMasterCustomerId) Then

                        'Event option to create RelationShip record between the customer, if there is a primary agency before 
                        'with reciprocal code as "Primary Adv Agency" if the customer advertising record with no 
                        'relationship record exists.
                        ConfirmCreateRelationshipForOldPrimaryAgencyIssue.Assert(True, Me)
                        Dim zIssue As IIssue
                        zIssue = ValidationIssues(ConfirmCreateRelationshipForOldPrimaryAgencyIssue.GetKey(Me))
                        If zIssue IsNot Nothing AndAlso zIssue.Responses.SelectedResponse IsNot Nothing Then
                            If zIssue.Responses.SelectedResponse.Value = zIssue.Responses(StandardResponseEnum.Yes).Value Then
                                _CreateRelationshipForOldPrimaryAgency = True
                            End If

                            'attach the possible used "Cancel" response object to a newly loaded issue object
                            ValidationIssues.Remove(zIssue)
                        End If

                        'Check existing contracts
                        If IsCurrentContractExist() Then
                            '   1.2.2	If there is a current contract the contract is billed externally, then a verification is issued asking or not to update all of the outstanding contracts with the new agency value:
                            '*		If the user chooses not to update outstanding contracts, update the advertisers record;
                            '*		If the user chooses to update the outstanding contracts, update all of the outstanding contracts with the new agency.

                            ConfirmUpdateContractForPrimaryAgencyIssue.Assert(True, Me)
                            zIssue = ValidationIssues(ConfirmUpdateContractForPrimaryAgencyIssue.GetKey(Me))
                            If zIssue IsNot Nothing AndAlso zIssue.Responses.SelectedResponse IsNot Nothing Then
                                If zIssue.Responses.SelectedResponse.Value = zIssue.Responses(StandardResponseEnum.Yes).Value Then
                                    _UpdateContractForPrimaryAgency = True
                                End If

                                'attach the possible used "Cancel" response object to a newly loaded issue object
                                ValidationIssues.Remove(zIssue)
                            End If
                            If _UpdateContractForPrimaryAgency Then
                                If IsContractOrdersExist() Then

                                    '   1.2.2.1.1	If there are uninvoiced orders for contracts, prompt the user to ask to update uninvoiced orders and update the advertisers record and the outstanding contracts.
                                    '*		If the user chooses to update invoiced orders, update the outstanding uninvoiced contracts, outstanding uninvoiced orders and the advertisers record
                                    '*  	If the user chooses not to update outstanding uninvoiced orders, update the outstanding contracts and the advertisers record.
                                    '   1.2.2.1.2	If no uninvoiced orders for the customer, prompt the user to approve updating of the advertiser record and the current outstanding contracts.

                                    ConfirmUpdateOrderMasterForPrimaryAgencyIssue.Assert(True, Me)

                                    zIssue = ValidationIssues(ConfirmUpdateOrderMasterForPrimaryAgencyIssue.GetKey(Me))
                                    If zIssue IsNot Nothing AndAlso zIssue.Responses.SelectedResponse IsNot Nothing Then
                                        If zIssue.Responses.SelectedResponse.Value = zIssue.Responses(StandardResponseEnum.Yes).Value Then
                                            _UpdateOrderMasterForPrimaryAgency = True
                                        End If

                                        'attach the possible used "Cancel" response object to a newly loaded issue object
                                        ValidationIssues.Remove(zIssue)
                                    End If
                                    If _UpdateOrderMasterForPrimaryAgency Then
                                        ConfirmUpdateUninvoicedInsertionOrderIssue.Assert(True, Me)
                                        zIssue = ValidationIssues(ConfirmUpdateUninvoicedInsertionOrderIssue.GetKey(Me))
                                        If zIssue IsNot Nothing AndAlso zIssue.Responses.SelectedResponse IsNot Nothing Then
                                            If zIssue.Responses.SelectedResponse.Value = zIssue.Responses(StandardResponseEnum.Yes).Value Then
                                                _UpdateUninvoicedInsertionOrder = True
                                            End If

                                            'attach the possible used "Cancel" response object to a newly loaded issue object
                                            ValidationIssues.Remove(zIssue)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Any contract expiring after the current server time counts as current, whatever its
        ''' status code.
        ''' </summary>
        Private Function IsCurrentContractExist() As Boolean
            For Each AdvertisingContract As CALNENIX.API.AdvertisingInfo.IAdvertisingContract In Contracts
                If AdvertisingContract.ExpirationDate > App.ServerDateTime Then
                    Return True
                End If


            Next
            Return False
        End Function

        Private Function IsContractOrdersExist() As Boolean
            For Each AdvertisingContract As CALNENIX.API.AdvertisingInfo.IAdvertisingContract In Contracts
                'Only current contracts can have future deliveries
                If AdvertisingContract.ExpirationDate <= App.ServerDateTime Then Continue For
                If AdvertisingContract.OrderMasters.Count > 0 Then
                    Return True
                End If
            Next
            Return False
        End Function

#End Region

    End Class
End Namespace
