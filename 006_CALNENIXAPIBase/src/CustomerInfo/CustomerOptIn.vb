Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Namespace CustomerInfo

  ''' <summary>
  ''' Communication opt-in. DeliveryMethodCode joins the communication method and the address type
  ''' with a colon and is kept in step with PreferredCommunicationMethodCode and
  ''' PreferredAddressTypeCode.
  ''' </summary>
  <Serializable()> Public Class CustomerOptIn

    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerOptIn

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub

#Region "Overriden methods"

    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      ' New rows start with SubCustomerId 0 and opted in.
      Me.SubCustomerId = 0
      Me.OptedInFlag = True

      SetRequiredAndReadOnlyFields()
    End Sub

    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()

      SetRequiredAndReadOnlyFields()
      ' PRB0042899
      Call SetDeliveryMethodCode()
      _IsValidateDeliveryMethodCode = True
      ' PRB0042899
    End Sub
    Public Overrides Sub Validate()
      MyBase.Validate()

      ' Start: PRB0043297
      ' If cust is not active then show the error message.
      Call InActiveCustomerIssue.Assert(Not (Me.CustomerInfo IsNot Nothing AndAlso Me.CustomerInfo.IsCustomerActive), Me)
      ' End: PRB0043297

      ' Start of Fix-13713
      ' Unsubscribed option validation should bypass/apply when  option type code is specified.
      ' and already unsubscribed option are selected.
      Call InValidUnSubscribedOptionIssue.Assert(Not String.IsNullOrEmpty(OptionTypeCodeString) AndAlso Not IsUnSubscribedOptionValid(), Me, "OptionTypeCode")
      ' End of Fix-13713


      ' Start of Fix-13834
      Call InValidUnSubscribedOptionIssue.Assert(Not String.Equals(OptionTypeCodeString, "WALK" _
                                                         ) AndAlso Not String.IsNullOrEmpty(OptionTypeCodeString) AndAlso Not IsUnSubscribedOptionValid(), Me, "OptionTypeCode")
      ' End of Fix-13834

      Call InvalidDeliveryMethodIssue.Assert(OptedInFlag AndAlso Not IsDeliveryMethodCodeValid(), Me)

    End Sub

#End Region

#Region "   Properties Overridden"

    Public Overrides Property OptedInFlag() As Boolean
      Get
        Return MyBase.OptedInFlag
      End Get
      Set(ByVal Value As Boolean)
        MyBase.OptedInFlag = Value
        Me.ReadOnly("OptedOutDate") = False
        ' Opting in stamps today's date and clears the out-date and reason. Opting out keeps an
        ' existing out-date and clears all delivery choices.
        If MyBase.OptedInFlag Then
          ' PRB0043881
          OptedInDate = [Global].App.ServerDateTime.Date()
          OptedOutDate = Nothing
          Me.OptOutReasonCode.ResetCodeValue()
        Else
          If OptedOutDate = Nothing Then
            OptedOutDate = [Global].App.ServerDateTime.Date()
          End If

          Me.PreferredAddressTypeCode = ""
          Me.PreferredCommunicationMethodCode = ""
          Dim IsValidateDeliveryMethodCode As Boolean = _IsValidateDeliveryMethodCode
          _IsValidateDeliveryMethodCode = False
          Me.DeliveryMethodCode = ""                                                          ' PRB0042899
          _IsValidateDeliveryMethodCode = IsValidateDeliveryMethodCode
        End If

        ' Required and read-only flags follow the new value either way. OptedOutDate was unlocked
        ' above so that the branch writes are accepted.
        Me.Required("OptedOutDate") = Not MyBase.OptedInFlag
        Me.ReadOnly("OptedOutDate") = MyBase.OptedInFlag
        Me.Required("OptedInDate") = MyBase.OptedInFlag
        Me.ReadOnly("OptOutReasonCode") = MyBase.OptedInFlag
      End Set
    End Property

    ' PRB0043244
    Public Overrides Property OptionTypeCode() As ICode
      Get
        Return MyBase.OptionTypeCode
      End Get
      Set(ByVal Value As ICode)
        ' A new option type invalidates the short name, sub name and product chosen under the old
        ' one.
        MyBase.OptionTypeCode = Value
        ' If OptionCode changes, reset the OptionShortName and OptionShortSubName
        Me.OptionShortNameString = String.Empty
        Me.OptionShortSubNameString = String.Empty
        Me.ProductId = 0
      End Set
    End Property

    Public Overrides Property OptionShortSubName() As CALNENIX.API.Core.ICode
      Get
        Return MyBase.OptionShortSubName
      End Get

      Set(ByVal Value As CALNENIX.API.Core.ICode)
        MyBase.OptionShortSubName = Value
        ' Once a sub name is set, a blank method takes the customer default from the container. A
        ' method not eligible for this option falls back to the container default, and the address
        ' is cleared.
        If Me.OptionShortSubNameString.Length > 0 Then
          If Me.PreferredCommunicationMethodCode.Length = 0 Then
            Me.PreferredCommunicationMethodCode = CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).GetDefaultCommunicationMethodForCustomer(Me.MasterCustomerId, Me.SubCustomerId)
          End If
          ' Validates with new preferred communication method set. On change of Interest Area, reset the preferred communication method only if it is invalid
          If Not (Me.IsPreferredCommunicationMethodValid(Me.PreferredCommunicationMethodCode)) Then
            Call ResetPreferredCommunicationMethod()
          End If
        End If
      End Set
    End Property

#End Region

#Region " Private Member Methods"

    Private Sub SetRequiredAndReadOnlyFields()
      ' Same required and read-only rules as the OptedInFlag setter, applied on load and on new
      ' rows.
      Required("OptedInDate") = OptedInFlag
      Required("OptedOutDate") = Not MyBase.OptedInFlag
      Me.ReadOnly("OptedOutDate") = MyBase.OptedInFlag
      Me.ReadOnly("OptOutReasonCode") = MyBase.OptedInFlag
    End Sub

    Private Sub UpdateReadOnlyProperty(ByVal PropertyName As String, ByVal PropertyValue As String)
      'prb0041555 - when the readonly fields are null even when editable they are not updated
      Dim ReadOnlyOptInValue As Boolean = Me.ReadOnly(PropertyName)

      If CALNENIX.Common.Utilities.StringsEqual(PropertyValue, "0") AndAlso GetPropertyValue(PropertyName).ToString <> "0" Then
        Me.ReadOnly(PropertyName) = False
        SetNull(PropertyName)
        'prb0041665-changes for resetting the original readony flag
        Me.ReadOnly(PropertyName) = ReadOnlyOptInValue
      ElseIf GetPropertyValue(PropertyName).ToString <> String.Empty Then
        Me.ReadOnly(PropertyName) = False
        SetPropertyValue(CType(Me.Schema, IPropertyInfoList)(PropertyName), PropertyValue, CALNENIX.Enumerations.ValuePropogationFlags.PopulateOriginalValue)
        'prb0041665-changes for resetting the original readony flag
        Me.ReadOnly(PropertyName) = ReadOnlyOptInValue
      End If


    End Sub

    Private Sub SetReadOnlyIfStatusChanged(ByVal PropertyName As String, ByVal Status As Boolean)
      If Me.ReadOnly(PropertyName) <> Status Then
        Me.ReadOnly(PropertyName) = Status
      End If
    End Sub

    ' PRB0044052: Fix for PRB0043244
    ' Added Check to verify if Option is already selected for unsubscribed OptIn records
    Private Function IsUnSubscribedOptionValid() As Boolean
      ' An option type unchanged since load is always accepted, so existing records are not
      ' checked again.
      If GetOriginalPropertyValue("OptionTypeCode") IsNot Nothing AndAlso GetOriginalPropertyValue("OptionTypeCode").ToString() = OptionTypeCodeString Then Return True

      Dim retval As Boolean = False

      ' Otherwise it is valid only if an unsubscribed option matches type, short name, sub name
      ' and description. An empty or missing list gives False.
      If Not String.IsNullOrEmpty(OptionTypeCodeString) AndAlso Me.CustomerInfo IsNot Nothing AndAlso Me.CustomerInfo.UnsubscribedOptions IsNot Nothing AndAlso Me.CustomerInfo.UnsubscribedOptions.Count > 0 Then
        For Each UnsubscribedOption As CALNENIX.API.Core.IUnSubscribedOptions In Me.CustomerInfo.UnsubscribedOptions
          If CALNENIX.Common.Utilities.StringsEqual(UnsubscribedOption.OptionTypeCode, OptionTypeCodeString) AndAlso CALNENIX.Common.Utilities.StringsEqual(UnsubscribedOption.OptionShortName, OptionShortNameString) AndAlso CALNENIX.Common.Utilities.StringsEqual(UnsubscribedOption.OptionShortSubname, OptionShortSubNameString) AndAlso CALNENIX.Common.Utilities.StringsEqual(UnsubscribedOption.OptionDescription, OptionDescription) Then
            retval = True
          End If
        Next
      End If

      Return retval
    End Function


#End Region

#Region "Private Variable"
    ''' <summary>
    ''' False during load, so DeliveryMethodCode writes skip the reset logic. OnFillComplete sets it
    ''' True, and IsPreferredCommunicationMethodValid and the OptedInFlag setter clear it around
    ''' their own writes.
    ''' </summary>
    Private _IsValidateDeliveryMethodCode As Boolean = False 'PRB0042899
