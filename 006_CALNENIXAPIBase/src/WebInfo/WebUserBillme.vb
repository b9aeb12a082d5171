' A WebUserBillme business object whose AllowBillmeFlag follows the bill-me override code. Setting
' BillmeOverrideCode recomputes the flag from the cached APP/BILLME_OVERRIDE application codes.
' The flag's read-only settings are lifted during the recompute and restored afterwards.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo

Namespace WebInfo
<Serializable()> _
Public Class WebUserBillme
    Inherits CALNENIX.API.Generated.WebInfo.WebUserBillme

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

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

    ''' <summary>
    ''' The setter stores the code first, so UpdateAllowBillmeFlag reads the new value.
    ''' </summary>
    Public Overrides Property BillmeOverrideCode As ICode
        Get
            Return MyBase.BillmeOverrideCode
        End Get
        Set(value As ICode)
            MyBase.BillmeOverrideCode = value
            UpdateAllowBillmeFlag()
        End Set
    End Property


    ''' <summary>
    ''' Saves the three read-only settings of AllowBillmeFlag and clears them so the assignment is
    ''' allowed. The Finally block restores them even if the recompute throws.
    ''' </summary>
    Public Overrides Sub UpdateAllowBillmeFlag()

        Dim oldReadOnly, oldInsertReadOnly, oldUpdateReadOnly As Boolean
        oldReadOnly = Me.ReadOnly("AllowBillmeFlag")
        oldInsertReadOnly = Schema("AllowBillmeFlag").IsReadOnly.OnInsert
        oldUpdateReadOnly = Schema("AllowBillmeFlag").IsReadOnly.OnUpdate

        Try
            Schema("AllowBillmeFlag").IsReadOnly.OnInsert = False
            Schema("AllowBillmeFlag").IsReadOnly.OnUpdate = False
            Me.ReadOnly("AllowBillmeFlag") = False
            Dim codes As IApplicationCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("APP", "BILLME_OVERRIDE")
            ' The flag ends True when any code is active, auto-populated and "ALWAYS" while the
            ' current override is also "ALWAYS"; a non-matching code sets it False. An empty code
            ' list leaves the flag unchanged.
            For Each code As IApplicationCode In codes
                If Not code Is Nothing Then
                    If code.ActiveFlag AndAlso code.AutoPopulateFlag AndAlso code.Code.ToString().ToUpper() = "ALWAYS" AndAlso BillmeOverrideCode.ToString().ToUpper() = "ALWAYS" Then
                        AllowBillmeFlag = True
                        Exit For
                    Else
                        'default to false 
                        AllowBillmeFlag = False
                    End If
                End If
            Next
        Finally
            Schema("AllowBillmeFlag").IsReadOnly.OnInsert = oldInsertReadOnly
            Schema("AllowBillmeFlag").IsReadOnly.OnUpdate = oldUpdateReadOnly
            Me.ReadOnly("AllowBillmeFlag") = oldReadOnly
        End Try
    End Sub
End Class
End Namespace
