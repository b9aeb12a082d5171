' Holds a product's rate codes and finds, adds and guards them. The GetRate overloads take a rate
' structure and rate code, or fall back to the organization's default structure and the item
' flagged as default or web default, then find the matching item through FindObject using a shared
' key dictionary. AddRateCode builds new entries from explicit values or configured defaults.
' InsertItem and RemoveItem apply the one-price-only rule, subsystem scoping and membership unit
' defaults, and refuse to remove rates that are in use. After each save, code cache entries for
' seven related types are cleared.
Imports CALNENIX.API.Base.Common
Imports System.Collections
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Rules
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
<Serializable()>
Public Class ProductRateCodes
  Inherits CALNENIX.API.Generated.ProductInfo.ProductRateCodes

#Region " Class Data "

  ''' <summary>
  ''' Chooses the flag DefaultRateCode searches on: DefaultRateWebFlag when True, DefaultRateFlag
  ''' otherwise; it is set by the GetRate overloads that take IsWebDefault.
  ''' </summary>
  Private _IsWebDefault As Boolean
  ''' <summary>
  ''' Rate structure that DefaultRateCode searches in; it must be assigned before DefaultRateCode is
  ''' read, and DefaultRateCode fills it from the organization default when it is empty.
  ''' </summary>
  Private _RateStructure As String
  ''' <summary>
  ''' Reusable criteria for FindObject, cleared and refilled before each search; DefaultRateCode
  ''' sets it to Nothing after use, so every user recreates it when it is missing.
  ''' </summary>
  Private _FindKeys As Specialized.ListDictionary

#End Region

#Region " Constructors "

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

    MyBase.New(info, context)

  End Sub

  Public Sub New()
    MyBase.New()

  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)

  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

    MyBase.New(Name, ParentObject)

    ' Only this parent-owned constructor scopes the code properties to a subsystem, because it is
    ' the one that receives a parent to read the subsystem from.
    SetSubSystemForRateCode()

  End Sub

#End Region

#Region " Get Rate, Get Rate with specified parameters "

  Public Overrides Function GetRate(Optional ByVal IsWebDefault As Boolean = False) As IProductRateCode

    ' Both fields must be set before DefaultRateCode is evaluated as an argument below, because
    ' that property reads them. VB evaluates arguments left to right, so DefaultRateCode is also
    ' done with _FindKeys before the two-string overload clears and refills it.
    _IsWebDefault = IsWebDefault
    _RateStructure = Me.DefaultRateStructure
    Return GetRate(_RateStructure, DefaultRateCode)

  End Function

  Public Overrides Function GetRate(ByVal RateStructure As String, Optional ByVal IsWebDefault As Boolean = False) As IProductRateCode

    _IsWebDefault = IsWebDefault
    _RateStructure = RateStructure
    ' Two String arguments bind to the RateStructure/RateCode overload rather than this one, so
    ' this call is not recursive.
    Return GetRate(RateStructure, DefaultRateCode)

  End Function

  Public Overrides Function GetRate(ByVal RateStructure As String, ByVal RateCode As String) As IProductRateCode

    If Me.Count = 0 Then Return Nothing

    ' In VB a Nothing string equals "", so Nothing arguments also return Nothing here without any
    ' search.
    If RateStructure = "" OrElse RateCode = "" Then Return Nothing

    If _FindKeys Is Nothing Then _FindKeys = New Specialized.ListDictionary
    _FindKeys.Clear()
    _FindKeys.Add("RateStructure", RateStructure)
    _FindKeys.Add("RateCode", RateCode)

    ' When FindObject returns no item for both keys, the method returns Nothing.
    Dim oRate As IProductRateCode = DirectCast(Me.FindObject(_FindKeys), IProductRateCode)
    If oRate IsNot Nothing Then
      Return oRate
    End If

    Return Nothing

  End Function

  Public Overrides Function GetRateWithRIAuditType(ByVal RateStructure As String) As IProductRateCode

    ' Matches on the audit type code "RI" within the structure instead of on a rate code;
    ' String.IsNullOrEmpty treats Nothing and "" the same way.
    If Me.Count = 0 OrElse String.IsNullOrEmpty(RateStructure) Then Return Nothing

    If _FindKeys Is Nothing Then _FindKeys = New Specialized.ListDictionary
    _FindKeys.Clear()
    _FindKeys.Add("RateStructure", RateStructure)
    _FindKeys.Add("AuditTypeCodeString", "RI")

    Dim oRate As IProductRateCode = DirectCast(Me.FindObject(_FindKeys), IProductRateCode)
    If oRate IsNot Nothing Then
      Return oRate
    End If

    Return Nothing


  End Function


  ''' <summary>
  ''' Returns the code string of the item in _RateStructure that carries the default flag. Example:
  ''' with _IsWebDefault False and an item in structure S that has DefaultRateFlag True and code C,
  ''' the result is C. If there is no such item or no default structure, the result is an empty
  ''' string, which GetRate then treats as not found.
  ''' </summary>
  Private ReadOnly Property DefaultRateCode() As String
    Get
      If _RateStructure = "" Then
        _RateStructure = Me.DefaultRateStructure
        If _RateStructure = "" Then Return String.Empty
      End If

      If _FindKeys Is Nothing Then _FindKeys = New Specialized.ListDictionary
      _FindKeys.Clear()
      _FindKeys.Add("RateStructure", _RateStructure)
      If _IsWebDefault Then
        _FindKeys.Add("DefaultRateWebFlag", True)
      Else
        _FindKeys.Add("DefaultRateFlag", True)
      End If

      Dim oRate As IProductRateCode = DirectCast(Me.FindObject(_FindKeys), IProductRateCode)
      _FindKeys = Nothing
      If oRate IsNot Nothing Then
        Return oRate.RateCodeString
      End If

      Return String.Empty
    End Get
  End Property

  Private ReadOnly Property DefaultRateStructure() As String
    Get
      ' The organization unit's default rate structure is read from the application data cache,
      ' keyed by this collection's business context.
      Dim ditem As API.ProductInfo.IRateStructure = CachedApplicationData.ApplicationDataCache.DefaultRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)

      Return ditem.RateStructure

    End Get
  End Property