#End Region

#Region "Deliverymethodcode related properties and functions"


    Public Overrides ReadOnly Property DeliveryMethodCodeList() As ICodeList
      Get
        ' If CustomerDeliveryMethodOptionList from Optin BO is nothing, populate it
        ' This would be null during Optin update(add/delete/update) or screen load.
        If CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList Is Nothing Then
          PopulateDeliveryMethodOptInForCustomer()
        End If
        Return ReturnFilteredListForOptInInterestArea()
      End Get

    End Property

    Public Overrides Property DeliveryMethodCode() As String
      Get
        Return MyBase.DeliveryMethodCode
      End Get
      Set(ByVal Value As String)
        Dim oldDeliveryMethodCode As String = Me.DeliveryMethodCode
        MyBase.DeliveryMethodCode = Value

        ' PRB0042899
        If _IsValidateDeliveryMethodCode Then
          ' Acts only when validation is on and the value changed. An empty value resets to the
          ' default method with no address. A value without a colon or with an empty address part
          ' is reverted, and a change notice is raised so bound views show the old value.
          If (oldDeliveryMethodCode <> Value) Then
            If (Value.Length = 0) Then
              ResetPreferredCommunicationMethod()
            ElseIf (Not SetOptinRecordValues()) Then
              MyBase.DeliveryMethodCode = oldDeliveryMethodCode
              NotifyPropertyChanged("DeliveryMethodCode")
            End If
          End If
        End If
      End Set
    End Property

    ' PRB0042899
    Private Sub SetDeliveryMethodCode()
      Me.DeliveryMethodCode = String.Empty

      ' Both parts are needed; otherwise the code stays empty.
      If Me.PreferredCommunicationMethodCode.Length > 0 AndAlso Me.PreferredAddressTypeCode.Length > 0 Then
        Me.DeliveryMethodCode = Me.PreferredCommunicationMethodCode & ":" & Me.PreferredAddressTypeCode
      End If

    End Sub

    Private Sub ResetPreferredCommunicationMethod()
      ' The address type and id belonged to the previous method, so they are nulled.
      Me.PreferredCommunicationMethodCode = CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).DefaultCommunicationMethod
      'Setting the PreferredAddressTypeCode and PreferredAddressid to null
      Me.SetNull("PreferredAddressTypeCode")
      Me.SetNull("PreferredAddressId")
    End Sub

    Private Sub PopulateDeliveryMethodOptInForCustomer()

      Dim sqlString As New System.Text.StringBuilder
      Dim ResultSet As CALNENIX.Interfaces.IResultSet = Nothing

      Dim dataTableRowList As New List(Of DataRowCollection)

      ' Query to obtain data pertaining to eligible delivery method for a customer's opt in type
      sqlString.Append("select * from udf_GetDeliveryMethodForCustomerOptIn('")
      ' Single quotes in the master id are doubled so it stays one SQL string literal.
      ' SubCustomerId is numeric and appended bare.
      sqlString.Append(Replace(Me.MasterCustomerId, "'", "''"))
      sqlString.Append("',")
      sqlString.Append(Me.SubCustomerId)
      sqlString.Append(")")
      Dim Request As New CALNENIX.DataAccess.SimpleRequest("CustomerOptInInfo", sqlString.ToString, Nothing)
      ResultSet = [Global].App.GetData(Request)

      ' Reads Data from the Resultset into Datatable List
      CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList = ResultSet.Unpack()

    End Sub


    Private Function ReturnFilteredListForOptInInterestArea() As ICodeList
      Dim CodeList As New CALNENIX.API.Core.CodeList
      With CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList.Tables("CustomerOptInInfo")
        ' The list is empty unless both short name and sub name are set. Rows with a null
        ' communication type are skipped. Each entry's code is "type:address type" and its text is
        ' the full formatted address.
        If (OptionShortNameString.Length > 0 AndAlso OptionShortSubNameString.Length > 0) Then


          Dim optionData = .AsEnumerable().Where(Function(dr)
                                                   Return If(dr("CATEGORY_CODE") = OptionShortNameString AndAlso dr("OPTION_CODE") = OptionShortSubNameString, True, False)
                                                 End Function).Select(Function(OptInRow)
                                                                        Return OptInRow
                                                                      End Function)
          For Each row As DataRow In optionData
            If (row("DELIVERY_METHOD_COMMUNICATION_TYPE_CODE") IsNot DBNull.Value) Then
              CodeList.Add(row("DELIVERY_METHOD_COMMUNICATION_TYPE_CODE") & ":" & row("DELIVERY_METHOD_ADDRESS_TYPE_CODE"), row("DELIVERY_METHOD_FULL_FORMATTED_ADDRESS"))
            End If
          Next

        End If
      End With
      Return CodeList
    End Function


    Public Overrides Function IsPreferredCommunicationMethodValid(PreferredDeliveryMethodCode As String) As Boolean
      Dim communicationType As String = Nothing
      ' If CustomerDeliveryMethodOptionList from Optin BO is nothing, populate it
      ' This would be null during Optin update(add/delete/update) or screen load.
      If CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList Is Nothing Then
        PopulateDeliveryMethodOptInForCustomer()
      End If
      ' Get eligible DeliveryMethod List for a customer OptIn
      ' auto populates the "Default Communication Method and Default associated address type" for selected OptIn Area/Subarea
      With CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList.Tables("CustomerOptInInfo")

        ' Matches on method only, so the first matching row's address type wins. For MAIL,
        ' GetAddressID needs PreferredAddressTypeCode set first, which happens on the line before.
        Dim DeliveryInfo As DataRow = .AsEnumerable().Where(Function(dr)
                                                              Return If(dr("CATEGORY_CODE") = OptionShortNameString AndAlso dr("OPTION_CODE").ToString = OptionShortSubNameString AndAlso dr("DELIVERY_METHOD_COMMUNICATION_TYPE_CODE").ToString = PreferredDeliveryMethodCode, True, False)
                                                            End Function).
          FirstOrDefault

        If DeliveryInfo IsNot Nothing Then
          communicationType = DeliveryInfo("DELIVERY_METHOD_COMMUNICATION_TYPE_CODE")
          PreferredAddressTypeCode = DeliveryInfo("DELIVERY_METHOD_ADDRESS_TYPE_CODE")

          If CALNENIX.Common.Utilities.StringsEqual(communicationType, "MAIL") Then
            PreferredAddressId = GetAddressID()
          End If
          ' Validation is off so this internal write does not trigger SetOptinRecordValues or a
          ' reset; it is switched back on right after.
          _IsValidateDeliveryMethodCode = False
          DeliveryMethodCode = PreferredCommunicationMethodCode & ":" & PreferredAddressTypeCode
          _IsValidateDeliveryMethodCode = True
          Return True

        End If

      End With
      Return False
    End Function

    Private Function IsDeliveryMethodCodeValid() As Boolean
      ' Return false if Optin details is specified for Mail and if no preferred address of type "Mailing" or "primary" exist
      Dim CommunicationType As String = Nothing

      ' An empty code is valid. Otherwise the code needs a colon, a non-empty address part and a
      ' row matching both parts. Anything else returns False, including a code set while the short
      ' name or sub name is empty.
      If (Me.OptionShortNameString.Length > 0 AndAlso Me.OptionShortSubNameString.Length > 0 AndAlso Me.DeliveryMethodCode.Length > 0) Then

        Dim deliveryMethodParts() As String = Nothing
        Dim isvalidDeliveryCode As Boolean
        If Me.DeliveryMethodCode.ToString.Contains(":") Then
          ' Only the first two colon-separated parts are used.
          deliveryMethodParts = Split(Me.DeliveryMethodCode, ":")
          If deliveryMethodParts(1).ToString.Length > 0 Then
            isvalidDeliveryCode = True
          End If
        End If

        If isvalidDeliveryCode Then
          ' if CustomerDeliveryMethodOptionList from Optin BO is nothing, populate it
          ' this would be null during Optin update(add/delete/update) or screen load.
          If CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList Is Nothing Then
            Me.PopulateDeliveryMethodOptInForCustomer()
          End If

          ' get eligible DeliveryMethod List for a customer OptIn
          ' auto populates the "Default Communication Method and Default Address type" for selected OptIn Area/Subarea
          With CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList.Tables("CustomerOptInInfo")
            Dim DeliveryMethodInfo As DataRow = .AsEnumerable().Where(Function(dr)
                                                                        Return If(dr("CATEGORY_CODE") = Me.OptionShortNameString AndAlso dr("OPTION_CODE").ToString = Me.OptionShortSubNameString AndAlso dr("DELIVERY_METHOD_COMMUNICATION_TYPE_CODE").ToString = deliveryMethodParts(0) AndAlso dr("DELIVERY_METHOD_ADDRESS_TYPE_CODE").ToString = deliveryMethodParts(1), True, False)
                                                                      End Function).FirstOrDefault
            If DeliveryMethodInfo IsNot Nothing Then
              CommunicationType = DeliveryMethodInfo("DELIVERY_METHOD_COMMUNICATION_TYPE_CODE")
            End If
          End With
        End If

      End If

      If CommunicationType Is Nothing AndAlso DeliveryMethodCode.Length <> 0 Then
        Return False
      End If

      Return True

    End Function

    Private Function SetOptinRecordValues() As Boolean
      Dim isvalid As Boolean = False
      Dim deliveryMethodParts() As String
      ' A code without a colon changes nothing and returns False. The method part is applied even
      ' when the address part is empty.
      If Me.DeliveryMethodCode.ToString.Contains(":") Then
        deliveryMethodParts = Split(Me.DeliveryMethodCode, ":")
        Me.PreferredCommunicationMethodCode = deliveryMethodParts(0).ToString
        If deliveryMethodParts(1).ToString.Length > 0 Then
          Me.PreferredAddressTypeCode = deliveryMethodParts(1).ToString

          ' Only MAIL records carry an address id.
          If Me.PreferredCommunicationMethodCode = "MAIL" Then
            Me.PreferredAddressId = GetAddressID()
          End If
          isvalid = True
        End If
      End If
      Return isvalid
    End Function

    Private Function GetAddressID() As Long
      Dim AddressId As Long = 0
      ' Returns 0 unless both short name and sub name are set. The row must match all four fields.
      If (Me.OptionShortNameString.Length > 0 AndAlso Me.OptionShortSubNameString.Length > 0) Then
        ' If CustomerDeliveryMethodOptionList from Optin BO is nothing, populate it
        ' This would be null during Optin update(add/delete/update) or screen load.
        If CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList Is Nothing Then
          PopulateDeliveryMethodOptInForCustomer()
        End If
        ' Get eligible DeliveryMethod List for a customer OptIn
        ' auto populates the "Default Communication Method and Default Address type" for selected OptIn Area/Subarea
        With CType(Me.Container, CALNENIX.API.CustomerInfo.ICustomerOptIns).CustomerDeliveryMethodOptionList.Tables("CustomerOptInInfo")
          Dim DeliveryMethodInfo As DataRow = .AsEnumerable().Where(Function(dr)
                                                                      Return If(dr("CATEGORY_CODE") = OptionShortNameString AndAlso dr("OPTION_CODE").ToString = OptionShortSubNameString AndAlso dr("DELIVERY_METHOD_COMMUNICATION_TYPE_CODE").ToString = PreferredCommunicationMethodCode AndAlso dr("DELIVERY_METHOD_ADDRESS_TYPE_CODE").ToString() = PreferredAddressTypeCode, True, False)
                                                                    End Function).
            FirstOrDefault
          If DeliveryMethodInfo IsNot Nothing Then
            AddressId = DeliveryMethodInfo("DELIVERY_METHOD_ADDRESS_ID")
          End If
        End With
      End If
      Return AddressId
    End Function
#End Region

  End Class

End Namespace
