' Wraps one lockbox holding master record as a read-only view: nearly every property reads the
' value stored under its own name through the inherited Getter and casts it to the declared type,
' and PostedFlag is the only one written back, through Setter. IsCreatePostedReceipt and
' IsAllowAddition do not go through Getter; they return two assembly-visible fields that other
' code in the assembly must set. The five processing methods only throw NotImplementedException,
' so callers need an overriding type for validate, post and receipt work. PropertyDescriptors
' lists the bindable properties for data binding in a fixed column order.
Imports System
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.LockBoxInfo


Namespace LockBoxInfo

  <Serializable()> _
  <System.ComponentModel.Description("Lock Box Holding Master Info View")> _
  Public Class LockBoxHoldingMasterInfoView
    Inherits BusinessObject
    Implements ILockBoxHoldingMasterInfoView

    ''' <summary>
    ''' Plain fields, not values read through Getter, so they stay False until code in the same
    ''' assembly assigns them; their read-only properties below give outside callers no way to
    ''' change them.
    ''' </summary>
    Friend _IsCreatePostedReceipt As Boolean
    Friend _IsAllowAddition As Boolean

#Region " Constructors "

    ''' <summary>
    ''' Calls the base parameterless constructor implicitly; no container, row or schema is attached
    ''' here.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object starts with a container but no row data.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Ties the view to an existing DataRow, which is where the Getter keys below are expected to
      ' find their values.
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      ' Builds the object from a schema alone, with no container or row.
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Has the signature .NET runtime serialization calls to rebuild an ISerializable object, and
      ' hands all restore work to the base class.
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Names the list type that holds these views, so code working from the object can find its
        ' collection type.
        Return GetType(LockBoxHoldingMasterInfoViewList)
      End Get
    End Property

#Region " Status (JSob) "

    Public Overridable ReadOnly Property Status() As String Implements ILockBoxHoldingMasterInfoView.Status
      Get
        ' The key string must match the stored name exactly; a misspelt key here would not be
        ' caught by the compiler.
        Return DirectCast(Getter("Status"), String)
      End Get
    End Property
#End Region

#Region " Error Count (JSob) "

    Public Overridable ReadOnly Property ErrorCount() As Long Implements ILockBoxHoldingMasterInfoView.ErrorCount
      Get
        ' DirectCast does no conversion, so the stored value must be boxed exactly as Long; a
        ' boxed Integer or Decimal under this key throws InvalidCastException instead of widening.
        Return DirectCast(Getter("ErrorCount"), Long)
      End Get
    End Property
#End Region

#Region " Error Amount (JSob) "

    Public Overridable ReadOnly Property ErrorAmount() As Decimal Implements ILockBoxHoldingMasterInfoView.ErrorAmount
      Get
        ' Same exact-type rule as the counts: the value under this key must already be a boxed
        ' Decimal, not a Double or Long.
        Return DirectCast(Getter("ErrorAmount"), Decimal)
      End Get
    End Property
#End Region

#Region " Posted Count (JSob) "

    Public Overridable ReadOnly Property PostedCount() As Long Implements ILockBoxHoldingMasterInfoView.PostedCount
      Get
        Return DirectCast(Getter("PostedCount"), Long)
      End Get
    End Property
#End Region

#Region " Posted Amount (JSob) "

    Public Overridable ReadOnly Property PostedAmount() As Decimal Implements ILockBoxHoldingMasterInfoView.PostedAmount
      Get
        Return DirectCast(Getter("PostedAmount"), Decimal)
      End Get
    End Property
#End Region

#Region " Unposted Count (JSob) "

    Public Overridable ReadOnly Property UnpostedCount() As Long Implements ILockBoxHoldingMasterInfoView.UnpostedCount
      Get
        Return DirectCast(Getter("UnpostedCount"), Long)
      End Get
    End Property
#End Region

