Imports System.IO

''' <summary>
''' The calculation job as a user runs it: 計算's 設定 on a heat data file and its structure file,
''' the report read back from the .rep file.
''' </summary>
Public Class CalcTests

    ''' <summary>
    ''' One member of E 20000 and A 10 from node 1 to node 2, 100 long along X, both nodes fixed.
    ''' Heated by 50 with α 1E-05, E·A·α·ΔT is 100 and α·ΔT·L is 0.05.
    ''' </summary>
    Const Bar As String = """bar""" & vbCrLf & "1, 2, 1, 1, 2" & vbCrLf & "0, 0, 0" & vbCrLf & "100, 0, 0" & vbCrLf &
        "1, 2, 1, 0" & vbCrLf & "20000, 1, 0, 10, 0, 0, 0, 0, 0, 0, 0, 1, 1" & vbCrLf &
        "1, 1, 1, 1, 0, 0, 0" & vbCrLf & "2, 1, 1, 1, 0, 0, 0" & vbCrLf
    Const BarHeat As String = "1, 2" & vbCrLf & "1E-05" & vbCrLf & "0, 50" & vbCrLf & "0, 50" & vbCrLf

    ''' <summary>
    ''' Writes the structure file and a heat data file naming it, presses 設定 on Bars3HCalc and
    ''' gives back the report file's text ("" when none was written) and the dialogs' captions.
    ''' </summary>
    Private Shared Function Calc(ByVal structureData As String, ByVal heat As String, ByRef captions As String()) As String
        Dim fs As String = DataTests.NewFile("S.dat", structureData)
        Fm = Path.Combine(Path.GetDirectoryName(fs), "SH.dat")
        File.WriteAllText(Fm, """t""" & vbCrLf & """" & fs & """" & vbCrLf & heat)
        Using d As New Dialogs
            Dim c As New Bars3HCalc
            c.Show()
            c.Button1.PerformClick()
            captions = d.Captions.ToArray()
        End Using
        Dim rep As String = Path.ChangeExtension(Fm, ".rep")
        Return If(File.Exists(rep), File.ReadAllText(rep), "")
    End Function

    ''' <summary>
    ''' The numbers of the first line below Head that starts with the words of Key.
    ''' </summary>
    Private Shared Function Row(ByVal report As String, ByVal head As String, ByVal key As String) As Double()
        Dim n As Integer = key.Split(" "c).Length
        For Each line As String In report.Substring(report.IndexOf(head)).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim words() As String = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length > n AndAlso String.Join(" ", words.Take(n)) = key Then
                Return words.Skip(n).Select(Function(w) Double.Parse(w, Globalization.CultureInfo.InvariantCulture)).ToArray()
            End If
        Next
        Return Nothing
    End Function

    Private Shared Sub Near(ByVal expected() As Double, ByVal actual() As Double)
        Assert.Equal(expected.Length, actual.Length)
        For k As Integer = 0 To expected.Length - 1
            Assert.True(Math.Abs(expected(k) - actual(k)) <= 0.0001 * Math.Abs(expected(k)) + 0.000000001,
                        $"value {k}: expected {expected(k)}, got {actual(k)}")
        Next
    End Sub

    <Fact>
    Public Sub TrussRestrainedAndFreeExpansion()
        Dim captions() As String = Nothing
        ' Fixed at both ends: no movement, compression E·A·α·ΔT, reactions pushing back.
        Dim report As String = Calc(Bar, BarHeat, captions)
        Assert.Equal({}, captions)
        Assert.Equal(report, CalcRes)
        Near({0, 0, 0}, Row(report, "節点変位", "2"))
        Near({-100}, Row(report, "部材端力", "1 i"))
        Near({-100}, Row(report, "部材端力", "1 j"))
        Near({100, 0, 0}, Row(report, "支点反力", "1"))
        Near({-100, 0, 0}, Row(report, "支点反力", "2"))

        ' The same member standing along Z with its top free along its axis: the top rises
        ' α·ΔT·L and no force is left.
        report = Calc(Bar.Replace("100, 0, 0", "0, 0, 100").Replace("2, 1, 1, 1, 0", "2, 1, 1, 0, 0"), BarHeat, captions)
        Near({0, 0, 0.05}, Row(report, "節点変位", "2"))
        Near({0}, Row(report, "部材端力", "1 j"))
        Near({0, 0, 0}, Row(report, "支点反力", "1"))
    End Sub

    ''' <summary>
    ''' The README's portal frame heated uniformly by 30 with α 1.2E-05: the columns rise α·ΔT·h;
    ''' the beam's expansion sways the column tops outward against their bending, worked out by
    ''' hand with the slope-deflection equations of joint 2 (symmetry gives joint 3).
    ''' </summary>
    <Fact>
    Public Sub PortalFrameHeatedBeam()
        Dim portal As String = """Portal frame""" & vbCrLf & "2, 4, 3, 2, 2" & vbCrLf &
            "0, 0, 0" & vbCrLf & "0, 0, 400" & vbCrLf & "600, 0, 400" & vbCrLf & "600, 0, 0" & vbCrLf &
            "1, 2, 1, 0" & vbCrLf & "2, 3, 2, 0" & vbCrLf & "3, 4, 1, 0" & vbCrLf &
            "20500, 7900, 0, 100, 10000, 3000, 15000, 500, 300, 60, 60, 23.5, 23.5" & vbCrLf &
            "20500, 7900, 0, 80, 20000, 2000, 10000, 800, 200, 50, 50, 23.5, 23.5" & vbCrLf &
            "1, 1, 1, 1, 1, 1, 1" & vbCrLf & "4, 1, 1, 1, 1, 1, 1" & vbCrLf
        Dim heat As String = "2, 4" & vbCrLf & "1.2E-05" & vbCrLf & "1.2E-05" & vbCrLf & "20, 50" & vbCrLf & "20, 50" & vbCrLf & "20, 50" & vbCrLf & "20, 50" & vbCrLf
        Dim captions() As String = Nothing
        Dim report As String = Calc(portal, heat, captions)
        Near({-0.107584, 0, 0.144, 0, -0.0002420639, 0}, Row(report, "節点変位", "2"))
        Near({0.107584, 0, 0.144, 0, 0.0002420639, 0}, Row(report, "節点変位", "3"))
        Assert.Equal(-2.274392, Row(report, "部材端力", "2 i")(0), 4)
        Near({2.274392, 0, 0, 0, 578.9361, 0}, Row(report, "支点反力", "1"))
    End Sub

    <Fact>
    Public Sub BadDataStopsWithItsMessage()
        Dim captions() As String = Nothing
        ' A material property that must be positive is 0.
        Assert.Equal("", Calc(Bar.Replace("20000, 1, 0, 10", "20000, 1, 0, 0"), BarHeat, captions))
        Assert.Equal({"入力データエラー"}, captions)
        ' A member whose end node is not a node.
        Assert.Equal("", Calc(Bar.Replace("1, 2, 1, 0", "1, 3, 1, 0"), BarHeat, captions))
        Assert.Equal({"データエラー"}, captions)
        ' A member of zero length.
        Assert.Equal("", Calc(Bar.Replace("100, 0, 0", "0, 0, 0"), BarHeat, captions))
        Assert.Equal({"部材長さエラー"}, captions)
        ' Node 2 free across the member: the report says the structure is unstable and has no
        ' tables.
        Dim report As String = Calc(Bar.Replace("2, 1, 1, 1, 0", "2, 1, 0, 1, 0"), BarHeat, captions)
        Assert.Contains("構造が不安定です", report)
        Assert.DoesNotContain("節点変位", report)
    End Sub

End Class
