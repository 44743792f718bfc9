Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("WZCat.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ArrowColDown() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ArrowColDown", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ArrowColUp() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ArrowColUp", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property FmtDates() As String
            Get
                Return ResourceManager.GetString("FmtDates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FmtDOSDate() As String
            Get
                Return ResourceManager.GetString("FmtDOSDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FmtDOSTime() As String
            Get
                Return ResourceManager.GetString("FmtDOSTime", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FmtNumerics() As String
            Get
                Return ResourceManager.GetString("FmtNumerics", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FmtNumericsWithParen() As String
            Get
                Return ResourceManager.GetString("FmtNumericsWithParen", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LogSignature() As String
            Get
                Return ResourceManager.GetString("LogSignature", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenFolder() As String
            Get
                Return ResourceManager.GetString("OpenFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenZipFile() As String
            Get
                Return ResourceManager.GetString("OpenZipFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RegExplorer() As String
            Get
                Return ResourceManager.GetString("RegExplorer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RegExplorerDefault() As String
            Get
                Return ResourceManager.GetString("RegExplorerDefault", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RegWinZip() As String
            Get
                Return ResourceManager.GetString("RegWinZip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RegWinZipDefault() As String
            Get
                Return ResourceManager.GetString("RegWinZipDefault", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnknownSignature() As String
            Get
                Return ResourceManager.GetString("UnknownSignature", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserCancelled() As String
            Get
                Return ResourceManager.GetString("UserCancelled", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ZipFilesFound() As String
            Get
                Return ResourceManager.GetString("ZipFilesFound", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ZippedFilesFound() As String
            Get
                Return ResourceManager.GetString("ZippedFilesFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Zipper() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Zipper", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
