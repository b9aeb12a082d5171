' Holds one tax entry for an order: base and actual tax amounts, a percentage, a liability account
' and a tax code. Outside code cannot create it, since the only public-facing constructor is
' Friend and the parameterless one is private. The properties read and write their backing fields
' directly, with no validation.
Imports System.ComponentModel

Namespace OrderInfo
    ''' <summary>
    '''Details of Taxes associated with order
    ''' </summary>
    <Serializable, ComponentModel.ListBindable(True), CategoryAttribute("CALNENIX"), DescriptionAttribute("Discounts")>
    <Bindable(True)> Public Class OrderTax
#Region "Private Variables"
        Private _LiabilityAccount As String
        Private _BaseTaxAmount As Decimal
        Private _ActualTaxAmount As Decimal
        Private _TaxPct As Single
        ''' <summary>
        ''' Backing field for TaxCode; nothing limits which strings it may hold.
        ''' </summary>
        Private _TaxCodeSALESorVAT As String

#End Region


#Region "Constructor"
        ''' <summary>
        ''' Keeps outside code from creating an empty instance.
        ''' </summary>
        Private Sub New()
        End Sub

        Friend Sub New(pBaseTaxAmount As Decimal, pActualTaxAmount As Decimal, pTaxPercentage As Single, pLiabilityAccount As String, pTaxCodeSALESorVAT As String)
            ' If either string is Nothing, every field keeps its default: New(10D, 8D, 5.0F,
            ' Nothing, "VAT") gives BaseTaxAmount 0 and TaxCode Nothing.
            If (pLiabilityAccount Is Nothing OrElse pTaxCodeSALESorVAT Is Nothing) Then
                Exit Sub
            End If

            ' Values go through the properties, so a subclass that overrides TaxCode or
            ' LiabilityAccount has its setters run during construction.
            Me.BaseTaxAmount = pBaseTaxAmount
            Me.ActualTaxAmount = pActualTaxAmount
            Me.TaxPercentage = pTaxPercentage
            Me.LiabilityAccount = pLiabilityAccount
            Me.TaxCode = pTaxCodeSALESorVAT

        End Sub


#End Region

#Region "Public Properties"

        Public Overridable Property TaxCode As String
            Get
                Return _TaxCodeSALESorVAT
            End Get
            Set(value As String)
                _TaxCodeSALESorVAT = value
            End Set
        End Property

        Public Overridable Property LiabilityAccount As String
            Get
                Return _LiabilityAccount
            End Get
            Set(value As String)
                _LiabilityAccount = value
            End Set
        End Property

        Public Property BaseTaxAmount As Decimal
            Get
                Return _BaseTaxAmount
            End Get
            Set(value As Decimal)
                _BaseTaxAmount = value
            End Set
        End Property

        Public Property ActualTaxAmount As Decimal
            Get
                Return _ActualTaxAmount
            End Get
            Set(value As Decimal)
                _ActualTaxAmount = value
            End Set
        End Property

        Public Property TaxPercentage As Single
            Get
                Return _TaxPct
            End Get
            Set(value As Single)
                _TaxPct = value
            End Set
        End Property


#End Region


    End Class


End Namespace
