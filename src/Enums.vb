''' <summary>Grades, lower is better; G1..G5 are A..F under their ANSI numbers.</summary>
Public Enum AnsiGrade
    A = 1
    B = 2
    C = 3
    D = 4
    F = 5
    NR = 6
    G1 = 1
    G2 = 2
    G3 = 3
    G4 = 4
    G5 = 5
End Enum

Public Enum CodeWidthView
    ITF = 1
    EAN13 = 2
    Code39 = 3
    Code128 = 4
End Enum

Public Enum KnownSymbologies
    unknown = 0
    Codabar
    Code39
    Code128
    DataMatrix
    EAN13
    EAN8
    GS1DataMatrix
    GS1128
    ITF
    ITF14
    QRCode
    UPCA
    Pharmacode
    MaxiCode
    AztecCode
    DotCode
    GS1QRCode
    GS1DataBar
End Enum

Public Enum SymbologyTyp
    unknown = 0
    Bar1D = 1
    Bar2D = 2
End Enum

''' <summary>xps subcategory of each toolbox view.</summary>
Public Enum ToolBoxView
    GS1 = 1
    CodeWidth = 2
    Product = 3
End Enum

Public Enum MainFormView
    Chart
    Reports
    Analyses
    Devices
    Users
    Settings
    Toolbox
    Process
End Enum

''' <summary>usersettings.sectionid; the program version is kept under Common.</summary>
Public Enum UserSections
    Common = 0
    db_version = 0
    Devices = 1
End Enum

Public Enum ParamValueTyp
    Text = 0
    Number = 1
End Enum

''' <summary>dtDateFormat ids and the CSV date format of a device (setting 7).</summary>
Public Enum DateLocale
    DE = 0
    US = 1
    NL = 2
    GB = 3
    FR = 4
End Enum

''' <summary>dbactive of a device: -1 test failed, 0 unknown, 1 reachable.</summary>
Public Enum Dbdevactive
    Stored = -1
    Inactive = 0
    Active = 1
End Enum

''' <summary>usersettings.sectiontyp of a device.</summary>
Public Enum DeviceSection
    Export = 4
    Synchro = 5
End Enum

Public Enum UserKeys
    Export = 6
End Enum

''' <summary>devicetyp.id</summary>
Public Enum DeviceType
    MS9505 = 1
    MS9500 = 2
    MS9570 = 3
    MS9580 = 4
    Sikon6000 = 6
    Sikon6500 = 7
    Sikon7000 = 8
    VeriCube = 9
    BS15500 = 12
End Enum

Public Enum SettingsView
    Users
    Devices
    Ini
    Licenses
    Log
End Enum

''' <summary>Tag of the encoding choices in FormOptionDialog.</summary>
Public Enum TextEncoding
    UTF8BOM = 1
    UTF8 = 2
    Unicode = 3
    ISOLatin1 = 4
    ASCII = 5
End Enum
