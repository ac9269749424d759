Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class OptionResources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("dashboard.OptionResources", GetType(OptionResources).Assembly)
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
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to UTF-8 with BOM.
        '''</summary>
        Friend Shared ReadOnly Property EncodingUTF8BOM() As String
            Get
                Return ResourceManager.GetString("EncodingUTF8BOM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to UTF-8 without BOM.
        '''</summary>
        Friend Shared ReadOnly Property EncodingUTF8() As String
            Get
                Return ResourceManager.GetString("EncodingUTF8", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Unicode (UTF-16).
        '''</summary>
        Friend Shared ReadOnly Property EncodingUnicode() As String
            Get
                Return ResourceManager.GetString("EncodingUnicode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ISO Latin-1 (ISO-8859-1).
        '''</summary>
        Friend Shared ReadOnly Property EncodingISOLatin1() As String
            Get
                Return ResourceManager.GetString("EncodingISOLatin1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ASCII.
        '''</summary>
        Friend Shared ReadOnly Property EncodingASCII() As String
            Get
                Return ResourceManager.GetString("EncodingASCII", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
