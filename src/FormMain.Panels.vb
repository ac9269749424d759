' Stacks the side panel's barcode checkboxes and GS1 sub-options vertically below cbCodebreite,
' switches the UI language through a confirmation dialog, an INI write and an application restart,
' and tints the lblMenu labels while they are pressed in the Devices view. ToolBoxVisible and
' GS1SubMenuVisible both move cbProduct, so whichever runs last decides where it sits.
' GS1SubMenuVisible starts from cbGS1.Top, so it should run after ToolBoxVisible has placed cbGS1.
' Gs1SubMenu has to be assigned before either GS1 method runs, since For Each over Nothing throws.
Partial Public Class FormMain
    Inherits Form
    Implements IMessageFilter


    Private Gs1SubMenu As List(Of CheckBox)
    Public MdiSettings As FormSettings

    Public Sub ToolBoxVisible(ByVal [state] As Boolean)

        If [state] Then
            ' cbGS1 leaves room for four barcode rows plus a 10 pixel gap. With cbCodebreite at
            ' Top 100, Height 20 and boxes 20 high, the boxes sit at 122, 144, 166 and 188, and
            ' cbGS1 lands at 100+20+10+4*22 = 218.
            Me.cbGS1.Top = Me.cbCodebreite.Top + 0 + Me.cbCodebreite.Height + 10 + 4 * (Me.cbITF.Height + 2)
            Me.cbProduct.Top = Me.cbGS1.Top + Me.cbGS1.Height + 2
            Me.cbITF.Visible = True
            Me.cbITF.Top = Me.cbCodebreite.Top + Me.cbCodebreite.Height + 2
            Me.cbEAN13.Visible = True
            Me.cbEAN13.Top = Me.cbITF.Top + Me.cbITF.Height + 2
            Me.cbCode39.Visible = True
            Me.cbCode39.Top = Me.cbEAN13.Top + Me.cbEAN13.Height + 2
            Me.cbCode128.Visible = True
            Me.cbCode128.Top = Me.cbCode39.Top + Me.cbCode39.Height + 2
        Else
            Me.cbITF.Visible = False
            Me.cbEAN13.Visible = False
            Me.cbCode39.Visible = False
            Me.cbCode128.Visible = False
            ' When the barcode boxes are collapsed, cbGS1 moves up under cbCodebreite. cbProduct
            ' gets the same 10 pixel gap that GS1SubMenuVisible(False) uses.
            Me.cbGS1.Top = Me.cbCodebreite.Top + Me.cbCodebreite.Height + 10
            Me.cbProduct.Top = Me.cbGS1.Top + Me.cbGS1.Height + 10

        End If
    End Sub
    Public Sub GS1SubMenuVisible(ByVal [state] As Boolean)

        Dim vCounter As Integer
        ' Each visible box is placed at vCounter, which then advances by that box's height plus 2,
        ' so the boxes stack in list order. The extra 8 on cbProduct gives a 10 pixel gap below
        ' the last box.
        vCounter = Me.cbGS1.Top + Me.cbGS1.Height + 2
        If [state] Then
            For Each Gs1Box As CheckBox In Gs1SubMenu
                Gs1Box.Top = vCounter + 0
                Gs1Box.Visible = True
                vCounter += Gs1Box.Height + 2
            Next
            Me.cbProduct.Top = vCounter + 8
        Else
            For Each Gs1Box As CheckBox In Gs1SubMenu
                Gs1Box.Visible = False
            Next
            Me.cbProduct.Top = Me.cbGS1.Top + Me.cbGS1.Height + 10

        End If
    End Sub
    ''' <summary>
    ''' Only Checked is cleared; the boxes keep their visibility and positions.
    ''' </summary>
    Public Sub GS1SubMenuUnselect()
        For Each Gs1Box As CheckBox In Gs1SubMenu
            Gs1Box.Checked = False
        Next
    End Sub


    Private Sub FormMain_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)

    End Sub
    Private Sub btnLangEn_Click(sender As Object, e As EventArgs) Handles btnLangEn.Click
        ' The Language and Culture keys are written only on Yes and before Application.Restart. A
        ' No reply changes nothing.
        If Me.ChangeLanguage("en") = MsgBoxResult.Yes Then
            INI_Write("Application", "Language", "en", IniFile)
            INI_Write("Application", "Culture", "en-US", IniFile)
            AppRestart = True
            Application.Restart()
        End If
    End Sub

    Private Sub btnLangFr_Click(sender As Object, e As EventArgs) Handles btnLangFr.Click
        If Me.ChangeLanguage("fr") = MsgBoxResult.Yes Then
            INI_Write("Application", "Language", "fr", IniFile)
            INI_Write("Application", "Culture", "fr-FR", IniFile)
            AppRestart = True
            Application.Restart()
        End If
    End Sub

    Private Sub btnLangDe_Click(sender As Object, e As EventArgs) Handles btnLangDe.Click
        If Me.ChangeLanguage("de") = MsgBoxResult.Yes Then
            INI_Write("Application", "Language", "de", IniFile)
            INI_Write("Application", "Culture", "de-DE", IniFile)
            AppRestart = True
            Application.Restart()
        End If
    End Sub

    ''' <summary>
    ''' lang is untyped, and any value other than "en" or "fr" gets the German name in the prompt.
    ''' The dialog's result is returned as MsgBoxResult, and the Yes value is 6 in both enums.
    ''' </summary>
    Public Function ChangeLanguage(ByVal lang) As MsgBoxResult
        Dim LngMessage As String
        Dim LngReply As MsgBoxResult
        If lang = "en" Then
            LngMessage = String.Format(My.Resources.settingsRes.DlgChangeLang, My.Resources.Resources.English)
        ElseIf lang = "fr" Then
            LngMessage = String.Format(My.Resources.settingsRes.DlgChangeLang, My.Resources.Resources.French)
        Else
            LngMessage = String.Format(My.Resources.settingsRes.DlgChangeLang, My.Resources.Resources.German)
        End If
        LngMessage = LngMessage + Environment.NewLine + My.Resources.settingsRes.DlgChangeLang2
        Using LngForm As New FormOKDialog(LngMessage, My.Resources.settingsRes.DLgChangeLangTitle, MessageBoxButtons.YesNo)
            LngReply = LngForm.ShowDialog(Me)
        End Using
        Return LngReply
    End Function


    ''' <summary>
    ''' This is wired to btnFullscreen. It calls FullScreenToggle(False) first and then runs
    ''' LblBtn_Click as if LblBtn1 had been clicked.
    ''' </summary>
    Private Sub btnThumbFull_Click(sender As Object, e As EventArgs) Handles btnFullscreen.Click

        Me.FullScreenToggle(False)
        Me.LblBtn_Click(Me.LblBtn1, System.EventArgs.Empty)

    End Sub
    Private Sub lblMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles lblMenu5.MouseDown, lblMenu4.MouseDown, lblMenu3.MouseDown,
                                                                                 lblMenu2.MouseDown, lblMenu1.MouseDown, lblMenu6.MouseDown
        Dim vMnuId As String = CType(sender, Label).Name

        ' The last character of the label name is the menu id, so lblMenu1 to lblMenu6 give "1" to
        ' "6". The tint applies only to labels that have an image, in the Devices view, for menus
        ' 1, 2 and 5.
        vMnuId = vMnuId.Substring(vMnuId.Length - 1, 1)
        If CType(sender, Label).Image IsNot Nothing Then
            Select Case ViewState
                Case MainFormView.Devices
                    If vMnuId = "1" OrElse vMnuId = "2" OrElse vMnuId = "5" Then
                        CType(sender, Label).BackColor = myColor.LabelSelectBackColorHigh
                    End If
            End Select
        End If
    End Sub
    Private Sub lblMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles lblMenu5.MouseUp, lblMenu4.MouseUp, lblMenu3.MouseUp,
                                                                               lblMenu2.MouseUp, lblMenu1.MouseUp, lblMenu6.MouseUp
        Dim vMnuId As String = CType(sender, Label).Name

        ' MouseUp undoes MouseDown by restoring LabelSelectBackColor under the same label, view
        ' and id conditions.
        vMnuId = vMnuId.Substring(vMnuId.Length - 1, 1)
        If CType(sender, Label).Image IsNot Nothing Then
            Select Case ViewState
                Case MainFormView.Devices
                    If vMnuId = "1" OrElse vMnuId = "2" OrElse vMnuId = "5" Then
                        CType(sender, Label).BackColor = myColor.LabelSelectBackColor
                    End If
            End Select
        End If
    End Sub

    Private Sub tmrAnimate_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnimate.Tick
    End Sub

    Private Sub btnSettingsAct_Click(sender As Object, e As EventArgs) Handles btnSettingsAct.Click
        ' MdiSettings must already hold a form, or this call throws.
        Me.MdiSettings.ViewSetting(SettingsView.Log)
    End Sub

    Private Sub lblFSTime_Click(sender As Object, e As EventArgs) Handles lblFSTime.Click

    End Sub
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing components throws.
        Try
            If Disposing AndAlso Me.components IsNot Nothing Then
                Me.components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

#End Region

End Class
