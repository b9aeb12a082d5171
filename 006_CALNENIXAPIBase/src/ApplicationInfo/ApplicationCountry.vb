' Supplies a country's address and phone layouts. Phone structures come from the country's own
' collection when it has entries. Otherwise they come from one shared collection of the rows whose
' CountryCode is "[ALL]", which is filled on first need and then reused by every instance. The
' address layout becomes a multi-line template built from the sorted address structures. The phone
' layout is a single template built from four named fields in the country's own phone structures.
Imports CALNENIX.API
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core

Namespace ApplicationInfo

<Serializable()>
Public Class ApplicationCountry
  Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationCountry


#Region "Constructors"
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

#End Region


#Region "Methods"

  ''' <summary>
  ''' Shared by every instance, so the "[ALL]" fallback is queried once and then reused.
  ''' </summary>
  Private Shared AllContryPhoneStructures As API.CustomerInfo.ICustomerPhoneStructures

  Public Overrides Function GetPhoneStructures() As API.CustomerInfo.ICustomerPhoneStructures
    If Me.PhoneStructures.Count > 0 Then
      Return PhoneStructures
    Else
      If AllContryPhoneStructures Is Nothing Then
        AllContryPhoneStructures = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerPhoneStructures"), API.CustomerInfo.ICustomerPhoneStructures)
      End If

      ' IsFilled is set by hand after Fill, so later calls skip both the query and a second
      ' Filter.Add on the same collection.
      If Not AllContryPhoneStructures.IsFilled Then
        AllContryPhoneStructures.Filter.Add("CountryCode", "[ALL]")
        AllContryPhoneStructures.Fill()
        AllContryPhoneStructures.IsFilled = True
      End If
      Return AllContryPhoneStructures
    End If
  End Function
  Public Overrides Function GetFormattedAddressStructure() As String
    Dim AddressFormat As New Text.StringBuilder
    Dim AddressStructureList As Generic.List(Of IBusinessObject)
    Dim LineNumber As Integer = 0

    '--- Sort the address structures.
    Dim AddressSortList(1) As ISortPropertyInfo
    AddressSortList(0) = New SortPropertyInfo
    AddressSortList(0).PropertyName = "LineNumber"
    AddressSortList(0).SortDirection = CALNENIX.Enumerations.SortDirection.Ascending
    AddressSortList(1) = New SortPropertyInfo
    AddressSortList(1).PropertyName = "Position"
    AddressSortList(1).SortDirection = CALNENIX.Enumerations.SortDirection.Ascending
    ' Sorting by LineNumber and then Position puts the fields in reading order, which the
    ' line-break test below relies on.
    AddressStructureList = AddressStructures.GetSortedList(AddressSortList)

    For Each AddressStructure As API.CustomerInfo.ICustomerAddressStructure In AddressStructureList
      If AddressStructure.LabelFlag AndAlso AddressStructure.FieldName.Trim.Length > 0 Then
        If AddressFormat.Length > 0 AndAlso AddressStructure.LineNumber > LineNumber Then
          AddressFormat.Append(Environment.NewLine)
        End If
        AddressFormat.Append(AddressStructure.FieldName)
        AddressFormat.Append(AddressStructure.Delimiter)
        LineNumber = AddressStructure.LineNumber
      End If
    Next
    Return AddressFormat.ToString
  End Function

  ''' <summary>
  ''' The order is fixed: country code, area code, number, extension. A part that is missing,
  ''' unavailable or has a blank Format adds nothing.
  ''' </summary>
  Public Overrides Function GetFormattedPhoneStructure() As String
    Dim PhoneFormat As New Text.StringBuilder
    PhoneFormat.Append(GetPhoneFormat("PHONE_COUNTRY_CODE"))
    PhoneFormat.Append(GetPhoneFormat("PHONE_AREA_CODE"))
    PhoneFormat.Append(GetPhoneFormat("PHONE_NUMBER"))
    PhoneFormat.Append(GetPhoneFormat("PHONE_EXTENSION"))
    Return PhoneFormat.ToString
  End Function

  ''' <summary>
  ''' Searches only this country's PhoneStructures, not the "[ALL]" fallback. Example: Prefix "(",
  ''' Format "999" and Suffix ") " give "(999) ".
  ''' </summary>
  Private Function GetPhoneFormat(ByVal FieldName As String) As String
    Dim PhoneStructureElement As API.CustomerInfo.ICustomerPhoneStructure
    PhoneStructureElement = CType(PhoneStructures.FindObject("FieldName", FieldName), API.CustomerInfo.ICustomerPhoneStructure)
    If PhoneStructureElement IsNot Nothing AndAlso PhoneStructureElement.AvailableFlag AndAlso _
       PhoneStructureElement.Format.Trim.Length > 0 Then
      Return String.Format("{0}{1}{2}", PhoneStructureElement.Prefix, PhoneStructureElement.Format, PhoneStructureElement.Suffix)
    Else
      Return ""
    End If
  End Function

#End Region

End Class
End Namespace
