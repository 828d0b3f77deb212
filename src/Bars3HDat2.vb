''' <summary>
''' Runs a three-page grid editor for thermal input: first linear expansion coefficients per
''' material (Alpha, 1..Nmat), then initial node temperatures (TempInit), then load node
''' temperatures (Temp), both 1..Npoint. Each page is built by a Disp routine that copies a 1-based
''' array into a new two-column DataTable bound to DataGrid1. The matching Store routine reads
''' column 1 back into the array with Val. KStage selects the page; Button1 stores the edits when
''' Kchange is set, moves to the next page, and after the third page opens Bars3HDat1. Pasting first
''' flushes the grid into the arrays and copies it into DataBuf, so the undo button can restore it
''' while the same page is shown.
''' </summary>
Public Class Bars3HDat2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copy of grid column 1 taken just before a paste, indexed (column, row); slot 0 of the first
    ''' index is never filled because the copy loop starts at column 1.
    ''' </summary>
    Dim DataBuf(,) As String
    ''' <summary>
    ''' Inum/Jnum hold the row and column where the last paste began and are used to restore
    ''' scrolling and focus after a page is rebuilt; Kchange becomes 1 after any key, mouse-up,
    ''' paste or bulk set, and Button1 writes the grid back only when it is above 0.
    ''' </summary>
    Dim Inum, Jnum, Kchange As Integer
    ''' <summary>
    ''' KStage is 0 for coefficients, 1 for initial temperatures and 2 for load temperatures;
    ''' KStageP records the page the last paste was made on, so undo can refuse when the page has
    ''' changed since.
    ''' </summary>
    Dim KStage, KStageP As Integer
    ''' <summary>
    ''' Table currently bound to the grid; the Store routines read column 1 of this table back into
    ''' their arrays.
    ''' </summary>
    Dim Dtx As DataTable = New DataTable

    ''' <summary>
    ''' Row K-1 of the new table holds material K and Alpha(K); Str gives non-negative numbers a
    ''' leading blank, which Val skips when the values are read back.
    ''' </summary>
    Sub AlpDisp()
        Dim Dt As DataTable = New DataTable
        Dim DtRow As DataRow
        Dim K As Integer

        Label1.Text = "線膨張係数の入力"
        Label2.Text = ""
        ButtonDisp(1)

        Dt.MinimumCapacity = Nmat
        Dt.Columns.Add("材料番号", Type.GetType("System.String"))
        Dt.Columns.Add("線膨張係数", Type.GetType("System.String"))

        For K = 1 To Nmat
            DtRow = Dt.NewRow
            DtRow(0) = Str(K)
            DtRow(1) = Str(Alpha(K))
            Dt.Rows.Add(DtRow)
        Next

        Dtx = Dt
        DataGrid1.DataSource = Dtx
        ' At load Inum and Jnum are still 0, so the grid opens at the top-left.
        DataGrid1.FirstDisplayedScrollingRowIndex = Inum
        DataGrid1.FirstDisplayedScrollingColumnIndex = Jnum
    End Sub
    Sub AlpStore()
        Dim K As Integer

        For K = 1 To Nmat
            ' Val turns text without a leading number into 0, so a blank or non-numeric cell
            ' stores 0.
            Alpha(K) = Val(Dtx.Rows.Item(K - 1).Item(1))
        Next

    End Sub

    ''' <summary>
    ''' kind 0 hides every extra button, kind 1 shows copy/paste/undo (Button4-6) but hides bulk set
    ''' (Button3), and kind 2 shows all of them; the coefficient page uses 1 and the temperature
    ''' pages use 2.
    ''' </summary>
    Sub ButtonDisp(ByVal kind As Integer)
        If kind < 2 Then
            Button3.Visible = False
            Button3.Enabled = False
        Else
            Button3.Visible = True
            Button3.Enabled = True
        End If

        If kind = 0 Then
            Button4.Visible = False
            Button4.Enabled = False
            Button5.Visible = False
            Button5.Enabled = False
            Button6.Visible = False
            Button6.Enabled = False
        Else
            Button4.Visible = True
            Button4.Enabled = True
            Button5.Visible = True
            Button5.Enabled = True
            Button6.Visible = True
            Button6.Enabled = True
        End If
    End Sub
    Sub CancelTreat()

        ' Before any paste KStageP is 0, so on pages 1 and 2 this message is shown even though
        ' nothing was pasted.
        If KStage <> KStageP Then
            MsgBox("貼り付けたデータ種類が異なります！", , "操作エラー")
            Exit Sub
        End If

        If DataBuf Is Nothing Then Exit Sub

        Dim I As Integer

        Select Case KStage
            Case 0
                For I = 0 To Nmat - 1
                    ' The coefficient page writes straight into the bound cells, and the next
                    ' AlpStore picks the values up; the temperature pages refill their arrays and
                    ' rebuild the table instead.
                    DataGrid1.Item(1, I).Value = DataBuf(1, I)
                Next I
            Case 1
                For I = 1 To Npoint
                    TempInit(I) = Val(DataBuf(1, I - 1))
                Next I
                TempIDisp()
            Case 2
                For I = 1 To Npoint
                    Temp(I) = Val(DataBuf(1, I - 1))
                Next I
                TempDisp()
        End Select
        ' Item takes (column, row), so focus returns to the cell where the paste started.
        DataGrid1.CurrentCell = DataGrid1.Item(Jnum, Inum)

    End Sub
    Sub PasteTreat()

        '貼り付けデータの解析
        Dim ScolSp() As Char = {vbTab, ","}
        Dim ScolData() As String

        Dim Srow() As Char = {vbCr}

        Dim SrowData() As String
        Dim SrowNum As Integer

        '貼り付けポイントとデータ数の取得
        'ClipboardからのデータはTAB区切り
        Dim CbText, CbText1 As String

        ' Only text clipboard data can be pasted; anything else stops here before the grid is
        ' touched.
        If Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) = False Then    'データ無し終了
            MsgBox("クリップボードのデータ形式が違います！", , "データエラー")
            Exit Sub
        End If

        CbText = Clipboard.GetText()
        ' Line feeds are removed so CRLF rows become CR-only and split on CR. For example
        ' "1.5\r\n2.0\r\n" gives {"1.5","2.0",""}, and the trailing empty item is dropped below,
        ' leaving SrowNum = 2.
        CbText1 = CbText.Replace(vbLf, "")
        SrowData = CbText1.Split(Srow)
        SrowNum = SrowData.Length

        If SrowData(SrowNum - 1) = "" Then
            SrowNum = SrowNum - 1
        End If

        Dim DatarowN, DatacolumN As Integer
        Dim K, Irow, Icol, I, J, Jc, Jr As Integer

        ' The current cell is the anchor: pasted row K lands on grid row Jr+K, and pasted value J
        ' lands on column Jc+J.
        Jc = DataGrid1.CurrentCell.ColumnIndex         'CurrentCell
        Jr = DataGrid1.CurrentCell.RowIndex

        Inum = Jr
        Jnum = Jc
        '書き込み対象データチェック
        KStageP = KStage    '貼り付けVBの値格納
        Select Case KStage
            Case 0
                AlpStore()
                DatarowN = Nmat - 1
                DatacolumN = 1
            Case 1
                TempIStore()
                DatarowN = Npoint - 1
                DatacolumN = 1
            Case 2
                TempStore()
                DatarowN = Npoint - 1
                DatacolumN = 1
        End Select
        ' Sized (1, rows-1) to hold one copy of column 1 per grid row, which CancelTreat copies
        ' back.
        ReDim DataBuf(DatacolumN, DatarowN)

        For K = 0 To DatarowN
            For J = 1 To DatacolumN
                DataBuf(J, K) = DataGrid1.Item(J, K).Value
            Next J
        Next K

        '書き込み
        '縦方向
        Select Case KStage
            Case 0
                For K = 0 To SrowNum - 1          '取り込んだデータ数までループ

                    I = Jr + K                      '書き込み対象
                    ' Pasted rows beyond the last grid row are ignored.
                    If I > DatarowN Then     '書き込み対象の行範囲をオーバー
                        Exit For                    '強制終了
                    End If
                    '横方向
                    ScolData = SrowData(K).Split(ScolSp)     'tab分割ののデータ数
                    For J = 0 To ScolData.Length - 1
                        Icol = Jc + J
                        ' Only values that land on column 1 are taken, since column 0 holds the
                        ' row number. For example, with the anchor in column 0 the row "3,20"
                        ' writes only 20; with the anchor in column 1 the row "20\t30" writes only
                        ' 20.
                        If Icol = 1 Then
                            DataGrid1.Item(Icol, I).Value = ScolData(J)
                        End If

                    Next J
                Next K

            Case 1
                For K = 0 To SrowNum - 1          '取り込んだデータ数までループ

                    I = Jr + K                      '書き込み対象
                    If I > DatarowN Then     '書き込み対象の行範囲をオーバー
                        Exit For                    '強制終了
                    End If
                    Irow = I + 1
                    '横方向
                    ScolData = SrowData(K).Split(ScolSp)     'tab分割ののデータ数
                    For J = 0 To ScolData.Length - 1
                        Icol = Jc + J
                        If Icol = 1 Then
                            TempInit(Irow) = Val(ScolData(J))
                        End If

                    Next J
                Next K
                ' The page is rebuilt from the updated array so the pasted values appear.
                TempIDisp()

            Case 2
                For K = 0 To SrowNum - 1          '取り込んだデータ数までループ

                    I = Jr + K                      '書き込み対象
                    If I > DatarowN Then     '書き込み対象の行範囲をオーバー
                        Exit For                    '強制終了
                    End If
                    Irow = I + 1
                    '横方向
                    ScolData = SrowData(K).Split(ScolSp)     'tab分割ののデータ数
                    For J = 0 To ScolData.Length - 1
                        Icol = Jc + J
                        If Icol = 1 Then
                            Temp(Irow) = Val(ScolData(J))
                        End If

                    Next J
                Next K
                TempDisp()
        End Select
        DataGrid1.CurrentCell = DataGrid1.Item(Jnum, Inum)

    End Sub
    Sub TempDisp()
        Dim Dt As DataTable = New DataTable
        Dim DtRow As DataRow
        Dim K As Integer

        Label1.Text = "負荷節点温度の入力"
        Label2.Text = "注）熱歪みのある状態"
        ButtonDisp(2)

        Dt.MinimumCapacity = Npoint
        Dt.Columns.Add("節点番号", Type.GetType("System.String"))
        Dt.Columns.Add("負荷温度", Type.GetType("System.String"))

        For K = 1 To Npoint
            DtRow = Dt.NewRow
            DtRow(0) = Str(K)
            DtRow(1) = Str(Temp(K))
            Dt.Rows.Add(DtRow)
        Next

        ' The old table's columns are cleared before it is replaced; scrolling keeps Inum/Jnum so
        ' the view stays where the paste happened.
        Dtx.Columns.Clear()
        Dtx = Dt
        DataGrid1.DataSource = Dtx
        DataGrid1.FirstDisplayedScrollingRowIndex = Inum
        DataGrid1.FirstDisplayedScrollingColumnIndex = Jnum
    End Sub
    Sub TempIDisp()
        Dim Dt As DataTable = New DataTable
        Dim DtRow As DataRow
        Dim K As Integer

        Label1.Text = "初期節点温度の入力"
        Label2.Text = "注）歪みなしの状態"
        ButtonDisp(2)

        Dt.MinimumCapacity = Npoint
        Dt.Columns.Add("節点番号", Type.GetType("System.String"))
        Dt.Columns.Add("初期温度", Type.GetType("System.String"))

        For K = 1 To Npoint
            DtRow = Dt.NewRow
            DtRow(0) = Str(K)
            DtRow(1) = Str(TempInit(K))
            Dt.Rows.Add(DtRow)
        Next

        ' Same rebuild as TempDisp, but from TempInit.
        Dtx.Columns.Clear()
        Dtx = Dt
        DataGrid1.DataSource = Dtx
        DataGrid1.FirstDisplayedScrollingRowIndex = Inum
        DataGrid1.FirstDisplayedScrollingColumnIndex = Jnum
    End Sub
    Sub TempIStore()
        Dim K As Integer

        For K = 1 To Npoint
            ' Blank or non-numeric cells become 0, as in AlpStore.
            TempInit(K) = Val(Dtx.Rows.Item(K - 1).Item(1))
        Next

    End Sub
    Sub TempStore()
        Dim K As Integer

        For K = 1 To Npoint
            Temp(K) = Val(Dtx.Rows.Item(K - 1).Item(1))
        Next

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The shown page is written back only if a key, click, paste or bulk set was seen since it
        ' was displayed.
        If Kchange > 0 Then
            Select Case KStage
                Case 0
                    AlpStore()
                Case 1
                    TempIStore()
                Case 2
                    TempStore()
            End Select
        End If

        ' The stage moves 0→1→2, and then past 2 the editor closes and returns to Bars3HDat1.
        ' Scroll position and the change flag are reset for the new page.
        KStage = KStage + 1
        Inum = 0
        Jnum = 0
        Kchange = 0
        Select Case KStage
            Case 1
                TempIDisp()
            Case 2
                TempDisp()
            Case Else
                Dim ShowBars3HDat1 As New Bars3HDat1
                ShowBars3HDat1.Show()
                Close()
        End Select


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Returns without calling any Store routine, so grid edits not yet stored are not written
        ' to the arrays.
        Dim ShowBars3HDat1 As New Bars3HDat1
        ShowBars3HDat1.Show()
        Close()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim msg As String
        Dim inputString As String
        Dim K As Integer
        Dim XTEMP As Single

        msg = "一括設定の節点温度を入力してください。"

        'ダイアログのタイトルを指定する。
        Dim Msg1 As String = "節点温度入力"

        ' 入力用のテキストボックスを表示する。
        Try
            inputString = InputBox(msg, Msg1)
            ' InputBox returns an empty string on Cancel, which ends the bulk set with nothing
            ' changed; other non-numeric text becomes 0 through Val.
            If inputString = "" Then Exit Sub
            XTEMP = Val(inputString)

        Catch
            Exit Sub
        End Try
        Inum = 0
        Jnum = 0

        ' Page 0 has no case here, and ButtonDisp(1) also keeps this button hidden on that page.
        Select Case KStage
            Case 1
                For K = 1 To Npoint
                    TempInit(K) = XTEMP
                Next K
                TempIDisp()
            Case 2
                For K = 1 To Npoint
                    Temp(K) = XTEMP
                Next K
                TempDisp()
        End Select

        ' Marks the data as changed; the rebuilt table already matches the array, so a later store
        ' by Button1 writes the same value again.
        KdataChange = 1
        Kchange = 1
    End Sub

    Private Sub Bars3HDat2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form always opens on stage 0, the coefficient page.
        AlpDisp()

    End Sub
    Private Sub DataGrid1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid1.KeyDown

        '入力データ修正
        If (e.Modifiers And Keys.Control) = Keys.Control Then
            If (e.KeyCode = Keys.V) Then                'ctrl + V クリップボード貼り付け
                PasteTreat()
            End If
        End If

        ' Every key pressed in the grid sets the change flags, including navigation keys, so
        ' Button1 will store the page.
        KdataChange = 1
        Kchange = 1

    End Sub

    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        ' Mouse-ups count as changes too, which covers edits finished by clicking elsewhere.
        KdataChange = 1
        Kchange = 1
    End Sub
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Copies the selected cells as tab-separated text, the format PasteTreat splits.
        Clipboard.SetDataObject(DataGrid1.GetClipboardContent())
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        PasteTreat()
        KdataChange = 1
        Kchange = 1
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Restores the grid copy taken by the last paste on this same page.
        CancelTreat()
    End Sub
End Class
