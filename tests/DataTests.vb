Imports System.IO

''' <summary>
''' The data jobs as a user runs them: entering the heat data, saving it and opening it again.
''' </summary>
Public Class DataTests

    ''' <summary>
    ''' A frame of three nodes, two members of two materials, fixed at nodes 1 and 3.
    ''' </summary>
    Friend Const Frame As String =
        """Test frame""" & vbCrLf &
        "2, 3, 2, 2, 2" & vbCrLf &
        "0, 0, 0" & vbCrLf & "0, 0, 300" & vbCrLf & "400, 0, 300" & vbCrLf &
        "1, 2, 1, 0" & vbCrLf & "2, 3, 2, 0" & vbCrLf &
        "20500, 7900, 0, 50, 2000, 1000, 3000, 200, 100, 40, 40, 23.5, 23.5" & vbCrLf &
        "7000, 2700, 0, 30, 900, 500, 1400, 90, 60, 25, 25, 9, 9" & vbCrLf &
        "1, 1, 1, 1, 1, 1, 1" & vbCrLf & "3, 1, 1, 1, 1, 1, 1" & vbCrLf

    ''' <summary>
    ''' Writes text to a new file in a new folder and gives back its path.
    ''' </summary>
    Friend Shared Function NewFile(ByVal name As String, ByVal text As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Dim p As String = Path.Combine(dir, name)
        File.WriteAllText(p, text)
        Return p
    End Function

    Private Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().SingleOrDefault()
    End Function

    <Fact>
    Public Sub DataInputStoresTheThreeStages()
        Title = ""
        Fstruct = ""
        Using d As New Dialogs With {.InputText = "20"}
            Dim f1 As New Bars3HDat1
            f1.Show()
            f1.TextBox2.Text = NewFile("Frame.dat", Frame)
            f1.Button1.PerformClick()
            Assert.Equal("Test frame", Title)
            Dim f2 As Bars3HDat2 = OpenForm(Of Bars3HDat2)()

            ' Stage 0, typed: the user clicks the grid and types each coefficient.
            f2.DataGrid1.Item(1, 0).Value = "1.2E-05"
            f2.DataGrid1.Item(1, 1).Value = "1E-05"
            GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(f2.DataGrid1, {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
            f2.Button1.PerformClick()

            ' Stage 1, 一括設定 through the InputBox.
            f2.Button3.PerformClick()
            f2.Button1.PerformClick()

            ' Stage 2, pasted from the clipboard, taken back with 取り消し and pasted again.
            Clipboard.SetText("50" & vbCrLf & "60" & vbCrLf & "70" & vbCrLf)
            f2.DataGrid1.CurrentCell = f2.DataGrid1.Item(1, 0)
            f2.Button5.PerformClick()
            Assert.Equal(60.0!, Temp(2))
            f2.Button6.PerformClick()
            Assert.Equal(0.0!, Temp(2))
            f2.Button5.PerformClick()
            f2.Button1.PerformClick()

            Assert.NotNull(OpenForm(Of Bars3HDat1)())
            Assert.Null(OpenForm(Of Bars3HDat2)())
            Assert.Equal({0.0!, 1.2E-05!, 1.0E-05!}, Alpha)
            Assert.Equal({0.0!, 20.0!, 20.0!, 20.0!}, TempInit)
            Assert.Equal({0.0!, 50.0!, 60.0!, 70.0!}, Temp)
            Assert.Equal({"節点温度入力"}, d.Captions.ToArray())
        End Using

        ' Coefficients pasted with 貼り付け into the untouched grid are stored too.
        Using d As New Dialogs
            Dim f1 As New Bars3HDat1
            f1.Show()
            f1.Button1.PerformClick()
            Dim f2 As Bars3HDat2 = OpenForm(Of Bars3HDat2)()
            Clipboard.SetText("1" & vbTab & "2E-05" & vbCrLf & "2" & vbTab & "3E-05" & vbCrLf)
            f2.Button5.PerformClick()
            f2.Button1.PerformClick()
            Assert.Equal({0.0!, 2.0E-05!, 3.0E-05!}, Alpha)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheHeatDataFile()
        Fstruct = NewFile("Frame.dat", Frame)
        Bars3DFileU(Fstruct, Title)
        Title = "Heated frame"
        Alpha = {0, 0.000012!, 0.00001!}
        TempInit = {0, 20, 20, 20}
        Temp = {0, 50, 60, 70}
        Using d As New Dialogs
            Dim f1 As New Bars3HDat1
            f1.Show()
            f1.Button3.PerformClick()
        End Using
        Dim saved As String = Path.Combine(Path.GetDirectoryName(Fstruct), "FrameH.dat")
        Assert.Equal(saved, Fm)
        Assert.Equal({"""Heated frame""", """" & Fstruct & """", "2,3", "1.2E-05", "1E-05", "20,50", "20,60", "20,70"},
                     File.ReadAllLines(saved))
        Assert.Equal(saved, UFileA(1))
    End Sub

    <Fact>
    Public Sub OpenFromTheRecentListReadsTheFileAndKeepsABackup()
        Dim fs As String = NewFile("Frame.dat", Frame)
        Dim fh As String = NewFile("FrameH.dat", """Reopened frame""" & vbCrLf & """" & fs & """" & vbCrLf & "2,3" & vbCrLf &
                                   "1.1E-05" & vbCrLf & "9E-06" & vbCrLf & "10,40" & vbCrLf & "10,45" & vbCrLf & "10,50" & vbCrLf)
        ' The program was last closed with fh alone in the recent list and no backup.
        UFileA = {fh, "", "", "", ""}
        UFileAddA()
        KdataBackup = 0
        TmpFileOut()
        UFileA = {"", "", "", "", ""}
        Title = ""
        Alpha = Nothing
        Using d As New Dialogs
            Dim m As New Bars3HMain
            m.Show()
            Assert.Equal(fh, m.UFileMenu1.Text)
            Assert.True(m.UFileMenu1.Available)
            Assert.False(m.UFileMenu2.Available)
            m.BackupMenu.PerformClick()
            m.UFileMenu1.PerformClick()
            Assert.Equal({"Open"}, d.Captions.ToArray())
        End Using
        Assert.Equal(1, KdataBackup)
        Assert.Equal("Reopened frame", Title)
        Assert.Equal(fs, Fstruct)
        Assert.Equal({0.0!, 1.1E-05!, 9.0E-06!}, Alpha)
        Assert.Equal({0.0!, 10.0!, 10.0!, 10.0!}, TempInit)
        Assert.Equal({0.0!, 40.0!, 45.0!, 50.0!}, Temp)
        Assert.Equal(File.ReadAllText(fh), File.ReadAllText(Path.ChangeExtension(fh, ".bak")))
    End Sub

    <Fact>
    Public Sub QuitAsksWhileDataIsUnsaved()
        KdataChange = 1
        Using d As New Dialogs With {.Yes = False}
            Dim m As New Bars3HMain
            m.Show()
            m.ExitMenu.PerformClick()
            Assert.Equal({"終了"}, d.Captions.ToArray())
            Assert.True(m.Visible)
            KdataChange = 0
        End Using
    End Sub

    <Fact>
    Public Sub UnreadableFilesStopWithTheirMessage()
        ' A structure file that is missing keeps the data input screen open.
        Using d As New Dialogs
            Dim f1 As New Bars3HDat1
            f1.Show()
            f1.TextBox2.Text = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
            f1.Button1.PerformClick()
            Assert.Equal({"構造ファイルエラー"}, d.Captions.ToArray())
            Assert.Null(OpenForm(Of Bars3HDat2)())
        End Using

        ' A heat data file that is empty, names a structure file that is not there, or whose
        ' counts are not the structure's stops at its first message.
        Dim fs As String = NewFile("Frame.dat", Frame)
        InOut = 0
        KdataBackup = 0
        For Each text As String In {"", """t""" & vbCrLf & """" & fs & ".none""" & vbCrLf,
                                    """t""" & vbCrLf & """" & fs & """" & vbCrLf & "1,3" & vbCrLf & "1E-05" & vbCrLf}
            Fm = NewFile("FrameH.dat", text)
            Using d As New Dialogs
                Dim f6 As New Bars3HDat6
                f6.Show()
                Assert.Equal({"Open", "ファイルエラー"}, d.Captions.ToArray())
            End Using
        Next

        ' One that cannot be opened stops before it is read.
        Using lock As New FileStream(Fm, FileMode.Open, FileAccess.Read, FileShare.None), d As New Dialogs
            Dim f6 As New Bars3HDat6
            f6.Show()
            Assert.Equal({"Open", "オープンエラー"}, d.Captions.ToArray())
        End Using
    End Sub

End Class
