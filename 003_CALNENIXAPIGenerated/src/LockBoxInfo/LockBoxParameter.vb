' Exposes a lockbox parameter record as typed properties over a field store kept by the
' BusinessObject base. Each getter passes a field name to Getter and converts the result with
' CStr, CBool, CInt, CLng, CDate or CType, and each setter passes the value to Setter under the
' same name. The receipt type, date format and currency codes also have string forms. These read
' the field through a two-argument Getter and write by looking the text up in the current code
' object's List. Audit and concurrency fields have no setters, and the shared PropertyDescriptors
' function returns the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.LockBoxInfo

Namespace LockBoxInfo
    ''' <summary>
    ''' The Description text labels the class for component-model tooling, and Serializable lets
    ''' formatters persist instances, together with the serialization constructor below.
    ''' </summary>
    <System.Serializable(), System.ComponentModel.Description("LockBox Parameter")> _
    Public Class LockBoxParameter
        Inherits BusinessObject : Implements ILockBoxParameter

#Region " Constructors "

        ''' <summary>
        ''' Has no body, so only the base parameterless constructor runs and no container, row or
        ''' schema is attached.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object joins the container without being bound to an
        ''' existing data row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing row, so property reads and writes go through that row's
        ''' fields.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' A formatter uses this signature when rebuilding a serialized instance whose base
        ''' implements ISerializable. All restoring is left to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Public Functions "

        ''' <summary>
        ''' Reports the collection type that holds these objects, so base code can create or check
        ''' the matching LockBoxParameters container.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(LockBoxParameters)
            End Get
        End Property

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' The field name string must match the name listed in PropertyDescriptors and the
        ''' underlying data column. Renaming one without the others breaks reads, writes or column
        ''' ordering.
        ''' </summary>
        Public Overridable Property OrganizationUnitId As String Implements ILockBoxParameter.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId As String Implements ILockBoxParameter.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' CBool turns Nothing into False, but it throws InvalidCastException on DBNull. Whether a
        ''' missing flag reads as False therefore depends on what Getter returns for an unset field.
        ''' </summary>
        Public Overridable Property AutoCreateBatchFlag As Boolean Implements ILockBoxParameter.AutoCreateBatchFlag
            Get
                Return CBool(Getter("AutoCreateBatchFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AutoCreateBatchFlag", Value)
            End Set
        End Property

        Public Overridable Property AutoPostBatchFlag As Boolean Implements ILockBoxParameter.AutoPostBatchFlag
            Get
                Return CBool(Getter("AutoPostBatchFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AutoPostBatchFlag", Value)
            End Set
        End Property

        Public Overridable Property AllowAdditionFlag As Boolean Implements ILockBoxParameter.AllowAdditionFlag
            Get
                Return CBool(Getter("AllowAdditionFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllowAdditionFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the code object itself. ReceiptTypeCodeString below is the text view of the same
        ''' field.
        ''' </summary>
        Public Overridable Property ReceiptTypeCode As ICode Implements ILockBoxParameter.ReceiptTypeCode
            Get
                Return CType(Getter("ReceiptTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ReceiptTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the typed property, this one is not Overridable. Its getter passes True as a
        ''' second argument to Getter, which yields the field's string form.
        ''' </summary>
        Public Property ReceiptTypeCodeString() As String Implements ILockBoxParameter.ReceiptTypeCodeString
            Get
                Return CStr(Getter("ReceiptTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' The lookup runs through the current ReceiptTypeCode's List, so the field must
                ' already hold a code object. If it is Nothing, this assignment throws
                ' NullReferenceException. The result is stored through the typed property, so any
                ' override of ReceiptTypeCode also applies.
                Me.ReceiptTypeCode = Me.ReceiptTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property DebitAccount As String Implements ILockBoxParameter.DebitAccount
            Get
                Return CStr(Getter("DebitAccount"))
            End Get
            Set(ByVal Value As String)
                Setter("DebitAccount", Value)
            End Set
        End Property

        Public Overridable Property PayOldOrderFlag As Boolean Implements ILockBoxParameter.PayOldOrderFlag
            Get
                Return CBool(Getter("PayOldOrderFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("PayOldOrderFlag", Value)
            End Set
        End Property

        Public Overridable Property UnappliedReceiptFlag As Boolean Implements ILockBoxParameter.UnappliedReceiptFlag
            Get
                Return CBool(Getter("UnappliedReceiptFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("UnappliedReceiptFlag", Value)
            End Set
        End Property

        Public Overridable Property PayAboveBalanceFlag As Boolean Implements ILockBoxParameter.PayAboveBalanceFlag
            Get
                Return CBool(Getter("PayAboveBalanceFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("PayAboveBalanceFlag", Value)
            End Set
        End Property

        Public Overridable Property InputFilePath As String Implements ILockBoxParameter.InputFilePath
            Get
                Return CStr(Getter("InputFilePath"))
            End Get
            Set(ByVal Value As String)
                Setter("InputFilePath", Value)
            End Set
        End Property

        ''' <summary>
        ''' CInt returns 0 when Getter yields Nothing, so an unset value reads as skipping zero
        ''' header lines.
        ''' </summary>
        Public Overridable Property HdrLinesToIgnore As Integer Implements ILockBoxParameter.HdrLinesToIgnore
            Get
                Return CInt(Getter("HdrLinesToIgnore"))
            End Get
            Set(ByVal Value As Integer)
                Setter("HdrLinesToIgnore", Value)
            End Set
        End Property

        Public Overridable Property CreatePostedReceiptFlag As Boolean Implements ILockBoxParameter.CreatePostedReceiptFlag
            Get
                Return CBool(Getter("CreatePostedReceiptFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CreatePostedReceiptFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Has no setter here, so the audit values AddedBy, AddedOn, ChangedBy and ChangedOn can
        ''' only be filled through the base's field store.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements ILockBoxParameter.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements ILockBoxParameter.AddedOn
            Get
                ' CDate of Nothing gives Date.MinValue, so a record without this field reads as
                ' the minimum date, not as an error.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements ILockBoxParameter.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements ILockBoxParameter.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only so callers cannot change the value the base uses for concurrency checks. CLng
        ''' widens whatever numeric value Getter returns.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements ILockBoxParameter.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Overridable Property DateFormatCode As ICode Implements ILockBoxParameter.DateFormatCode
            Get
                Return CType(Getter("DateFormatCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DateFormatCode", Value)
            End Set
        End Property

        Public Property DateFormatCodeString() As String Implements ILockBoxParameter.DateFormatCodeString
            Get
                Return CStr(Getter("DateFormatCode", True))
            End Get
            Set(ByVal Value As String)
                ' Follows the same pattern as ReceiptTypeCodeString, so DateFormatCode must
                ' already hold a code object before text is assigned.
                Me.DateFormatCode = Me.DateFormatCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property CurrencyCode As ICode Implements ILockBoxParameter.CurrencyCode
            Get
                Return CType(Getter("CurrencyCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CurrencyCode", Value)
            End Set
        End Property

        Public Property CurrencyCodeString() As String Implements ILockBoxParameter.CurrencyCodeString
            Get
                Return CStr(Getter("CurrencyCode", True))
            End Get
            Set(ByVal Value As String)
                ' The lookup uses the current CurrencyCode's List, so it needs the same
                ' non-Nothing starting value.
                Me.CurrencyCode = Me.CurrencyCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property AddDecimalToAmountsFlag As Boolean Implements ILockBoxParameter.AddDecimalToAmountsFlag
            Get
                Return CBool(Getter("AddDecimalToAmountsFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AddDecimalToAmountsFlag", Value)
            End Set
        End Property

#End Region

#Region " Public Shared Methods "

        ''' <summary>
        ''' Builds the descriptor set that data-bound views use. It filters to properties marked
        ''' bindable and then orders them by a fixed list of names.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' In VB the bound 20 is the highest index, so this array holds 21 names, one for each
            ' entry from index 0 to index 20. Adding a property means raising this bound and
            ' appending an entry.
            Dim _Matches(20) As String
            Dim _Result As System.ComponentModel.PropertyDescriptorCollection

            Dim _Atts(0) As Attribute
            _Matches(0) = "OrganizationUnitId"
            _Matches(1) = "OrganizationId"
            _Matches(2) = "AutoCreateBatchFlag"
            _Matches(3) = "AutoPostBatchFlag"
            _Matches(4) = "AllowAdditionFlag"
            _Matches(5) = "ReceiptTypeCode"
            _Matches(6) = "DebitAccount"
            _Matches(7) = "PayOldOrderFlag"
            _Matches(8) = "UnappliedReceiptFlag"
            _Matches(9) = "PayAboveBalanceFlag"
            _Matches(10) = "InputFilePath"
            _Matches(11) = "HdrLinesToIgnore"
            _Matches(12) = "CreatePostedReceiptFlag"
            _Matches(13) = "AddedBy"
            _Matches(14) = "AddedOn"
            _Matches(15) = "ChangedBy"
            _Matches(16) = "ChangedOn"
            _Matches(17) = "ConcurrencyId"
            ' The ordering lists the typed code fields such as DateFormatCode, not their String
            ' variants. Sort places any returned property missing from this list after the listed
            ' ones, in alphabetical order.
            _Matches(18) = "DateFormatCode"
            _Matches(19) = "CurrencyCode"
            _Matches(20) = "AddDecimalToAmountsFlag"
            ' Only properties carrying Bindable(True) pass the filter given to GetProperties.
            _Atts(0) = New System.ComponentModel.BindableAttribute(True)

            ' The descriptors come from the API type that App maps to ILockBoxParameter, not from
            ' this class directly.
            _Result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ILockBoxParameter)), _Atts)
            ' Sort returns a new collection. For example, OrganizationUnitId comes first and
            ' AddDecimalToAmountsFlag comes last among the listed names, whatever their
            ' alphabetical order.
            Return _Result.Sort(_Matches)
        End Function

#End Region

    End Class

End Namespace
