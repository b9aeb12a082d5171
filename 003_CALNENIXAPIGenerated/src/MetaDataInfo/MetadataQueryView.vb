Option Explicit On
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared

Namespace MetaDataInfo

<System.Serializable()> _
<Description("Metadata Query View")> _
Public Class MetadataQueryView
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView


  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Casting Nothing to DataRow selects the base overload that takes a container and a row, and
    ' passes no row.
    MyBase.New(Container, CType(Nothing, DataRow))
  End Sub
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' This is the deserialization constructor. Keep this exact signature, because the runtime finds
  ''' it by its parameter types when the base type restores its own state.
  ''' </summary>
  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType As Type
    Get
      ' Reports the collection type that holds this object, MetadataQuerysView, which is not this
      ' class.
      Return GetType(CALNENIX.API.Generated.MetaDataInfo.MetadataQuerysView)
    End Get
  End Property

  '''**************************************************************************
  '''<summary>
  ''' Property ViewName 
  ''' </summary>
  '''<value><c>ViewName</c></value>
  '''<remarks><para>
  ''' Data Type: String Length:50 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.ViewName</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'><pk col="ViewName"
  ''' data_type="1"/>
  '''</pks>
  Public Overridable Property ViewName As String Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.ViewName
    Get
      ' CStr passes Nothing through as Nothing. The 50-character length in the metadata is not
      ' checked in this getter or in the setter below.
      Return CStr(Getter("ViewName"))
    End Get
    Set(ByVal Value As String)
      ' The key string must equal the property name used in PropertyDescriptors and in the getter,
      ' or the value is stored under another field.
      Setter("ViewName", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property ViewCaption 
  ''' </summary>
  '''<value><c>ViewCaption</c></value>
  '''<remarks><para>
  ''' Data Type: String Length:50 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.ViewCaption</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable Property ViewCaption As String Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.ViewCaption
    Get
      Return CStr(Getter("ViewCaption"))
    End Get
    Set(ByVal Value As String)
      Setter("ViewCaption", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property SystemFlag 
  ''' </summary>
  '''<value><c>SystemFlag</c></value>
  '''<remarks><para>
  ''' Data Type: Boolean Length:1 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.SystemFlag</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable Property SystemFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.SystemFlag
    Get
      ' CBool turns Nothing into False and a nonzero number into True.
      Return CBool(Getter("SystemFlag"))
    End Get
    Set(ByVal Value As Boolean)
      Setter("SystemFlag", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property Description 
  ''' </summary>
  '''<value><c>Description</c></value>
  '''<remarks><para>
  ''' Data Type: String 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.Description</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable Property Description As String Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.Description
    Get
      Return CStr(Getter("Description"))
    End Get
    Set(ByVal Value As String)
      Setter("Description", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property QueryErrorLevel 
  ''' </summary>
  '''<value><c>QueryErrorLevel</c></value>
  '''<remarks><para>
  '''Common level for Query execution error. (Numeric Access Level)
  ''' </para><para>
  ''' Data Type: Long Length:4 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.QueryErrorLevel</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable Property QueryErrorLevel As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.QueryErrorLevel
    Get
      ' The metadata lists a Long of length 4, which is 32 bits and fits Integer. CInt throws
      ' OverflowException outside the Int32 range, rounds a fractional value to even (2.5 gives
      ' 2), and turns Nothing into 0.
      Return CInt(Getter("QueryErrorLevel"))
    End Get
    Set(ByVal Value As Integer)
      Setter("QueryErrorLevel", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property QueryWarningLevel 
  ''' </summary>
  '''<value><c>QueryWarningLevel</c></value>
  '''<remarks><para>
  '''Common level for Query execution warning (Numeric Access Level)
  ''' </para><para>
  ''' Data Type: Long Length:4 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.QueryWarningLevel</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable Property QueryWarningLevel As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.QueryWarningLevel
    Get
      ' Same conversion rules as QueryErrorLevel. Nothing reads as 0.
      Return CInt(Getter("QueryWarningLevel"))
    End Get
    Set(ByVal Value As Integer)
      Setter("QueryWarningLevel", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property SearchErrorLevel 
  ''' </summary>
  '''<value><c>SearchErrorLevel</c></value>
  '''<remarks><para>
  '''Common level for Query to be used for searching execution error. Not visible to user (Numeric Access Level)
  ''' </para><para>
  ''' Data Type: Long Length:4 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.SearchErrorLevel</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable Property SearchErrorLevel As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.SearchErrorLevel
    Get
      ' Same conversion rules as QueryErrorLevel. Nothing reads as 0.
      Return CInt(Getter("SearchErrorLevel"))
    End Get
    Set(ByVal Value As Integer)
      Setter("SearchErrorLevel", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property SearchWarningLevel 
  ''' </summary>
  '''<value><c>SearchWarningLevel</c></value>
  '''<remarks><para>
  '''Common level for Query to be used for searching warning. Not visible to user (Numeric Access Level)
  ''' </para><para>
  ''' Data Type: Long Length:4 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.SearchWarningLevel</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable Property SearchWarningLevel As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.SearchWarningLevel
    Get
      ' Same conversion rules as QueryErrorLevel. Nothing reads as 0.
      Return CInt(Getter("SearchWarningLevel"))
    End Get
    Set(ByVal Value As Integer)
      Setter("SearchWarningLevel", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property AvailableForQueryFlag 
  ''' </summary>
  '''<value><c>AvailableForQueryFlag</c></value>
  '''<remarks><para>
  '''Determines whether to show this view in query 
  ''' </para><para>
  ''' Data Type: Boolean Length:1 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.AvailableForQueryFlag</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable Property AvailableForQueryFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.AvailableForQueryFlag
    Get
      ' As with SystemFlag, Nothing reads as False.
      Return CBool(Getter("AvailableForQueryFlag"))
    End Get
    Set(ByVal Value As Boolean)
      Setter("AvailableForQueryFlag", Value)
    End Set
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property AddedBy 
  ''' </summary>
  '''<value><c>AddedBy</c></value>
  ''' <remarks><para>
  ''' Data Type: String Length:15 
  ''' </para><para>
  ''' Implements Interface Property <see  cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.AddedBy
  ''' </para>
  ''' </remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.AddedBy
    Get
      ' The audit fields have no setter in this class, so they can only be read through Getter.
      Return CStr(Getter("AddedBy"))
    End Get
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property AddedOn 
  ''' </summary>
  '''<value><c>AddedOn</c></value>
  ''' <remarks><para>
  ''' Data Type: DateTime 
  ''' </para><para>
  ''' Implements Interface Property <see  cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.AddedOn
  ''' </para>
  ''' </remarks> 
  Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.AddedOn
    Get
      ' CDate turns Nothing into DateTime.MinValue, so an unset AddedOn reads as that value and
      ' not as an error.
      Return CDate(Getter("AddedOn"))
    End Get
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property ChangedBy 
  ''' </summary>
  '''<value><c>ChangedBy</c></value>
  ''' <remarks><para>
  ''' Data Type: String 
  ''' </para><para>
  ''' Implements Interface Property <see  cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.ChangedBy
  ''' </para>
  ''' </remarks> 
  Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property ChangedOn 
  ''' </summary>
  '''<value><c>ChangedOn</c></value>
  ''' <remarks><para>
  ''' Data Type: DateTime 
  ''' </para><para>
  ''' Implements Interface Property <see  cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.ChangedOn
  ''' </para>
  ''' </remarks> 
  Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.ChangedOn
    Get
      ' As with AddedOn, Nothing reads as DateTime.MinValue.
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property ConcurrencyId 
  ''' </summary>
  '''<value><c>ConcurrencyId</c></value>
  ''' <remarks><para>
  ''' Data Type: Long 
  ''' </para><para>
  ''' Implements Interface Property <see  cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.ConcurrencyId
  ''' </para>
  ''' </remarks> 
  Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.ConcurrencyId
    Get
      ' CLng gives a 64-bit value. Nothing reads as 0.
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property Columns 
  ''' </summary>
  '''<value><c>Columns</c></value>
  '''<remarks><para>
  ''' Data Type: CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumns 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.Columns</para></remarks> 
  Public Overridable ReadOnly Property Columns As CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumns Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.Columns
    Get
      ' CType to the interface passes Nothing through. It throws InvalidCastException if the
      ' stored object does not implement IMetadataQueryViewColumns.
      Return CType(Getter("Columns"), CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumns)
    End Get
  End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property SavedQuerys 
  ''' </summary>
  '''<value><c>SavedQuerys</c></value>
  '''<remarks><para>
  ''' Data Type: CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.SavedQuerys</para></remarks> 
  Public Overridable ReadOnly Property SavedQuerys As CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.SavedQuerys
    Get
      ' Same cast rules as Columns, for IMetadataSavedQuerys.
      Return CType(Getter("SavedQuerys"), CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys)
    End Get
  End Property
 
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    Dim descriptors As PropertyDescriptorCollection

    ' Each entry must match a property name exactly, spelling and case included. A renamed
    ' property silently loses its fixed position, and a new bindable property lands after
    ' PublicFlag unless it is added here. Columns, SavedQuerys and Securities are not named, so if
    ' they are bindable they sort after this list.
    Dim order() As String = { _
        "ViewName", _
        "ViewCaption", _
        "SystemFlag", _
        "Description", _
        "QueryErrorLevel", _
        "QueryWarningLevel", _
        "SearchErrorLevel", _
        "SearchWarningLevel", _
        "AvailableForQueryFlag", _
        "AddedBy", _
        "AddedOn", _
        "ChangedBy", _
        "ChangedOn", _
        "ConcurrencyId", _
        "PublicFlag"}

    ' Bindable(True) is the only filter.
    Dim attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
    ' Properties are read from the type that App maps to the interface, not from
    ' GetType(MetadataQueryView). Only those carrying Bindable(True) are kept, so a property
    ' without that attribute is left out even if it is named in order.
    descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataQueryView)), attributes)
    ' Sort applies the names in order first and puts any other bindable properties after them in
    ' default order. It returns a new collection rather than reordering descriptors in place, so
    ' this return value is the only place the fixed order exists.
    Return descriptors.Sort(order)
  End Function
  '''**************************************************************************
  '''<summary>
  ''' Property PublicFlag 
  ''' </summary>
  '''<value><c>PublicFlag</c></value>
  '''<remarks><para>
  ''' Data Type: Boolean Length:1 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.PublicFlag</para></remarks> 
  '''<pks date='09-Jun-2018 15:38'></pks>
 Public Overridable Property PublicFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.PublicFlag
  Get
   ' As with SystemFlag, Nothing reads as False. This name is also the last entry in the
   ' PropertyDescriptors order.
   Return CBool(Getter("PublicFlag"))
  End Get
  Set(ByVal Value As Boolean)
   Setter("PublicFlag", Value)
  End Set
 End Property
 
  '''**************************************************************************
  '''<summary>
  ''' Property Securities 
  ''' </summary>
  '''<value><c>Securities</c></value>
  '''<remarks><para>
  ''' Data Type: CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurities 
  ''' </para><para>Implements Interface Property <see cref="CALNENIX.API.MetaDataInfo.IMetadataQueryView" />.Securities</para></remarks> 
  '''<pks date='09-Jun-2018 15:39'></pks>
  Public Overridable ReadOnly Property Securities As CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurities Implements CALNENIX.API.MetaDataInfo.IMetadataQueryView.Securities
    Get
      ' Same cast rules as Columns, for IMetaDataQueryViewSecurities.
      Return CType(Getter("Securities"), CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurities)
    End Get
  End Property
 
End Class
End Namespace
