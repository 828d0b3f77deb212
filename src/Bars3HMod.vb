''' <summary>
''' Shared state of the screens and the routines that read and write the structure file, the heat
''' data file and the settings file. Arrays are 1-based; index 0 is unused.
''' </summary>
Module Bars3HMod
    Public Fm As String = "", Fy As String = "", Fstruct As String = "", Title As String = "", CalcRes As String = ""
    Public KfileOK, KdataChange, KdataBackup, InOut, KnewUFileA As Integer
    Public Ntype, Npoint, Nbar, Nmat, Nsup As Integer
    Public Mprop As Integer = 13
    Public Coord(,) As Single
    Public Ibar(,) As Integer
    Public Mbar() As Integer
    Public Angle() As Single
    Public DataMat(,) As Single
    Public Alpha(), TempInit(), Temp() As Single
    Public Isup(,) As Integer
    Public Blen() As Double
    Public Vcos(,,) As Double
    ''' <summary>
    ''' Recent heat data files, UFileA(1) the newest; UFileA(0) is the one UFileAddA puts on top.
    ''' </summary>
    Public UFileA() As String = {"", "", "", "", ""}

    Public Sub Main()
        Application.Run(New Bars3HMain)
    End Sub

    ''' <summary>
    ''' The path without its extension: "/d/Beam.dat" gives "/d/Beam".
    ''' </summary>
    Public Sub FileName(ByVal Fname As String, ByRef Fbase As String)
        Fbase = System.IO.Path.ChangeExtension(Fname, Nothing)
    End Sub

    ''' <summary>
    ''' Reads the structure file into the shared arrays and gives back its title.
    ''' </summary>
    Public Sub Bars3DFileU(ByVal Fname As String, ByRef Titles As String)
        Dim I, J, N As Integer
        N = FreeFile()
        FileOpen(N, Fname, OpenMode.Input)
        Try
            Input(N, Titles)
            Input(N, Ntype)
            Input(N, Npoint)
            Input(N, Nbar)
            Input(N, Nmat)
            Input(N, Nsup)
            ReDim Coord(Npoint, 3), Ibar(Nbar, 2), Mbar(Nbar), Angle(Nbar), DataMat(Nmat, Mprop), Isup(Nsup, 7)
            For I = 1 To Npoint
                For J = 1 To 3
                    Input(N, Coord(I, J))
                Next J
            Next I
            For I = 1 To Nbar
                Input(N, Ibar(I, 1))
                Input(N, Ibar(I, 2))
                Input(N, Mbar(I))
                Input(N, Angle(I))
            Next I
            For I = 1 To Nmat
                For J = 1 To Mprop
                    Input(N, DataMat(I, J))
                Next J
            Next I
            For I = 1 To Nsup
                For J = 1 To 7
                    Input(N, Isup(I, J))
                Next J
            Next I
        Finally
            FileClose(N)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the heat data file: mode 0 only Title and Fstruct; mode 1, after Bars3DFileU, also
    ''' Alpha, TempInit and Temp, whose counts must be those of the structure.
    ''' </summary>
    Public Sub DfileInputU(ByVal Fname As String, ByVal Kmode As Integer)
        Dim I, N, Nmatd, Npointd As Integer
        N = FreeFile()
        FileOpen(N, Fname, OpenMode.Input)
        Try
            Input(N, Title)
            Input(N, Fstruct)
            If Kmode = 0 Then Exit Sub
            Input(N, Nmatd)
            Input(N, Npointd)
            If Nmatd <> Nmat Or Npointd <> Npoint Then
                Throw New System.IO.InvalidDataException("材料数または節点数が構造ファイルと異なります")
            End If
            ReDim Alpha(Nmat), TempInit(Npoint), Temp(Npoint)
            For I = 1 To Nmat
                Input(N, Alpha(I))
            Next I
            For I = 1 To Npoint
                Input(N, TempInit(I))
                Input(N, Temp(I))
            Next I
        Finally
            FileClose(N)
        End Try
    End Sub

    Public Sub DfileOutU(ByVal Fname As String)
        Dim I, N As Integer
        N = FreeFile()
        FileOpen(N, Fname, OpenMode.Output)
        WriteLine(N, Title)
        WriteLine(N, Fstruct)
        WriteLine(N, Nmat, Npoint)
        For I = 1 To Nmat
            WriteLine(N, Alpha(I))
        Next I
        For I = 1 To Npoint
            WriteLine(N, TempInit(I), Temp(I))
        Next I
        FileClose(N)
    End Sub

    Function TmpFileName() As String
        Return System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Bars3Heat.tmp")
    End Function

    Public Sub TmpFileOut()
        Dim I, N As Integer
        N = FreeFile()
        FileOpen(N, TmpFileName(), OpenMode.Output)
        WriteLine(N, Fm, Fy, KdataBackup)
        For I = 1 To 4
            WriteLine(N, UFileA(I))
        Next I
        FileClose(N)
    End Sub

    Public Sub TmpFileIn()
        Dim I, N As Integer
        If Not System.IO.File.Exists(TmpFileName()) Then Exit Sub
        N = FreeFile()
        FileOpen(N, TmpFileName(), OpenMode.Input)
        Input(N, Fm)
        Input(N, Fy)
        Input(N, KdataBackup)
        For I = 1 To 4
            Input(N, UFileA(I))
        Next I
        FileClose(N)
    End Sub

    ''' <summary>
    ''' Puts UFileA(0) on top of the recent list, removing an equal entry further down; the
    ''' oldest falls off.
    ''' </summary>
    Public Sub UFileAddA()
        Dim I, J As Integer
        J = 4
        For I = 1 To 4
            If UFileA(I) = UFileA(0) Then
                J = I
                Exit For
            End If
        Next I
        For I = J To 2 Step -1
            UFileA(I) = UFileA(I - 1)
        Next I
        UFileA(1) = UFileA(0)
    End Sub

    ''' <summary>
    ''' Checks the member ends, material numbers and support nodes before the calculation: kh = 0
    ''' when all are good, else -1 after a message naming the first fault.
    ''' </summary>
    Public Sub DataCheck(ByVal Kmode As Integer, ByRef kh As Integer)
        Dim I As Integer
        kh = -1
        For I = 1 To Nbar
            If Ibar(I, 1) < 1 Or Ibar(I, 1) > Npoint Or Ibar(I, 2) < 1 Or Ibar(I, 2) > Npoint Or Ibar(I, 1) = Ibar(I, 2) Then
                MsgBox("部材" + LTrim(Str(I)) + "の節点番号が正しくありません！", MsgBoxStyle.OkOnly, "データエラー")
                Exit Sub
            End If
            If Mbar(I) < 1 Or Mbar(I) > Nmat Then
                MsgBox("部材" + LTrim(Str(I)) + "の材料番号が正しくありません！", MsgBoxStyle.OkOnly, "データエラー")
                Exit Sub
            End If
        Next I
        For I = 1 To Nsup
            If Isup(I, 1) < 1 Or Isup(I, 1) > Npoint Then
                MsgBox("支点" + LTrim(Str(I)) + "の節点番号が正しくありません！", MsgBoxStyle.OkOnly, "データエラー")
                Exit Sub
            End If
        Next I
        kh = 0
    End Sub

    ''' <summary>
    ''' Length Blen and direction cosines Vcos(member, local axis, global axis) of every member:
    ''' local x from node i to node j, local y = global Z × x (global Y for a member parallel to
    ''' Z), local z = x × y, then y and z turned by Angle about x. k = -1 after a message on a
    ''' member of zero length.
    ''' </summary>
    Public Sub VCosCalc(ByRef k As Integer)
        Dim I, J As Integer
        Dim X(3), Y(3), Z(3), Dl, Ca, Sa As Double
        k = 0
        ReDim Blen(Nbar), Vcos(Nbar, 3, 3)
        For I = 1 To Nbar
            For J = 1 To 3
                X(J) = CDbl(Coord(Ibar(I, 2), J)) - Coord(Ibar(I, 1), J)
            Next J
            Blen(I) = Math.Sqrt(X(1) * X(1) + X(2) * X(2) + X(3) * X(3))
            If Blen(I) = 0 Then
                MsgBox("部材" + LTrim(Str(I)) + "の長さが０です！", MsgBoxStyle.OkOnly, "部材長さエラー")
                k = -1
                Exit Sub
            End If
            For J = 1 To 3
                X(J) = X(J) / Blen(I)
            Next J
            Dl = Math.Sqrt(X(1) * X(1) + X(2) * X(2))
            If Dl < 0.000001 Then
                Y(1) = 0 : Y(2) = 1 : Y(3) = 0
            Else
                Y(1) = -X(2) / Dl : Y(2) = X(1) / Dl : Y(3) = 0
            End If
            Z(1) = X(2) * Y(3) - X(3) * Y(2)
            Z(2) = X(3) * Y(1) - X(1) * Y(3)
            Z(3) = X(1) * Y(2) - X(2) * Y(1)
            Ca = Math.Cos(Angle(I) * Math.PI / 180)
            Sa = Math.Sin(Angle(I) * Math.PI / 180)
            For J = 1 To 3
                Vcos(I, 1, J) = X(J)
                Vcos(I, 2, J) = Ca * Y(J) + Sa * Z(J)
                Vcos(I, 3, J) = Ca * Z(J) - Sa * Y(J)
            Next J
        Next I
    End Sub

End Module