#End Region

#Region " Get default time units  "
  Public Overrides Function GetDefaultUnits(ByVal oRateCode As IProductRateCode) As Long
    Dim oAppCode As IApplicationCode
    ' 12 is returned whenever the RATE application code for this subsystem and rate code is
    ' missing, or its Option1 is blank or not a whole number; an Option1 of "24" returns 24.
    Dim defaultValue As Long = 12
    oAppCode = CachedApplicationData.ApplicationDataCache.ApplicationCode(oRateCode.Subsystem, "RATE", oRateCode.RateCode.Code)
    If oAppCode IsNot Nothing Then
      If Not (String.IsNullOrEmpty(oAppCode.Option1)) Then
        If (Long.TryParse(oAppCode.Option1, defaultValue)) Then
          Return defaultValue
        End If
      End If
    End If
    ' Long.TryParse writes 0 to defaultValue when parsing fails, so the fallback must be assigned
    ' again here; without this line an Option1 such as "abc" would return 0.
    defaultValue = 12
    Return defaultValue
  End Function
#End Region

#Region " SetSubSystemForRateCode "

  Private Sub SetSubSystemForRateCode()

    If Not TypeOf Me.ParentObject Is IProduct Then Exit Sub

    ' Setting the Subsystem parameter on both code properties makes their code lists resolve
    ' within the parent product's subsystem.
    CType(Me.Schema.Item("RateCode"), CodePropertyInfo).Parameters("Subsystem").Value = DirectCast(Me.ParentObject, IProduct).SubsystemString
    CType(Me.Schema.Item("RenewAsRateCode"), CodePropertyInfo).Parameters("Subsystem").Value = DirectCast(Me.ParentObject, IProduct).SubsystemString

  End Sub

#End Region

#Region " SetPropertiesToReadOnly "

  Public Overrides Sub SetPropertiesToReadOnly()

    For Each oPropertyInfo As IValuePropertyInfo In Me.Schema.ValueProperties
      oPropertyInfo.IsReadOnly.OnInsert = True
      oPropertyInfo.IsReadOnly.OnUpdate = True
    Next

  End Sub

#End Region

#Region " AddRateCode "

  Public Overrides Function AddRateCode(RateStructure As String, RateCode As String) As IProductRateCode
    Dim flag As Boolean
    If Not TypeOf Me.ParentObject Is IProduct Then Return Nothing
    If RateStructure.Length = 0 OrElse RateCode.Length = 0 Then Return Nothing
    Dim oProduct As IProduct = DirectCast(Me.ParentObject, IProduct)
    Dim oRate As IProductRateCode = AddNew()
    If (oRate IsNot Nothing) Then
      With oRate
        ' The subsystem is set before the rate code is assigned, so RateCode.List looks the code
        ' up within the product's subsystem.
        .RateCode.Parameters("Subsystem").Value = oProduct.SubsystemString
        .RateStructure = .RateStructure.List(RateStructure).ToCodeObject
        .RateCode = .RateCode.List(RateCode).ToCodeObject
        ' An empty structure or code string after the assignments counts as a failed lookup. The
        ' new item is then removed, if RemoveItem's in-use check allows it.
        If .RateStructureString.Length = 0 OrElse .RateCodeString.Length = 0 Then
          flag = True
          Remove(oRate)
          Return Nothing
        End If
      End With
    End If
    Return oRate
  End Function

  Public Overrides Function AddRateCode() As IProductRateCode

    If Not TypeOf Me.ParentObject Is IProduct Then Return Nothing

    Dim oProduct As IProduct = DirectCast(Me.ParentObject, IProduct)

    Dim rateStructureFromConfiguration As String = DefaultRateStructure
    Dim rateCodeFromConfiguration As String

    ' Example: a configured default S1 with product defaults [S2/C2, S1/C1] adds S1/C1. With only
    ' [S2/C2] the add falls back to S2/C2. With no product defaults nothing is added and the
    ' method returns Nothing.
    If oProduct.SubsystemRateDefaults.Count > 0 Then
      Dim rateStructureDefaultRate As IRateStructureDefaultRate = DirectCast(oProduct.SubsystemRateDefaults.FindObject("RateStructure", rateStructureFromConfiguration), IRateStructureDefaultRate)

      If rateStructureDefaultRate Is Nothing Then
        ' resetting the rateStructure, since the one from the configuration is not found in the subsystemRateDefaults of the Product.
        rateStructureFromConfiguration = oProduct.SubsystemRateDefaults.Item(0).RateStructureString
        rateCodeFromConfiguration = oProduct.SubsystemRateDefaults.Item(0).DefaultRateCodeString

      Else
        rateCodeFromConfiguration = rateStructureDefaultRate.DefaultRateCodeString

      End If

      Dim oRate As IProductRateCode = AddRateCode(rateStructureFromConfiguration, rateCodeFromConfiguration)


      Return oRate

    End If

    Return Nothing

  End Function

