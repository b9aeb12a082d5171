Imports CALNENIX.Utils.JsonDTO
Namespace CsrActivityTypes
Partial Public Class CsrActivityTypeDTO
    Inherits DTOBase

    #Region " Constructors "
    ''' <summary>
    ''' Instantiates the DTO
    ''' 
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiates the DTO from a <see cref="CALNENIX.API.Base.CsrActivityTypes.CsrActivityType">CsrActivityType</see>.
    ''' </summary>
    ''' <param name="o"><see cref="CALNENIX.API.Base.CsrActivityTypes.CsrActivityType">CsrActivityType</see> to build the DTO from.</param>
    Public Sub New(o As CALNENIX.API.Base.CsrActivityTypes.CsrActivityType)
        MyBase.New(o)
        _listCode = o.ListCode
        _recOrder = o.RecOrder
        ReadOnlyFlag = o.ReadOnlyFlag
        Description = o.Description
        SelfCodeId = o.SelfCodeId
    End Sub
    #End Region

    ''' <summary>
    ''' <para>[MaxLength=5]</para>  Required.
    ''' </summary>
    Public ReadOnly Property ListCode As String

    ''' <summary>
    ''' <para>[MaxLength=5]</para>  Unique not required.
    ''' </summary>
    Public ReadOnly Property RecOrder As String

    #Region " ReadOnlyFlag Property "
    ''' <summary>
    ''' Gets or sets a value indicating whether the <see cref="T:CALNENIX.API.Base.CsrActivityTypes.CsrActivityType">CsrActivityType</see> is read-only, which means it cannot be modified.
    ''' 
    ''' </summary>
    ''' <value>Value to assign to the Read-Only Flag property.</value>
    ''' <returns>System.Boolean.</returns>
    Public Property [ReadOnlyFlag] As Boolean
    #End Region

    #Region " Description Property "
    ''' <summary>
    ''' <para> Required.</para>
    ''' <para>[MaxLength=30]</para>
    ''' Inherited from <see cref="T:CALNENIX.API.Core.IBaseApplicationCode">IBaseApplicationCode</see>
    ''' <para>
    ''' The description of the application code
    ''' </para>
    ''' </summary>
    ''' <value>The description of the application code</value>
    ''' <returns>System.String.</returns>
    Public Property [Description] As String
    #End Region

    #Region " ResourceId Property "
    ''' <summary>
    ''' Gets the unique identifier for the related <see cref="T:CALNENIX.API.IResource">Resource</see>.
    ''' Inherited from <see cref="T:CALNENIX.API.Core.IBaseApplicationCode">IBaseApplicationCode</see>
    ''' <para>
    ''' Use the <see cref="P:CALNENIX.API.ApplicationInfo.IBaseApplicationCodes.ResourceInfo">ResourceInfo</see> property
    ''' in the <see cref="T:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes">ApplicationCodes</see> collection to get or set the related
    ''' unique identifier in the <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.ResourceId">ResourceId</see>
    ''' property.
    ''' </para>
    ''' <para>
    ''' Each <see cref="T:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes">ApplicationCodes</see> object is associated to
    ''' a single <see cref="T:CALNENIX.API.Base.ApplicationInfo.ApplicationCodeResource">ApplicationCodeResource</see> object. The
    ''' <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.ResourceId">ResourceId</see> property will
    ''' return a unique identifier to be supplied to the <b>ResourceInfo</b> property to
    ''' return the strongly typed <see cref="T:CALNENIX.API.Base.ApplicationInfo.ApplicationCodeResource">ApplicationCodeResource</see>
    ''' object.
    ''' </para>
    ''' <para>
    ''' One or more languages can be stored in the related <see cref="T:CALNENIX.API.LanguageInfo.LanguageInfoResource">LanguageInfoResource</see>
    ''' object.  Each language object provides a language translation for the
    ''' <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.Description">Description</see> property.  Use the
    ''' <see cref="M:CALNENIX.API.LanguageInfo.LanguageInfoResource.RetrieveData">RetrieveData</see> method to
    ''' get all of the languages and translations that have been defined to the Milerel
    ''' system.
    ''' </para>
    ''' </summary>
    ''' <value>Unique identifier for the related <see cref="T:CALNENIX.API.IResource">Resource</see> object.</value>
    ''' <returns>System.Int64.</returns>
    Public Property [ResourceId] As Long
    #End Region

    #Region " SelfCodeId Property "
    ''' <summary>
    ''' Gets a unique identifier for this <see cref="T:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes">ApplicationCodes</see> object.
    ''' Inherited from <see cref="T:CALNENIX.API.Core.ISystemCode">ISystemCode</see>
    ''' <para>
    ''' Each <see cref="T:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes">ApplicationCodes</see> object can be identified by four properties:
    ''' <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.ListCode">ListCode</see>, <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.Code">Code</see>, <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.OrgId">OrgId</see> and <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.OrgUnitId">OrgUnitId</see>.
    ''' </para>
    ''' <para>
    ''' To ensure proper uniqueness these four properties are concatenated together and represented
    ''' in the <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.SelfCodeString">SelfCodeString</see> property.  For performance purposes this string is
    ''' translated into a hash key which is stored in the <see cref="P:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes.SelfCodeId">SelfCodeId</see> property.
    ''' </para>
    ''' </summary>
    ''' <value>Unique identifier to the <see cref="T:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes">ApplicationCodes</see> object.</value>
    ''' <returns>System.Int64.</returns>
    Public Property [SelfCodeId] As Long
    #End Region

End Class
End Namespace
