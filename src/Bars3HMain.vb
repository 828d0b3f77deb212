''' <summary>
''' Main window. On Load it reads the settings file and shows the recent-file list, and its menu
''' items open the data, calculation and file-open screens. A recent-file item takes the same path
''' as Open, with Fm already set to its path. KnewUFileA asks for the list to be redrawn on the next
''' activation or opening of the file menu. Closing asks for confirmation while KdataChange is
''' positive.
''' </summary>
Public Class Bars3HMain

    ''' <summary>
    ''' Shows UFileA(1..4) as the recent-file items, hiding the empty ones.
    ''' </summary>
    Private Sub UFileDisp()
        ' Items(0..3) show UFileA(1..4); UFileA(0) is never shown.
        Dim Items() As ToolStripMenuItem = {UFileMenu1, UFileMenu2, UFileMenu3, UFileMenu4}
        Dim I As Integer
        For I = 1 To 4
            Items(I - 1).Text = UFileA(I)
            ' A list holding one file shows just one item.
            Items(I - 1).Visible = (UFileA(I) <> "")
        Next I
        BackupMenu.Checked = (KdataBackup = 1)
    End Sub

    Private Sub OpenMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMenu.Click
        InOut = 0
        Dim ShowBars3HDat6 As New Bars3HDat6
        ShowBars3HDat6.Show()
    End Sub

    Private Sub UFileMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UFileMenu1.Click, UFileMenu2.Click, UFileMenu3.Click, UFileMenu4.Click
        ' The item's text is the full path, so Fm names the file before the Open screen reads it.
        Fm = CType(sender, ToolStripMenuItem).Text
        OpenMenu_Click(sender, e)
    End Sub

    Private Sub BackupMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupMenu.Click
        ' 1 - x swaps 0 and 1.
        KdataBackup = 1 - KdataBackup
        BackupMenu.Checked = (KdataBackup = 1)
        ' Saved at once so the choice is kept on the next start.
        TmpFileOut()
    End Sub

    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenu.Click
        Me.Close()
    End Sub

    Private Sub DataMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataMenu.Click
        Dim ShowBars3HDat1 As New Bars3HDat1
        ShowBars3HDat1.Show()
    End Sub

    Private Sub CalcMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcMenu.Click
        Dim ShowBars3HCalc As New Bars3HCalc
        ShowBars3HCalc.Show()
    End Sub

    Private Sub Bars3HMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TmpFileIn()
        UFileDisp()
    End Sub

    ''' <summary>
    ''' Under Mono the form is not activated again when a file dialog closes, so the list is also
    ''' brought up to date when the ファイル menu opens.
    ''' </summary>
    Private Sub Bars3HMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated, FileMenu.DropDownOpening
        ' Redraws only when flagged, then clears the flag so later activations skip it.
        If KnewUFileA > 0 Then
            UFileDisp()
            KnewUFileA = 0
        End If
    End Sub

    Private Sub Bars3HMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If KdataChange > 0 Then
            ' Answering No cancels the close and keeps the window open.
            If MsgBox("データが保存されていません。終了しますか？", MsgBoxStyle.YesNo, "終了") = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

End Class
