' Builds a default address layout for a country from the CUS ADDRESS_FIELDS application codes.
' Each code becomes one structure row, with the code as FieldName, its description as Caption and
' its position in the fetched list as LineNumber. The remaining settings take fixed defaults.
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerAddressStructures
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAddressStructures

#Region " Constructors and Dispose "

    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Modified to create Address structure as per the configured address fields
    ''' </summary>
    Public Overrides Sub CreateDefaultStructure(ByVal countryCode As String)
      Dim countryAddrStructure As ICustomerAddressStructure
      Dim key As String = ""
      Dim key_value As String = ""
      Dim AddrFieldCodes As API.ApplicationInfo.IApplicationCodes = CType(GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCodes"), API.ApplicationInfo.IApplicationCodes)

      With AddrFieldCodes
        ' The filter is set before Fill so only the CUS ADDRESS_FIELDS codes are loaded. With
        ' none, no row is added, but the sort still runs.
        .Filter.Add("Subsystem", "CUS")
        .Filter.Add("Type", "ADDRESS_FIELDS")
        .Fill()
        If .Count > 0 Then
          For idx As Integer = 0 To .Count - 1
            key = AddrFieldCodes(idx).Code
            key_value = AddrFieldCodes(idx).Description

            With Me
              ' Rows are appended to whatever the list already holds; nothing is cleared first.
              countryAddrStructure = .CreateNew()
              countryAddrStructure.CountryCode = countryCode
              countryAddrStructure.FieldName = key
              countryAddrStructure.Caption = key_value
              countryAddrStructure.LineNumber = idx + 1
              countryAddrStructure.Position = 0
              countryAddrStructure.ScreenFlag = True
              countryAddrStructure.LabelFlag = True
              ' Every generated field starts shown, labelled, required and active, with a maximum
              ' length of 80.
              countryAddrStructure.RequiredFlag = True
              countryAddrStructure.ActiveFlag = True
              countryAddrStructure.MaxLength = 80
              .Add(countryAddrStructure)
            End With
          Next
        End If
      End With
      AddrFieldCodes = Nothing
      Me.Sort("Code", System.ComponentModel.ListSortDirection.Ascending)
    End Sub
#End Region

  End Class
End Namespace
