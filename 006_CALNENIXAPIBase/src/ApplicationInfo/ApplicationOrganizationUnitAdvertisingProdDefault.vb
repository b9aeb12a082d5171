' Holds the default settings for an organization unit's advertising product type. Assigning
' ProductTypeCode recalculates two dependent flags from fixed lists of type codes. CanDelete
' forbids deletion while a PRODUCT row in the ADV subsystem still uses this type for the same
' organization and unit, which an exists query run through App.Execute detects.
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace ApplicationInfo
    <Serializable()> _
Public Class ApplicationOrganizationUnitAdvertisingProdDefault
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationOrganizationUnitAdvertisingProdDefault
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(Container As IBusinessObjectCollection, row As DataRow)
            MyBase.new(Container, row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.new(Schema)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

        ''' <summary>
        ''' Both flags are overwritten on every assignment, so earlier manual values are lost. Each
        ''' flag is derived from ProductTypeCodeString against its own list of codes, and INSERT and
        ''' PRINT_DISPLAY appear in both lists.
        ''' </summary>
        Public Overrides Property ProductTypeCode As CALNENIX.API.Core.ICode
            Set(value As CALNENIX.API.Core.ICode)
                MyBase.ProductTypeCode = value
                IncludeInDisplayAdPageCountFlag = Utilities.StringInArr(ProductTypeCodeString, _
                                                                    "INSERT", _
                                                                    "PRINT_DISPLAY")
                DefaultUseAdvertisingRateCardPricingFlag = Utilities.StringInArr(ProductTypeCodeString, _
                                                                    "COLOR_WEBMEDIA_SURCHARGE", _
                                                                    "INSERT", _
                                                                    "MISC_SURCHARGE", _
                                                                    "POSITION_SURCHARGE", _
                                                                    "PRINT_DISPLAY", _
                                                                    "REPRINT", _
                                                                    "WEB_DISPLAY")
            End Set
            Get
                Return MyBase.ProductTypeCode
            End Get
        End Property
        ''' <summary>
        ''' Deletion is allowed only when IsRecordExisting returns False.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Return Not IsRecordExisting()
            End Get
        End Property
        Private Function IsRecordExisting() As Boolean
            ' Starts as True, so a query that does not succeed counts as an existing record and
            ' CanDelete returns False.
            Dim blnIsExists As Boolean = True
            Dim result As CALNENIX.SqlObjects.IQueryResult

            Dim request As New CALNENIX.SqlObjects.ExistsRequest("PRODUCT")

            ' Four parameters narrow the PRODUCT search: organization, unit, the ADV subsystem and
            ' this default's product type.
            With request
                .Tables.Add("PRODUCT")
                .QueryParameters.Add("PRODUCT", "ORG_ID", "ORG_ID", OrganizationId)
                .QueryParameters.Add("PRODUCT", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId)
                .QueryParameters.Add("PRODUCT", "SUBSYSTEM", "SUBSYSTEM", "ADV")
                .QueryParameters.Add("PRODUCT", "PRODUCT_TYPE_CODE", "PRODUCT_TYPE_CODE", ProductTypeCodeString)

            End With

            result = App.Execute(request)

            If result.Success = True Then
                ' Only the first table's row count is consulted; one or more rows means the type
                ' is in use.
                blnIsExists = If(result.DataSet.Tables(0).Rows.Count > 0, True, False)
            End If
            Return blnIsExists
        End Function
    End Class
End Namespace
