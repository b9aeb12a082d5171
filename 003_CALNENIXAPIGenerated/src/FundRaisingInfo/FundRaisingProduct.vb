' Exposes one fundraising product record as a strongly typed business object whose properties read
' and write named fields through the inherited Getter and Setter, so the class keeps no state of
' its own. Each code field has two properties: a typed one that returns an ICode, and a paired
' ...String one that reads the same field through a two-argument Getter and writes by looking the
' text up in the current code's list, then assigning the result through the typed property. Audit
' values, the concurrency value and the two related product objects are read-only. The shared
' PropertyDescriptors supplies the bindable properties in a fixed order for data-bound callers.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
'---------------------------------------------------------------------------------------------
<Serializable(), _
Description("Fundraising Product")> _
Public Class FundRaisingProduct
    Inherits BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct

    ''' <summary>
    ''' Parameterless constructor; setup is left entirely to the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a containing collection with no data row; passing Nothing for the row
    ''' is the only difference from the two-argument overload.
    ''' </summary>
    Public Sub New( _
            ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Used when the object is created for an existing DataRow held by a collection; both arguments
    ''' go unchanged to the base constructor.
    ''' </summary>
    Public Sub New( _
            ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
            ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row.
    ''' </summary>
    Public Sub New( _
            ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: hands the stored SerializationInfo and context to the base
    ''' unchanged.
    ''' </summary>
    Public Sub New( _
            ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names FundRaisingProducts as the collection type for this object; only the Type is
            ' returned, and no container instance is created here.
            Return GetType(FundRaisingProducts)
        End Get
    End Property

    '-----------------------------------------------------------------------------------------
    Public Overridable Property ProductId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.ProductId
        Get
            ' CLng converts the stored value, so a Nothing result reads as 0, while a value that
            ' cannot be converted, such as DBNull, raises InvalidCastException.
            Return CLng(Getter("ProductId"))
        End Get
        Set(ByVal Value As Long)
            ' The write uses the same field name the getter reads, so the two strings must stay in
            ' step.
            Setter("ProductId", Value)
        End Set
    End Property

    Public Overridable Property MatchingGiftProductId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.MatchingGiftProductId
        Get
            ' Same conversion rules as ProductId: a Nothing value reads as 0.
            Return CLng(Getter("MatchingGiftProductId"))
        End Get
        Set(ByVal Value As Long)
            Setter("MatchingGiftProductId", Value)
        End Set
    End Property

    Public Overridable Property AllowRecurringGiftFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.AllowRecurringGiftFlag
        Get
            ' CBool turns a Nothing value into False, so an unset flag reads as not allowing
            ' recurring gifts.
            Return CBool(Getter("AllowRecurringGiftFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("AllowRecurringGiftFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields have no setter, so this class gives callers no way to change them; CStr
    ''' returns Nothing for a Nothing value, not an empty string.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.AddedOn
        Get
            ' CDate of Nothing yields the default Date value rather than raising an error.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.ConcurrencyId
        Get
            ' Read-only like the audit fields; the value is whatever Getter returns for the field,
            ' converted with CLng.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.ProductInfo
        Get
            ' DirectCast passes Nothing through, but it throws InvalidCastException if the stored
            ' object does not implement IProduct.
            Return DirectCast(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    Public Overridable ReadOnly Property MatchingGiftProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.MatchingGiftProductInfo
        Get
            ' Same cast rules as ProductInfo; there is no setter, so only MatchingGiftProductId is
            ' writable for this relation.
            Return DirectCast(Getter("MatchingGiftProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    Public Overridable Property DefaultSoftCreditAckStandardLetterId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.DefaultSoftCreditAckStandardLetterId
        Get
            ' The cast fails on any stored value that is not an ICode.
            Return DirectCast(Getter("DefaultSoftCreditAckStandardLetterId"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("DefaultSoftCreditAckStandardLetterId", Value)
        End Set
    End Property

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1308:NormalizeStringsToUppercase")>
    Public Property DefaultSoftCreditAckStandardLetterIdString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.DefaultSoftCreditAckStandardLetterIdString
        Get
            ' Reads the same field as DefaultSoftCreditAckStandardLetterId, but through the Getter
            ' overload that takes True as a second argument, then converts the result with CStr.
            Return CStr(Getter("DefaultSoftCreditAckStandardLetterId", True))
        End Get
        Set(ByVal Value As String)
            ' Needs a current code object: its List is searched for Value, and the entry's
            ' ToCodeObject result is assigned through the typed property, which reaches Setter. If
            ' the current code is Nothing, the member access raises NullReferenceException before
            ' anything is written.
            Me.DefaultSoftCreditAckStandardLetterId = Me.DefaultSoftCreditAckStandardLetterId.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property DefaultHardCreditAckStandardLetterId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.DefaultHardCreditAckStandardLetterId
        Get
            Return DirectCast(Getter("DefaultHardCreditAckStandardLetterId"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("DefaultHardCreditAckStandardLetterId", Value)
        End Set
    End Property

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1308:NormalizeStringsToUppercase")>
    Public Property DefaultHardCreditAckStandardLetterIdString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.DefaultHardCreditAckStandardLetterIdString
        Get
            ' Same read pattern as the soft-credit string property, applied to the hard-credit
            ' letter field.
            Return CStr(Getter("DefaultHardCreditAckStandardLetterId", True))
        End Get
        Set(ByVal Value As String)
            ' As with the soft-credit setter, the current hard-credit code must not be Nothing,
            ' because its List performs the lookup.
            Me.DefaultHardCreditAckStandardLetterId = Me.DefaultHardCreditAckStandardLetterId.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property DefaultSalutationCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.DefaultSalutationCode
        Get
            Return DirectCast(Getter("DefaultSalutationCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("DefaultSalutationCode", Value)
        End Set
    End Property

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1308:NormalizeStringsToUppercase")>
    Public Property DefaultSalutationCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.DefaultSalutationCodeString
        Get
            ' Reads the salutation field through the two-argument Getter and returns it as text.
            Return CStr(Getter("DefaultSalutationCode", True))
        End Get
        Set(ByVal Value As String)
            ' Looks Value up in the current salutation code's list and writes the match back
            ' through DefaultSalutationCode.
            Me.DefaultSalutationCode = Me.DefaultSalutationCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property DefaultAckLetterSignorCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.DefaultAckLetterSignorCode
        Get
            Return DirectCast(Getter("DefaultAckLetterSignorCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("DefaultAckLetterSignorCode", Value)
        End Set
    End Property

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1308:NormalizeStringsToUppercase")>
    Public Property DefaultAckLetterSignorCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.DefaultAckLetterSignorCodeString
        Get
            Return CStr(Getter("DefaultAckLetterSignorCode", True))
        End Get
        Set(ByVal Value As String)
            ' The lookup goes through the current signor code, so the field must already hold a
            ' code before text can be assigned.
            Me.DefaultAckLetterSignorCode = Me.DefaultAckLetterSignorCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property TributeDonationContactAcknowledgementLetterId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.TributeDonationContactAcknowledgementLetterId
        Get
            Return DirectCast(Getter("TributeDonationContactAcknowledgementLetterId"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("TributeDonationContactAcknowledgementLetterId", Value)
        End Set
    End Property

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1308:NormalizeStringsToUppercase")>
    Public Property TributeDonationContactAcknowledgementLetterIdString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProduct.TributeDonationContactAcknowledgementLetterIdString
        Get
            Return CStr(Getter("TributeDonationContactAcknowledgementLetterId", True))
        End Get
        Set(ByVal Value As String)
            ' Same lookup-and-assign pattern; the typed
            ' TributeDonationContactAcknowledgementLetterId property performs the actual write.
            Me.TributeDonationContactAcknowledgementLetterId = Me.TributeDonationContactAcknowledgementLetterId.List(Value).ToCodeObject()
        End Set
    End Property

    '-----------------------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Only properties that carry Bindable(True) pass this attribute filter.
        Dim attrArray() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
        ' Properties come from the type the facade maps to IFundRaisingProduct rather than from
        ' GetType(FundRaisingProduct). Sort places the listed names first, in the given order; any
        ' returned property not named here, such as a ...String or ...Info one, is not placed by
        ' this list.
        Return CALNENIX.API.Core.ApplicationFacade.TypeCache.GetProperties(CALNENIX.API.Core.ApplicationFacade.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProduct)), attrArray).Sort( _
            New String() {"ProductId", _
                          "MatchingGiftProductId", _
                          "AllowRecurringGiftFlag", _
                          "AddedBy", _
                          "AddedOn", _
                          "ChangedBy", _
                          "ChangedOn", _
                          "ConcurrencyId", _
                          "DefaultSoftCreditAckStandardLetterId", _
                          "DefaultHardCreditAckStandardLetterId", _
                          "DefaultSalutationCode", _
                          "DefaultAckLetterSignorCode", _
                          "TributeDonationContactAcknowledgementLetterId"})
    End Function

End Class
End Namespace
