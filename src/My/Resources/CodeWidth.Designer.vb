Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class CodeWidth
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("dashboard.CodeWidth", GetType(CodeWidth).Assembly)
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
        
        Friend Shared ReadOnly Property CharacterCount() As String
            Get
                Return ResourceManager.GetString("CharacterCount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CharacterPairs() As String
            Get
                Return ResourceManager.GetString("CharacterPairs", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Characters() As String
            Get
                Return ResourceManager.GetString("Characters", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Dot() As String
            Get
                Return ResourceManager.GetString("Dot", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DotPerInch() As String
            Get
                Return ResourceManager.GetString("DotPerInch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Dots() As String
            Get
                Return ResourceManager.GetString("Dots", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Element() As String
            Get
                Return ResourceManager.GetString("Element", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property factor() As String
            Get
                Return ResourceManager.GetString("factor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property height() As String
            Get
                Return ResourceManager.GetString("height", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Inch() As String
            Get
                Return ResourceManager.GetString("Inch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Modul() As String
            Get
                Return ResourceManager.GetString("Modul", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Parameter() As String
            Get
                Return ResourceManager.GetString("Parameter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ratio() As String
            Get
                Return ResourceManager.GetString("Ratio", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Rounded() As String
            Get
                Return ResourceManager.GetString("Rounded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TitleCode128() As String
            Get
                Return ResourceManager.GetString("TitleCode128", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TitleCode39() As String
            Get
                Return ResourceManager.GetString("TitleCode39", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TitleEAN() As String
            Get
                Return ResourceManager.GetString("TitleEAN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TitleITF() As String
            Get
                Return ResourceManager.GetString("TitleITF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tolerance() As String
            Get
                Return ResourceManager.GetString("Tolerance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Value() As String
            Get
                Return ResourceManager.GetString("Value", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
