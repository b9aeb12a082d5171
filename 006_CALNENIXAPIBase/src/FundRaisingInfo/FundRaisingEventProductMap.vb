Imports System.ComponentModel
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated.FundRaisingInfo

Namespace FundRaisingInfo

    <Serializable()> _
    Partial Public Class FundRaisingEventProductMap
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventProductMap

#Region " Class Member Declarations "
        ''' <summary>
        ''' Lookups are created on first access to the matching list property and then kept for this
        ''' object.
        ''' </summary>
        Private _oMapCategoryCode As ICode
        Private _oMapTypeCode As ICode
#End Region

#Region " Construction "
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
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

#Region " Methods "
        Public Overrides Sub Validate()

            MyBase.Validate()

        End Sub

#End Region

        Public Overrides Property ProductId As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                ' MapDescription takes the mapped product's LongName only when MappedProduct
                ' resolves for the new ID. Otherwise the previous description stays.
                MyBase.ProductId = value
                If MyBase.MappedProduct IsNot Nothing Then
                    MyBase.MapDescription = Me.MappedProduct.LongName
                End If
            End Set
        End Property

        Public Overrides Property MapCategoryCode() As ICode
            Get
                Return MyBase.MapCategoryCode
            End Get
            Set(ByVal value As ICode)
                ' The code string is captured before assignment so it can be written back if the
                ' new pair duplicates another map.
                Dim sOrginalCode As String = MyBase.MapCategoryCodeString
                ' Assign the Model Code.
                MyBase.MapCategoryCode = value

                ' Note:  Must call 'Validate' method for parent collection so that
                ' uniqueness validation is performed.  'Validate' method will also be
                ' called during standard validation process so either requirement will
                ' trigger this override. So, BEST PRACTICE is to call DuplicateExists 
                ' for both this override and the parent collection's Validate method.
                If DuplicateExists() Then

                    ' Rollback binding value because of uniqueness conflict.
                    CType(MyBase.MapCategoryCode, ICode).Code = sOrginalCode

                    ' Rollback writes the old code into the ICode now held by the property rather
                    ' than reassigning it. Raising the change notification lets bound controls
                    ' show the restored code.
                    NotifyPropertyChanged("MapCategoryCode")
                End If
            End Set
        End Property

        Public Overrides Property MapTypeCode() As ICode
            Get
                Return MyBase.MapTypeCode
            End Get
            Set(ByVal value As ICode)
                Dim sOrginalCode As String = MyBase.MapTypeCodeString
                ' Assign the Model Code.
                MyBase.MapTypeCode = value

                ' Note:  Must call 'Validate' method for parent collection so that
                ' uniqueness validation is performed.  'Validate' method will also be
                ' called during standard validation process so either requirement will
                ' trigger this override. So, BEST PRACTICE is to call DuplicateExists 
                ' for both this override and the parent collection's Validate method.
                If DuplicateExists() Then

                    ' Rollback binding value because of uniqueness conflict.
                    CType(MyBase.MapTypeCode, ICode).Code = sOrginalCode

                    ' Same rollback and notification as MapCategoryCode, keyed on the type code.
                    NotifyPropertyChanged("MapTypeCode")
                End If
            End Set
        End Property

        <Bindable(True)> _
        Public Overrides ReadOnly Property MapCategoryCodeList() As ICodeList
            Get
                If _oMapCategoryCode Is Nothing Then _oMapCategoryCode = New MapCategoryCodeLookUp(Me)
                Return _oMapCategoryCode.List
            End Get
        End Property

        Public Overrides ReadOnly Property MapTypeCodeList() As ICodeList
            Get
                If _oMapTypeCode Is Nothing Then _oMapTypeCode = New MapTypeCodeLookup(Me)
                Return _oMapTypeCode.List
            End Get
        End Property

        Public Overrides ReadOnly Property EventName As String
            Get
                ' Empty when no EventDetailInfo is attached.
                Dim sEventName As String = String.Empty

                If Me.EventDetailInfo IsNot Nothing Then
                    sEventName = EventDetailInfo.EventName
                End If
                Return sEventName
            End Get
        End Property

        ''' <summary>
        ''' Any auction item blocks deletion, since Count &lt;= 0 is False in that branch. Without
        ''' auction items, matching event defaults decide instead of MyBase.CanDelete. Deletion is
        ''' then refused while a default uses the same category and type codes. Both codes must be
        ''' set in that branch.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                If AuctionItems.Count > 0 Then
                    Return AuctionItems.Count <= 0
                Else
                    'Do not allow delete if FR product map is used in default auction item.
                    ''Refers AddDefaultAuctionItam_RemoveProductMap_ActionStandardTest TestCase N3L-4560
                    If EventDetailInfo IsNot Nothing AndAlso EventDetailInfo.AuctionItemDefaults IsNot Nothing Then
                        Dim oListDictionary As New Collections.Specialized.ListDictionary()
                        oListDictionary.Add("MapCategoryCode", Me.MapCategoryCode.Code)
                        oListDictionary.Add("MapTypeCode", Me.MapTypeCode.Code)
                        Return EventDetailInfo.AuctionItemDefaults.FindObject(oListDictionary) Is Nothing
                    Else
                        Return MyBase.CanDelete()
                    End If
                End If


            End Get

        End Property

        ''' <summary>
        ''' Searches the container, which must be an IFundRaisingEventProductMaps, for maps with the
        ''' same category and type code strings. Only more than one match counts as a duplicate, so
        ''' a single match is not one. For example, category "A" and type "B" shared by two maps
        ''' gives "A and B Product Map combination already exists…".
        ''' </summary>
        Private Function DuplicateExists() As Boolean
            Dim bExists As Boolean = False
            Dim oListDictionary As New ListDictionary()
            oListDictionary.Add("MapCategoryCode", MapCategoryCodeString)
            oListDictionary.Add("MapTypeCode", MapTypeCodeString)
            Dim oBos() As IBusinessObject = CType(Me.Container, IFundRaisingEventProductMaps).FindAll(oListDictionary)
            ' Assert is used to accumulate 'error(s)' for this business object. 
            ' Error message should be meaningful to user.
            DuplicateProductMapIssue.Assert(oBos IsNot Nothing AndAlso oBos.Length > 1, Me, MapCategoryCodeString & " and " & MapTypeCodeString & " " & "Product Map combination already exists. Please choose different Product Map combination.")

            ' Return value is not necessary for validation but is used to be
            ' more efficient so that MapCategoryCodeString and MapTypeCodeString dupes
            ' are not checked unnecessarily.
            If oBos IsNot Nothing AndAlso oBos.Length > 1 Then
                ' Assert is called on every check, and this flag mirrors its condition so the
                ' setters can decide whether to roll back.
                bExists = True
            End If

            Return bExists
        End Function

    End Class
End Namespace
