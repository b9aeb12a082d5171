' Builds select requests for advertising lookups, filtering a lookup table by an organisation
' unit's print and web defaults for a product type. CreateRequest first makes sure _PrintAdFlag
' and _PrintWebAdFlag belong to the requested product type, calling SetAdvProdDefaultFlags only
' when the code differs from _ProductType. It then adds flag filters chosen from those two values.
' The flags and product type persist between calls, so one instance reuses loaded defaults while
' the type stays the same. CreateRequestForVolumeorSupplementLookup does not touch that state.
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common

Namespace API.Core
    Public Class AdvCommon
        ''' <summary>
        ''' Holds PRINT_AD_FLAG from the defaults row; CreateRequest compares it with Y and N.
        ''' </summary>
        Private _PrintAdFlag As String
        Private _PrintWebAdFlag As String
        ''' <summary>
        ''' Product type code for which the two flags were last loaded. It starts as Nothing, so the
        ''' first call loads unless ProductTypeCode is itself Nothing.
        ''' </summary>
        Private _ProductType As String

        Public Function CreateRequest(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal TableName As String, ByVal ValueMember As String, ByVal DisplayMember As String, ByVal ProductTypeCode As String) As ISelectRequest

            ' The comparison ignores case, so ad and AD count as the same type. Only the product
            ' type is compared, so a call with a different OrgId or OrgUnitId but the same type
            ' reuses the flags already loaded.
            If String.Compare(ProductTypeCode, _ProductType, True) <> 0 Then
                SetAdvProdDefaultFlags(OrgId, OrgUnitId, ProductTypeCode)
                _ProductType = ProductTypeCode
            End If

            Dim r As ISelectRequest = New SelectRequest(TableName)

            With r
                .Tables.Add(TableName, TableName)

                With .Tables(TableName, TableName)
                    .ResultColumns.Add(ValueMember, ValueMember)
                    .ResultColumns.Add(DisplayMember, DisplayMember)
                End With

                ' Rows are ordered by the value member, then by the display member.
                .OrderByColumns.Add(TableName, ValueMember, True)
                .OrderByColumns.Add(TableName, DisplayMember, True)

                ' Only active rows are returned, whatever the flags say.
                .Parameters.Add(New ParameterItem(TableName, "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal))

                ' When both flags are Y, an active row qualifies if it is enabled for print, for
                ' web or for all products. If neither flag is Y, or the pair is not one of the
                ' three handled combinations, only ACTIVE_FLAG filters the rows.
                If Utilities.StringsEqual(_PrintAdFlag, "Y") AndAlso Utilities.StringsEqual(_PrintWebAdFlag, "Y") Then
                    .Parameters.Add(New ParameterItem(TableName, "ENABLE_FOR_PRINT_PRODUCT_FLAG", "ENABLE_FOR_PRINT_PRODUCT_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.And, True))
                    .Parameters.Add(New ParameterItem(TableName, "ENABLE_FOR_WEB_PRODUCT_FLAG", "ENABLE_FOR_WEB_PRODUCT_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or, False, False))
                    .Parameters.Add(New ParameterItem(TableName, "ENABLE_FOR_ALL_PRODUCTS_FLAG", "ENABLE_FOR_ALL_PRODUCTS_FLAG_IN_PRINT", "Y", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or, False, True))
                End If

                ' Print only: a defaults row with PRINT_AD_FLAG = Y and WEB_AD_FLAG = N keeps rows
                ' enabled for print or for all products.
                If Utilities.StringsEqual(_PrintAdFlag, "Y") AndAlso Utilities.StringsEqual(_PrintWebAdFlag, "N") Then
                    .Parameters.Add(New ParameterItem(TableName, "ENABLE_FOR_PRINT_PRODUCT_FLAG", "ENABLE_FOR_PRINT_PRODUCT_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.And, True))
                    .Parameters.Add(New ParameterItem(TableName, "ENABLE_FOR_ALL_PRODUCTS_FLAG", "ENABLE_FOR_ALL_PRODUCTS_FLAG_IN_PRINT", "Y", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or, False, True))
                End If

                ' Web only: keeps rows enabled for web or for all products, with the all-products
                ' parameter named ..._IN_WEB instead of ..._IN_PRINT.
                If Utilities.StringsEqual(_PrintWebAdFlag, "Y") AndAlso Utilities.StringsEqual(_PrintAdFlag, "N") Then
                    .Parameters.Add(New ParameterItem(TableName, "ENABLE_FOR_WEB_PRODUCT_FLAG", "ENABLE_FOR_WEB_PRODUCT_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.And, True))
                    .Parameters.Add(New ParameterItem(TableName, "ENABLE_FOR_ALL_PRODUCTS_FLAG", "ENABLE_FOR_ALL_PRODUCTS_FLAG_IN_WEB", "Y", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or, False, True))
                End If
            End With
            Return r

        End Function

        Private Sub SetAdvProdDefaultFlags(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ProductTypeCode As String)

            Dim r As ISelectRequest
            Dim c As IQueryResult = Nothing

            ' Reset before the lookup so that, if no defaults row is found, flags from a
            ' previously loaded product type do not carry over.
            _PrintAdFlag = False
            _PrintWebAdFlag = False

            r = New SelectRequest("APP_ORG_UNIT_ADV_PROD_DEFAULTS")

            With r
                .Tables.Add("APP_ORG_UNIT_ADV_PROD_DEFAULTS", "APP_ORG_UNIT_ADV_PROD_DEFAULTS")
                With .Tables("APP_ORG_UNIT_ADV_PROD_DEFAULTS", "APP_ORG_UNIT_ADV_PROD_DEFAULTS")
                    .ResultColumns.Add("PRINT_AD_FLAG", "PRINT_AD_FLAG")
                    .ResultColumns.Add("WEB_AD_FLAG", "WEB_AD_FLAG")
                End With

                .Parameters.Add(New ParameterItem("APP_ORG_UNIT_ADV_PROD_DEFAULTS", "Org_ID", "Org_ID", OrgId, ParameterDirection.Input, QueryOperatorType.Equal))
                .Parameters.Add(New ParameterItem("APP_ORG_UNIT_ADV_PROD_DEFAULTS", "Org_Unit_ID", "Org_Unit_ID", OrgUnitId, ParameterDirection.Input, QueryOperatorType.Equal))
                .Parameters.Add(New ParameterItem("APP_ORG_UNIT_ADV_PROD_DEFAULTS", "PRODUCT_TYPE_CODE", "PRODUCT_TYPE_CODE", ProductTypeCode, ParameterDirection.Input, QueryOperatorType.Equal))
            End With

            c = App.Execute(r)

            ' Flags are read by position in the order of the two result columns above: column 0 is
            ' PRINT_AD_FLAG and column 1 is WEB_AD_FLAG. A failed or empty result leaves the reset
            ' values in place.
            If Not c Is Nothing AndAlso c.Success AndAlso Not c.DataSet Is Nothing AndAlso Not c.DataSet.Tables Is Nothing AndAlso c.DataSet.Tables(0).Rows.Count > 0 Then
                _PrintAdFlag = c.DataSet.Tables(0).Rows(0)(0)
                _PrintWebAdFlag = c.DataSet.Tables(0).Rows(0)(1)
            End If
        End Sub

        ''' <summary>
        ''' Returns a distinct-row request on ADV_PRODUCT_QTY_BY_ISSUE_VW for the given column,
        ''' restricted to the ADV_PRODUCT_ID passed in ParamValue.
        ''' </summary>
        Public Function CreateRequestForVolumeorSupplementLookup(ByVal SelectColumn As String, ByVal ParamValue As String) As ISelectRequest
            Dim r As ISelectRequest
            r = New SelectRequest("ADV_PRODUCT_QTY_BY_ISSUE_VW")
            r.Distinct = True

            With r
                .Tables.Add("ADV_PRODUCT_QTY_BY_ISSUE_VW", "ADV_PRODUCT_QTY_BY_ISSUE_VW")
                With .Tables("ADV_PRODUCT_QTY_BY_ISSUE_VW", "ADV_PRODUCT_QTY_BY_ISSUE_VW")
                    .ResultColumns.Add(SelectColumn, SelectColumn)
                    .ResultColumns.Add(SelectColumn, SelectColumn)
                End With

                .Parameters.Add("ADV_PRODUCT_QTY_BY_ISSUE_VW", "ADV_PRODUCT_ID", "ParamAdvProductId", ParamValue, ParameterDirection.Input)

            End With

            Return r

        End Function
    End Class
End Namespace
