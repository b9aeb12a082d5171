' Describes the properties of the collection's item type, not the collection itself, using that
' type's own static PropertyDescriptors method when it has one.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core

Namespace ApplicationInfo
Partial Public Class ApplicationOrganizationUnits
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements IApplicationOrganizationUnits

#Region "Properties"

    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim method As System.Reflection.MethodInfo
        Dim baseType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit))
        ' FlattenHierarchy also finds such a method declared on a base class.
        method = baseType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' Fallback: descriptors built by TypeDescriptor from the type's public properties.
            Return TypeDescriptor.GetProperties(baseType)
        End If
        ' The method is static, so it is invoked with no target and no arguments.
        Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

End Class

End Namespace
