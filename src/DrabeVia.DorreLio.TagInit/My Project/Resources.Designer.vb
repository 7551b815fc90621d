Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DrabeVia.DorreLio.TagInit.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property apply_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("apply_32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cancel_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cancel_32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LORVOTOR_Logo_White_Horz() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LORVOTOR_Logo_White_Horz", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Apex_Logo_11_30_17_cmyk_MASTER() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Apex_Logo_11_30_17_cmyk_MASTER", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FoundTag() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("FoundTag", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Success() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Success", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Failed() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Failed", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
