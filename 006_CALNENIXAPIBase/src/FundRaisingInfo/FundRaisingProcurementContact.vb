' Extends the generated procurement contact object so that a contact is either a linked
' constituent (MasterCustomerId/SubCustomerId) or a typed name held in ListDonorAs. Setting one
' side clears the other. A real change of constituent copies that constituent's primary address,
' phone and email, then marks the ContactAddressDetail child as unfilled. The contact type code
' decides whether LabelName is read-only; that rule is reapplied after BuildRow, after
' OnFillComplete and on every type change. Validate requires a constituent for any type other than
' "contact", and a constituent or a name for "contact".
Imports CALNENIX.API
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Common.Utilities
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces


Namespace FundRaisingInfo

    <Serializable()> _
    Public Class FundRaisingProcurementContact
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProcurementContact

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)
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
#End Region

#Region "Properties"

        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(value As String)
                ' The previous id is kept so that the customer side effects run only when the
                ' value really changes, not when the same id is assigned again.
                Dim pMasterCustomerId As String = MyBase.MasterCustomerId
                MyBase.MasterCustomerId = value
                ' A non-empty id discards the stored name, because the ListDonorAs getter then
                ' reads the constituent's label instead.
                If MyBase.MasterCustomerId.Length > 0 Then
                    MyBase.ListDonorAs = ""
                End If
                If Not StringsEqual(pMasterCustomerId, MasterCustomerId) Then
                    OnChangeContactCustomer()
                End If
            End Set
        End Property

        Public Overrides Property ListDonorAs As String
            Get
                Dim strListDonorAs As String = ""
                ' With no constituent the stored text is returned. With a constituent its
                ' LabelName is returned. If the constituent cannot be resolved the result is an
                ' empty string.
                If MasterCustomerId.Length = 0 Then
                    strListDonorAs = MyBase.ListDonorAs
                ElseIf ContactConstituentInfo IsNot Nothing Then
                    strListDonorAs = ContactConstituentInfo.LabelName
                End If
                Return strListDonorAs
            End Get
            Set(value As String)
                MyBase.ListDonorAs = value
                MasterCustomerId = ""
                SubCustomerId = 0
            End Set
        End Property

        Public Overrides Property ContactTypeCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ContactTypeCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                ' When an existing record without a constituent changes from "Contact" to another contact type, clear the name, phone and email
                If StringsEqual(ContactTypeCodeString.ToLower(), "contact") _
                    AndAlso Not StringsEqual(Value.Code.ToLower(), "contact") _
                    AndAlso MasterCustomerId.Length = 0 Then
                    ListDonorAs = ""
                    PrimaryPhone = ""
                    PrimaryEmailAddress = ""
                End If
                ' The new code is stored before the read-only rule is reapplied, because that rule
                ' reads ContactTypeCodeString.
                MyBase.ContactTypeCode = Value
                SetReadOnlyOnContactTypeChange()
            End Set
        End Property
#End Region

#Region "Methods"
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' The type is compared after lowercasing, so "Contact" and "CONTACT" both count as the
            ' contact type.
            Dim isNotContactTypeCodeContact = Not StringsEqual("contact", ContactTypeCodeString.ToLower())

            ' A constituent is required for non-contact types; a "Contact" type needs either a constituent or a contact name
            ConstituentInfoIsRequiredIssue.Assert(isNotContactTypeCodeContact AndAlso MasterCustomerId.Length = 0,
                                                  Me, "Please select Contact Constituent.")
            ' The check goes through the ListDonorAs getter, so a linked constituent whose label
            ' is non-empty satisfies it as well as a typed name.
            ContactInfoIsRequiredIssue.Assert(Not isNotContactTypeCodeContact AndAlso ListDonorAs.Length = 0, Me,
                "Either select Contact Constituent or enter Contact Name.")
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' New rows get the LabelName lock that matches their default contact type.
            SetReadOnlyOnContactTypeChange()
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetReadOnlyOnContactTypeChange()
        End Sub

        ''' <summary>
        ''' Fills or clears the address, phone and email from the current constituent. The address
        ''' fields are unlocked first so the assignments below are accepted. They are locked again
        ''' at the end only when no customer id is set.
        ''' </summary>
        Private Sub OnChangeContactCustomer()
            ' When ContactCustomer changes, populate the customer's ContactPhone, ContactEmail and ContactAddress fields
            Dim blnIsValidCustomer As Boolean = MasterCustomerId.Length > 0

            Me.ReadOnly("CustomerAddressId") = False
            Me.ReadOnly("CustomerAddressTypeCode") = False

            If ContactConstituentInfo IsNot Nothing Then
                ' Make the customer address to the contact's primary address
                If ContactConstituentInfo.PrimaryAddress IsNot Nothing Then
                    CustomerAddressId = ContactConstituentInfo.PrimaryAddress.CustomerAddressId
                    ' The address type is looked up in this field's code list by the primary
                    ' address's code, rather than the code object being copied.
                    CustomerAddressTypeCode = CustomerAddressTypeCode.List.Item(ContactConstituentInfo.PrimaryAddress.AddressTypeCode.Code).ToCodeObject()
                End If
                PrimaryPhone = ContactConstituentInfo.PrimaryPhone
                PrimaryEmailAddress = ContactConstituentInfo.PrimaryEmailAddress
            Else
                ' Not a valid customer so clear fields
                CustomerAddressId = 0
                CustomerAddressTypeCode.Code = ""
                PrimaryPhone = ""
                PrimaryEmailAddress = ""
            End If

            ' Need to refresh the ContactAddressDetail child as this depends on the CustomerAddressId field
            RefreshChildObject("ContactAddressDetail")

            ' Locking uses the id length, not whether constituent info resolved. An id whose
            ' constituent cannot be found therefore leaves the emptied address fields editable.
            Me.ReadOnly("CustomerAddressId") = Not blnIsValidCustomer
            Me.ReadOnly("CustomerAddressTypeCode") = Not blnIsValidCustomer


        End Sub

        Private Sub SetReadOnlyOnContactTypeChange()
            Dim isContactTypeCodeContact = StringsEqual("contact", ContactTypeCodeString.ToLower())

            Me.ReadOnly("LabelName") = Not isContactTypeCodeContact
        End Sub

        ''' <summary>
        ''' Resets IsFilled on the named child so it is no longer treated as loaded. An unknown
        ''' child name is ignored.
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            ' Find the requested child object and mark it as not filled if the child is fetched
            If Me.Children.Item(ChildObjectName) IsNot Nothing Then
                Me.Children.Item(ChildObjectName).IsFilled = False
            End If
        End Sub
#End Region

    End Class

End Namespace
