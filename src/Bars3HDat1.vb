''' <summary>
''' Reads the title and structure-file name from the form, loads the structure file, resizes shared
''' arrays to the loaded counts, then opens the next input form and closes itself. Nmatb and Npointb
''' keep the material and point counts from the last load, so arrays are reallocated only when those
''' counts change.
''' </summary>
Public Class Bars3HDat1
    Dim Nmatb As Integer
    Dim Npointb As Integer

    Private Sub SpecSet()
        Dim Titleb As String
        Dim Fstructb As String

        '   タイトルの入力データ(Title)

        Titleb = Title
        Title = TextBox1.Text()
        ' Any edit to the title marks the data as changed; nothing here clears the flag.
        If Titleb <> Title Then
            KdataChange = 1
        End If

        '   モデル作成に使用された構造ファイル名(Fstruct)

        Fstructb = Fstruct
        Fstruct = TextBox2.Text()
        If Fstructb <> Fstruct Then
            KdataChange = 1
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Titles As String
        Dim Ierr As Integer

        ' Runs first so that Fstruct holds the text box value before the file is read.
        Call SpecSet()

        Titles = ""
        Ierr = 0
        Try
            Bars3DFileU(Fstruct, Titles)
        Catch
            Ierr = -1
        End Try
        If Ierr < 0 Then
            MsgBox("構造ファイルが読み込まれていません！", , "構造ファイルエラー")
            Exit Sub
        End If
        ' An empty title falls back to the title read from the file.
        If Title = "" Then
            Title = Titles
        End If
        ' Alpha only grows: if Nmat drops from 5 to 3, the old array is kept.
        If Nmat > Nmatb Then
            ReDim Alpha(Nmat)
        End If
        ' Any change in Npoint reallocates both arrays, which discards their earlier values.
        If Npoint <> Npointb Then
            ReDim TempInit(Npoint)
            ReDim Temp(Npoint)
        End If
        Nmatb = Nmat
        Npointb = Npoint
        Dim ShowBars3HDat2 As New Bars3HDat2
        ShowBars3HDat2.Show()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call SpecSet()

        If MsgBox("ファイルへ保存しますか？", MsgBoxStyle.YesNo, "ファイル保存") = MsgBoxResult.Yes Then
            InOut = 1
            Dim ShowBars3HDat6 As New Bars3HDat6
            ShowBars3HDat6.Show()
            Me.Close()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Fstruct = TextBox2.Text()
        ' Only the FileOk handler sets this flag, so cancelling the dialog leaves Fstruct
        ' unchanged.
        KfileOK = 0
        OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.dat)|*.dat"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.FileName = Fstruct
        OpenFileDialog1.ShowDialog()
        If KfileOK > 0 Then
            Fstruct = OpenFileDialog1.FileName
            TextBox2.Text = Fstruct
        End If
    End Sub

    Private Sub Bars3HDat1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text() = Title
        TextBox2.Text() = Fstruct

        Nmatb = Nmat
        Npointb = Npoint
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        KfileOK = 1
    End Sub
End Class
