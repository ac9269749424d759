''' <summary>Settings view: users, devices, INI, licences and the log.</summary>
Public Class FormSettings
    Inherits Form
    Public Sub ViewSetting(view As SettingsView)
    End Sub
End Class
