Imports System.Collections.Specialized
Imports System.Globalization
Imports CALNENIX.Server.CDQP.Messages

Namespace Server.ResourceStorage.CDQP
  ''' <summary>
  ''' Sends address validation, geocoding, user-defined validation and duplicate matching requests
  ''' to the address-quality service at the request's CDQPSetupInfo Host and Port (the interface
  ''' parameters HOST and PORT of UNIVERSAL_ADDRESS or ADVANCE_DUP_MATCH) as form fields named
  ''' like the request's properties, and fills the response's properties of the same names from
  ''' the answer. Duplicates come back as lists of MasterCustomerId, SubCustomerId, MatchScore and
  ''' MatchRecordType in step.
  ''' </summary>
  Public Class AddressQualityProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim request As CDQPAddressRequest = CType(message, CDQPAddressRequest)
      Dim fields As New NameValueCollection
      For Each field As Reflection.PropertyInfo In request.GetType().GetProperties()
        If field.PropertyType Is GetType(String) Then fields(field.Name) = CStr(field.GetValue(request, Nothing))
      Next
      fields("OutputCasing") = request.CDQPSetupInfo.OutputCasing

      Dim path As String
      Dim response As Messaging.IMessage
      If TypeOf request Is DuplicateMatching.DuplicateMatchingRequest Then
        path = "/duplicates"
        response = New DuplicateMatchingResponse
      ElseIf TypeOf request Is GeoCoding.UserDefinedAddressValidationRequest Then
        path = "/userdefined"
        response = New UserDefinedAddressValidationResponse
      ElseIf TypeOf request Is GeoCoding.GeoCodeAddressRequest Then
        path = "/geocode"
        response = New GeoCodeAddressResponse
      Else
        path = "/validate"
        response = New ValidateAddressResponse
      End If
      Dim answer As NameValueCollection = FormPost.Send(FormPost.Address("address-quality service", request.CDQPSetupInfo.Host, request.CDQPSetupInfo.Port, path), fields)

      Dim duplicates As DuplicateMatchingResponse = TryCast(response, DuplicateMatchingResponse)
      If duplicates IsNot Nothing Then
        Dim ids As String() = If(answer.GetValues("MasterCustomerId"), New String() {})
        For i As Integer = 0 To ids.Length - 1
          duplicates.DuplicateRecords.Add(New DuplicateRecord With {.MasterCustomerId = ids(i), .SubCustomerId = answer.GetValues("SubCustomerId")(i),
                                                                    .MatchScore = answer.GetValues("MatchScore")(i), .MatchRecordType = answer.GetValues("MatchRecordType")(i)})
        Next
        Return duplicates
      End If
      For Each field As Reflection.PropertyInfo In response.GetType().GetProperties()
        If field.CanWrite AndAlso answer(field.Name) IsNot Nothing AndAlso answer(field.Name).Length > 0 Then
          field.SetValue(response, Convert.ChangeType(answer(field.Name), field.PropertyType, CultureInfo.InvariantCulture), Nothing)
        End If
      Next
      Return response
    End Function
  End Class
End Namespace
