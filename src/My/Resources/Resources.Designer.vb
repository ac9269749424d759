Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("dashboard.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die All devices ähnelt.
        '''</summary>
        Friend ReadOnly Property AllDevices() As String
            Get
                Return ResourceManager.GetString("AllDevices", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die All references ähnelt.
        '''</summary>
        Friend ReadOnly Property AllReferences() As String
            Get
                Return ResourceManager.GetString("AllReferences", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Analysis ähnelt.
        '''</summary>
        Friend ReadOnly Property Analysis() As String
            Get
                Return ResourceManager.GetString("Analysis", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Analysis Export ähnelt.
        '''</summary>
        Friend ReadOnly Property AnalysisExport() As String
            Get
                Return ResourceManager.GetString("AnalysisExport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Overview ähnelt.
        '''</summary>
        Friend ReadOnly Property AnalysisOverview() As String
            Get
                Return ResourceManager.GetString("AnalysisOverview", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Choose period ähnelt.
        '''</summary>
        Friend ReadOnly Property AnalysisPeriod() As String
            Get
                Return ResourceManager.GetString("AnalysisPeriod", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Analysis Report ähnelt.
        '''</summary>
        Friend ReadOnly Property AnalysisReport() As String
            Get
                Return ResourceManager.GetString("AnalysisReport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Dashboard ähnelt.
        '''</summary>
        Friend ReadOnly Property AppTitle() As String
            Get
                Return ResourceManager.GetString("AppTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_down", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_down_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_down_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_up_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_up_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrowup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrowup", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Audit Report ähnelt.
        '''</summary>
        Friend ReadOnly Property AuditReport() As String
            Get
                Return ResourceManager.GetString("AuditReport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property axicon15500() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("axicon15500", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property axicon6000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("axicon6000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property axicon6500() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("axicon6500", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property axicon7000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("axicon7000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property barchart16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("barchart16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property barchart32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("barchart32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Barcode ähnelt.
        '''</summary>
        Friend ReadOnly Property Barcode() As String
            Get
                Return ResourceManager.GetString("Barcode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No barcode detected ähnelt.
        '''</summary>
        Friend ReadOnly Property BarCodeNotDetected() As String
            Get
                Return ResourceManager.GetString("BarCodeNotDetected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die The scanned barcode is too long. ähnelt.
        '''</summary>
        Friend ReadOnly Property BarcodeValueLong() As String
            Get
                Return ResourceManager.GetString("BarcodeValueLong", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property business_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("business_logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Calibration Report ähnelt.
        '''</summary>
        Friend ReadOnly Property CalibrationReport() As String
            Get
                Return ResourceManager.GetString("CalibrationReport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Cancel ähnelt.
        '''</summary>
        Friend ReadOnly Property Cancel() As String
            Get
                Return ResourceManager.GetString("Cancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Analysis ähnelt.
        '''</summary>
        Friend ReadOnly Property CaptionAnalysis() As String
            Get
                Return ResourceManager.GetString("CaptionAnalysis", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Chart ähnelt.
        '''</summary>
        Friend ReadOnly Property CaptionChart() As String
            Get
                Return ResourceManager.GetString("CaptionChart", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Devices ähnelt.
        '''</summary>
        Friend ReadOnly Property CaptionDevices() As String
            Get
                Return ResourceManager.GetString("CaptionDevices", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Logout ähnelt.
        '''</summary>
        Friend ReadOnly Property CaptionLogout() As String
            Get
                Return ResourceManager.GetString("CaptionLogout", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die References ähnelt.
        '''</summary>
        Friend ReadOnly Property CaptionReference() As String
            Get
                Return ResourceManager.GetString("CaptionReference", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Reports ähnelt.
        '''</summary>
        Friend ReadOnly Property CaptionReport() As String
            Get
                Return ResourceManager.GetString("CaptionReport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Settings ähnelt.
        '''</summary>
        Friend ReadOnly Property CaptionSettings() As String
            Get
                Return ResourceManager.GetString("CaptionSettings", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Toolbox ähnelt.
        '''</summary>
        Friend ReadOnly Property CaptionToolbox() As String
            Get
                Return ResourceManager.GetString("CaptionToolbox", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Character ähnelt.
        '''</summary>
        Friend ReadOnly Property Character() As String
            Get
                Return ResourceManager.GetString("Character", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Choose template ähnelt.
        '''</summary>
        Friend ReadOnly Property ChooseTemplate() As String
            Get
                Return ResourceManager.GetString("ChooseTemplate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Class ähnelt.
        '''</summary>
        Friend ReadOnly Property ClassErrorDistribution() As String
            Get
                Return ResourceManager.GetString("ClassErrorDistribution", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clock16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("clock16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clock16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("clock16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clock32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("clock32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clock32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("clock32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property codea() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("codea", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property codeb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("codeb", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Codeybreite ähnelt.
        '''</summary>
        Friend ReadOnly Property Codebreite() As String
            Get
                Return ResourceManager.GetString("Codebreite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Codebreite_16_grau() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Codebreite_16_grau", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Codebreite_16_weiss() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Codebreite_16_weiss", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Codebreite_32_grau() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Codebreite_32_grau", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Codebreite_32_weiss() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Codebreite_32_weiss", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Codebreite is not shorter then 6mm for 1D and 2.5mm for 2D codes. ähnelt.
        '''</summary>
        Friend ReadOnly Property Codebreite_en() As String
            Get
                Return ResourceManager.GetString("Codebreite_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property codec() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("codec", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property codedaten() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("codedaten", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Code value ähnelt.
        '''</summary>
        Friend ReadOnly Property CodeValue() As String
            Get
                Return ResourceManager.GetString("CodeValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Comment ähnelt.
        '''</summary>
        Friend ReadOnly Property Comment() As String
            Get
                Return ResourceManager.GetString("Comment", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Delete comment? ähnelt.
        '''</summary>
        Friend ReadOnly Property CommentDelete() As String
            Get
                Return ResourceManager.GetString("CommentDelete", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property contract16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("contract16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dashboard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dashboard", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dashboard_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dashboard_logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dashboard_logo_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dashboard_logo_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dashboard_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dashboard_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dashboard16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dashboard16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dashboard16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dashboard16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dashboard64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dashboard64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dashboard64x() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dashboard64x", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Day ähnelt.
        '''</summary>
        Friend ReadOnly Property Day() As String
            Get
                Return ResourceManager.GetString("Day", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Days ähnelt.
        '''</summary>
        Friend ReadOnly Property Days() As String
            Get
                Return ResourceManager.GetString("Days", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dbadd32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dbadd32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dbdel32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dbdel32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Delete ähnelt.
        '''</summary>
        Friend ReadOnly Property Delete() As String
            Get
                Return ResourceManager.GetString("Delete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DemoText() As String
            Get
                Return ResourceManager.GetString("DemoText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Description ähnelt.
        '''</summary>
        Friend ReadOnly Property Description() As String
            Get
                Return ResourceManager.GetString("Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Action nicht verfügbar. ähnelt.
        '''</summary>
        Friend ReadOnly Property DeviceActionNotAvailable() As String
            Get
                Return ResourceManager.GetString("DeviceActionNotAvailable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property devices16_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("devices16_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property devices16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("devices16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property devices32_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("devices32_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property devices32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("devices32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Device type ähnelt.
        '''</summary>
        Friend ReadOnly Property DeviceTyp() As String
            Get
                Return ResourceManager.GetString("DeviceTyp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Automatic devicetype detection is disabled on translation. ähnelt.
        '''</summary>
        Friend ReadOnly Property DeviceTypTooltip() As String
            Get
                Return ResourceManager.GetString("DeviceTypTooltip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property edit16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("edit16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property edit32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("edit32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die The current user is not allowed to modify the current position. ähnelt.
        '''</summary>
        Friend ReadOnly Property EditNotAllowed() As String
            Get
                Return ResourceManager.GetString("EditNotAllowed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Element ähnelt.
        '''</summary>
        Friend ReadOnly Property Element() As String
            Get
                Return ResourceManager.GetString("Element", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die English ähnelt.
        '''</summary>
        Friend ReadOnly Property English() As String
            Get
                Return ResourceManager.GetString("English", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property error16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("error16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property error32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("error32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property expand16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expand16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property export32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die File is too big. ähnelt.
        '''</summary>
        Friend ReadOnly Property FileToBig() As String
            Get
                Return ResourceManager.GetString("FileToBig", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_de() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_de", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_us() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_us", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fnc1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fnc1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fnc2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fnc2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fnc3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fnc3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fnc4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fnc4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gelber_pfeil() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gelber_pfeil", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die French ähnelt.
        '''</summary>
        Friend ReadOnly Property French() As String
            Get
                Return ResourceManager.GetString("French", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die German ähnelt.
        '''</summary>
        Friend ReadOnly Property German() As String
            Get
                Return ResourceManager.GetString("German", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gif_load() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gif_load", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grade16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("grade16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property grade32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("grade32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Hints ähnelt.
        '''</summary>
        Friend ReadOnly Property Hints() As String
            Get
                Return ResourceManager.GetString("Hints", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Host ähnelt.
        '''</summary>
        Friend ReadOnly Property Host() As String
            Get
                Return ResourceManager.GetString("Host", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Class ähnelt.
        '''</summary>
        Friend ReadOnly Property LangClass() As String
            Get
                Return ResourceManager.GetString("LangClass", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die After the period that the license is valid the program will no longer work. ähnelt.
        '''</summary>
        Friend ReadOnly Property LangDate() As String
            Get
                Return ResourceManager.GetString("LangDate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Language for information message in operator window ähnelt.
        '''</summary>
        Friend ReadOnly Property LangMessage() As String
            Get
                Return ResourceManager.GetString("LangMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Language not supported. ähnelt.
        '''</summary>
        Friend ReadOnly Property LanguageNot() As String
            Get
                Return ResourceManager.GetString("LanguageNot", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Language for useractions ähnelt.
        '''</summary>
        Friend ReadOnly Property LangUser() As String
            Get
                Return ResourceManager.GetString("LangUser", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Last update ähnelt.
        '''</summary>
        Friend ReadOnly Property LastUpdate() As String
            Get
                Return ResourceManager.GetString("LastUpdate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Scala ähnelt.
        '''</summary>
        Friend ReadOnly Property Legend() As String
            Get
                Return ResourceManager.GetString("Legend", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die License ähnelt.
        '''</summary>
        Friend ReadOnly Property License() As String
            Get
                Return ResourceManager.GetString("License", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Error on evaluation of the license information. ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseError() As String
            Get
                Return ResourceManager.GetString("LicenseError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die License is expired. ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseExpired() As String
            Get
                Return ResourceManager.GetString("LicenseExpired", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die License file is not formated right. ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseFileWrong() As String
            Get
                Return ResourceManager.GetString("LicenseFileWrong", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die License is inalid. Contact your system administrator for further advice. ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseInvalid() As String
            Get
                Return ResourceManager.GetString("LicenseInvalid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die License file not found. ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseNotFound() As String
            Get
                Return ResourceManager.GetString("LicenseNotFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die The device will work only limited if you do not purchase a license for the software. ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseNotFree() As String
            Get
                Return ResourceManager.GetString("LicenseNotFree", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die The current license is not valid for this device. Contact your system administrator for further advice. ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseNotValid() As String
            Get
                Return ResourceManager.GetString("LicenseNotValid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Really quit application? ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseQuit() As String
            Get
                Return ResourceManager.GetString("LicenseQuit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Licenses ähnelt.
        '''</summary>
        Friend ReadOnly Property Licenses() As String
            Get
                Return ResourceManager.GetString("Licenses", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No valid license for the password. ähnelt.
        '''</summary>
        Friend ReadOnly Property LicenseWrong() As String
            Get
                Return ResourceManager.GetString("LicenseWrong", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property list2_16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("list2_16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property list2_32_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("list2_32_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property list2_32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("list2_32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LOGO_CQ_MAS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LOGO_CQ_MAS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LogoCQMAS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoCQMAS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LogoCQMAS_Flat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoCQMAS_Flat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LogoCQMAS_Flat_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoCQMAS_Flat_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property logout16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logout16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property logout32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logout32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Comment count ähnelt.
        '''</summary>
        Friend ReadOnly Property LVReportComment() As String
            Get
                Return ResourceManager.GetString("LVReportComment", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Device count ähnelt.
        '''</summary>
        Friend ReadOnly Property LVReportDevice() As String
            Get
                Return ResourceManager.GetString("LVReportDevice", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Grade ähnelt.
        '''</summary>
        Friend ReadOnly Property LVReportGrade() As String
            Get
                Return ResourceManager.GetString("LVReportGrade", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Serial number ähnelt.
        '''</summary>
        Friend ReadOnly Property LVReportID() As String
            Get
                Return ResourceManager.GetString("LVReportID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Reference ähnelt.
        '''</summary>
        Friend ReadOnly Property LVReportRef() As String
            Get
                Return ResourceManager.GetString("LVReportRef", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Type ähnelt.
        '''</summary>
        Friend ReadOnly Property LVReportTyp() As String
            Get
                Return ResourceManager.GetString("LVReportTyp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lvs9505() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lvs9505", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lvs9510() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lvs9510", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lvs9570() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lvs9570", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lvs9580() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lvs9580", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Dashboard ähnelt.
        '''</summary>
        Friend ReadOnly Property mainTitle() As String
            Get
                Return ResourceManager.GetString("mainTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Dashboard [unregistered version] ähnelt.
        '''</summary>
        Friend ReadOnly Property mainTitleDemo() As String
            Get
                Return ResourceManager.GetString("mainTitleDemo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Measurement error ähnelt.
        '''</summary>
        Friend ReadOnly Property MeasurementError() As String
            Get
                Return ResourceManager.GetString("MeasurementError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Err ähnelt.
        '''</summary>
        Friend ReadOnly Property MeasurementErrorShort() As String
            Get
                Return ResourceManager.GetString("MeasurementErrorShort", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Measurements ähnelt.
        '''</summary>
        Friend ReadOnly Property Measurements() As String
            Get
                Return ResourceManager.GetString("Measurements", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property menu16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property menu32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("menu32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No ähnelt.
        '''</summary>
        Friend ReadOnly Property No() As String
            Get
                Return ResourceManager.GetString("No", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property no_image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("no_image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Sorry, do not have enough values for analysis. Make more measurements. ähnelt.
        '''</summary>
        Friend ReadOnly Property NoAnalysisCreate() As String
            Get
                Return ResourceManager.GetString("NoAnalysisCreate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No reports analysis created ähnelt.
        '''</summary>
        Friend ReadOnly Property NoAnalysisTitle() As String
            Get
                Return ResourceManager.GetString("NoAnalysisTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No connection to database ähnelt.
        '''</summary>
        Friend ReadOnly Property NoConnect() As String
            Get
                Return ResourceManager.GetString("NoConnect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No measurements found ähnelt.
        '''</summary>
        Friend ReadOnly Property NoMeasurementsFound() As String
            Get
                Return ResourceManager.GetString("NoMeasurementsFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No ähnelt.
        '''</summary>
        Friend ReadOnly Property NoRead() As String
            Get
                Return ResourceManager.GetString("NoRead", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property noread16_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("noread16_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property noread16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("noread16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property noread32_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("noread32_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property noread32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("noread32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die NR ähnelt.
        '''</summary>
        Friend ReadOnly Property NoReadShort() As String
            Get
                Return ResourceManager.GetString("NoReadShort", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Sorry, the report could not be created! ähnelt.
        '''</summary>
        Friend ReadOnly Property NoReportCreate() As String
            Get
                Return ResourceManager.GetString("NoReportCreate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No reports created ähnelt.
        '''</summary>
        Friend ReadOnly Property NoReportTitle() As String
            Get
                Return ResourceManager.GetString("NoReportTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No service ähnelt.
        '''</summary>
        Friend ReadOnly Property NoService() As String
            Get
                Return ResourceManager.GetString("NoService", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No service interval defined! ähnelt.
        '''</summary>
        Friend ReadOnly Property NoServiceInterval() As String
            Get
                Return ResourceManager.GetString("NoServiceInterval", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Action not available. ähnelt.
        '''</summary>
        Friend ReadOnly Property NotAvailable() As String
            Get
                Return ResourceManager.GetString("NotAvailable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Barcode not detected ähnelt.
        '''</summary>
        Friend ReadOnly Property NotDetected() As String
            Get
                Return ResourceManager.GetString("NotDetected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property notes16_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notes16_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property notes16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notes16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property notes32_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notes32_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property notes32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notes32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Not selected ähnelt.
        '''</summary>
        Friend ReadOnly Property NotSelected() As String
            Get
                Return ResourceManager.GetString("NotSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Ok ähnelt.
        '''</summary>
        Friend ReadOnly Property Ok() As String
            Get
                Return ResourceManager.GetString("Ok", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Open ähnelt.
        '''</summary>
        Friend ReadOnly Property Open() As String
            Get
                Return ResourceManager.GetString("Open", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Order ähnelt.
        '''</summary>
        Friend ReadOnly Property Order() As String
            Get
                Return ResourceManager.GetString("Order", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property outbox16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("outbox16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property outbox32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("outbox32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Page ähnelt.
        '''</summary>
        Friend ReadOnly Property page() As String
            Get
                Return ResourceManager.GetString("page", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Validate Report ähnelt.
        '''</summary>
        Friend ReadOnly Property PdfReportTitle() As String
            Get
                Return ResourceManager.GetString("PdfReportTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Print ähnelt.
        '''</summary>
        Friend ReadOnly Property Print() As String
            Get
                Return ResourceManager.GetString("Print", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property printer16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("printer16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property printer16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("printer16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property printer32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("printer32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property process16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("process16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property process32_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("process32_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property process32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("process32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No device tracking for no reference available. ähnelt.
        '''</summary>
        Friend ReadOnly Property ProcessNoReference() As String
            Get
                Return ResourceManager.GetString("ProcessNoReference", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Process ähnelt.
        '''</summary>
        Friend ReadOnly Property ProcessReport() As String
            Get
                Return ResourceManager.GetString("ProcessReport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Process tracking ähnelt.
        '''</summary>
        Friend ReadOnly Property ProcessTracking() As String
            Get
                Return ResourceManager.GetString("ProcessTracking", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Product ähnelt.
        '''</summary>
        Friend ReadOnly Property Product() As String
            Get
                Return ResourceManager.GetString("Product", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Delete product? ähnelt.
        '''</summary>
        Friend ReadOnly Property ProductDelete() As String
            Get
                Return ResourceManager.GetString("ProductDelete", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Program close ähnelt.
        '''</summary>
        Friend ReadOnly Property ProgramClose() As String
            Get
                Return ResourceManager.GetString("ProgramClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die 1D quality range from 3µm to 330µm. ähnelt.
        '''</summary>
        Friend ReadOnly Property quality1d() As String
            Get
                Return ResourceManager.GetString("quality1d", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die 1D-Code quality range from 3µm to 330µm. ähnelt.
        '''</summary>
        Friend ReadOnly Property quality1d_en() As String
            Get
                Return ResourceManager.GetString("quality1d_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die 2.5cm &lt; quality &lt; 3cm. ähnelt.
        '''</summary>
        Friend ReadOnly Property quality2d() As String
            Get
                Return ResourceManager.GetString("quality2d", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die 2.5cm &lt; 2D-Code quality &lt; 3cm. ähnelt.
        '''</summary>
        Friend ReadOnly Property quality2d_en() As String
            Get
                Return ResourceManager.GetString("quality2d_en", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die recommended ähnelt.
        '''</summary>
        Friend ReadOnly Property recommended() As String
            Get
                Return ResourceManager.GetString("recommended", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die The reference is already used for the current report. Do you limit the value? ähnelt.
        '''</summary>
        Friend ReadOnly Property ReferenceOptionMessage() As String
            Get
                Return ResourceManager.GetString("ReferenceOptionMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Information ähnelt.
        '''</summary>
        Friend ReadOnly Property ReferenceOptionTitle() As String
            Get
                Return ResourceManager.GetString("ReferenceOptionTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Ref ähnelt.
        '''</summary>
        Friend ReadOnly Property ReferenceValue() As String
            Get
                Return ResourceManager.GetString("ReferenceValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property referenz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("referenz", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property referenz2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("referenz2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Quality measurement acc DIN EN ISO 15415/15416 ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportAppNorm() As String
            Get
                Return ResourceManager.GetString("ReportAppNorm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReportAxiconFooterLegal() As String
            Get
                Return ResourceManager.GetString("ReportAxiconFooterLegal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Axicon ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportAxiconTitle() As String
            Get
                Return ResourceManager.GetString("ReportAxiconTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Content ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportContent() As String
            Get
                Return ResourceManager.GetString("ReportContent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Date ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportDate() As String
            Get
                Return ResourceManager.GetString("ReportDate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Device description ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportDeviceDescription() As String
            Get
                Return ResourceManager.GetString("ReportDeviceDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Serialnumber ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportDeviceID() As String
            Get
                Return ResourceManager.GetString("ReportDeviceID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Devicetyp ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportDeviceTyp() As String
            Get
                Return ResourceManager.GetString("ReportDeviceTyp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Legend ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportGS1Table() As String
            Get
                Return ResourceManager.GetString("ReportGS1Table", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Hint ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportHint() As String
            Get
                Return ResourceManager.GetString("ReportHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die ReportID ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportID() As String
            Get
                Return ResourceManager.GetString("ReportID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Last calibration ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportLastCal() As String
            Get
                Return ResourceManager.GetString("ReportLastCal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReportLVSFooterLegal() As String
            Get
                Return ResourceManager.GetString("ReportLVSFooterLegal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReportLVSTitle() As String
            Get
                Return ResourceManager.GetString("ReportLVSTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die This report is powered by ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportPoweredBy() As String
            Get
                Return ResourceManager.GetString("ReportPoweredBy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Prepared by ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportPreparedBy() As String
            Get
                Return ResourceManager.GetString("ReportPreparedBy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReportRestriction() As String
            Get
                Return ResourceManager.GetString("ReportRestriction", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Serialnumber ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportSerial() As String
            Get
                Return ResourceManager.GetString("ReportSerial", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Software Version ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportSoftwareVersion() As String
            Get
                Return ResourceManager.GetString("ReportSoftwareVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Current user ähnelt.
        '''</summary>
        Friend ReadOnly Property ReportUser() As String
            Get
                Return ResourceManager.GetString("ReportUser", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rulers16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rulers16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rulers32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rulers32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Save ähnelt.
        '''</summary>
        Friend ReadOnly Property Save() As String
            Get
                Return ResourceManager.GetString("Save", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Scanner_generic_64_black() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Scanner_generic_64_black", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Search for analysis ähnelt.
        '''</summary>
        Friend ReadOnly Property SearchAnalysis() As String
            Get
                Return ResourceManager.GetString("SearchAnalysis", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Search for codevalue ähnelt.
        '''</summary>
        Friend ReadOnly Property SearchCodevalue() As String
            Get
                Return ResourceManager.GetString("SearchCodevalue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Please select reference ähnelt.
        '''</summary>
        Friend ReadOnly Property SearchReference() As String
            Get
                Return ResourceManager.GetString("SearchReference", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Search for reference ähnelt.
        '''</summary>
        Friend ReadOnly Property SearchReference2() As String
            Get
                Return ResourceManager.GetString("SearchReference2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Search for report ähnelt.
        '''</summary>
        Friend ReadOnly Property SearchReport() As String
            Get
                Return ResourceManager.GetString("SearchReport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Sequencenumber ähnelt.
        '''</summary>
        Friend ReadOnly Property SeqNr() As String
            Get
                Return ResourceManager.GetString("SeqNr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Settings ähnelt.
        '''</summary>
        Friend ReadOnly Property Settings() As String
            Get
                Return ResourceManager.GetString("Settings", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property settings16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settings16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property settings32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settings32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property settings64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settings64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property shift() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("shift", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Skala_Farbe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Skala_Farbe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property starta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("starta", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property startb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("startb", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property startc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("startc", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Create new application-database? ähnelt.
        '''</summary>
        Friend ReadOnly Property SystemDBCreateQ() As String
            Get
                Return ResourceManager.GetString("SystemDBCreateQ", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die No connection to database. ähnelt.
        '''</summary>
        Friend ReadOnly Property SystemDBNoConnect() As String
            Get
                Return ResourceManager.GetString("SystemDBNoConnect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Error opening application-database. Program exit. ähnelt.
        '''</summary>
        Friend ReadOnly Property SystemDBNotFound() As String
            Get
                Return ResourceManager.GetString("SystemDBNotFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tick_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tick_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Time ähnelt.
        '''</summary>
        Friend ReadOnly Property Time() As String
            Get
                Return ResourceManager.GetString("Time", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Today ähnelt.
        '''</summary>
        Friend ReadOnly Property Today() As String
            Get
                Return ResourceManager.GetString("Today", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tool3_16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tool3_16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tool3_32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tool3_32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Last update: ähnelt.
        '''</summary>
        Friend ReadOnly Property ToolTipLastSync() As String
            Get
                Return ResourceManager.GetString("ToolTipLastSync", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Total reports ähnelt.
        '''</summary>
        Friend ReadOnly Property TotalReports() As String
            Get
                Return ResourceManager.GetString("TotalReports", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Uptodate ähnelt.
        '''</summary>
        Friend ReadOnly Property Uptodate() As String
            Get
                Return ResourceManager.GetString("Uptodate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property user16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("user16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property user32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("user32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property useradd32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("useradd32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property userdel32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("userdel32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Validate Report ähnelt.
        '''</summary>
        Friend ReadOnly Property ValidateReportTitle() As String
            Get
                Return ResourceManager.GetString("ValidateReportTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property validator16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("validator16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Value ähnelt.
        '''</summary>
        Friend ReadOnly Property Value() As String
            Get
                Return ResourceManager.GetString("Value", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property vericube() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vericube", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property verifier16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("verifier16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Not selected ähnelt.
        '''</summary>
        Friend ReadOnly Property VerifierNotSelected() As String
            Get
                Return ResourceManager.GetString("VerifierNotSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Please select a verifier standard first! ähnelt.
        '''</summary>
        Friend ReadOnly Property VerifierSelect() As String
            Get
                Return ResourceManager.GetString("VerifierSelect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property view316_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("view316_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property view316_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("view316_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property view332_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("view332_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property view332_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("view332_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Sync Server ähnelt.
        '''</summary>
        Friend ReadOnly Property WaitDataInfo() As String
            Get
                Return ResourceManager.GetString("WaitDataInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Waiting for data from server... ähnelt.
        '''</summary>
        Friend ReadOnly Property WaitDataText() As String
            Get
                Return ResourceManager.GetString("WaitDataText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property watch16_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("watch16_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property watch32_white() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("watch32_white", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WI() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WI", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property WI1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("WI1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property jalritia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("jalritia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property JalritiaWebSite() As String
            Get
                Return ResourceManager.GetString("JalritiaWebSite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Yes ähnelt.
        '''</summary>
        Friend ReadOnly Property Yes() As String
            Get
                Return ResourceManager.GetString("Yes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Zoom ähnelt.
        '''</summary>
        Friend ReadOnly Property Zoom() As String
            Get
                Return ResourceManager.GetString("Zoom", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
