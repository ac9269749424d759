''' <summary>
''' Lets an admin choose a .lic file, store its text as a license in the database and see the
''' outcome in a dialog or in the error label. The save button checks isadmin, resets the list view
''' and passes the chosen path to ImportLicense. ImportLicense rejects text that FindLicense already
''' knows, then inserts it, renames the file, confirms the text parses as a License and reloads
''' licenses through ModSQL. The list view is owner-drawn, with selected rows filled Peru and
''' lettered white. lblError is shared feedback, cleared on load, before each import and whenever
''' the selection changes.
''' </summary>
Public Class FormLicense
    Private Sub FormLicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblEditHeader.BackColor = myColor.Header1BackColor
        ButtonFlat(btnCancel)
        ButtonFlat(btnSave)
        lblError.Text = ""
        btnSave.Enabled = True
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        InitLicenses()
    End Sub

    ''' <summary>
    ''' Leaves the list view empty with one 400-pixel column titled from the resources; because it
    ''' runs before each import, rows added with AddLicense are dropped each time.
    ''' </summary>
    Public Sub InitLicenses()

        lvSettings.Items.Clear()
        lvSettings.Columns.Clear()
        lvSettings.BeginUpdate()

        lvSettings.Columns.Add(My.Resources.Resources.Licenses, 400)
        lvSettings.EndUpdate()
        lvSettings.Invalidate()
    End Sub

    Public Sub AddLicense(ByVal filename As String)
        ' Only the name part is shown, so "C:\keys\site.lic" appears as "site.lic".
        Dim myitem As ListViewItem = New ListViewItem(System.IO.Path.GetFileName(filename))

        lvSettings.Items.Add(myitem)

    End Sub

    Public Sub ImportLicense(filename As String)
        Dim file As String
        Dim myLicense As String
        Dim newLicenseId As Integer
        Dim thisLicense As License
        myLicense = System.IO.File.ReadAllText(filename)
        file = System.IO.Path.GetFileNameWithoutExtension(filename)

        ' A negative result is taken to mean the text is not stored yet; any other result only
        ' sets the already-imported message, with no insert, rename or dialog.
        If ModSQL.FindLicense(myLicense) < 0 Then
            newLicenseId = ModSQL.InsertLicense(myLicense)
            ' Renames the file in its own folder to the same name with ".imp", so "site.lic"
            ' becomes "site.imp" and no longer matches the *.lic filter; this happens whatever id
            ' the insert returned.
            System.IO.File.Move(filename, System.IO.Path.Combine(System.IO.Path.GetDirectoryName(filename), System.IO.Path.GetFileNameWithoutExtension(filename) + ".imp"))
            ' The licence check in New License refuses an unreadable key; it then counts as not
            ' imported, as in LicenseCheck.
            If newLicenseId > 0 Then
                Try
                    ' thisLicense is assigned only here, and the success dialog reads its number
                    ' only when this line succeeded, since a caught failure sets newLicenseId to
                    ' 0.
                    thisLicense = New License(myLicense)
                Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is FormatException
                    ' Only argument and format errors are caught; any other exception leaves
                    ' ImportLicense.
                    newLicenseId = 0
                End Try
            End If
            If newLicenseId > 0 Then
                Using f As New FormOKDialog(My.Resources.settingsRes.DlgLicenseImport + ": " + thisLicense.number.ToString(), My.Resources.settingsRes.DLGLicenseFile, MessageBoxButtons.OK)
                    f.ShowDialog(Me)
                End Using
            Else
                Using f As New FormOKDialog(My.Resources.settingsRes.DlgLicenseNotImport, My.Resources.settingsRes.DLGLicenseFile, MessageBoxButtons.OK)
                    f.ShowDialog(Me)
                End Using
            End If
            ' Runs for both dialog outcomes once an insert was attempted.
            ModSQL.LoadLicenses()
        Else
            lblError.Text = My.Resources.settingsRes.LicenseAlreadyImported
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Users who are not admins only see the message; no file dialog opens.
        If isadmin Then
            Dim dateiauswahl As OpenFileDialog = New OpenFileDialog
            Dim fileName As String
            fileName = ""

            InitLicenses()

            lblError.Text = ""

            dateiauswahl.Title = "Lizenzdatei auswählen"
            dateiauswahl.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            dateiauswahl.Filter = "Lizenzdateien (*.lic)|*.lic"
            dateiauswahl.FilterIndex = 1
            dateiauswahl.RestoreDirectory = True

            If dateiauswahl.ShowDialog() = DialogResult.OK Then
                fileName = dateiauswahl.FileName
                If fileName.Length > 0 Then
                    ImportLicense(fileName)
                End If
            End If
        Else
            lblError.Text = My.Resources.settingsRes.NoChangesAllowed
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it is shown modally, and the caller receives
        ' Abort.
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub lvSettings_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvSettings.DrawColumnHeader
    End Sub

    Private Sub lvSettings_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvSettings.DrawItem

        If e.Item.Selected = True Then
            ' Selected rows get only a focus rectangle here; their text is drawn in DrawSubItem.
            e.DrawFocusRectangle()
        End If

    End Sub
    Private Sub lvSettings_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvSettings.DrawSubItem

        Dim flags As TextFormatFlags = TextFormatFlags.Default
        Dim st As StringFormat
        st = New StringFormat()
        Try
            If e.Item.Selected = True Then
                ' Unselected cells get black text with no fill.
                e.Graphics.FillRectangle(Brushes.Peru, e.Bounds)
                TextRenderer.DrawText(e.Graphics, e.SubItem.Text, lvSettings.Font, e.Bounds, Color.White, flags)
            Else
                TextRenderer.DrawText(e.Graphics, e.SubItem.Text, lvSettings.Font, e.Bounds, Color.Black, flags)
            End If
        Finally
            st.Dispose()
        End Try

    End Sub

    Private Sub lvSettings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvSettings.SelectedIndexChanged
        lblError.Text = ""
    End Sub
End Class
