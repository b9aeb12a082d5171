' Builds default phone-field structure rows for one country from application codes.
' GetDefaultStructure fills ApplicationCodes filtered to subsystem CUS and type PHONE_FIELDS. It
' creates one row per returned code, with that country, empty prefix, suffix and format, the
' available flag set, and a maximum length. It adds each row to this list and finally sorts the
' whole list by Code.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonalizationInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.CommonFunctions
Imports CALNENIX.ThirdPartyInterfaces
Imports Milerel.DataServices.Common

Namespace CustomerInfo

    <System.Serializable()> _
        Public Class CustomerPhoneStructures
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerPhoneStructures

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Rows are appended without clearing the list, so a second call for the same country adds
        ''' a second set of rows.
        ''' </summary>
        Public Overrides Sub GetDefaultStructure(countryCode As String)
            Dim fieldName As String = ""
            Dim appCodes As IApplicationCodes = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCodes"), IApplicationCodes)
            With appCodes
                .Filter.Add("Subsystem", "CUS")
                .Filter.Add("Type", "PHONE_FIELDS")
                .Fill()
                ' When no codes come back, nothing is added, but the sort still runs.
                If .Count > 0 Then
                    Dim customerPhoneStructure As ICustomerPhoneStructure
                    For I As Integer = 0 To .Count - 1 Step 1
                        fieldName = appCodes.Item(I).Code
                        ' CreateNew only builds the row; it joins the list through the Add call
                        ' below.
                        customerPhoneStructure = Me.CreateNew
                        With customerPhoneStructure
                            .CountryCode = countryCode
                            .FieldName = fieldName
                            .Prefix = ""
                            .Suffix = ""
                            .Format = ""
                            .AvailableFlag = True
                            ' PHONE_EXTENSION and PHONE_NUMBER allow 20 characters, and any other
                            ' field code gets 5.
                            If fieldName = "PHONE_EXTENSION" OrElse fieldName = "PHONE_NUMBER" Then
                                .MaxLength = 20
                            Else
                                .MaxLength = 5
                            End If
                        End With
                        Me.Add(customerPhoneStructure)
                    Next
                End If
            End With
            Sort("Code", System.ComponentModel.ListSortDirection.Ascending)
        End Sub

    End Class

End Namespace
