Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class TooltipResource
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("dashboard.TooltipResource", GetType(TooltipResource).Assembly)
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
        
        Friend Shared ReadOnly Property AnalyseMenu1() As String
            Get
                Return ResourceManager.GetString("AnalyseMenu1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AnalyseMenu3() As String
            Get
                Return ResourceManager.GetString("AnalyseMenu3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AnalyseMenu4() As String
            Get
                Return ResourceManager.GetString("AnalyseMenu4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AnalyseMenu5() As String
            Get
                Return ResourceManager.GetString("AnalyseMenu5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AnalyseMenu6() As String
            Get
                Return ResourceManager.GetString("AnalyseMenu6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeviceMenu1() As String
            Get
                Return ResourceManager.GetString("DeviceMenu1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeviceMenu2() As String
            Get
                Return ResourceManager.GetString("DeviceMenu2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeviceMenu5() As String
            Get
                Return ResourceManager.GetString("DeviceMenu5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainMenu1() As String
            Get
                Return ResourceManager.GetString("MainMenu1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainMenu2() As String
            Get
                Return ResourceManager.GetString("MainMenu2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainMenu3() As String
            Get
                Return ResourceManager.GetString("MainMenu3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainMenu4() As String
            Get
                Return ResourceManager.GetString("MainMenu4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainMenu5() As String
            Get
                Return ResourceManager.GetString("MainMenu5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainMenu6() As String
            Get
                Return ResourceManager.GetString("MainMenu6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcessMenu1() As String
            Get
                Return ResourceManager.GetString("ProcessMenu1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcessMenu2() As String
            Get
                Return ResourceManager.GetString("ProcessMenu2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcessMenu6() As String
            Get
                Return ResourceManager.GetString("ProcessMenu6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportMenu1() As String
            Get
                Return ResourceManager.GetString("ReportMenu1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportMenu2() As String
            Get
                Return ResourceManager.GetString("ReportMenu2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportMenu3() As String
            Get
                Return ResourceManager.GetString("ReportMenu3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportMenu4() As String
            Get
                Return ResourceManager.GetString("ReportMenu4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportMenu5() As String
            Get
                Return ResourceManager.GetString("ReportMenu5", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
