' Extends the generated customer salutation object so that the salutations in one container keep a
' single default. Setting the type code, or applying defaults, sets DefaultFlag to whether the
' type is FORMAL. The DefaultFlag setter clears the flag on sibling salutations when this one
' becomes default, and it ignores an attempt to clear the flag when no sibling is default. On
' validation, a changed Salutation is copied onto the parent customer's FormalSalutation or
' InformalSalutation, according to the type.
Option Strict On

Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace CustomerInfo
<Serializable()> _
Public Class CustomerSalutation
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerSalutation
#Region "CTOR"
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

#Region "Methods"
    Public Overrides Property SalutationTypeCode As ICode
        Get
            Return MyBase.SalutationTypeCode
        End Get
        Set(value As ICode)
            MyBase.SalutationTypeCode = value
            ' This goes through the DefaultFlag setter, so switching to INFORMAL drops the default
            ' only if another salutation already holds it.
            Me.DefaultFlag = StringsEqual(Me.SalutationTypeCodeString, "FORMAL")
        End Set
    End Property

    Public Overrides Property DefaultFlag() As Boolean
        Get
            Return MyBase.DefaultFlag
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the current value does nothing and raises no notification.
            If MyBase.DefaultFlag <> Value Then
                'mark this row as default only if other default does not exists
                If Value = False AndAlso IsOtherDefaultSalutationExist() = False Then
                    ' The clear is refused, so the stored flag stays True and only a change
                    ' notification for DefaultFlag is raised.
                    NotifyPropertyChanged("DefaultFlag")
                Else
                    ' The flag is stored before siblings are cleared, so each sibling's setter
                    ' finds this one as the other default and accepts being cleared.
                    MyBase.DefaultFlag = Value
                    If MyBase.DefaultFlag Then
                        SetDefaultFlagInOtherSalutations()
                    End If
                End If
            End If
        End Set
    End Property

    Public Overrides Sub Validate()
        MyBase.Validate()

        Dim CustomerObject As CALNENIX.API.CustomerInfo.ICustomer = Nothing

        If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.CustomerInfo.ICustomer Then
            CustomerObject = CType(Me.ParentObject, CALNENIX.API.CustomerInfo.ICustomer)

            ' Only an edited Salutation is copied, and only for the FORMAL or INFORMAL types; the
            ' customer field is written only when it differs.
            If Me.IsPropertyValueChanged("Salutation") Then
                'If Salutation Type is Formal, default formal salutation
                If StringsEqual(Me.SalutationTypeCodeString, "FORMAL") AndAlso Not StringsEqual(Me.Salutation, CustomerObject.FormalSalutation) Then
                    CustomerObject.FormalSalutation = Me.Salutation
                ElseIf StringsEqual(Me.SalutationTypeCodeString, "INFORMAL") AndAlso Not StringsEqual(Me.Salutation, CustomerObject.InformalSalutation) Then
                    'If Salutation Type is Informal, default informal salutation
                    CustomerObject.InformalSalutation = Me.Salutation
                End If
            End If

        End If
    End Sub

    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()
        ' A salutation starts as the default only when its type is FORMAL.
        Me.DefaultFlag = StringsEqual(Me.SalutationTypeCodeString, "FORMAL")
    End Sub

    ''' <summary>
    ''' Set Default Flag in Other Salutations
    ''' </summary>
    Private Sub SetDefaultFlagInOtherSalutations()
        Dim salutation As CALNENIX.API.CustomerInfo.ICustomerSalutation

        'set default flag
        If Not Container Is Nothing Then
            For Each salutation In Container
                ' This object is skipped, and siblings that are not already default are left
                ' untouched.
                If Not Me Is salutation AndAlso salutation.DefaultFlag Then
                    salutation.DefaultFlag = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Check if Other Default Salutation Exist
    ''' </summary>
    Private Function IsOtherDefaultSalutationExist() As Boolean
        ' With no container there is no sibling, so a lone default salutation cannot be cleared.
        If Not Container Is Nothing Then
            For Each salutation As CALNENIX.API.CustomerInfo.ICustomerSalutation In Container
                If Not Me Is salutation AndAlso salutation.DefaultFlag Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function
#End Region

End Class
End Namespace
