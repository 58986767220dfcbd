' Gives typed access to icons embedded in this assembly through one ResourceManager that is
' created on first use and then kept. Each icon property looks up the resource whose key is the
' property's own name and passes the shared resourceCulture. It then casts the returned object to
' Icon, which Option Strict On requires to be explicit. Setting Culture before reading an icon
' decides which localized resource set is searched. Leaving Culture as Nothing makes the manager
' use the current thread's UI culture.
Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Public Module Resources

    ''' <summary>
    ''' Holds the manager once it is built; Nothing until the ResourceManager property is first
    ''' read.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Passed to every lookup below; Nothing means the lookup follows the thread's
    ''' CurrentUICulture.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' Lazy creation: the manager is built on the first read only, and later reads reuse
            ' the stored instance. No lock is taken, so concurrent first reads may each build one,
            ' and the last assignment is kept.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the embedded .resources name in this assembly. If it
                ' does not, lookups throw MissingManifestResourceException rather than returning
                ' Nothing.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("社福財務.Resources", GetType(Resources).Assembly)
                resourceMan = temp
            End If
            ' All icon getters go through this property, so none of them can see an uninitialized
            ' manager.
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
    '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Property Culture() As Global.System.Globalization.CultureInfo
        Get
            ' Returns only what was last set here; it does not report the culture a lookup
            ' actually resolved to.
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' A new culture affects only lookups made after this point. Icons already handed out
            ' are not reloaded.
            resourceCulture = value
        End Set
    End Property

    ''' <summary>
    ''' The key string must stay identical to the resource's name; renaming either one alone makes
    ''' this getter return Nothing.
    ''' </summary>
    Public ReadOnly Property ico1() As System.Drawing.Icon
        Get
            ' GetObject returns Nothing for an unknown key. If the requested culture lacks the
            ' key, the manager falls back through parent cultures to the neutral resources.
            Dim obj As Object = ResourceManager.GetObject("ico1", resourceCulture)
            ' CType of Nothing yields Nothing, but a resource stored as a type other than Icon
            ' throws InvalidCastException here.
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    ''' <summary>
    ''' Every getter repeats the full lookup on each read; this module keeps no reference to the
    ''' Icon it returns.
    ''' </summary>
    Public ReadOnly Property ico101() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico101", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico102() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico102", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico103() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico103", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico104() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico104", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico105() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico105", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico106() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico106", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    ''' <summary>
    ''' Keys are matched case-sensitively, because the manager's IgnoreCase is left at its default
    ''' of False.
    ''' </summary>
    Public ReadOnly Property ico201() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico201", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico202() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico202", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico203() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico203", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico204() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico204", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico205() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico205", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico206() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico206", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico207() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico207", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico208() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico208", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico209() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico209", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    ''' <summary>
    ''' Adding an icon means adding a resource entry of Icon type plus a getter whose key string
    ''' equals the new property name.
    ''' </summary>
    Public ReadOnly Property ico301() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico301", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico302() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico302", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico303() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico303", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    ''' <summary>
    ''' The key embeds the property name exactly, digits included, so this getter depends on a
    ''' resource named "ico503".
    ''' </summary>
    Public ReadOnly Property ico503() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico503", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico504() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico504", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico505() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico505", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico506() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico506", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico508() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico508", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico510() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico510", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico511() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico511", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico512() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico512", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico601() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico601", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico602() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico602", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico603() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico603", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property ico604() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("ico604", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    ''' <summary>
    ''' Letters in the key are part of the exact name; "icoa" would not find this resource.
    ''' </summary>
    Public ReadOnly Property icoA() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoA", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    ''' <summary>
    ''' Like the others, this getter passes resourceCulture explicitly instead of relying on the
    ''' manager's default.
    ''' </summary>
    Public ReadOnly Property icoEXCEL() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoEXCEL", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property icoNOTPRN() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoNOTPRN", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property icoPRN() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoPRN", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    ''' <summary>
    ''' The underscore is part of the key; the lookup string and the property name stay identical.
    ''' </summary>
    Public ReadOnly Property icoPRN_MISS() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoPRN_MISS", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property icoPRN_NOW() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoPRN_NOW", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Public ReadOnly Property icoPRN_OK() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoPRN_OK", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    ''' <summary>
    ''' This getter follows the same key-equals-name pattern even without the "ico" prefix, and it
    ''' also casts to Icon.
    ''' </summary>
    Public ReadOnly Property netVotes() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("netVotes", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property
End Module
