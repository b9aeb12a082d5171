' Extends the product chooser view row with lazily loaded lists of related products and tests for
' the product's subsystem type. SubProducts and BadgeProducts each build a filtered
' ProductChooserViewList of the same view the first time they are read, then keep it in a field
' for later reads. The IsXXXProduct properties combine SubsystemString with the raw
' product_type_code column of the source row.
Imports CALNENIX.Common

Namespace ProductInfo
    <Serializable()> Public Class ProductChooserView
        Inherits CALNENIX.API.Generated.ProductInfo.ProductChooserView
        ''' <summary>
        ''' Cache for SubProducts. It stays Nothing until the first read and is then reused, so
        ''' later changes to this row's codes do not re-filter it.
        ''' </summary>
        Private _subProducts As CALNENIX.API.ProductInfo.IProductChooserViewList = Nothing
        ''' <summary>
        ''' Cache for BadgeProducts. The flag below records that the fetch has run, so a filled list
        ''' is built only once.
        ''' </summary>
        Private _badgeProducts As CALNENIX.API.ProductInfo.IProductChooserViewList
        Private _isBadgeProductsFetched As Boolean

        ''' <summary>
        ''' Allows this business object to be serialized
        ''' </summary>
        '''<param name="info">information for serialization</param>
        '''<param name="context">streaming context</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' This constructor defines a new 'empty' business object. It is
        ''' equivalent to a traditional object such as New MyClass.        
        ''' </summary>
        ''' <param name="Container">Collection that this object will be contained within</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        '''   This constructor creates an existing business object based on
        '''   the column values in the DataRow.  It is used by the data
        '''   collection object as it fetches rows from the database.
        ''' </summary>
        ''' <param name="Container">The data collection into which this object is being placed.</param>
        ''' <param name="Row">The data row containing the column values that
        '''                   populate the newly created object.</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides ReadOnly Property SubProducts() As CALNENIX.API.ProductInfo.IProductChooserViewList
            Get
                ' On first read, a read-only collection is filled. For MBR and ADV it holds
                ' products sharing this row's ParentProduct; for other subsystems, products whose
                ' parent is this row's own ProductCode. Either way, this row itself is excluded.
                If Me._subProducts Is Nothing Then
                    Me._subProducts = Me.GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "ProductChooserViewList")
                    If StringInArr(SubsystemString, New String() {"MBR", "ADV"}) Then
                        Me._subProducts.Filter.Add("ParentProduct", ParentProduct)
                    Else
                        Me._subProducts.Filter.Add("ParentProduct", ProductCode)
                    End If
                    Me._subProducts.Filter.Add("ProductCode", Enumerations.QueryOperatorEnum.qoNotEqual, ProductCode)
                    ' MBR, ADV and SUB lists also drop master products, and every list is limited
                    ' to this row's subsystem.
                    If StringInArr(SubsystemString, New String() {"MBR", "ADV", "SUB"}) Then
                        Me._subProducts.Filter.Add("MasterProductFlag", "N")
                    End If
                    Me._subProducts.Filter.Add("Subsystem", SubsystemString)
                    Me._subProducts.Fill()
                End If
                Return Me._subProducts
            End Get

        End Property
        Public Overrides ReadOnly Property BadgeProducts As CALNENIX.API.ProductInfo.IProductChooserViewList
            Get
                ' Only XBT and MTG products get badge lists. For any other product the property
                ' returns Nothing on every read and never sets the fetched flag.
                If Me._badgeProducts Is Nothing AndAlso Not _isBadgeProductsFetched AndAlso (Me.IsXBTProduct OrElse Me.IsMTGProduct) Then
                    Dim bProducts As CALNENIX.API.ProductInfo.IProductChooserViewList
                    Dim badgeTypeCode As String = ""
                    ' Unlike SubProducts, this list comes from GetCollection rather than
                    ' GetCollectionReadOnly.
                    bProducts = Me.GetCollection(Enumerations.NamespaceEnum.ProductInfo, "ProductChooserViewList")
                    ' XBT badges are typed BADGES and MTG badges BADGE. The list holds products
                    ' with that type under the same parent and in the same subsystem, excluding
                    ' this row.
                    If Me.IsXBTProduct Then
                        badgeTypeCode = "BADGES"
                    Else
                        badgeTypeCode = "BADGE"
                    End If
                    bProducts.Filter.Add("ParentProduct", ParentProduct)
                    bProducts.Filter.Add("ProductCode", Enumerations.QueryOperatorEnum.qoNotEqual, ProductCode)
                    bProducts.Filter.Add("ProductTypeCode", badgeTypeCode)
                    bProducts.Filter.Add("Subsystem", SubsystemString)
                    bProducts.Fill()
                    Me._badgeProducts = bProducts
                    Me._isBadgeProductsFetched = True
                End If

                Return Me._badgeProducts
            End Get
        End Property

        Public Overrides ReadOnly Property IsMTGProduct As Boolean
            Get
                ' AndAlso binds tighter than OrElse, so this returns False when the subsystem is
                ' not MTG, or when product_type_code is non-null, non-empty and equal to P;
                ' otherwise it returns True. For an MTG row, a null, empty or non-P type code
                ' gives True, and P gives False. The properties below repeat this test for other
                ' subsystem codes.
                If Not StringsEqual(SubsystemString, "MTG") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsCRTProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "CRT") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsTRNProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "TRN") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        ''' <summary>
        ''' True when the row is its own parent, that is, when ParentProduct equals ProductCode.
        ''' </summary>
        Public Overrides ReadOnly Property IsParentProduct As Boolean
            Get
                Return StringsEqual(ParentProduct, ProductCode)
            End Get
        End Property
        Public Overrides ReadOnly Property IsXBTProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "XBT") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsSubscriptionProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "SUB") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsMISCProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "MISC") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsMBRProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "MBR") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsINVProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "INV") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsFNDProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "FND") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsADVProduct As Boolean
            Get
                If Not StringsEqual(SubsystemString, "ADV") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsDCDProduct As Boolean
            Get
                ' Applies the shared subsystem and type-code test with ECD as the subsystem code.
                If Not StringsEqual(SubsystemString, "ECD") OrElse ((Not Me.SourceRow("product_type_code") Is DBNull.Value) AndAlso Me.SourceRow("product_type_code").ToString.Length <> 0) AndAlso StringsEqual(Me.SourceRow("product_type_code"), "P") Then Return False
                Return True
            End Get
        End Property

    End Class
End Namespace
