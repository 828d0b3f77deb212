''' <summary>
''' Form that loads an input data file and its structure file, checks material properties, and on
''' success shows a new Bars3HCal3 form. Button1 runs the steps in order and stops with a message
''' box at the first load or property failure. The dialog buttons and the FileOk handlers share
''' KfileOK, so a cancelled dialog leaves Fm and Fy unchanged.
''' </summary>
Public Class Bars3HCalc

    ''' <summary>
    ''' Sets kh to -1 at the first required DataMat value that is zero or negative; i and j are
    ''' ByRef so the caller can report where it stopped. With Ntype 1 only columns 1, 2, 4, 12 and
    ''' 13 are required, otherwise every column but 3; e.g. with Ntype 1 a zero in column 5 passes
    ''' but a zero in column 12 fails.
    ''' </summary>
    Private Sub MatErrorCheck(ByRef i As Integer, ByRef j As Integer, ByRef kh As Integer)
        kh = 0
        For i = 1 To Nmat
            For j = 1 To Mprop
                Dim xbuf As Single = DataMat(i, j)
                Dim kdy As Integer = 0
                If Ntype = 1 Then
                    If (j < 5 And j <> 3) Then
                        kdy = 1
                    ElseIf (j = 12 Or j = 13) Then
                        kdy = 1
                    End If
                Else
                    If j <> 3 Then
                        kdy = 1
                    End If
                End If

                If kdy > 0 Then
                    If xbuf <= 0.0# Then
                        kh = -1
                        Exit Sub
                    End If
                End If
            Next j
        Next i

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Titles As String = ""
        Dim i As Integer, j As Integer
        Fm = TextBox1.Text
        Fy = TextBox2.Text
        Try
            ' Opening and closing a reader only tests readability, so a bad path is reported
            ' before any parsing.
            Dim st As New System.IO.StreamReader(Fm)
            st.Close()
        Catch
            MsgBox("入力データファイルが開けません！", MsgBoxStyle.OkOnly, "オープンエラー")
            Exit Sub
        End Try
        Dim k As Integer = 0
        Dim kh As Integer
        Try
            Call DfileInputU(Fm, 0)
        Catch ex As Exception
            k = -1
        End Try
        If k < 0 Then
            MsgBox("入力データファイルを読み込めません！", MsgBoxStyle.OkOnly, "ファイルエラー")
            Exit Sub
        End If
        ' The structure file is read between the two DfileInputU passes, so the second pass runs
        ' only after Bars3DFileU succeeds.
        If System.IO.File.Exists(Fstruct) = True Then
            k = 0
            Try
                Call Bars3DFileU(Fstruct, Titles)
            Catch ex As Exception
                k = -1
            End Try
            If k < 0 Then
                MsgBox("Bars3D構造ファイルを読み込めません！", MsgBoxStyle.OkOnly, "ファイルエラー")
                Exit Sub
            End If
        Else
            MsgBox("構造ファイルが見つかりません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        k = 0
        Try
            Call DfileInputU(Fm, 1)
        Catch ex As Exception
            k = -1
        End Try
        If k < 0 Then
            MsgBox("入力データファイルを読み込めません！", MsgBoxStyle.OkOnly, "ファイルエラー")
            Exit Sub
        End If
        ' k is reused as the check flag; on failure i and j still hold the material and property
        ' numbers shown in the message.
        Call MatErrorCheck(i, j, k)
        If k < 0 Then
            MsgBox("材料番号" + LTrim(Str(i)) + "の" + Str(j) + "番目の物性値が入力されていません！", MsgBoxStyle.OkOnly, "入力データエラー")
            Exit Sub
        End If
        Call TmpFileOut()
        Call DataCheck(0, kh)
        If kh = 0 Then
            Call VCosCalc(k)
            If k = 0 Then
                CalcRes = ""
                Dim bc1 As Bars3HCal3 = New Bars3HCal3
                bc1.Show()
            End If
        End If
        ' Reached whether or not DataCheck and VCosCalc succeed, so the form closes either way.
        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim Ftmp As String
        Ftmp = ""
        ' Cleared before the dialog and set only by the FileOk handler, so Cancel leaves Fm and
        ' the text boxes untouched.
        KfileOK = 0
        OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.dat)|*.dat"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.FileName = Fm
        OpenFileDialog1.ShowDialog()

        If KfileOK > 0 Then
            Fm = OpenFileDialog1.FileName
            TextBox1.Text = Fm
            If Fm <> "" Then
                Call FileName(Fm, Ftmp)
                Fy = Ftmp + ".rep"
                TextBox2.Text = Fy
            End If
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim s0 As String
        s0 = ""
        ' The suggested report name is rebuilt from Fm with a .rep extension, replacing any
        ' earlier Fy.
        If Fm <> "" Then
            Call FileName(Fm, s0)
            Fy = s0 + ".rep"
        End If
        KfileOK = 0
        SaveFileDialog1.Filter = "すべてのファイル(*.*)|*.*|計算結果ファイル(*.rep)|*.rep"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.FileName = Fy
        SaveFileDialog1.CreatePrompt = True
        SaveFileDialog1.OverwritePrompt = True
        SaveFileDialog1.ShowDialog()
        If KfileOK > 0 Then
            Fy = SaveFileDialog1.FileName
            TextBox2.Text = Fy
        End If

    End Sub

    Private Sub Bars3HCalc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Ftmp As String
        Ftmp = ""
        ' TmpFileIn is called only when Fm is empty; an Fm still empty afterwards leaves the
        ' report box blank.
        If Fm = "" Then Call TmpFileIn()
        TextBox1.Text = Fm
        If Fm <> "" Then
            Call FileName(Fm, Ftmp)
            Fy = Ftmp + ".rep"
            TextBox2.Text = Fy
        Else
            TextBox2.Text = ""
        End If

    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

        KfileOK = 1

    End Sub

    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk

        KfileOK = 1

    End Sub

End Class
