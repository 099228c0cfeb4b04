Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("VBNetEmail.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property Eigenaarseditie() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Eigenaarseditie", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property KlikWitZN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("KlikWitZN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
        '''</summary>
        Friend ReadOnly Property Pickup_Coin13() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Pickup_Coin13", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
        '''</summary>
        Friend ReadOnly Property Pickup_Coin22() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Pickup_Coin22", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
        '''</summary>
        Friend ReadOnly Property Pickup_Coin70() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Pickup_Coin70", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinDBlauw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDBlauw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinDBlauwOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDBlauwOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinDBlauwOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDBlauwOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinDBlauwSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDBlauwSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinDGroen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDGroen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinDGroenOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDGroenOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinDGroenOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDGroenOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinDGroenSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDGroenSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinDOranje() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDOranje", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinDOranjeOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDOranjeOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinDOranjeOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDOranjeOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinDOranjeSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinDOranjeSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinFelBlauw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinFelBlauw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinFelBlauwOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinFelBlauwOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinFelBlauwOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinFelBlauwOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinFelBlauwSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinFelBlauwSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinFelGroen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinFelGroen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinFelGroenOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinFelGroenOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinFelGroenOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinFelGroenOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinFelGroenSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinFelGroenSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinGeel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinGeel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinGeelOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinGeelOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinGeelOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinGeelOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinGeelSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinGeelSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinGrijs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinGrijs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinGrijsOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinGrijsOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinGrijsOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinGrijsOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinGrijsSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinGrijsSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinLBlauw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLBlauw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinLBlauwOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLBlauwOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinLBlauwOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLBlauwOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinLBlauwSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLBlauwSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinLGeel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLGeel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinLGeelOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLGeelOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinLGeelOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLGeelOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinLGeelSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLGeelSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinLGrijs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLGrijs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinLGrijsOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLGrijsOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinLOranje() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLOranje", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinLOranjeOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLOranjeOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinLOranjeOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLOranjeOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinLOranjeSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinLOranjeSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinOranje() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinOranje", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinOranjeOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinOranjeOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinOranjeOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinOranjeOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinOranjeSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinOranjeSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinRood() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinRood", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PinRoodOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PinRoodOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinRoodOWSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinRoodOWSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property PinRoodSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PinRoodSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property prullenbak_zwart() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prullenbak_zwart", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property prullenbak1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prullenbak1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property prullenbak2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prullenbak2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property prullenbak3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prullenbak3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property prullenbak4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prullenbak4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property prullenbak5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prullenbak5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property prullenbak6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prullenbak6", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Solid() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Solid", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property SorterenBlauwGroen() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SorterenBlauwGroen", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property SorterenBlauwGroenSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SorterenBlauwGroenSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property SorterenRoodGroen() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SorterenRoodGroen", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property SorterenRoodGroenSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SorterenRoodGroenSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property SorterenWit() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SorterenWit", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property SorterenWitSchaduw() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SorterenWitSchaduw", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property trash_recyclebin_empty_closed() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("trash_recyclebin_empty_closed", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property trash_recyclebin_empty_closed1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("trash_recyclebin_empty_closed1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Pictogram).
        '''</summary>
        Friend ReadOnly Property trash_skin_1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("trash_skin_1", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
