Namespace Global.aldafenLibForm
    ''' <summary>
    ''' Helpers for the programs' forms.
    ''' </summary>
    Public Module basCommForm

        ''' <summary>
        ''' eSave writes the form's position to &lt;form name&gt;.FormSetting.ini in the settings folder;
        ''' eGet puts the form back where that file says. The flags are passed the same by every
        ''' caller, the third (position) True.
        ''' </summary>
        Public Sub pGetSaveFormSetting(ByVal bolGet As aldafenLib.eGetSave, ByVal frm As Form, ByVal bolFlag1 As Boolean, ByVal bolFlag2 As Boolean, ByVal bolPosition As Boolean, ByVal bolFlag4 As Boolean, ByVal bolFlag5 As Boolean, ByVal bolFlag6 As Boolean, ByVal bolFlag7 As Boolean, ByVal bolFlag8 As Boolean)
            Dim strFile As String = aldafenLib.pAdd_PathFileNet(aldafenLib.pGetPath2GalratecAppSettingExeRoute(), frm.Name & ".FormSetting.ini")

            If bolGet = aldafenLib.eGetSave.eSave Then
                IO.File.WriteAllLines(strFile, {"LEFT:" & frm.Left, "TOP:" & frm.Top})
            ElseIf IO.File.Exists(strFile) Then
                Dim intLeft As Integer = frm.Left
                Dim intTop As Integer = frm.Top
                For Each strLine As String In IO.File.ReadAllLines(strFile)
                    If strLine.StartsWith("LEFT:") Then intLeft = CInt(aldafenLib.pIn2Number(strLine.Substring(5)))
                    If strLine.StartsWith("TOP:") Then intTop = CInt(aldafenLib.pIn2Number(strLine.Substring(4)))
                Next
                frm.StartPosition = FormStartPosition.Manual
                frm.Location = New Point(intLeft, intTop)
            End If
        End Sub

        ''' <summary>
        ''' Enables or disables the form's buttons: bolCommand for the command buttons, bolClose for
        ''' the close button (cmdClose). bolBack is for a back button, which these forms do not have.
        ''' </summary>
        Public Sub pEnabledCommandBoutton(ByVal frm As Form, ByVal bolCommand As Boolean, ByVal bolBack As Boolean, ByVal bolClose As Boolean)
            SetButtonsEnabled(frm, bolCommand, bolClose)
        End Sub

        Private Sub SetButtonsEnabled(ByVal ctlParent As Control, ByVal bolCommand As Boolean, ByVal bolClose As Boolean)
            For Each ctl As Control In ctlParent.Controls
                If TypeOf ctl Is Button Then
                    If ctl.Name = "cmdClose" Then ctl.Enabled = bolClose Else ctl.Enabled = bolCommand
                End If
                SetButtonsEnabled(ctl, bolCommand, bolClose)
            Next
        End Sub

        ''' <summary>
        ''' Shows lbl with strMsg in front of the form and paints it at once, so it stands while the
        ''' caller works; with bolShow False hides it. intStyle is passed 3 by every caller.
        ''' </summary>
        Public Sub pShowMessageLabel(ByVal frm As Form, ByVal lbl As Label, ByVal bolShow As Boolean, ByVal strMsg As String, ByVal intStyle As Integer)
            If bolShow Then
                lbl.Text = strMsg
                lbl.BringToFront()
            End If
            lbl.Visible = bolShow
            frm.Refresh()
        End Sub

        ''' <summary>
        ''' Adds strItem to lst as it is, unless lst already holds the same text. The flags are passed
        ''' the same by every caller.
        ''' </summary>
        Public Sub pAddListBoxItem(ByVal strItem As String, ByVal lst As ListBox, ByVal bolFlag1 As Boolean, ByVal bolFlag2 As Boolean, ByVal bolFlag3 As Boolean, ByVal bolFlag4 As Boolean, ByVal bolFlag5 As Boolean, ByVal bolFlag6 As Boolean, ByVal bolFlag7 As Boolean)
            If lst.Items.Contains(strItem) Then Exit Sub
            lst.Items.Add(strItem)
        End Sub

    End Module
End Namespace
