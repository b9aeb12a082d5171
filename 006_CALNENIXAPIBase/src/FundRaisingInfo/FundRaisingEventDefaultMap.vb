' Extends the generated event default map with defaults drawn from the chosen product and with a
' duplicate check on the map's key combination. Setting ProductId fills ProductCode, ParentProduct
' and the subsystem code through SetRelatedProperties. Validate calls DuplicateExists to raise
' DuplicateEventDefaultMapExists when the same function, event, map category, map type and product
' combination appears in the owning collection or in the FND_EVENT_DEFAULT_MAP table.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Legacy.Implementation
Imports CALNENIX.API.Implementation
Imports CALNENIX.SqlObjects
Imports CALNENIX.SqlObjects.CommonSelectQueries

Namespace FundRaisingInfo
    <Serializable()>
    Partial Public Class FundRaisingEventDefaultMap
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventDefaultMap

#Region "Constructors"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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

#Region "Method Overrides"

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' New rows take the primary search group of the persona for the current organization
            ' and organization unit.
            Me.PrimarySearchGroup = [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).PrimarySearchGroup
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' The issue is asserted on every validation with the check's result. Its message joins
            ' the four code strings, the product code and the parent product with hyphens before
            ' the fixed sentence.
            Dim wasDuplicateEventDefaultMap As Boolean = DuplicateExists()

            DuplicateEventDefaultMapExists.Assert(wasDuplicateEventDefaultMap, _
                                             Me, _
                                             Me.FunctionTypeCodeString & "-" & _
                                             Me.EventTypeCodeString & "-" & _
                                             Me.MapCategoryCodeString & "-" & _
                                             Me.MapTypeCodeString & "-" & _
                                             Me.ProductCode & "-" & _
                                             Me.ParentProduct & " Event Default Map combination already exists. Please assign different Default combination.")
        End Sub

#End Region

#Region "Properties"

        Public Overrides Property ProductId As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                Dim oldValue As Long = MyBase.ProductId

                ' Every assignment, including one that keeps the same id, re-derives the product
                ' fields.
                MyBase.ProductId = value

                SetRelatedProperties()
            End Set
        End Property
#End Region

#Region "Methods"

        Private Sub SetRelatedProperties()
            ' The product is copied only when the id is positive and DefaultProduct resolves.
            ' Otherwise the code fields are cleared and Subsystem is left writable, whereas the
            ' first branch locks it again.
            If (Me.ProductId > 0 AndAlso Me.DefaultProduct IsNot Nothing) Then
                Me.ProductCode = Me.DefaultProduct.ProductCode
                Me.ParentProduct = Me.DefaultProduct.ParentProduct
                Me.[ReadOnly]("Subsystem") = False 'temporary set ReadOnly = false to set value from the parent object ReadOnly = true
                Me.Subsystem.Code = Me.DefaultProduct.SubsystemString
                Me.[ReadOnly]("Subsystem") = True
            Else
                Me.ProductCode = String.Empty
                Me.ParentProduct = String.Empty
                Me.[ReadOnly]("Subsystem") = False
                Me.Subsystem.Code = String.Empty
            End If
        End Sub

        Private Function DuplicateExists() As Boolean
            Dim isDuplicate As Boolean = False
            Dim rowValues As Hashtable
            Dim queryOperators As Hashtable

            Dim filters As New System.Collections.Specialized.ListDictionary()
            filters.Add("FunctionTypeCode", MyBase.FunctionTypeCodeString)
            filters.Add("EventTypeCode", MyBase.EventTypeCodeString)
            filters.Add("MapCategoryCode", MyBase.MapCategoryCodeString)
            filters.Add("MapTypeCode", MyBase.MapTypeCodeString)
            filters.Add("ProductId", MyBase.ProductId)

            ' First checks the in-memory collection, which requires the container to be an
            ' IFundRaisingEventDefaultMaps. More than one match is needed to count as a duplicate,
            ' so a single match, which can be this row itself, does not count.
            Dim duplicateMaps As IBusinessObject() = CType(Me.Container, IFundRaisingEventDefaultMaps).FindAll(filters)
            isDuplicate = duplicateMaps IsNot Nothing AndAlso duplicateMaps.Length > 1

            ' The table is queried only when the collection shows no duplicate. It matches the
            ' five key columns and excludes this row's own FND_EVENT_DEFAULT_MAP_ID, so a saved
            ' row does not match itself.
            If Not isDuplicate Then
                rowValues = New Hashtable
                rowValues.Add("FUNCTION_TYPE_CODE", MyBase.FunctionTypeCodeString)
                rowValues.Add("EVENT_TYPE_CODE", MyBase.EventTypeCodeString)
                rowValues.Add("MAP_CATEGORY_CODE", MyBase.MapCategoryCodeString)
                rowValues.Add("MAP_TYPE_CODE", MyBase.MapTypeCodeString)
                rowValues.Add("PRODUCT_ID", MyBase.ProductId)
                rowValues.Add("FND_EVENT_DEFAULT_MAP_ID", MyBase.FundRaisingEventDefaultMapId)

                queryOperators = New Hashtable
                queryOperators.Add("FUNCTION_TYPE_CODE", QueryOperatorType.Equals)
                queryOperators.Add("EVENT_TYPE_CODE", QueryOperatorType.Equals)
                queryOperators.Add("MAP_CATEGORY_CODE", QueryOperatorType.Equals)
                queryOperators.Add("MAP_TYPE_CODE", QueryOperatorType.Equals)
                queryOperators.Add("PRODUCT_ID", QueryOperatorType.Equals)
                queryOperators.Add("FND_EVENT_DEFAULT_MAP_ID", QueryOperatorType.NotEqual)

                isDuplicate = FundRaisingCommon.IsRecordExist("FND_EVENT_DEFAULT_MAP", rowValues, queryOperators)
            End If

            Return isDuplicate
        End Function

#End Region

#Region "Custom Part"
#End Region

    End Class

End Namespace
