'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module LocalizedResources

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("RemoteDesktopPlus.Resources", GetType(LocalizedResources).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Gibt die Kultur zurück, die für alle Ressourcenzuordnungen dieser Klasse verwendet wird.
    '''</summary>
    Friend Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '''</summary>
    Friend Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend Function LogoImage() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject("b", resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend Function BannerImage() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject("bo", resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend Function ButtonImage() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject("bs", resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge.
    '''</summary>
    Friend Function ConnectionMessage() As String
        Return GetResourceManager().GetString("bw", resourceCulture)
    End Function

    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend Function ToolbarImage() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject("bz", resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend Function StatusImage() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject("c", resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon.
    '''</summary>
    Friend Function AppIcon() As System.Drawing.Icon
        Dim obj As Object = GetResourceManager().GetObject("r", resourceCulture)
        Return CType(obj, System.Drawing.Icon)
    End Function

    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend Function HelpImage() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject("y", resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend Function WarningImage() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject("z", resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
End Module