#Region " Unposted Amount (JSob) "

    Public Overridable ReadOnly Property UnpostedAmount() As Decimal Implements ILockBoxHoldingMasterInfoView.UnpostedAmount
      Get
        Return DirectCast(Getter("UnpostedAmount"), Decimal)
      End Get
    End Property
#End Region

#Region " Validated Count (JSob) "

    Public Overridable ReadOnly Property ValidatedCount() As Long Implements ILockBoxHoldingMasterInfoView.ValidatedCount
      Get
        Return DirectCast(Getter("ValidatedCount"), Long)
      End Get
    End Property
#End Region

#Region " Validated Amount (JSob) "

    Public Overridable ReadOnly Property ValidatedAmount() As Decimal Implements ILockBoxHoldingMasterInfoView.ValidatedAmount
      Get
        Return DirectCast(Getter("ValidatedAmount"), Decimal)
      End Get
    End Property
#End Region

#Region " Organization Id (JSob) "

    Public Overridable ReadOnly Property OrganizationId() As String Implements ILockBoxHoldingMasterInfoView.OrganizationId
      Get
        ' Holds an identifier as text, unlike FileId, which must be stored as a Long.
        Return DirectCast(Getter("OrganizationId"), String)
      End Get
    End Property
#End Region

#Region " Organization Unit Id (JSob) "

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements ILockBoxHoldingMasterInfoView.OrganizationUnitId
      Get
        Return DirectCast(Getter("OrganizationUnitId"), String)
      End Get
    End Property
#End Region

#Region " Batch (JSob) "

    Public Overridable ReadOnly Property Batch() As String Implements ILockBoxHoldingMasterInfoView.Batch
      Get
        Return DirectCast(Getter("Batch"), String)
      End Get
    End Property
#End Region

#Region " File Id (JSob) "

    Public Overridable ReadOnly Property FileId() As Long Implements ILockBoxHoldingMasterInfoView.FileId
      Get
        ' Must be stored as a Long; this key is also used as a parameter name by several
        ' processing methods below, but those methods take the value as an argument instead of
        ' reading this property.
        Return DirectCast(Getter("FileId"), Long)
      End Get
    End Property
#End Region

#Region " File Name (JSob) "

    Public Overridable ReadOnly Property FileName() As String Implements ILockBoxHoldingMasterInfoView.FileName
      Get
        Return DirectCast(Getter("FileName"), String)
      End Get
    End Property
#End Region

#Region " Calculated Count (JSob) "

    Public Overridable ReadOnly Property CalculatedCount() As Long Implements ILockBoxHoldingMasterInfoView.CalculatedCount
      Get
        Return DirectCast(Getter("CalculatedCount"), Long)
      End Get
    End Property
#End Region

#Region " Base Calculated Amount (JSob) "

    Public Overridable ReadOnly Property BaseCalculatedAmount() As Decimal Implements ILockBoxHoldingMasterInfoView.BaseCalculatedAmount
      Get
        ' Base and actual calculated amounts are read under separate keys; nothing here computes
        ' one from the other or from CalculatedCount.
        Return DirectCast(Getter("BaseCalculatedAmount"), Decimal)
      End Get
    End Property
#End Region

#Region " Actual Calculated Amount (JSob) "

    Public Overridable ReadOnly Property ActualCalculatedAmount() As Decimal Implements ILockBoxHoldingMasterInfoView.ActualCalculatedAmount
      Get
        Return DirectCast(Getter("ActualCalculatedAmount"), Decimal)
      End Get
    End Property
#End Region

