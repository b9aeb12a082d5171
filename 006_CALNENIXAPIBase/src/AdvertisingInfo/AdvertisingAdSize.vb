' Extends the generated ad-size record with product-assignment rules and a delete guard. Setting
' the all-products flag clears the print and web flags and locks them. The lock is reapplied after
' a fill and after a new row is built, so the editable state always follows the stored flag.
' Validate raises a user-rules issue when no product flag is set. CanDelete refuses deletion while
' products are attached or an order advertising detail row still uses this size code.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.Core
Imports CALNENIX.API.Generated.AdvertisingInfo
Imports Milerel.DataServices.Common

Namespace AdvertisingInfo

<Serializable()> Public Class AdvertisingAdSize
    Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingAdSize
#Region "Serialization support"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Property Overrides"

    Public Overrides Property EnableForAllProductsFlag() As Boolean
        Get
            ''If EnableForAllProducts is checked then EnableForPrintProductFlag and EnableForWebProductFlag set to false
            Return MyBase.EnableForAllProductsFlag
        End Get
        Set(ByVal value As Boolean)
            ' The base value is stored first because SetReadonlyFields reads
            ' MyBase.EnableForAllProductsFlag. Setting False only unlocks the print and web flags
            ' and leaves their values unchanged.
            MyBase.EnableForAllProductsFlag = value
            If value Then
                Me.EnableForPrintProductFlag = False
                Me.EnableForWebProductFlag = False
            End If

            SetReadonlyFields()
        End Set
    End Property

    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            Dim blnCanDelete As Boolean

            blnCanDelete = MyBase.CanDelete

            If blnCanDelete Then
                ' The detail check runs only when the base class already allows deletion, so the
                ' database lookup in IsDetailsExist is skipped otherwise.
                blnCanDelete = Not Me.IsDetailsExist()
            End If

            Return blnCanDelete
        End Get
    End Property

#End Region

#Region "Methods"
    Public Overrides Sub Validate()
        MyBase.Validate()
        ValidateUserRules()
    End Sub

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' Loaded rows need their lock state set from the stored flag, because the property setter
        ' does not run during a fill.
        SetReadonlyFields()
    End Sub

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        SetReadonlyFields()
    End Sub

#End Region

#Region "Private Methods"

    Private Sub SetReadonlyFields()
        ' Both flags are locked exactly when the all-products flag is set: True locks them, and
        ' False makes them editable again.
        Me.ReadOnly("EnableForPrintProductFlag") = MyBase.EnableForAllProductsFlag
        Me.ReadOnly("EnableForWebProductFlag") = MyBase.EnableForAllProductsFlag
    End Sub

    Private Sub ValidateUserRules()
        Dim blnNoProductAssigned As Boolean
        If Not Me.EnableForAllProductsFlag AndAlso Not Me.EnableForPrintProductFlag AndAlso Not Me.EnableForWebProductFlag Then
            ''You must assign at least one product to the acces record. 
            blnNoProductAssigned = True
        End If
        ' The issue is asserted when the flag is True, which means all three product flags are
        ' False.
        ValidateUserRulesIssue.Assert(blnNoProductAssigned, Me, "User Rules")
    End Sub

    Private Function IsDetailsExist() As Boolean
        Dim blnIsDetailExists As Boolean = False
        ' Attached products count as details without any query. Only when Products is empty is
        ' ORDER_ADV_DETAIL checked for a row whose AD_SIZE_CODE matches this record, scoped to the
        ' current organization and unit.
        If Me.Products.Count <= 0 Then
            If Not AdvertisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "ORDER_ADV_DETAIL", "AD_SIZE_CODE", AdSizeCode, False) Then
                blnIsDetailExists = False
            Else
                blnIsDetailExists = True
            End If
        Else
            blnIsDetailExists = True
        End If

        Return blnIsDetailExists
    End Function

#End Region
End Class
End Namespace