#End Region

#Region " Insert/Remove Item "

  Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As IBusinessObject)

    ' The base insert runs first, so Me.Count already includes the new item in the checks below.
    MyBase.InsertItem(index, item)

    If item.IsNewObjectFlag Then

      Dim oRateCode As CALNENIX.API.ProductInfo.IProductRateCode = DirectCast(item, CALNENIX.API.ProductInfo.IProductRateCode)

      If TypeOf Me.ParentObject Is IProduct Then

        'if there is already a rate code present in the collection and the product is "oneprice only" no need to add a new rate code.
        Dim oProduct As IProduct = DirectCast(Me.ParentObject, IProduct)
        If oProduct.OnePriceOnlyFlag AndAlso Me.Count > 1 Then
          'remove the last added item since only one rate code is allowed.
          Me.RemoveAt(index)
          Exit Sub

        End If
        oRateCode.RateCode.Parameters("Subsystem").Value = DirectCast(Me.ParentObject, IProduct).SubsystemString

      End If

      ' Membership products that have a member group get their unit count from GetDefaultUnits and
      ' their grace units from the group's default grace months.
      If oRateCode.Product IsNot Nothing AndAlso _
         oRateCode.Product.MemberGroup IsNot Nothing AndAlso _
         oRateCode.Product.IsMBRProduct Then
        oRateCode.NumberOfUnits = GetDefaultUnits(oRateCode)
        oRateCode.GraceUnits = oRateCode.Product.MemberGroup.DefaultGraceMonths
      End If

    End If

  End Sub

  Protected Overrides Sub RemoveItem(ByVal index As Integer)

    Dim oRateCode As IProductRateCode = Me.Item(index)

    'this prevents removal of a rate from the collection, if an order exists for this rate
    If (oRateCode.IsOrderExistsForRate = False) AndAlso (Not oRateCode.IsCancellationFeeExists) Then
      ' When the rate is in use the call returns without removing anything and without an error,
      ' so callers such as AddRateCode and InsertItem cannot assume the item is gone.
      MyBase.RemoveItem(index)
    End If


  End Sub


#End Region

  ''' <summary>
  ''' Each of the seven types is cleared with a match key made of "^", the type's full name, and
  ''' "*".
  ''' </summary>
  Private Sub ClearRelatedCacheObjects()

    'OrderDetailRateStructure
    Dim matchKey As String = String.Format("^{0}*", GetType(OrderDetailRateStructure).FullName)
    App.CodeCache.Clear(matchKey)

    'MemberProductRateStructureList
    matchKey = String.Format("^{0}*", GetType(MemberProductRateStructureList).FullName)
    App.CodeCache.Clear(matchKey)

    'OrderRateCode
    matchKey = String.Format("^{0}*", GetType(OrderRateCode).FullName)
    App.CodeCache.Clear(matchKey)

    'PricingRateStructure
    matchKey = String.Format("^{0}*", GetType(PricingRateStructure).FullName)
    App.CodeCache.Clear(matchKey)

    'RateStructureList
    matchKey = String.Format("^{0}*", GetType(RateStructureList).FullName)
    App.CodeCache.Clear(matchKey)

    'ProductRateStructure
    matchKey = String.Format("^{0}*", GetType(ProductRateStructure).FullName)
    App.CodeCache.Clear(matchKey)

    'ProductRateCode
    matchKey = String.Format("^{0}*", GetType(ProductRateCode).FullName)
    App.CodeCache.Clear(matchKey)


  End Sub

  ''' <summary>
  ''' Runs after every save, whether it succeeded or not, so cached rate data is cleared even when
  ''' SaveSuccessful is False.
  ''' </summary>
  Private Sub ProductRateCodes_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave
    ClearRelatedCacheObjects()
  End Sub

End Class
End Namespace
