''' <summary>
''' Result screen: on Load it solves the frame or truss for the restrained thermal expansion of
''' its members, builds the report in CalcRes, writes it to Fy and shows it.
''' </summary>
Public Class Bars3HCal3

    ''' <summary>
    ''' Freedoms per node: ux, uy, uz for a truss (Ntype 1); also rx, ry, rz for a frame.
    ''' </summary>
    Dim Nd As Integer

    ''' <summary>
    ''' The global freedom of local freedom K (1 to 2 Nd, end i first) of member M.
    ''' </summary>
    Function Dof(ByVal M As Integer, ByVal K As Integer) As Integer
        Return (Ibar(M, (K - 1) \ Nd + 1) - 1) * Nd + (K - 1) Mod Nd + 1
    End Function

    ''' <summary>
    ''' Member stiffness in local axes: EA/L along the axis; for a frame also GJ/L in torsion and
    ''' the beam terms of EIz in the x-y plane and EIy in the x-z plane.
    ''' </summary>
    Function LocalStiff(ByVal M As Integer) As Double(,)
        Dim S(2 * Nd, 2 * Nd) As Double
        Dim Mt As Integer = Mbar(M)
        Dim L As Double = Blen(M)
        Dim E As Double = DataMat(Mt, 1)
        Dim Ea As Double = E * DataMat(Mt, 4) / L
        S(1, 1) = Ea : S(1, Nd + 1) = -Ea : S(Nd + 1, 1) = -Ea : S(Nd + 1, Nd + 1) = Ea
        If Nd = 6 Then
            Dim Gj As Double = DataMat(Mt, 2) * DataMat(Mt, 7) / L
            S(4, 4) = Gj : S(4, 10) = -Gj : S(10, 4) = -Gj : S(10, 10) = Gj
            Bend(S, 2, 6, E * DataMat(Mt, 6), L, 1)
            Bend(S, 3, 5, E * DataMat(Mt, 5), L, -1)
        End If
        Return S
    End Function

    ''' <summary>
    ''' Adds the bending terms of deflection V and rotation T at both ends; Sg is -1 where a
    ''' positive rotation lowers the deflection (the x-z plane).
    ''' </summary>
    Sub Bend(ByVal S(,) As Double, ByVal V As Integer, ByVal T As Integer, ByVal EI As Double, ByVal L As Double, ByVal Sg As Double)
        Dim P() As Integer = {V, T, V + 6, T + 6}
        Dim Sgn() As Double = {1, Sg, 1, Sg}
        Dim C(,) As Double = {{12, 6 * L, -12, 6 * L}, {6 * L, 4 * L * L, -6 * L, 2 * L * L},
                              {-12, -6 * L, 12, -6 * L}, {6 * L, 2 * L * L, -6 * L, 4 * L * L}}
        Dim A, B As Integer
        For A = 0 To 3
            For B = 0 To 3
                S(P(A), P(B)) = C(A, B) * Sgn(A) * Sgn(B) * EI / (L * L * L)
            Next B
        Next A
    End Sub

    ''' <summary>
    ''' Global to local axes for both ends of member M: Vcos in each 3 × 3 block.
    ''' </summary>
    Function Trans(ByVal M As Integer) As Double(,)
        Dim T(2 * Nd, 2 * Nd) As Double
        Dim B, R, C As Integer
        For B = 0 To 2 * Nd - 3 Step 3
            For R = 1 To 3
                For C = 1 To 3
                    T(B + R, B + C) = Vcos(M, R, C)
                Next C
            Next R
        Next B
        Return T
    End Function

    ''' <summary>
    ''' Local end force K of member M that holds its thermal expansion back: E·A·α·ΔT pushing the
    ''' ends apart, with ΔT the mean of its end nodes' temperature changes.
    ''' </summary>
    Function Expansion(ByVal M As Integer, ByVal K As Integer) As Double
        Dim Mt As Integer = Mbar(M)
        Dim I As Integer = Ibar(M, 1), J As Integer = Ibar(M, 2)
        Dim P As Double = CDbl(DataMat(Mt, 1)) * DataMat(Mt, 4) * Alpha(Mt) * ((Temp(I) - TempInit(I)) + (Temp(J) - TempInit(J))) / 2
        If K = 1 Then Return -P
        If K = Nd + 1 Then Return P
        Return 0
    End Function

    ''' <summary>
    ''' Local end forces of member M from the global displacements Dv, less the restrained
    ''' expansion.
    ''' </summary>
    Function EndForce(ByVal M As Integer, ByVal Dv() As Double) As Double()
        Dim S(,) As Double = LocalStiff(M), T(,) As Double = Trans(M)
        Dim D(2 * Nd), F(2 * Nd) As Double
        Dim I, K As Integer
        For I = 1 To 2 * Nd
            For K = 1 To 2 * Nd
                D(I) += T(I, K) * Dv(Dof(M, K))
            Next K
        Next I
        For I = 1 To 2 * Nd
            F(I) = -Expansion(M, I)
            For K = 1 To 2 * Nd
                F(I) += S(I, K) * D(K)
            Next K
        Next I
        Return F
    End Function

    Function Fmt(ByVal X As Double) As String
        Return Format(X, "0.0000E+00").PadLeft(12)
    End Function

    Sub HeatCalc()
        Dim I, J, K, M, P, Q, Nf, Neq As Integer
        Nd = If(Ntype = 1, 3, 6)
        Neq = Npoint * Nd
        Dim Sk(Neq, Neq), Fv(Neq), Dv(Neq), Rv(Neq) As Double
        Dim Fix(Neq) As Boolean
        Dim S(,), T(,), F() As Double

        ' Stiffness and loads in global axes: T' S T and T' times the restrained expansion.
        For M = 1 To Nbar
            S = LocalStiff(M)
            T = Trans(M)
            For J = 1 To 2 * Nd
                For K = 1 To 2 * Nd
                    Dim X As Double = 0
                    For P = 1 To 2 * Nd
                        For Q = 1 To 2 * Nd
                            X += T(P, J) * S(P, Q) * T(Q, K)
                        Next Q
                    Next P
                    Sk(Dof(M, J), Dof(M, K)) += X
                Next K
                For P = 1 To 2 * Nd
                    Fv(Dof(M, J)) += T(P, J) * Expansion(M, P)
                Next P
            Next J
        Next M
        For I = 1 To Nsup
            For K = 1 To Nd
                If Isup(I, K + 1) = 1 Then Fix((Isup(I, 1) - 1) * Nd + K) = True
            Next K
        Next I

        ' The free freedoms, solved by Gaussian elimination; a pivot that is not clearly positive
        ' means the structure can move without strain.
        Dim Fr(Neq) As Integer
        For I = 1 To Neq
            If Not Fix(I) Then
                Nf += 1
                Fr(Nf) = I
            End If
        Next I
        Dim A(Nf, Nf), B(Nf) As Double
        For I = 1 To Nf
            B(I) = Fv(Fr(I))
            For J = 1 To Nf
                A(I, J) = Sk(Fr(I), Fr(J))
            Next J
        Next I
        Dim Rep As New System.Text.StringBuilder
        Rep.AppendLine("３次元ラーメン熱変形解析　計算結果")
        Rep.AppendLine("タイトル　　　： " + Title)
        Rep.AppendLine("構造ファイル　： " + Fstruct)
        Rep.AppendLine("データファイル： " + Fm)
        Rep.AppendLine("構造形式： " + If(Ntype = 1, "トラス", "ラーメン") + "  節点数：" + Str(Npoint) + "  部材数：" + Str(Nbar) +
                       "  材料数：" + Str(Nmat) + "  支点数：" + Str(Nsup))
        Rep.AppendLine()
        For K = 1 To Nf
            If A(K, K) <= 0.000000001 * Sk(Fr(K), Fr(K)) Then
                Rep.AppendLine("構造が不安定です")
                CalcRes = Rep.ToString()
                Exit Sub
            End If
            For I = K + 1 To Nf
                Dim R As Double = A(I, K) / A(K, K)
                For J = K To Nf
                    A(I, J) -= R * A(K, J)
                Next J
                B(I) -= R * B(K)
            Next I
        Next K
        For K = Nf To 1 Step -1
            For J = K + 1 To Nf
                B(K) -= A(K, J) * B(J)
            Next J
            B(K) /= A(K, K)
            Dv(Fr(K)) = B(K)
        Next K

        Dim Ends() As String = {"", "i", "j"}
        Rep.AppendLine("節点変位")
        Rep.AppendLine(" 節点" + Heads({"ux", "uy", "uz", "rx", "ry", "rz"}))
        For I = 1 To Npoint
            Rep.Append(CStr(I).PadLeft(5))
            For K = 1 To Nd
                Rep.Append(Fmt(Dv((I - 1) * Nd + K)))
            Next K
            Rep.AppendLine()
        Next I
        Rep.AppendLine()
        Rep.AppendLine("部材端力（部材座標系、軸力 N は引張が正）")
        Rep.AppendLine(" 部材  端" + Heads({"N", "Qy", "Qz", "Mx", "My", "Mz"}, If(Nd = 3, 1, 6)))
        For M = 1 To Nbar
            F = EndForce(M, Dv)
            For J = 1 To 2
                Rep.Append(CStr(M).PadLeft(5) + Ends(J).PadLeft(4))
                Rep.Append(Fmt(If(J = 1, -F(1), F(Nd + 1))))
                For K = 2 To If(Nd = 3, 1, Nd)
                    Rep.Append(Fmt(F((J - 1) * Nd + K)))
                Next K
                Rep.AppendLine()
            Next J
            T = Trans(M)
            For J = 1 To 2 * Nd
                For P = 1 To 2 * Nd
                    Rv(Dof(M, J)) += T(P, J) * F(P)
                Next P
            Next J
        Next M
        Rep.AppendLine()
        Rep.AppendLine("支点反力（全体座標系）")
        Rep.AppendLine(" 節点" + Heads({"Rx", "Ry", "Rz", "Mx", "My", "Mz"}))
        For I = 1 To Nsup
            Rep.Append(CStr(Isup(I, 1)).PadLeft(5))
            For K = 1 To Nd
                Dim N As Integer = (Isup(I, 1) - 1) * Nd + K
                Rep.Append(Fmt(If(Fix(N), Rv(N), 0)))
            Next K
            Rep.AppendLine()
        Next I
        CalcRes = Rep.ToString()
    End Sub

    ''' <summary>
    ''' Column heads for the first Count names, Nd of them by default.
    ''' </summary>
    Function Heads(ByVal Names() As String, Optional ByVal Count As Integer = 0) As String
        Dim H As String = ""
        Dim K As Integer
        For K = 0 To If(Count > 0, Count, Nd) - 1
            H += Names(K).PadLeft(12)
        Next K
        Return H
    End Function

    Private Sub Bars3HCal3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HeatCalc()
        TextBox1.Text = CalcRes
        Try
            System.IO.File.WriteAllText(Fy, CalcRes)
        Catch
            MsgBox("計算結果ファイルに書き込めません！", MsgBoxStyle.OkOnly, "ファイルエラー")
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
