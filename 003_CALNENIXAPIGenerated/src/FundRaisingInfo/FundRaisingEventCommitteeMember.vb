' Exposes one fund-raising event committee member as a business object whose stored values live
' behind the inherited Getter and Setter, keyed by column-name strings. Typed properties cast what
' Getter returns, and the writable ones hand new values to Setter under the same key. The
' String-suffixed properties read a code through Getter with True. They write by resolving text
' through the code list of the code currently held. Some values come from Friend fields instead,
' which other code in the assembly must fill before reading. PropertyDescriptors returns the
' bindable properties of the type mapped to the interface, in a fixed leading order.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo

Namespace FundRaisingInfo
''' <summary>
''' The standard deserialization constructor below works together with Serializable so a formatter
''' can rebuild this object.
''' </summary>
<Serializable()> _
<Description("Fund Raising Event Committee Member")> _
Public Class FundRaisingEventCommitteeMember 
    Inherits BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember
    
    Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Forwards the owning collection to the base unchanged; nothing else is set here.
    ''' </summary>
    Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    
    ''' <summary>
    ''' Forwards an existing DataRow with its collection, so property reads go to values the base
    ''' holds for that row.
    ''' </summary>
    Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    
    Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor; all restoring of state is left to the base.
    ''' </summary>
    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
        ' Names the collection class this object belongs in, as the base's overridable
        ' ContainerType.
        Return GetType(FundRaisingEventCommitteeMembers)
        End Get
    End Property
    
    Public Overridable Property FundRaisingEventCommitteeMemberId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.FundRaisingEventCommitteeMemberId
        Get
            ' CType turns a Nothing result into 0, and a value not convertible to Long raises
            ' InvalidCastException.
            Return CType(Getter("FundRaisingEventCommitteeMemberId"),Long)
        End Get
        Set (ByVal Value As Long)
            ' The key string must match the getter's key and the PropertyDescriptors entry
            ' exactly, or the value goes to a different slot.
            Setter("FundRaisingEventCommitteeMemberId", Value)
        End Set
    End Property
    
    Public Overridable Property FundRaisingEventCommitteeId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.FundRaisingEventCommitteeId
        Get
            Return CType(Getter("FundRaisingEventCommitteeId"),Long)
        End Get
        Set (ByVal Value As Long)
            Setter("FundRaisingEventCommitteeId", Value)
        End Set
    End Property
    
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.MasterCustomerId
        Get
            ' CType leaves a Nothing result as Nothing here, unlike the numeric properties, which
            ' yield 0.
            Return CType(Getter("MasterCustomerId"),String)
        End Get
        Set (ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property
    
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"),Integer)
        End Get
        Set (ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property
    
    Public Overridable Property PositionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.PositionCode
        Get
            Return CType(Getter("PositionCode"),CALNENIX.API.Core.ICode)
        End Get
        Set (ByVal Value As CALNENIX.API.Core.ICode)
            Setter("PositionCode", Value)
        End Set
    End Property
    
    Public Property PositionCodeString() As String
        Get
            Return CType(Getter("PositionCode",true),String)
        End Get
        Set (ByVal Value As String)
            ' Looks the text up in the list attached to the current PositionCode and assigns the
            ' result through the property. If PositionCode is Nothing, the member access raises
            ' NullReferenceException, so a code object must already be present.
            PositionCode = PositionCode.List(Value).ToCodeObject
        End Set
    End Property
    
    Public Overridable Property ParticipationStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.ParticipationStatusCode
        Get
            Return CType(Getter("ParticipationStatusCode"),CALNENIX.API.Core.ICode)
        End Get
        Set (ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ParticipationStatusCode", Value)
        End Set
    End Property
    
    Public Property ParticipationStatusCodeString() As String
        Get
            ' Same key as ParticipationStatusCode, but the True overload is cast to String for
            ' text binding.
            Return CType(Getter("ParticipationStatusCode",true),String)
        End Get
        Set (ByVal Value As String)
            ' Needs a non-Nothing ParticipationStatusCode, since its List resolves the text; the
            ' assignment then goes through the typed setter and Setter.
            ParticipationStatusCode = ParticipationStatusCode.List(Value).ToCodeObject
        End Set
    End Property
    
    Public Overridable Property ParticipationStatusDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.ParticipationStatusDate
        Get
            Return CType(Getter("ParticipationStatusDate"),Date)
        End Get
        Set (ByVal Value As Date)
            Setter("ParticipationStatusDate", Value)
        End Set
    End Property
    
    Public Overridable ReadOnly Property ParticipationStatusCodeList() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.ParticipationStatusCodeList
        Get
            ' Comes from a Friend field, not Getter, so it stays Nothing until assembly code
            ' assigns it.
            Return _ParticipationStatusCodeList
        End Get
    End Property
    
    Friend _ParticipationStatusCodeList as CALNENIX.API.Core.ICodeList
    
    ''' <summary>
    ''' Audit values have no setter here; only code that writes through Setter or the base can
    ''' change them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.AddedBy
        Get
            Return CType(Getter("AddedBy"),String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.AddedOn
        Get
            Return CType(Getter("AddedOn"),Date)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.ChangedBy
        Get
            Return CType(Getter("ChangedBy"),String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.ChangedOn
        Get
            Return CType(Getter("ChangedOn"),Date)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.ConcurrencyId
        Get
            ' Read-only, so callers cannot alter the value the base keeps for concurrency.
            Return CType(Getter("ConcurrencyId"),Long)
        End Get
    End Property
    
    Public Overridable ReadOnly Property EventTasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasks Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.EventTasks
        Get
            ' The task collection is fetched through Getter like a column and cast to the tasks
            ' interface.
            Return CType(Getter("EventTasks"),CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasks)
        End Get
    End Property
    
    Public Overridable ReadOnly Property MemberStatusCode() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.MemberStatusCode
        Get
            Return _MemberStatusCode
        End Get
    End Property
    
    ''' <summary>
    ''' Starts as an empty string, so MemberStatusCode never returns Nothing unless assembly code
    ''' assigns Nothing.
    ''' </summary>
    Friend _MemberStatusCode As String = String.Empty
    
    Public Overridable ReadOnly Property MemberCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.MemberCustomer
        Get
            Return CType(Getter("MemberCustomer"),CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property
    
    Public Overridable ReadOnly Property MemberName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.MemberName
        Get
            Return _MemberName
        End Get
    End Property
    
    ''' <summary>
    ''' Held outside Getter, so this value is not among the sixteen names PropertyDescriptors orders
    ''' first.
    ''' </summary>
    Friend _MemberName As String = String.Empty
    
    Public Overridable ReadOnly Property NumOfMembers() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.NumOfMembers
        Get
            Return _NumOfMembers
        End Get
    End Property
    
    ''' <summary>
    ''' Defaults to 0 until assembly code sets it.
    ''' </summary>
    Friend _NumOfMembers As Long
    
    Public Overridable ReadOnly Property IsMemberExists() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.IsMemberExists
        Get
            Return _IsMemberExists
        End Get
    End Property
    
    ''' <summary>
    ''' Defaults to False until assembly code sets it.
    ''' </summary>
    Friend _IsMemberExists As Boolean
    
    Public Overridable Property MemberAddressId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.MemberAddressId
        Get
            Return CType(Getter("MemberAddressId"),Long)
        End Get
        Set (ByVal Value As Long)
            Setter("MemberAddressId", Value)
        End Set
    End Property
    
    Public Overridable Property MemberAddressTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.MemberAddressTypeCode
        Get
            Return CType(Getter("MemberAddressTypeCode"),CALNENIX.API.Core.ICode)
        End Get
        Set (ByVal Value As CALNENIX.API.Core.ICode)
            Setter("MemberAddressTypeCode", Value)
        End Set
    End Property
    
    Public Property MemberAddressTypeCodeString() As String
        Get
            ' Same dual reading as the other code strings: True selects a value cast to String.
            Return CType(Getter("MemberAddressTypeCode",true),String)
        End Get
        Set (ByVal Value As String)
            ' Requires MemberAddressTypeCode to be non-Nothing, because its list does the lookup.
            MemberAddressTypeCode = MemberAddressTypeCode.List(Value).ToCodeObject
        End Set
    End Property
    
    Public Overridable ReadOnly Property MemberAddress() As CALNENIX.API.CustomerInfo.ICustomerAddress Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.MemberAddress
        Get
            Return CType(Getter("MemberAddress"),CALNENIX.API.CustomerInfo.ICustomerAddress)
        End Get
    End Property
    
    Public Overridable Property CalculatedLabelName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.CalculatedLabelName
        Get
            Return CType(Getter("CalculatedLabelName"),String)
        End Get
        Set (ByVal Value As String)
            Setter("CalculatedLabelName", Value)
        End Set
    End Property
    
    Public Overridable Property PositionSubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember.PositionSubCode
        Get
            Return CType(Getter("PositionSubCode"),CALNENIX.API.Core.ICode)
        End Get
        Set (ByVal Value As CALNENIX.API.Core.ICode)
            Setter("PositionSubCode", Value)
        End Set
    End Property
    
    Public Property PositionSubCodeString() As String
        Get
            Return CType(Getter("PositionSubCode",true),String)
        End Get
        Set (ByVal Value As String)
            ' PositionSubCode has its own list, so the lookup goes through that list and not
            ' PositionCode's.
            PositionSubCode = PositionSubCode.List(Value).ToCodeObject
        End Set
    End Property
    
    ''' <summary>
    ''' Builds a descriptor collection for data binding, ordered by the names below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Bound 15 gives sixteen slots, 0 through 15. Adding a name means raising the bound, or
        ' the new assignment throws IndexOutOfRangeException.
        Dim signature(15) as String
        Dim attributes() as Attribute
        Dim collection as PropertyDescriptorCollection
        
        signature(0) = "FundRaisingEventCommitteeMemberId"
        signature(1) = "FundRaisingEventCommitteeId"
        signature(2) = "MasterCustomerId"
        signature(3) = "SubCustomerId"
        signature(4) = "PositionCode"
        signature(5) = "ParticipationStatusCode"
        signature(6) = "ParticipationStatusDate"
        signature(7) = "AddedBy"
        signature(8) = "AddedOn"
        signature(9) = "ChangedBy"
        signature(10) = "ChangedOn"
        signature(11) = "ConcurrencyId"
        signature(12) = "MemberAddressId"
        signature(13) = "MemberAddressTypeCode"
        signature(14) = "CalculatedLabelName"
        signature(15) = "PositionSubCode"
        ' One-element array holding the single filter passed to GetProperties.
        ReDim attributes(0)
        ' Bindable(True) limits the result to properties marked bindable.
        attributes(0) = New BindableAttribute(true)
        ' Resolves the type through App's mapping for the interface rather than GetType of this
        ' class. The descriptors then describe whatever type that mapping returns.
        collection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMember)), attributes)
        ' PropertyDescriptorCollection.Sort places the named properties first in array order and
        ' sorts the rest by the default sort. For example, MemberAddressTypeCode at index 13 comes
        ' before CalculatedLabelName at 14, even though alphabetical order would reverse them.
        Return collection.Sort(signature)
    End Function
    
End Class
End Namespace
