Option Strict On
Option Explicit On

'''<summary>
'''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module LocalizedResources
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
    '''</summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringDecoder.GetText(-671523835), GetType(LocalizedResources).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function
    
    '''<summary>
    '''  Devuelve la referencia cultural usada en las búsquedas de recursos.
    '''</summary>
    Friend Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function
    
    '''<summary>
    '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
    '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
    '''</summary>
    Friend Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap01() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523744), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap02() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523726), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap03() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523770), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap04() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523747), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Icon.
    '''</summary>
    Friend Function GetIcon01() As System.Drawing.Icon
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522900), resourceCulture)
        Return CType(obj,System.Drawing.Icon)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap05() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522943), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Icon.
    '''</summary>
    Friend Function GetIcon02() As System.Drawing.Icon
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522931), resourceCulture)
        Return CType(obj,System.Drawing.Icon)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Icon.
    '''</summary>
    Friend Function GetIcon03() As System.Drawing.Icon
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522847), resourceCulture)
        Return CType(obj,System.Drawing.Icon)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap06() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671519801), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Icon.
    '''</summary>
    Friend Function GetIcon04() As System.Drawing.Icon
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522826), resourceCulture)
        Return CType(obj,System.Drawing.Icon)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap07() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671519790), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap08() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522869), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap09() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522859), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap10() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523035), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap11() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523024), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap12() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671539203), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap13() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523071), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap14() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523051), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap15() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671519752), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Icon.
    '''</summary>
    Friend Function GetIcon05() As System.Drawing.Icon
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522971), resourceCulture)
        Return CType(obj,System.Drawing.Icon)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap16() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522964), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap17() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522945), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap18() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671522987), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap19() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523164), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap20() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523143), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap21() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523185), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap22() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523098), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap23() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523075), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap24() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523120), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap25() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523287), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap26() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523273), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap27() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523316), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap28() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523299), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Icon.
    '''</summary>
    Friend Function GetIcon06() As System.Drawing.Icon
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523221), resourceCulture)
        Return CType(obj,System.Drawing.Icon)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap29() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671523214), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca una cadena traducida.
    '''</summary>
    Friend Function GetString01() As String
        Return GetResourceManager().GetString(StringDecoder.GetText(-671523259), resourceCulture)
    End Function
    
    '''<summary>
    '''  Busca una cadena traducida.
    '''</summary>
    Friend Function GetString02() As String
        Return GetResourceManager().GetString(StringDecoder.GetText(-671523236), resourceCulture)
    End Function
    
    '''<summary>
    '''  Busca una cadena traducida.
    '''</summary>
    Friend Function GetString03() As String
        Return GetResourceManager().GetString(StringDecoder.GetText(-671524424), resourceCulture)
    End Function
    
    '''<summary>
    '''  Busca una cadena traducida.
    '''</summary>
    Friend Function GetString04() As String
        Return GetResourceManager().GetString(StringDecoder.GetText(-671524460), resourceCulture)
    End Function
    
    '''<summary>
    '''  Busca una cadena traducida.
    '''</summary>
    Friend Function GetString05() As String
        Return GetResourceManager().GetString(StringDecoder.GetText(-671524372), resourceCulture)
    End Function
    
    '''<summary>
    '''  Busca una cadena traducida.
    '''</summary>
    Friend Function GetString06() As String
        Return GetResourceManager().GetString(StringDecoder.GetText(-671524412), resourceCulture)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap30() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671524392), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap31() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.GetText(-671524564), resourceCulture)
        Return CType(obj,System.Drawing.Bitmap)
    End Function
End Module