#Region " Posted Flag (JSob) "

    Public Overridable Property PostedFlag() As Boolean Implements ILockBoxHoldingMasterInfoView.PostedFlag
      Get
        Return DirectCast(Getter("PostedFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        ' The only setter in the class; every other stored value is exposed read-only, so changes
        ' to them must go through other objects.
        Setter("PostedFlag", Value)
      End Set
    End Property
#End Region

#Region " Added By (JSob) "

    Public Overridable ReadOnly Property AddedBy() As String Implements ILockBoxHoldingMasterInfoView.AddedBy
      Get
        Return DirectCast(Getter("AddedBy"), String)
      End Get
    End Property
#End Region

#Region " Added On (JSob) "

    Public Overridable ReadOnly Property AddedOn() As Date Implements ILockBoxHoldingMasterInfoView.AddedOn
      Get
        ' Must be stored as a boxed Date; a date held as text under this key fails the DirectCast.
        Return DirectCast(Getter("AddedOn"), Date)
      End Get
    End Property
#End Region

#Region " Changed By (JSob) "

    Public Overridable ReadOnly Property ChangedBy() As String Implements ILockBoxHoldingMasterInfoView.ChangedBy
      Get
        Return DirectCast(Getter("ChangedBy"), String)
      End Get
    End Property
#End Region

#Region " Changed On (JSob) "

    Public Overridable ReadOnly Property ChangedOn() As Date Implements ILockBoxHoldingMasterInfoView.ChangedOn
      Get
        Return DirectCast(Getter("ChangedOn"), Date)
      End Get
    End Property
#End Region

#Region " Concurrency Id (JSob) "

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ILockBoxHoldingMasterInfoView.ConcurrencyId
      Get
        ' Read-only here, so this view only reports the concurrency value and never changes it.
        Return DirectCast(Getter("ConcurrencyId"), Long)
      End Get
    End Property
#End Region

#Region " Donation Parent Product (JSob) "

    Public Overridable ReadOnly Property DonationParentProduct() As String Implements ILockBoxHoldingMasterInfoView.DonationParentProduct
      Get
        Return DirectCast(Getter("DonationParentProduct"), String)
      End Get
    End Property
#End Region

#Region " Donation Product Code (JSob) "

    Public Overridable ReadOnly Property DonationProductCode() As String Implements ILockBoxHoldingMasterInfoView.DonationProductCode
      Get
        Return DirectCast(Getter("DonationProductCode"), String)
      End Get
    End Property
#End Region

#Region " Donation Rate Code (JSob) "

    Public Overridable ReadOnly Property DonationRateCode() As ICode Implements ILockBoxHoldingMasterInfoView.DonationRateCode
      Get
        ' Returns the value as an ICode object; the String companion below reads the same key in
        ' another form.
        Return DirectCast(Getter("DonationRateCode"), ICode)
      End Get
    End Property
    ''' <summary>
    ''' Not Overridable and not part of the interface, so it is reached only through this class
    ''' type; it passes True as a second argument for the same key and casts the result to String,
    ''' so that Getter overload must return a String here.
    ''' </summary>
    Public ReadOnly Property DonationRateCodeString() As String
      Get
        Return DirectCast(Getter("DonationRateCode", True), String)
      End Get
    End Property
#End Region

#Region " Donation Rate Structure (JSob) "

    Public Overridable ReadOnly Property DonationRateStructure() As ICode Implements ILockBoxHoldingMasterInfoView.DonationRateStructure
      Get
        Return DirectCast(Getter("DonationRateStructure"), ICode)
      End Get
    End Property
    Public ReadOnly Property DonationRateStructureString() As String
      Get
        ' Same pattern as DonationRateCodeString: same key, second argument True, result cast to
        ' String.
        Return DirectCast(Getter("DonationRateStructure", True), String)
      End Get
    End Property
#End Region

#Region " Batch Info (JSob) "

    Public Overridable ReadOnly Property BatchInfo() As IARBatch Implements ILockBoxHoldingMasterInfoView.BatchInfo
      Get
        ' Returns a related object through the same Getter path, cast to the batch interface
        ' rather than a scalar.
        Return DirectCast(Getter("BatchInfo"), IARBatch)
      End Get
    End Property
#End Region

#Region " Details (JSob) "

    Public Overridable ReadOnly Property Details() As ILockBoxHoldingDetails Implements ILockBoxHoldingMasterInfoView.Details
      Get
        ' The cast requires the stored object to implement ILockBoxHoldingDetails; any other type
        ' throws InvalidCastException.
        Return DirectCast(Getter("Details"), ILockBoxHoldingDetails)
      End Get
    End Property
#End Region

#Region " Batch Date (JSob) "

    Public Overridable ReadOnly Property BatchDate() As Date Implements ILockBoxHoldingMasterInfoView.BatchDate
      Get
        Return DirectCast(Getter("BatchDate"), Date)
      End Get
    End Property
#End Region

#Region " Post Date (JSob) "

    Public Overridable ReadOnly Property PostDate() As Date Implements ILockBoxHoldingMasterInfoView.PostDate
      Get
        Return DirectCast(Getter("PostDate"), Date)
      End Get
    End Property
#End Region

#Region " Parameter Info (JSob) "

    Public Overridable ReadOnly Property ParameterInfo() As ILockBoxParameter Implements ILockBoxHoldingMasterInfoView.ParameterInfo
      Get
        Return DirectCast(Getter("ParameterInfo"), ILockBoxParameter)
      End Get
    End Property
#End Region

#Region " IsCreatePostedReceipt (Abstraction)"

    Public Overridable ReadOnly Property IsCreatePostedReceipt() As Boolean Implements ILockBoxHoldingMasterInfoView.IsCreatePostedReceipt
      Get
        ' Returns the field directly, so the value is whatever assembly code last assigned, and
        ' False if nothing did.
        Return _IsCreatePostedReceipt
      End Get
    End Property

#End Region

#Region " IsAllowAddition (Abstraction)"

    Public Overridable ReadOnly Property IsAllowAddition() As Boolean Implements ILockBoxHoldingMasterInfoView.IsAllowAddition
      Get
        ' Like IsCreatePostedReceipt, backed by a Friend field instead of a Getter key.
        Return _IsAllowAddition
      End Get
    End Property

#End Region

#Region " LckHoldingMasterInfo (JSob) "

    Public Overridable ReadOnly Property LckHoldingMasterInfo() As ILockBoxHoldingMaster Implements ILockBoxHoldingMasterInfoView.LckHoldingMasterInfo
      Get
        ' Exposes the related holding master object, cast to ILockBoxHoldingMaster.
        Return DirectCast(Getter("LckHoldingMasterInfo"), ILockBoxHoldingMaster)
      End Get
    End Property
#End Region

#Region " PostedBatchFlag (JSob) "

    Public Overridable ReadOnly Property PostedBatchFlag() As Boolean Implements ILockBoxHoldingMasterInfoView.PostedBatchFlag
      Get
        ' Read-only and stored under its own key, separate from the writable PostedFlag; setting
        ' PostedFlag does not change this value.
        Return DirectCast(Getter("PostedBatchFlag"), Boolean)
      End Get
    End Property
#End Region


#End Region 'Properties


#Region " Middle Tier Method Stubs - Implemented in BO "
    ''' <summary>
    ''' Satisfies the interface but always throws, so a working version must come from a type that
    ''' overrides this Overridable method.
    ''' </summary>
    Public Overridable Function ValidateTransactions(ByVal OrgId As String, _
                                                     ByVal OrgUnitId As String, _
                                                     ByVal FileId As Long, _
                                                     ByVal Batch As String, _
                                                     ByVal BankSeq As Long) As Boolean _
                                              Implements ILockBoxHoldingMasterInfoView.ValidateTransactions
      Throw New System.NotImplementedException(" ValidateTransactions is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Same parameter shape as ValidateTransactions, with the file identifier named FieldId here;
    ''' it also throws on every call.
    ''' </summary>
    Public Overridable Function PostTransactions(ByVal OrgId As String, _
                                                 ByVal OrgUnitId As String, _
                                                 ByVal FieldId As Long, _
                                                 ByVal Batch As String, _
                                                 ByVal BankSeq As Long) As Boolean _
                                          Implements ILockBoxHoldingMasterInfoView.PostTransactions
      Throw New System.NotImplementedException(" PostTransactions is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Takes no arguments, so an overriding version must work from the object's own state; here it
    ''' always throws.
    ''' </summary>
    Public Overridable Function PostBatch() As Boolean _
                                        Implements ILockBoxHoldingMasterInfoView.PostBatch
      Throw New System.NotImplementedException(" PostBatch is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Same five-argument shape as the other batch methods and the same unconditional throw.
    ''' </summary>
    Public Overridable Function CreateUnappliedReceipt(ByVal OrgId As String, _
                                                       ByVal OrgUnitId As String, _
                                                       ByVal FileId As Long, _
                                                       ByVal Batch As String, _
                                                       ByVal BankSeq As Long) As Boolean _
                                                Implements ILockBoxHoldingMasterInfoView.CreateUnappliedReceipt
      Throw New System.NotImplementedException(" CreateUnappliedReceipt is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Second PostTransactions overload, taking an ObjectKey instead of the five-part argument
    ''' list; it also only throws.
    ''' </summary>
    Public Overridable Function PostTransactions(ByVal CheckedKeys As CALNENIX.API.Core.ObjectKey) As Boolean Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView.PostTransactions
      Throw New System.NotImplementedException(" PostTransactions is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Shared, so binding code can get the column list without an instance; it asks the type cache
    ''' for the bindable properties of the type mapped to the interface and orders them by the fixed
    ''' key list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Filter As System.Attribute()
        ' VB array bounds are inclusive, so SortKeys(29) holds 30 names, indexes 0 through 29;
        ' adding a bindable property to the fixed order means raising this bound and adding a
        ' slot.
        Dim SortKeys(29) As String
        Dim result As System.ComponentModel.PropertyDescriptorCollection
        ' The filter holds one attribute; its single slot is filled just before the lookup.
        Filter = New System.Attribute(0) {}
        ' The key order sets the column order: Status first, then the error, posted, unposted and
        ' validated count and amount pairs, then identity, audit, donation and date fields.
        SortKeys(0) = "Status"
        SortKeys(1) = "ErrorCount"
        SortKeys(2) = "ErrorAmount"
        SortKeys(3) = "PostedCount"
        SortKeys(4) = "PostedAmount"
        SortKeys(5) = "UnpostedCount"
        SortKeys(6) = "UnpostedAmount"
        SortKeys(7) = "ValidatedCount"
        SortKeys(8) = "ValidatedAmount"
        SortKeys(9) = "OrganizationId"
        SortKeys(10) = "OrganizationUnitId"
        SortKeys(11) = "Batch"
        SortKeys(12) = "FileId"
        SortKeys(13) = "FileName"
        SortKeys(14) = "CalculatedCount"
        SortKeys(15) = "BaseCalculatedAmount"
        SortKeys(16) = "ActualCalculatedAmount"
        SortKeys(17) = "PostedFlag"
        SortKeys(18) = "AddedBy"
        SortKeys(19) = "AddedOn"
        SortKeys(20) = "ChangedBy"
        SortKeys(21) = "ChangedOn"
        SortKeys(22) = "ConcurrencyId"
        SortKeys(23) = "DonationParentProduct"
        SortKeys(24) = "DonationProductCode"
        SortKeys(25) = "DonationRateCode"
        SortKeys(26) = "DonationRateStructure"
        SortKeys(27) = "BatchDate"
        SortKeys(28) = "PostDate"
        SortKeys(29) = "PostedBatchFlag"
        ' Only properties marked Bindable(True) pass the filter, so a property without that
        ' attribute is left out of the result even if its name is in SortKeys.
        Filter(0) = New System.ComponentModel.BindableAttribute(True)
        ' The concrete type comes from the interface through App, so the descriptors follow
        ' whatever type App maps ILockBoxHoldingMasterInfoView to rather than this class directly.
        result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ILockBoxHoldingMasterInfoView)), Filter)
        ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
        ' first in SortKeys order, then any other bindable ones in the default order; for example,
        ' a bindable BatchInfo would come after PostedBatchFlag.
        Return result.Sort(SortKeys)
    End Function
#End Region

  End Class

End Namespace
