''' <summary>Colours and fonts of the program's flat look.</summary>
Public Module myColor
    ''' <summary>
    ''' Each font is built from Fontname when the module is first used, so changing Fontname later
    ''' does not change these Font objects.
    ''' </summary>
    Public Fontname As String = "Microsoft Sans Serif"
    Public Font8 As New Font(Fontname, 8)
    Public Font8Bold As New Font(Fontname, 8, FontStyle.Bold)
    Public Font10 As New Font(Fontname, 10)
    Public Font10Bold As New Font(Fontname, 10, FontStyle.Bold)
    Public Font12 As New Font(Fontname, 12)
    Public Font12Bold As New Font(Fontname, 12, FontStyle.Bold)

    Public db_back As Color = Color.FromArgb(45, 45, 48)
    Public db_darkgray As Color = Color.FromArgb(64, 64, 64)
    Public db_midgray As Color = Color.FromArgb(128, 128, 128)
    Public db_lightgray As Color = Color.FromArgb(211, 211, 211)
    Public db_green As Color = Color.FromArgb(0, 150, 64)
    Public db_red As Color = Color.FromArgb(200, 30, 30)
    Public db_pink As Color = Color.FromArgb(255, 192, 203)
    Public db_lightblue As Color = Color.FromArgb(0, 120, 215)
    Public gray240 As Color = Color.FromArgb(240, 240, 240)

    ''' <summary>
    ''' Color is a structure, so these fields copy the db_ values; reassigning db_darkgray later
    ''' leaves LabelBackColor as it was.
    ''' </summary>
    Public LabelBackColor As Color = db_darkgray
    Public LabelForeColor As Color = Color.White
    Public LabelSelectForeColor As Color = Color.White
    Public LabelSelectBackColor As Color = db_lightblue
    Public LabelSelectBackColorHigh As Color = Color.FromArgb(0, 90, 170)
    Public LabelNoSelectForeColor As Color = db_lightgray
    Public LabelNoSelectBackColor As Color = db_darkgray
    Public PanelBackColor As Color = db_back
    Public PanelForeColor As Color = Color.White
    Public PanelDialogBackColor As Color = Color.FromArgb(80, 80, 80)
    Public Header1BackColor As Color = db_lightblue
    Public MainBackColor As Color = db_back

    ''' <summary>
    ''' ColorA holds the same values as db_green and ColorF the same as db_red, but as separate
    ''' fields, so changing one pair member does not change the other.
    ''' </summary>
    Public ColorA As Color = Color.FromArgb(0, 150, 64)
    Public ColorB As Color = Color.FromArgb(140, 198, 63)
    Public ColorC As Color = Color.FromArgb(255, 204, 0)
    Public ColorD As Color = Color.FromArgb(255, 128, 0)
    Public ColorE As Color = Color.FromArgb(128, 128, 128)
    Public ColorF As Color = Color.FromArgb(200, 30, 30)

    ''' <summary>
    ''' Colours are read when the sub is called, so later changes to LabelBackColor affect only
    ''' buttons styled afterwards.
    ''' </summary>
    Public Sub ButtonFlat(btn As Button)
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0
        btn.BackColor = LabelBackColor
        btn.ForeColor = LabelForeColor
    End Sub

    ''' <summary>
    ''' An unchecked box shows LabelBackColor and a checked one LabelSelectBackColor. The text
    ''' colour is set once here and stays the same in both states.
    ''' </summary>
    Public Sub CheckboxFlat(cb As CheckBox)
        cb.FlatStyle = FlatStyle.Flat
        cb.FlatAppearance.BorderSize = 0
        cb.FlatAppearance.CheckedBackColor = LabelSelectBackColor
        cb.BackColor = LabelBackColor
        cb.ForeColor = LabelNoSelectForeColor
    End Sub
End Module
