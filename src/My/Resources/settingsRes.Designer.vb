Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class settingsRes
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("dashboard.settingsRes", GetType(settingsRes).Assembly)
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
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property DeviceChange() As String
            Get
                Return ResourceManager.GetString("DeviceChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeviceDel() As String
            Get
                Return ResourceManager.GetString("DeviceDel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeviceNew() As String
            Get
                Return ResourceManager.GetString("DeviceNew", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgChangeLang() As String
            Get
                Return ResourceManager.GetString("DlgChangeLang", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgChangeLang2() As String
            Get
                Return ResourceManager.GetString("DlgChangeLang2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DLgChangeLangTitle() As String
            Get
                Return ResourceManager.GetString("DLgChangeLangTitle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgDeviceDataDel() As String
            Get
                Return ResourceManager.GetString("DlgDeviceDataDel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgDeviceDataDelText() As String
            Get
                Return ResourceManager.GetString("DlgDeviceDataDelText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgDeviceDel() As String
            Get
                Return ResourceManager.GetString("DlgDeviceDel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgDeviceDelText() As String
            Get
                Return ResourceManager.GetString("DlgDeviceDelText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DLGLicenseFile() As String
            Get
                Return ResourceManager.GetString("DLGLicenseFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgLicenseImport() As String
            Get
                Return ResourceManager.GetString("DlgLicenseImport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgLicenseNotImport() As String
            Get
                Return ResourceManager.GetString("DlgLicenseNotImport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgLicenseReset() As String
            Get
                Return ResourceManager.GetString("DlgLicenseReset", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgLicenseResetErrorText() As String
            Get
                Return ResourceManager.GetString("DlgLicenseResetErrorText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgLicenseResetText() As String
            Get
                Return ResourceManager.GetString("DlgLicenseResetText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgUserDel() As String
            Get
                Return ResourceManager.GetString("DlgUserDel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgUserDelFail() As String
            Get
                Return ResourceManager.GetString("DlgUserDelFail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DlgUserDelText() As String
            Get
                Return ResourceManager.GetString("DlgUserDelText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorDeviceTypNotFound() As String
            Get
                Return ResourceManager.GetString("ErrorDeviceTypNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorNoChanges() As String
            Get
                Return ResourceManager.GetString("ErrorNoChanges", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorPortNumeric() As String
            Get
                Return ResourceManager.GetString("ErrorPortNumeric", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IniChange() As String
            Get
                Return ResourceManager.GetString("IniChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicenseAlreadyImported() As String
            Get
                Return ResourceManager.GetString("LicenseAlreadyImported", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicenseImport() As String
            Get
                Return ResourceManager.GetString("LicenseImport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicenseReset() As String
            Get
                Return ResourceManager.GetString("LicenseReset", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicenseUse() As String
            Get
                Return ResourceManager.GetString("LicenseUse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvDevDBname() As String
            Get
                Return ResourceManager.GetString("lvDevDBname", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvDevDBuser() As String
            Get
                Return ResourceManager.GetString("lvDevDBuser", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvDevLocation() As String
            Get
                Return ResourceManager.GetString("lvDevLocation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvDevName() As String
            Get
                Return ResourceManager.GetString("lvDevName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvDevPort() As String
            Get
                Return ResourceManager.GetString("lvDevPort", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvDevSerial() As String
            Get
                Return ResourceManager.GetString("lvDevSerial", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvDevServer() As String
            Get
                Return ResourceManager.GetString("lvDevServer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvDevTyp() As String
            Get
                Return ResourceManager.GetString("lvDevTyp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvIniName() As String
            Get
                Return ResourceManager.GetString("lvIniName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvIniValue() As String
            Get
                Return ResourceManager.GetString("lvIniValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLicenseBegin() As String
            Get
                Return ResourceManager.GetString("lvLicenseBegin", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLicenseExpire() As String
            Get
                Return ResourceManager.GetString("lvLicenseExpire", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLicenseKey() As String
            Get
                Return ResourceManager.GetString("lvLicenseKey", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLicenseTerm() As String
            Get
                Return ResourceManager.GetString("lvLicenseTerm", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLogAction() As String
            Get
                Return ResourceManager.GetString("lvLogAction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LvLogDate() As String
            Get
                Return ResourceManager.GetString("LvLogDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLogHostName() As String
            Get
                Return ResourceManager.GetString("lvLogHostName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLogMsg() As String
            Get
                Return ResourceManager.GetString("lvLogMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLogNr() As String
            Get
                Return ResourceManager.GetString("lvLogNr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvLogUserId() As String
            Get
                Return ResourceManager.GetString("lvLogUserId", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LvLogUserName() As String
            Get
                Return ResourceManager.GetString("LvLogUserName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvUserAccount() As String
            Get
                Return ResourceManager.GetString("lvUserAccount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvUserDep() As String
            Get
                Return ResourceManager.GetString("lvUserDep", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvUserFac() As String
            Get
                Return ResourceManager.GetString("lvUserFac", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvUserName() As String
            Get
                Return ResourceManager.GetString("lvUserName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvUserRole() As String
            Get
                Return ResourceManager.GetString("lvUserRole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lvUserUser() As String
            Get
                Return ResourceManager.GetString("lvUserUser", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoChangesAllowed() As String
            Get
                Return ResourceManager.GetString("NoChangesAllowed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserChange() As String
            Get
                Return ResourceManager.GetString("UserChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserDel() As String
            Get
                Return ResourceManager.GetString("UserDel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserNew() As String
            Get
                Return ResourceManager.GetString("UserNew", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
