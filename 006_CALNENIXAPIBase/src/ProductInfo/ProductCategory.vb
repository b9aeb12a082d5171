Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations

Namespace ProductInfo
    ''' <summary>
    ''' Links a product to a category. Subsystem is read from the product, not stored.
    ''' </summary>
    <Serializable()>
    Public Class ProductCategory
        Inherits CALNENIX.API.Generated.ProductInfo.ProductCategory


        ''' <summary>
        ''' Allows this business object to be serialized
        ''' </summary>
        ''' <param name="info">information for serialization</param>
        ''' <param name="context">streaming context</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' This constructor defines a new 'empty' business object. It is
        ''' equivalent to a traditional object such as New ProductCategory.        
        ''' </summary>
        ''' <param name="Container">Collection that this object will be contained within</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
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
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Used by SCME to create new instance of the object
        ''' </summary>
        ''' <param name="Schema">Schema used to store data</param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>Gets the value of the data field.</summary>
        ''' <value>
        ''' The <see cref="System.String"/>.
        ''' </value>
        Public Overrides ReadOnly Property Subsystem As String
            Get
                ' With no product, this returns an empty string rather than Nothing.
                If Not Me.Product Is Nothing Then
                    Return Me.Product.SubsystemString
                Else
                    Return ""
                End If
            End Get
        End Property
        ''' <summary>
        ''' Getter/Setter for ProductId
        ''' </summary>
        Public Overrides Property ProductId() As Long
            Get
                Return CLng(Getter("ProductId"))
            End Get
            Set(ByVal Value As Long)
                ' Changes are taken only while the object is in the valid state.
                If Me.ObjectState = BusinessObjectState.dsValid Then
                    Setter("ProductId", Value)
                    ' The cached Product is reset before the check, so the issue reflects the new
                    ' id.
                    RefreshChildObject("Product")
                    ' Raises the issue when no product exists for the id.
                    InvalidProductIssue.Assert(Me.Product Is Nothing, Me, CStr(ProductId))
                End If
            End Set
        End Property
#Region "Functions"

        ''' <summary>
        ''' Marks the child as unfilled so that its next read fetches again for the changed key.
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Me.Children(ChildObjectName) IsNot Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
                Me.Children(ChildObjectName).ParentObject.NewKey(False)
            End If
        End Sub
#End Region
    End Class
End Namespace
