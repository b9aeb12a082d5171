Option Explicit On

Imports System.Linq
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations.ProductInfo

Namespace ProductInfo
  ''' <summary>
  ''' Collection of shipping options for one product. Rows with the same product, ship-via code and
  ''' domestic/foreign value form a chain of effective date ranges that must not overlap.
  ''' </summary>
  <Serializable()> _
  Public Class ProductShippings
    Inherits CALNENIX.API.Generated.ProductInfo.ProductShippings

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor initializes the organization context of the collection
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Overrides & OverLoads"
    ''' <summary>
    ''' Override to validate the properties of the object
    ''' </summary>
    ''' <returns>True if the object is valid, false if not</returns>
    ''' <remarks></remarks>
    Protected Overrides Function Validate() As Boolean
      ' ValidateDates sorts the collection by begin date, newest first, so base validation then
      ' sees the rows in that order.
      ValidateDates()
      Return MyBase.Validate()
    End Function
    ''' <summary>
    ''' Updates End Date of all same categories.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub UpdateEndDates()

      Dim i As Integer
      Dim ProductIdList As New ArrayList
      Dim ProductIdShipViaCodeString As String
      Dim arrKey() As String
      Dim intLoop As Integer
      Dim PrevEffectiveBeginDate As Date
      Dim oShipping As IProductShipping

      ' When nothing is pending, the stored end dates are left as they are.
      If Not Dataset.HasChanges() = True Then Exit Sub

      'Get the count of products and store it in an arraylist.
      For Each oShipping In Me

        ' One row without a begin date or ship-via code ends the whole method, so no row gets its
        ' end date recalculated.
        With oShipping

          'Exit if the object is not saved in DB
          If .EffectiveBeginDate = Nothing OrElse .ShipViaCodeString.Length = 0 Then Exit Sub
          ' Key example: product 1001, ship via "UPS" and code "N" give "1001,UPS,N". It is split
          ' on commas later, so the three parts must not contain commas.
          ProductIdShipViaCodeString = .ProductId & "," & .ShipViaCodeString & "," & .DomesticOrForeignString
          If ProductIdList.Count = 0 OrElse (ProductIdList.Contains(ProductIdShipViaCodeString) = False) Then
            ProductIdList.Add(ProductIdShipViaCodeString)
          End If
        End With
      Next

      'Sort the List of Shipping
      Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Descending)

      'Loop for every product, find the objects having similar productid and set Effective Enddate.
      For intLoop = 0 To ProductIdList.Count - 1
        ' arrKey(0) is the product, arrKey(1) the ship-via code and arrKey(2) the domestic/foreign
        ' code.
        arrKey = Split(ProductIdList(intLoop), ",")
        ' Rows are now newest first, so within one key each matching row is the next older range.
        For i = 0 To Count - 1
          With Me(i)
            If Utilities.StringsEqual(CStr(.ProductId), arrKey(0)) _
              AndAlso Utilities.StringsEqual(.ShipViaCodeString, arrKey(1)) _
              AndAlso (.DomesticOrForeign.Code = arrKey(2)) Then

              'First object in list( current object )
              If PrevEffectiveBeginDate = Nothing Then
                'The first object of this key in the list is left without an end date
                .Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = False
                .Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = False
                ' EffectiveEndDate is read-only in the schema. The flags are cleared only around
                ' this assignment and set again right after it.
                .EffectiveEndDate = Nothing
                .Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = True
                .Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = True
              End If
              If PrevEffectiveBeginDate <> Nothing Then
                'If the previous object's effective begin date is changed earlier,
                'set the end date of this record to its begin date - 1.
                .Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = False
                .Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = False
                ' If the next newer row begins on the 15th, this row ends on the 14th, so the
                ' ranges touch without overlapping.
                .EffectiveEndDate = DateAdd(DateInterval.Day, -1, PrevEffectiveBeginDate)
                .Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = True
                .Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = True
                ' Keep this begin date so the next older row with the same key ends the day before
                ' it.
                PrevEffectiveBeginDate = .EffectiveBeginDate
              Else
                'Gets the effectivebegindateby the date if the current object is the last one in the Products list
                PrevEffectiveBeginDate = .EffectiveBeginDate
              End If
            End If
          End With
        Next
        'set the prevenddate to blank when a new product effective begin date is being retrieved
        PrevEffectiveBeginDate = Nothing
      Next
    End Sub
    ''' <summary>
    ''' Removes the item at the given index
    ''' </summary>
    ''' <param name="index"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      MyBase.RemoveItem(index)
    End Sub

#End Region

    ''' <summary>
    ''' Overloaded Method to create product Shipping object with Begin DAte and ShipViaCode.
    ''' </summary>
    ''' <param name="ShipViaCode">Code of Shipping</param>
    ''' <param name="BeginDate">BeginDAte of Shipment</param>
    ''' <returns>Product shipping</returns>
    ''' <remarks></remarks>
    Public Overrides Function CreateProductShipping(ByVal ShipViaCode As String, ByVal BeginDate As Date, _
                                          ByVal IsDomestic As Boolean) As IProductShipping
      ' Only a collection owned by a product adds a row. For any other parent, Nothing is returned
      ' and the collection is unchanged.
      If TypeOf ParentObject Is IProduct Then
        Dim oShipping As IProductShipping = AddNew()
        With oShipping
          .ShipViaCode.Code = ShipViaCode
          .EffectiveBeginDate = BeginDate
          If IsDomestic = True Then
            ' IsDomestic True maps to list code "N" and False to "Y".
            .DomesticOrForeign = .DomesticOrForeign.List("N").ToCodeObject()
          Else
            .DomesticOrForeign = .DomesticOrForeign.List("Y").ToCodeObject()
          End If
        End With
        Return oShipping
      End If
      Return Nothing
    End Function

    Public Overrides Function CreateProductShipping(ByVal ShipViaCode As String) As IProductShipping
      ' Defaults to today's server date and to a domestic option.
      Return CreateProductShipping(ShipViaCode,
                                   Global.App.ServerDateTime.Date,
                                   True)
    End Function

    ''' <summary>
    ''' Method to Validate the Begin / End date for unique combination of Product &Shipping and DomesticForeign
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateDates()
      Dim oKeyCriteria As Specialized.ListDictionary
      Dim oShippings() As IBusinessObject
      Dim intMembercount As Integer
      Dim intLoop As Integer
      Dim ArrKey As New ArrayList
      Dim arrKeyValue() As String
      Dim intCount As Integer

      intMembercount = 0
      ArrKey = GetKeyList()

      'Sort the List of Shipping
      Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Descending)

      'Get the number of Shippings in this Order
      For intLoop = 0 To ArrKey.Count - 1

        'For each key
        arrKeyValue = Split(ArrKey(intLoop), ",")

        ' The first row that fails IsDateValid ends the whole check, so later rows are not
        ' validated in this pass.
        For intCount = 0 To Me.Count - 1
          With Me(intCount)

            ' Only the ship-via and domestic/foreign parts of the key are matched here and in the
            ' FindAll criteria. The product part is not used.
            If Utilities.StringsEqual(.ShipViaCodeString, arrKeyValue(1)) AndAlso
               Utilities.StringsEqual(.DomesticOrForeignString, arrKeyValue(2)) Then

              'Prepare the filter criteria 
              oKeyCriteria = New Specialized.ListDictionary
              With oKeyCriteria
                .Add("ShipViaCode", arrKeyValue(1).ToString)
                .Add("DomesticOrForeign", arrKeyValue(2).ToString)

              End With

              'Get the list of objects
              oShippings = FindAll(oKeyCriteria)

              ' When FindAll returns nothing, intMembercount keeps its value from the previous
              ' match.
              If oShippings IsNot Nothing AndAlso oShippings.Length > 0 Then
                intMembercount = oShippings.Length
              End If

              'Validate the begin / End date of Shippings
              If Not IsDateValid(Me(intCount), intCount, intMembercount) Then Exit Sub
            End If
          End With
        Next
      Next
    End Sub

    ''' <summary>
    ''' Method to Validate that ShippingBeginDate is greater than the immediate previous Shipping enddate.
    ''' </summary>
    ''' <param name="oShipping">selected Shipping to be validated</param>
    ''' <param name="CurrentIndex">Current selected index</param>
    ''' <param name="MemberCount">Member Count</param>
    ''' <returns>Boolean flag value</returns>
    ''' <remarks></remarks>
    Private Function IsDateValid(ByVal oShipping As IProductShipping, _
                                 ByVal CurrentIndex As Integer, _
                                 ByVal MemberCount As Integer) As Boolean

      Dim intIndex As Integer
      Dim InvalidDates As Boolean = False
      Dim DatesInRange As Boolean = False

      'check for Begin date less than Product's Available Date
      If oShipping.EffectiveBeginDate < oShipping.Product.AvailableDate Then
        'Raise issue
        InvalidDateIssue.Assert(True, oShipping, ProductInfoEnumerations.InvalidDateissueType.BeginDateLessThanProductAvailableDate)
        ' Each failed check returns at once, so at most one issue is raised per row.
        Return False
      End If

      'Check for End Date less than Begin Date
      If oShipping.EffectiveEndDate <> Nothing AndAlso oShipping.EffectiveBeginDate > oShipping.EffectiveEndDate Then
        'raise issue
        InvalidDateIssue.Assert(True, oShipping, ProductInfoEnumerations.InvalidDateissueType.InvalidBeginDate)
        Return False
      End If

      InvalidDateIssue.Assert(False, oShipping, ProductInfoEnumerations.InvalidDateissueType.EndDateLessThanBeginDate)

      'check for other shipping dates overlap / BeginDate = Enddate
      If CurrentIndex <> Count - 1 Then

        ' The neighbour is the next row with the same key in newest-first order, the one that began
        ' before this row.
        Dim intNext As Integer = CurrentIndex + 1
        While intNext < Count - 1 AndAlso Not (Utilities.StringsEqual(Me(intNext).ShipViaCodeString, oShipping.ShipViaCodeString) AndAlso
               Utilities.StringsEqual(Me(intNext).DomesticOrForeignString, oShipping.DomesticOrForeign.Code))
          intNext += 1
        End While
        With CType(Me(intNext), IProductShipping)

          If Utilities.StringsEqual(.ShipViaCodeString, oShipping.ShipViaCodeString) AndAlso
             Utilities.StringsEqual(.DomesticOrForeignString, oShipping.DomesticOrForeign.Code) Then

            ' An earlier closed range is accepted when this row starts after that range ends.
            If oShipping.EffectiveBeginDate > .EffectiveBeginDate AndAlso
            .EffectiveEndDate <> Nothing Then


              'Check if the EndDate is nothing
              If oShipping.EffectiveEndDate = Nothing OrElse
                  (oShipping.EffectiveEndDate > .EffectiveBeginDate AndAlso
                      oShipping.EffectiveEndDate > .EffectiveEndDate) Then

                ' Example: earlier row from the 1st to the 10th, this row begins on the 11th, so
                ' the dates are in range.
                If oShipping.EffectiveBeginDate > .EffectiveEndDate Then
                  'Do Nothing
                  InvalidDates = False
                  DatesInRange = True
                End If

              End If
            End If

            If Not DatesInRange Then
              If oShipping.EffectiveBeginDate > .EffectiveBeginDate AndAlso
                 .EffectiveEndDate = Nothing Then
                If intIndex < (MemberCount - 1) Then
                  ' An open-ended earlier row is closed the day before this row begins. Example:
                  ' this row begins on the 20th, so the earlier row ends on the 19th.
                  .EffectiveEndDate = oShipping.EffectiveBeginDate.AddDays(-1)
                End If
              Else
                ' Any other layout with a matching key counts as overlapping dates.
                InvalidDates = True
              End If
            End If

          End If

        End With
      End If
      'raise issue if no problems
      InvalidDateSetupIssue.Assert(InvalidDates, oShipping)
      ' True only when no overlap was found with the neighbouring row.
      Return If(InvalidDates, False, True)
    End Function

    ''' <summary>
    ''' Gets the ProductId,ShipViaCode and Domestic or Foreign values and concatenate as one string.
    ''' </summary>
    ''' <returns>Returns the list of the concatenated values in an Arraylist</returns>
    ''' <remarks></remarks>
    Private Function GetKeyList() As ArrayList
      Dim oProductShipping As IProductShipping
      Dim ProductList As New ArrayList
      Dim ProductIdShipViaCodeString As String
      For Each oProductShipping In Me

        ' Same "product,shipvia,domesticforeign" key format that UpdateEndDates builds.
        ProductIdShipViaCodeString = oProductShipping.ProductId & "," & oProductShipping.ShipViaCodeString & "," & oProductShipping.DomesticOrForeignString
        If ProductList.Count = 0 OrElse (ProductList.Contains(ProductIdShipViaCodeString) = False) Then
          ProductList.Add(ProductIdShipViaCodeString)
        End If
      Next
      Return ProductList
    End Function

  End Class
End Namespace
