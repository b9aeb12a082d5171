Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo

Namespace AccountingInfo

<Global.System.Serializable(), Global.System.ComponentModel.Description("AR Interface Map Master")> Public Class ARInterfaceMapMaster
     Inherits BusinessObject
    Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster

    ''' <summary>
    ''' Unlike the other properties, this value lives only in this field and never goes through
    ''' Getter or Setter, so it is not in the property list below. It starts empty rather than
    ''' Nothing.
    ''' </summary>
    Friend _ValidSetup As String = String.Empty

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Nothing stands in for the row, so the base class decides how a record without a row is
        ' set up.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This signature is the one deserialization calls. It hands info and context to the base class
    ''' to restore the record.
    ''' </summary>
    Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' The base class uses this type when it builds the collection that holds this record.
            ' It must stay in step with ARInterfaceMapMasters.
            Return GetType(ARInterfaceMapMasters)
        End Get
    End Property

    ''' <summary>
    ''' Organization Id
    ''' <para>This property maintains the getter and setter for the OrganizationId property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [OrganizationId]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(value As String)
            Setter("OrganizationId", value)
        End Set
    End Property

    ''' <summary>
    ''' Organization Unit Id
    ''' <para>This property maintains the getter and setter for the OrganizationUnitId property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [OrganizationUnitId]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(value As String)
            Setter("OrganizationUnitId", value)
        End Set
    End Property

    ''' <summary>
    ''' Setup Name
    ''' <para>This property maintains the getter and setter for the SetupName property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [SetupName]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.SetupName
        Get
            Return Getter("SetupName")
        End Get
        Set(value As String)
            Setter("SetupName", value)
        End Set
    End Property

    ''' <summary>
    ''' Interface Type Code
    ''' <para>This property maintains the getter and setter for the InterfaceTypeCode property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [InterfaceTypeCode]() As ICode Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.InterfaceTypeCode
        Get
            Return Getter("InterfaceTypeCode")
        End Get
        Set(value As ICode)
            Setter("InterfaceTypeCode", value)
        End Set
    End Property


    Public Property [InterfaceTypeCodeString]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.InterfaceTypeCodeString
        Get
            ' The second argument asks Getter for the string form of the code, so reading and
            ' writing here use text while the row keeps the code field.
            Return Getter("InterfaceTypeCode", _
            True)
        End Get
        Set(value As String)
            ' The lookup goes through the current InterfaceTypeCode, so this setter needs that
            ' getter to return a code object. A value not found in its list goes through List and
            ' ToCodeObject like any other value.
            InterfaceTypeCode = InterfaceTypeCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' File Format Code
    ''' <para>This property maintains the getter and setter for the FileFormatCode property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [FileFormatCode]() As ICode Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.FileFormatCode
        Get
            Return Getter("FileFormatCode")
        End Get
        Set(value As ICode)
            Setter("FileFormatCode", value)
        End Set
    End Property


    Public Property [FileFormatCodeString]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.FileFormatCodeString
        Get
            Return Getter("FileFormatCode", _
            True)
        End Get
        Set(value As String)
            ' The lookup uses the list of the current FileFormatCode, so that getter must return a
            ' code object before a string can be assigned.
            FileFormatCode = FileFormatCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Delimiter Code
    ''' <para>This property maintains the getter and setter for the DelimiterCode property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [DelimiterCode]() As ICode Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.DelimiterCode
        Get
            Return Getter("DelimiterCode")
        End Get
        Set(value As ICode)
            Setter("DelimiterCode", value)
        End Set
    End Property


    Public Property [DelimiterCodeString]() As String
        Get
            Return Getter("DelimiterCode", _
            True)
        End Get
        Set(value As String)
            ' The lookup uses the list of the current DelimiterCode, so that getter must return a
            ' code object first.
            DelimiterCode = DelimiterCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Enclose By Code
    ''' <para>This property maintains the getter and setter for the EncloseByCode property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [EncloseByCode]() As ICode Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.EncloseByCode
        Get
            Return Getter("EncloseByCode")
        End Get
        Set(value As ICode)
            Setter("EncloseByCode", value)
        End Set
    End Property


    Public Property [EncloseByCodeString]() As String
        Get
            Return Getter("EncloseByCode", _
            True)
        End Get
        Set(value As String)
            ' The lookup uses the list of the current EncloseByCode, so that getter must return a
            ' code object first.
            EncloseByCode = EncloseByCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Master Detail File Code
    ''' <para>This property maintains the getter and setter for the MasterDetailFileCode property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [MasterDetailFileCode]() As ICode Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.MasterDetailFileCode
        Get
            Return Getter("MasterDetailFileCode")
        End Get
        Set(value As ICode)
            Setter("MasterDetailFileCode", value)
        End Set
    End Property


    Public Property [MasterDetailFileCodeString]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.MasterDetailFileCodeString
        Get
            Return Getter("MasterDetailFileCode", _
            True)
        End Get
        Set(value As String)
            ' The lookup uses the list of the current MasterDetailFileCode, so that getter must
            ' return a code object first.
            MasterDetailFileCode = MasterDetailFileCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Valid Flag
    ''' <para>This property maintains the getter and setter for the ValidFlag property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [ValidFlag]() As Boolean Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.ValidFlag
        Get
            Return Getter("ValidFlag")
        End Get
        Set(value As Boolean)
            Setter("ValidFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' Added By
    ''' <para>This property maintains the getter for the AddedBy property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.AddedBy
        Get
            ' The audit properties from here through ConcurrencyId have no setter, so this class
            ' can only read them from the stored data.
            Return Getter("AddedBy")
        End Get
    End Property

    ''' <summary>
    ''' Added On
    ''' <para>This property maintains the getter for the AddedOn property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable ReadOnly Property [AddedOn]() As Date Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    ''' <summary>
    ''' Changed By
    ''' <para>This property maintains the getter for the ChangedBy property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    ''' <summary>
    ''' Changed On
    ''' <para>This property maintains the getter for the ChangedOn property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable ReadOnly Property [ChangedOn]() As Date Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' Concurrency Id
    ''' <para>This property maintains the getter for the ConcurrencyId property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

    ''' <summary>
    '''  APVoucher CrDr Flag
    ''' <para>This property maintains the getter and setter for the APVoucherCrDrFlag property in the ARInterfaceMapMaster class</para>
    ''' </summary>
    Public Overridable Property [APVoucherCrDrFlag]() As Boolean Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.APVoucherCrDrFlag
        Get
            Return Getter("APVoucherCrDrFlag")
        End Get
        Set(value As Boolean)
            Setter("APVoucherCrDrFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' Details
    ''' </summary>
    Public Overridable ReadOnly Property [Details]() As CALNENIX.API.AccountingInfo.IARInterfaceMapDetails Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.Details
        Get
            ' Details is read-only. It is not in the property list, so it does not appear among
            ' the sorted descriptors.
            Return Getter("Details")
        End Get
    End Property

    ''' <summary>
    ''' Setup Code
    ''' </summary>
    Public Overridable Property [SetupCode]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.SetupCode
        Get
            Return Getter("SetupCode")
        End Get
        Set(value As String)
            Setter("SetupCode", value)
        End Set
    End Property

    ''' <summary>
    ''' Valid Setup To Be Span 'Valid Setup' Around The Word 'Setup'
    ''' </summary>
    Public Overridable Property [ValidSetup]() As String Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.ValidSetup
        Get
            Return _ValidSetup
        End Get
        Set(value As String)
            ' Any string, including Nothing, is stored as given. The getter then returns it
            ' without a default.
            _ValidSetup = value
        End Set
    End Property

    ''' <summary>
    '''  CrDr Display Code
    ''' </summary>
    Public Overridable Property [CrDrDisplayCode]() As ICode Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.CrDrDisplayCode
        Get
            Return Getter("CrDrDisplayCode")
        End Get
        Set(value As ICode)
            Setter("CrDrDisplayCode", value)
        End Set
    End Property

    Public Property [CrDrDisplayCodeString]() As String
        Get
            Return Getter("CrDrDisplayCode", _
            True)
        End Get
        Set(value As String)
            ' The lookup uses the list of the current CrDrDisplayCode, so that getter must return
            ' a code object first.
            CrDrDisplayCode = CrDrDisplayCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  Split Export to File If Below Conditions are met
    ''' A-> exceeds Journal Lines count limit
    ''' OR 
    ''' B-> exceeds Journal total API Lines debit or Credit limit
    ''' OR 
    ''' C- > exceeds Journal record count limit
    ''' </summary>
    Public Overridable Property [SplitExportFileFlag]() As Boolean Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMaster.SplitExportFileFlag
        Get
            Return Getter("SplitExportFileFlag")
        End Get
        Set(value As Boolean)
            Setter("SplitExportFileFlag", value)
        End Set
    End Property
    ''' <summary>
    ''' Validates A Setup
    ''' </summary>
    Public Overridable Function ValidateSetup(Optional AddValidationIssue As Boolean = True) As Boolean _
        Implements IARInterfaceMapMaster.ValidateSetup

        ' This always throws, so validation only runs when a derived class overrides this method.
        ' Callers that reach this version get an exception rather than False.
        Throw New NotImplementedException(" ValidateSetup is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim pdc As PropertyDescriptorCollection
        Dim at(0) As Attribute
        ' The upper bound 17 gives 18 slots, one per name below. Adding a name means raising this
        ' bound, or the new assignment throws IndexOutOfRangeException.
        Dim pList(17) As String

        pList(0) = "OrganizationId"
        pList(1) = "OrganizationUnitId"
        pList(2) = "SetupName"
        pList(3) = "InterfaceTypeCode"
        pList(4) = "FileFormatCode"
        pList(5) = "DelimiterCode"
        pList(6) = "EncloseByCode"
        pList(7) = "MasterDetailFileCode"
        pList(8) = "ValidFlag"
        pList(9) = "AddedBy"
        pList(10) = "AddedOn"
        pList(11) = "ChangedBy"
        pList(12) = "ChangedOn"
        pList(13) = "ConcurrencyId"
        pList(14) = "APVoucherCrDrFlag"
        pList(15) = "SetupCode"
        pList(16) = "CrDrDisplayCode"
        pList(17) = "SplitExportFileFlag"


        at(0) = New BindableAttribute(True)
        ' Only properties marked Bindable(True) on the API type for the interface come back.
        ' ValidSetup, Details and the string code properties are not in the list below.
        pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapMaster)), at)
        ' Names in pList come first, in array order, and set the grid order. Any other bindable
        ' property follows in the collection's default order, usually alphabetical.
        Return pdc.Sort(pList)

    End Function

End Class
End Namespace
