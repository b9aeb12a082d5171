' This class extends a generated product directory type and turns up to two typed search terms
' into a filtered list of web product views. ProductListing reads the first term's type code, and
' the second's if there is one, to choose the arguments for GetProductIdsForCategory. That method
' runs a stored procedure and returns an ID string, which ConstructInClause splits on commas into
' a quoted IN list. GetProducts then attaches the filter and fills the collection. A SUBSYSTEM
' term with no second type skips the procedure and is filtered directly on the SUBSYSTEM column.
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.API.Generated.ProductInfo
Imports CALNENIX.Enumerations
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.SqlObjects

Namespace ProductInfo

    <Serializable>
    Public Class ProductDirectory
        Inherits Global.CALNENIX.API.Generated.ProductInfo.ProductDirectory

#Region " Constructors "

        ''' <summary>
        ''' Every constructor only forwards its arguments to the matching generated base constructor
        ''' and adds no state of its own.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region
#Region "GetProductListing"

        ''' <summary>
        ''' The filter is rebuilt on every read, so each read repeats the procedure call (where an
        ''' ID search applies) and calls Fill again.
        ''' </summary>
        Public Overrides ReadOnly Property ProductListing() As ICalmedorWebProductViewList
            Get
                Dim moProduct As ICalmedorWebProductViewList = Nothing
                Dim oFilter As New Filter
                Dim strPrdouctIds As String = Nothing

                ' A type code not matched here, or a second code not matched in an inner Select,
                ' leaves strPrdouctIds as Nothing. In that case no ID item is added, and
                ' GetProducts runs with an empty filter.
                Select Case Me.SearchTerm1typeCodeString
                    Case "SUBSYSTEM"
                        If String.IsNullOrEmpty(Me.SearchTerm2typeCodeString) Then
                            ' Single quotes are doubled, so a term like O'Neil becomes 'O''Neil'
                            ' inside the SQL literal.
                            oFilter.Add(New FilterItem("SUBSYSTEM = '" & Replace(Me.SearchTerm1, "'", "''") & "'"))
                        Else
                            Select Case Me.SearchTerm2typeCodeString
                                Case "PRODUCT_CLASS"
                                    ' Arguments are positional: subsystem, product class,
                                    ' category, subcategory, keyword. String.Empty fills each
                                    ' skipped position, so here the second term goes in as the
                                    ' product class.
                                    strPrdouctIds = GetProductIdsForCategory(Me.SearchTerm1, Me.SearchTerm2)
                                Case "PRODUCT_CATEGORY"
                                    strPrdouctIds = GetProductIdsForCategory(Me.SearchTerm1, String.Empty, Me.SearchTerm2)
                                Case "KEYWORD"
                                    strPrdouctIds = GetProductIdsForCategory(Me.SearchTerm1, String.Empty, String.Empty, String.Empty, Me.SearchTerm2)
                            End Select
                        End If
                    Case "PRODUCT_CLASS"
                        If String.IsNullOrEmpty(Me.SearchTerm2typeCodeString) Then
                            strPrdouctIds = GetProductIdsForCategory(String.Empty, Me.SearchTerm1)
                        Else
                            Select Case Me.SearchTerm2typeCodeString
                                Case "PRODUCT_CATEGORY"
                                    strPrdouctIds = GetProductIdsForCategory(String.Empty, Me.SearchTerm1, Me.SearchTerm2)
                                Case "KEYWORD"
                                    strPrdouctIds = GetProductIdsForCategory(String.Empty, Me.SearchTerm1, String.Empty, String.Empty, Me.SearchTerm2)
                            End Select
                        End If
                    Case "PRODUCT_CATEGORY"
                        If String.IsNullOrEmpty(Me.SearchTerm2typeCodeString) Then
                            strPrdouctIds = GetProductIdsForCategory(String.Empty, String.Empty, Me.SearchTerm1)
                        Else
                            Select Case Me.SearchTerm2typeCodeString
                                Case "SUB_CATEGORY"
                                    strPrdouctIds = GetProductIdsForCategory(String.Empty, String.Empty, Me.SearchTerm1, Me.SearchTerm2)
                                Case "KEYWORD"
                                    strPrdouctIds = GetProductIdsForCategory(String.Empty, String.Empty, Me.SearchTerm1, String.Empty, Me.SearchTerm2)
                            End Select
                        End If
                    Case "KEYWORD"
                        ' A KEYWORD first term ignores any second term entirely.
                        strPrdouctIds = GetProductIdsForCategory(String.Empty, String.Empty, String.Empty, String.Empty, Me.SearchTerm1)
                End Select

                ' GetProductIdsForCategory returns String.Empty rather than Nothing when the call
                ' fails. That value still reaches ConstructInClause, which turns it into IN ('').
                If strPrdouctIds IsNot Nothing Then
                    oFilter.Add(New FilterItem("PRODUCT_ID IN " & ConstructInClause(strPrdouctIds)))
                End If

                'get the product collection
                moProduct = Me.GetProducts(oFilter)

                Return moProduct
            End Get

        End Property

        Public Overridable Function GetProducts(ByVal oFilter As Filter) As API.WebInfo.ICalmedorWebProductViewList
            Dim oProductList As API.WebInfo.ICalmedorWebProductViewList
            ' The filter is attached before Fill so it is in place when the list loads.
            oProductList = CType(Me.GetCollection(NamespaceEnum.WebInfo, "CalmedorWebProductViewList"), API.WebInfo.ICalmedorWebProductViewList)

            oProductList.Filter.Add(oFilter)
            oProductList.Fill()

            Return oProductList
        End Function

        ''' <summary>
        ''' Example: "12,3'4" splits into "12" and "3'4" and becomes "('12','3''4')". Pieces are not
        ''' trimmed, so "1, 2" gives '1',' 2'.
        ''' </summary>
        Public Overridable Function ConstructInClause(ByVal strProductIDs As String) As String
            Dim builder As New Text.StringBuilder

            Dim arrProductIDs As String() = strProductIDs.Split(","c)

            For Each prodID As String In arrProductIDs
                builder.Append("'" & Replace(prodID, "'", "''") & "'")
                builder.Append(",")
            Next

            ' This drops the trailing comma left by the loop. Split always returns at least one
            ' element, so the builder is never empty at this point.
            builder.Remove(builder.Length - 1, 1)
            builder.Insert(0, "(")
            builder.Insert(builder.Length, ")")

            Return builder.ToString
        End Function
#End Region

#Region "Get Productd Ids For Category"
        ''' <summary>
        ''' Calls the stored procesure and returns the Product IDs
        ''' </summary>
        Public Function GetProductIdsForCategory(Optional ByVal pSubsystem As String = "", _
                                                 Optional ByVal pProductClass As String = "",
                                                 Optional ByVal pCategory As String = "",
                                                 Optional ByVal pSubCategory As String = "",
                                                 Optional ByVal pKeyword As String = "") As String
            Dim strProductIds As String = String.Empty

            ' Every search is scoped by the current BusinessContext org and org unit. Parameters
            ' are bound by name, so their order in this list does not affect the call.
            Dim oStoredProcedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("Product_Directory_SP")
            With oStoredProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("p_org_id", BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("p_org_unit_id", BusinessContext.OrgUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrSubsystem", pSubsystem, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrProductClass", pProductClass, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrCategory", pCategory, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrSubCategory", pSubCategory, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrKeyword", pKeyword, ParameterDirection.Input))
                ' The output parameter starts as an empty string. The result below is read from
                ' the returned data set, not from this parameter object.
                .Add(New StoredProcedureParameterItem("pstrProdIDs", String.Empty, ParameterDirection.Output))
            End With

            Dim oResult As IQueryResult = [Global].App.Execute(New QueryRequest(oStoredProcedureRequest, Nothing))

            If oResult.Success Then
                ' The IDs come from column index 1 of the first row of the first table. When
                ' Success is false, the method returns String.Empty instead.
                strProductIds = oResult.DataSet.Tables(0).Rows(0).Item(1).ToString
            End If

            Return strProductIds
        End Function

#End Region


    End Class

End Namespace
