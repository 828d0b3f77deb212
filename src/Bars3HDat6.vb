''' <summary>
''' A form whose Load handler asks the user for a data file and then either reads it (InOut = 0) or
''' writes the current data to it, and closes itself in every case. Reading goes through DfileIn: an
''' optional backup copy, a first DfileInputU pass with 0, the Bars3D structure file read, then a
''' second pass with 1. KfileOK is shared state: the dialogs' FileOk handlers set it to 1, and any
''' failure resets it to 0. Load checks KfileOK after the dialog and again after DfileIn. Only on
''' success is Fm recorded in UFileA and TmpFileOut called.
''' </summary>
Public Class Bars3HDat6
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

    Private Sub DfileIn()
        Dim Fa As String = ""
        Dim Titles As String = ""
        ' The old .bak file is deleted first because File.Copy without an overwrite flag throws
        ' when the target exists.
        If KdataBackup > 0 Then
            FileName(Fm, Fa)
            Fa = Fa + ".bak"
            If System.IO.File.Exists(Fa) Then
                System.IO.File.Delete(Fa)
            End If
            System.IO.File.Copy(Fm, Fa)
        End If

        Dim er As Integer = 0
        Try
            ' The structure file is read between this mode-0 pass and the mode-1 pass below, so
            ' this order must be kept.
            DfileInputU(Fm, 0)
            KdataChange = 0
        Catch ex As System.Exception
            er = -1
        End Try
        If er < 0 Then
            KfileOK = 0
            MsgBox("入力データファイルを読み込めません！", , "ファイルエラー")
            Me.Close()
            Exit Sub
        End If

        '構造ファイル
        If Fstruct <> "" Then
            Dim er3 As Integer = 0
            Try
                Bars3DFileU(Fstruct, Titles)
            Catch ex As System.Exception
                er3 = -1
            End Try
            If er3 < 0 Then
                KfileOK = 0
                MsgBox("Bars3D構造ファイルを読み込めません！", , "ファイルエラー")
                Me.Close()
                Exit Sub
            End If
        Else
            ' An empty Fstruct is a data error, because the second pass is never reached without a
            ' structure file.
            KfileOK = 0
            MsgBox("構造ファイルが見つかりません！", , "データエラー")
            Me.Close()
            Exit Sub
        End If

        er = 0
        Try
            DfileInputU(Fm, 1)
            KdataChange = 0
        Catch ex As System.Exception
            er = -1
        End Try
        If er < 0 Then
            KfileOK = 0
            MsgBox("入力データファイルを読み込めません！", , "ファイルエラー")
            Me.Close()
        End If

    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        KfileOK = 1
    End Sub

    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        KfileOK = 1
    End Sub

    Private Sub Bars3HDat6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ii As Integer
        Dim Ft As String = ""
        ' With InOut > 0, the output name is derived from the structure file name plus "H.dat",
        ' replacing any earlier Fm.
        If InOut > 0 Then
            FileName(Fstruct, Ft)
            Fm = Ft + "H.dat"
        ElseIf Fm = "" Then
            TmpFileIn()
        End If
        ' Cleared here so that a cancelled dialog, which never raises FileOk, leaves it at 0 and
        ' skips all file work.
        KfileOK = 0
        'ファイル指定
        If InOut = 0 Then
            OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.dat)|*.dat"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.FileName = Fm
            OpenFileDialog1.ShowDialog()
            Fm = OpenFileDialog1.FileName
            If KfileOK > 0 Then
                Try
                    ' Opening and closing the file only tests that it is readable before DfileIn
                    ' runs.
                    ii = FreeFile()
                    FileOpen(ii, Fm, OpenMode.Input)
                    FileClose(ii)
                Catch
                    KfileOK = 0
                    MsgBox("指定されたデータファイルが開けません！", , "オープンエラー")
                    Me.Close()
                End Try
            End If
        Else
            SaveFileDialog1.Filter = "すべてのファイル(*.*)|*.*|データファイル(*.dat)|*.dat"
            SaveFileDialog1.FilterIndex = 2
            SaveFileDialog1.FileName = Fm
            SaveFileDialog1.CreatePrompt = True
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.ShowDialog()
            Fm = SaveFileDialog1.FileName
        End If
        If KfileOK > 0 Then
            ' 入力データファイルの読込み
            If InOut = 0 Then
                DfileIn()
                If KfileOK = 0 Then Exit Sub
            Else
                'データファイルの書込み
                DfileOutU(Fm)
                KdataChange = 0
            End If
            ' A file already in slot 1 is not added again.
            If Fm <> UFileA(1) Then
                UFileA(0) = Fm
                UFileAddA()
                KnewUFileA = 1
            End If
            Fy = ""
            TmpFileOut()
        End If
        ' The form always closes at the end of Load; a failed DfileIn has closed it already.
        Me.Close()
    End Sub

End Class
