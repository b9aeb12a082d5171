Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    ''' <summary>
    ''' Auction item default business object. It holds defaults per event detail and map
    ''' category/type, and protects the DEFAULT/DEFAULT row from deletion.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingAuctionItemDefault
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingAuctionItemDefault

#Region "Private Variables"

        Private _oMapCategoryCode As ICode

        Private _oMapTypeCode As ICode

        Private _oMapTypeCodeList As ICodeList

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Deserialize a <see cref="FundRaisingAuctionItemDefault">FundRaisingAuctionItemDefault</see> instance.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAuctionItemDefault">FundRaisingAuctionItemDefault</see> without a collection.
        ''' </summary>
        ''' <remarks>This should only be used when creating an independently-tracked child object.</remarks>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        '''  Creates a new instance of <see cref="FundRaisingAuctionItemDefault">FundRaisingAuctionItemDefault</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="IBusinessObjectCollection">collection</see> containing the object.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub


        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAuctionItemDefault">FundRaisingAuctionItemDefault</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="IBusinessObjectCollection">collection</see> containing the object.</param>
        ''' <param name="Row">The <see cref="DataRow"/> containing the data for this object.</param>
        ''' <remarks>This constructor should only called when rehydrating objects from the database.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub


        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


#End Region

#Region "Overridden Property"

        ''' <summary>
        ''' Disallow deleting default item
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' The row whose category and type are both DEFAULT cannot be deleted. The auction
                ' item falls back to the DEFAULT category when no exact match exists.
                Return Not (CALNENIX.Common.Utilities.StringsEqual(Me.MapCategoryCodeString, "DEFAULT") AndAlso CALNENIX.Common.Utilities.StringsEqual(Me.MapTypeCodeString, "DEFAULT"))
            End Get
        End Property

        ''' <summary>
        ''' Refresh the map type collection when map category changes
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Overrides Property MapCategoryCode() As ICode
            Get
                Return MyBase.MapCategoryCode
            End Get
            Set(value As ICode)
                MyBase.MapCategoryCode = value
                ' Raising ListChanged on the container makes bound controls re-read
                ' MapTypeCodeList for the new category. Only done when the object sits in a
                ' collection.
                If Me.Container IsNot Nothing Then CType(Me.Container, BusinessObjectCollection).RaiseListChanged()
            End Set
        End Property

        ''' <summary>
        ''' Gets the value list of values for Map Category Code
        ''' </summary>
        ''' <value>ICodeList</value>
        ''' <remarks></remarks>
        <Bindable(True)> _
        Public Overrides ReadOnly Property MapCategoryCodeList() As ICodeList
            Get
                _oMapCategoryCode = Nothing
                _oMapCategoryCode = New EventDetailMapCategoriesLookUp(Me, Me.FundRaisingEventDetailId)
                Return _oMapCategoryCode.List
            End Get
        End Property

        ''' <summary>
        ''' Gets the map types of the parent event detail's product maps for the current map category
        ''' </summary>
        ''' <value>ICodeList</value>
        ''' <remarks></remarks>
        <Bindable(True)> _
        Public Overrides ReadOnly Property MapTypeCodeList() As ICodeList
            Get
                _oMapTypeCodeList = Nothing
                Dim oEventDetail As IFundRaisingEventDetail
                ' Returns Nothing unless the parent is an event detail. With a parent but no
                ' matching product maps, it returns an empty list.
                If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IFundRaisingEventDetail Then
                    oEventDetail = CType(Me.ParentObject, IFundRaisingEventDetail)
                    _oMapTypeCodeList = New CodeList
                    If oEventDetail.ProductMaps IsNot Nothing AndAlso oEventDetail.ProductMaps.Count > 0 Then
                        For Each oProductMap As IFundRaisingEventProductMap In oEventDetail.ProductMaps
                            ' Only map types of product maps in the currently selected map
                            ' category are offered.
                            If CALNENIX.Common.Utilities.StringsEqual(oProductMap.MapCategoryCodeString, Me.MapCategoryCodeString) Then
                                _oMapTypeCodeList.Add(oProductMap.MapTypeCodeString, oProductMap.MapTypeCode.Description)
                            End If
                        Next
                    End If
                End If
                Return _oMapTypeCodeList
            End Get
        End Property

#End Region

    End Class

End Namespace
