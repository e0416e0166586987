Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FennoRix.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Alternatiff() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Alternatiff", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property alternatiff_licensed() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("alternatiff_licensed", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property Alternatiff_Setup_NSI() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Alternatiff_Setup_NSI", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property alttiff() As String
            Get
                Return ResourceManager.GetString("alttiff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property alttiff1() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("alttiff1", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property alttifflicense() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("alttifflicense", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property Burroughs_SmartPVA_Elite() As String
            Get
                Return ResourceManager.GetString("Burroughs_SmartPVA_Elite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Canon_CR135iCR190i() As String
            Get
                Return ResourceManager.GetString("Canon_CR135iCR190i", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DigitalCheck_TSSeries() As String
            Get
                Return ResourceManager.GetString("DigitalCheck_TSSeries", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Quarevo_Blocks() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Quarevo Blocks", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Quarevo_SupportPortal() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Quarevo_SupportPortal", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property Quarevo_WebCaptureLink_SCO1() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Quarevo_WebCaptureLink_SCO1", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property Front() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Front", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GenericOptions_Elite() As String
            Get
                Return ResourceManager.GetString("GenericOptions_Elite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GenericOptions_PVA() As String
            Get
                Return ResourceManager.GetString("GenericOptions_PVA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImageCopy() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageCopy", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property Installation_Information_5_0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Installation Information 5.0", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property InstallTiffViewer() As String
            Get
                Return ResourceManager.GetString("InstallTiffViewer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Panini_VisionAPI() As String
            Get
                Return ResourceManager.GetString("Panini_VisionAPI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RangerForDigitalCheck_TSSeries4_2_15_0_1_3_0_1() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("RangerForDigitalCheck_TSSeries4_2_15_0_1_3_0_1", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property SampleImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SampleImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property setup() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("setup", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property setup1() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("setup1", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property SetupZiptrc() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SetupZiptrc", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
    End Module
End Namespace
