' Loads strings and bitmaps from the resource set whose base name is the given type's full name in
' that type's assembly. A Nothing culture makes ResourceManager use the current UI culture.
Imports System.Drawing
Imports System.Globalization
Imports System.Reflection
Imports System.Resources

Public Class SupportResource

    Public Shared Function getStringFromResByType(pType As Type, pNameRes As String, Optional pResourceCulture As CultureInfo = Nothing) As String
        Dim rm As ResourceManager = New ResourceManager(pType.FullName, pType.Assembly)
        Return rm.GetString(pNameRes, pResourceCulture)
    End Function

    Public Shared Function getImageFromResByType(pType As Type, pNameRes As String, Optional pResourceCulture As CultureInfo = Nothing) As Bitmap
        Dim rm As ResourceManager = New ResourceManager(pType.FullName, pType.Assembly)
        ' A missing name gives Nothing. A resource that is not a Bitmap makes CType throw
        ' InvalidCastException.
        Return CType(rm.GetObject(pNameRes, pResourceCulture), Bitmap)
    End Function
End Class
