' Loads one leak-test result set and shows or prints it as a report, a paged data list or a level
' graph for one channel. ReadData fills MyData with up to four channel records read from sibling
' files named after the chosen list file, and fills sListData with that list file's rows.
' SetDataScreen and the radio-button handlers then set the channel (nChnIdx) and the kind
' (nKindNo) and call DisplayScreen, which passes a bitmap's Graphics to DrawPage, DrawDataList or
' DrawGraph. The PrintDocument uses the same three drawing methods. There nPrintMode holds the
' kind in its low nibble and the sequence (&H10 for one channel, &H20 for all channels) in its
' high nibble, with nPrintChnIdx and nPrintPageIdx as cursors. The drawing methods index MyData
' and sListData, so they rely on ReadData having filled them.
Imports System.Reflection
Imports System.IO
Imports System.Text

Public Class frmMain

    ''' <summary>
    ''' Shown in the title bar by FrmMain_Load and in the version dialog; the assembly's own version
    ''' number is not used for either.
    ''' </summary>
    Private sVerNo As String = "1.0.3.0"
    ''' <summary>
    ''' A4 in drawing units at fRt units per mm: 210 mm × 3.938 ≈ 827 and 297 mm × 3.938 ≈ 1169, so
    ''' the screen bitmap matches the printed page's size.
    ''' </summary>
    Private Const A4_SHORT As Short = 827    'A4寸法(pixel)
    Private Const A4_LONG As Short = 1169    'A4寸法(pixel)
    Private Const HEADER As Single = 20 'ヘッダー位置(mm)
    Private Const FOOTER As Single = 20 'フッター位置(mm)
    Private Const LEFTER As Single = 20
    Private Const RIGHTER As Single = 20
    Private Const TITLE_H As Single = 12    'フォントサイズ
    Private Const ITEM_NAME_H As Single = 8 'フォントサイズ
    Private Const TIME_W As Single = 14 '印字項目幅
    Private Const DATA_W As Single = 18 '印字データ幅
    ''' <summary>
    ''' Every layout value in mm is multiplied by this; 3.938 per mm is about 100 units per inch
    ''' (100 / 25.4 ≈ 3.937), the same scale as the printer Graphics' default 1/100-inch unit.
    ''' </summary>
    Private Const fRt As Single = 3.9380953F  'mm/Pixel 設定（96dpi(3.78)   120dpi(2.34)   300dpi(0.95)）
    ''' <summary>
    ''' Passed to Judgment_Level as the allowed rise, which it turns into 20 thousandths of a mm.
    ''' </summary>
    Private Const SUR_LEAK As Single = 0.02 '漏洩判定基準（１５分間0.02mm）
    ''' <summary>
    ''' Rows in one column of a data list page; three such columns make the 120 rows of a page.
    ''' </summary>
    Private Const LIST_LINES = 40   'データリストの最大１頁内行数

    ''' <summary>
    ''' Looked up by SetMonTime by tank capacity band, index 0 for the smallest tanks.
    ''' </summary>
    Private nSurTimeDef() As Integer = {5, 10, 10, 20, 20, 20, 20, 20, 20} 'LLT-1500用60偏移時の基本静置時間 
    Public Structure ListDataTg
        Public sTime As String
        Public fLevels() As Single
        Public fAdds() As Single
    End Structure
    '
    Public Structure MyDataTg       'データ用構造体ダイバーシティ
        Public sStartTime As String
        Public sEndTime As String
        Public i8TankNOFlg As Byte
        Public i16TankNO As Short
        Public u8Kind As Byte     'ニーモニックNo
        Public u32TankCap As Integer   'タンク容量
        Public i16TankSave As Short      '残量
        Public i16UndrLevel As Short      '地下水位
        Public nOthLen As Integer
        Public sOther As String
        Public i8Priority As Byte     '漏洩判定:A/漏洩判定:B
        Public i8Press() As Byte
        Public i16PTime() As Short
        Public fSurface() As Single
        Public fAdB() As Single
        Public sVerNo As String
        Public fSaveSurData() As Single
        Public nEndPoint As Integer
        Public i8SurConf As Byte
        Public i8UseFlag As Byte
        Public i8Chn As Byte
    End Structure
    ''' <summary>
    ''' Indexed by u8Kind from 0 to 6, where 0 gives an empty name; DrawPage shows sOther instead
    ''' when u8Kind is 7 or more.
    ''' </summary>
    Private sLiquidKind() As String = {"", "ハイオク", "レギュラー", "軽油", "灯油", "A重油", "廃油", ""}
    Private bDtFlag(3, 1) As Boolean
    ''' <summary>
    ''' Index c is the c-th loaded channel, the same index used for MyData and for the column pair
    ''' of sListData.
    ''' </summary>
    Private rdoSelChns() As RadioButton
    Private ListData() As ListDataTg
    ''' <summary>
    ''' Row 0 holds the list file's header and rows 1 to nDataListCnt hold the kept data rows.
    ''' Column 0 is the time stamp. Channel c uses columns c*2+1 (the level, which starts with "***"
    ''' when the channel has none) and c*2+2. DrawDataList drops the first three characters of each
    ''' header name.
    ''' </summary>
    Private sListData(,) As String
    ''' <summary>
    ''' Five slots are declared, but FrmMain_Load prepares only 0 to 3 and ReadData fills at most
    ''' four. They are packed from 0 in channel order, so MyData(c) is not necessarily channel c+1.
    ''' </summary>
    Private MyData(4) As MyDataTg
    Private sFnames() As String
    ''' <summary>
    ''' Position of the channel on screen within MyData, not its channel number.
    ''' </summary>
    Private nChnIdx As Integer
    ''' <summary>
    ''' Kind on screen: 1 report, 2 data list, 3 graph.
    ''' </summary>
    Private nKindNo As Integer
    ''' <summary>
    ''' Data list page on screen, at 120 rows per page.
    ''' </summary>
    Private nPageIdx As Integer = 0
    Private nFileMax As Integer
    Private nDataIdx As Integer
    Private nChns As Integer
    ''' <summary>
    ''' 0 while drawing for the screen, so that DrawDataList updates the page buttons; 1 to 3 print
    ''' one page of that kind; &amp;H11 to &amp;H13 print every kind for one channel; &amp;H21 to
    ''' &amp;H23 print one kind for every channel.
    ''' </summary>
    Private nPrintMode As Integer
    ''' <summary>
    ''' Channel and list page being printed; BeginPrint sets them and PrintPage advances them.
    ''' </summary>
    Private nPrintChnIdx As Integer
    Private nPrintPageIdx As Integer
    ''' <summary>
    ''' Number of kept data rows, which is also the last used row of sListData; it is -1 when no row
    ''' is kept.
    ''' </summary>
    Private nDataListCnt As Integer

    ''' <summary>
    ''' Sizes the per-channel arrays before ReadData writes into them by index, and collects the
    ''' four channel buttons so the handlers can reach them by index.
    ''' </summary>
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer

        For i = 0 To 3
            ReDim MyData(i).i8Press(1)
            ReDim MyData(i).i16PTime(1)
            ReDim MyData(i).fSurface(1)
            ReDim MyData(i).fAdB(1)
            ReDim MyData(i).fSaveSurData(13)
        Next
        ReDim rdoSelChns(3)
        rdoSelChns(0) = rdoSelCh1
        rdoSelChns(1) = rdoSelCh2
        rdoSelChns(2) = rdoSelCh3
        rdoSelChns(3) = rdoSelCh4
        Me.Text = Me.Text & "（Ver" & sVerNo & "）"

    End Sub

    ''' <summary>
    ''' End stops the whole application at once.
    ''' </summary>
    Private Sub 終了XToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 終了XToolStripMenuItem.Click
        End
    End Sub

    ''' <summary>
    ''' Reads the first selected file, then resets the view to the report of the first loaded
    ''' channel.
    ''' </summary>
    Private Sub データ読込ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles データ読込ToolStripMenuItem.Click
        OpenFileDialog1.Filter = "LLT-2200βファイル|*.rpt"
        OpenFileDialog1.Title = "ファイル名の選択（最大１０ファイル）"

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            sFnames = OpenFileDialog1.FileNames
            If sFnames.Length > 10 Then
                nFileMax = 10
            Else
                nFileMax = sFnames.Length
            End If

            nDataIdx = 0

            Dim sFnameRpt As String
            sFnameRpt = sFnames(nDataIdx)
            Me.Text = "LLT-2200β結果印刷ソフト  [" & System.IO.Path.GetFileName(sFnameRpt) & "]"

            Call ReadData(sFnameRpt)
            Call SetDataScreen()
            nPageIdx = 0
            nChnIdx = 0
            nKindNo = 1
            rdoReport.Enabled = True
            rdoReport.Checked = True
            ' Setting Checked to the value it already has raises no CheckedChanged, so the button
            ' is unchecked first; the check that follows then raises RdoSelChs_CheckedChanged,
            ' which draws the screen.
            If rdoSelChns(nChnIdx).Checked = True Then
                rdoSelChns(nChnIdx).Checked = False
            End If
            rdoSelChns(nChnIdx).Checked = True

        End If
    End Sub

    ''' <summary>
    ''' Reads the per-channel records into MyData (counting them in nChns), then the list file into
    ''' sListData, dropping the leading rows that come before every channel's start time.
    ''' </summary>
    Private Sub ReadData(ByVal sFnameRpt As String)
        Dim sFnameLl As String
        Dim r() As String
        Dim i As Integer
        Dim j As Integer


        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        nChns = 0
        '
        For i = 1 To 4
            ' For a list file "X.Rpt", channel i's record is "X.iLL". Only existing files are
            ' read, so nChns counts them and MyData stays packed from 0.
            sFnameLl = sFnameRpt.Replace(".Rpt", "." & i & "LL")
            If File.Exists(sFnameLl) Then
                Dim lines As IEnumerable(Of String) = File.ReadLines(sFnameLl, enc)
                r = lines(0).Split(",")
                MyData(nChns).sStartTime = r(0)
                ' The first line holds the start time and, when it has four fields, the end time,
                ' the tank-number flag and the tank number. Otherwise the end time repeats the
                ' start time and no tank number is set.
                If r.Length = 4 Then
                    MyData(nChns).sEndTime = r(1)
                    MyData(nChns).i8TankNOFlg = CByte(r(2))
                    MyData(nChns).i16TankNO = CShort(r(3))
                Else
                    MyData(nChns).sEndTime = MyData(nChns).sStartTime
                    MyData(nChns).i8TankNOFlg = 0
                    MyData(nChns).i16TankNO = 0
                End If
                r = lines(1).Split(",")
                MyData(nChns).u8Kind = CByte(r(0))
                MyData(nChns).u32TankCap = CInt(r(1))   'タンク容量
                MyData(nChns).i16TankSave = CShort(r(2))      '残量
                MyData(nChns).i16UndrLevel = CShort(r(3))      '地下水位
                MyData(nChns).nOthLen = CInt(r(4))
                MyData(nChns).sOther = lines(2)
                r = lines(3).Split(",")
                MyData(nChns).i8Priority = CByte(r(0))     '漏洩判定:A/漏洩判定:B
                MyData(nChns).i8Press(0) = CByte(r(1))
                MyData(nChns).i8Press(1) = CByte(r(2))
                MyData(nChns).i16PTime(0) = CShort(r(3))
                MyData(nChns).i16PTime(1) = CShort(r(4))
                r = lines(4).Split(",")
                MyData(nChns).fSurface(0) = CSng(r(0))
                MyData(nChns).fSurface(1) = CSng(r(1))
                MyData(nChns).fAdB(0) = CSng(r(2))
                MyData(nChns).fAdB(1) = CSng(r(3))
                MyData(nChns).sVerNo = lines(5)
                r = lines(6).Split(",")
                For j = 0 To 12
                    MyData(nChns).fSaveSurData(j) = CSng(r(j))
                Next
                MyData(nChns).nEndPoint = CInt(r(13))
                r = lines(7).Split(",")
                MyData(nChns).i8SurConf = CByte(r(0))
                MyData(nChns).i8UseFlag = CByte(r(1))
                ' The channel number is the digit after the dot, e.g. "3" from ".3LL".
                MyData(nChns).i8Chn = CByte(IO.Path.GetExtension(sFnameLl).Substring(1, 1))
                nChns += 1
            End If
        Next

        Dim listlines As IEnumerable(Of String) = File.ReadLines(sFnameRpt, enc)
        nDataListCnt = 0
        ' The header row is stored as row 0 unchanged, and its field count sets the width of every
        ' row.
        r = listlines(0).Split(",")
        Dim nCols As Integer = r.Length
        ReDim sListData(listlines.Count, nCols - 1)
        For j = 0 To nCols - 1
            sListData(0, j) = r(j)
        Next
        For i = 1 To listlines.Count - 1
            r = listlines(i).Split(",")
            ' Rows are dropped until the first one whose time stamp is at or after any loaded
            ' channel's start time; from that row on, every row is kept. Time stamps are compared
            ' as strings, which follows time order only while they all share one fixed-width
            ' format.
            If nDataListCnt = 0 Then
                ' Number of channel column pairs; for 9 columns, (9 - 1) / 2 = 4.
                Dim nCm As Integer = (nCols - 1) / 2
                For j = 1 To nCm
                    If r(0) >= MyData(j - 1).sStartTime Then
                        nDataListCnt = 1
                        Exit For
                    End If
                Next
                If nDataListCnt = 0 Then Continue For
            End If
            For j = 0 To nCols - 1
                sListData(nDataListCnt, j) = r(j)
            Next
            nDataListCnt = nDataListCnt + 1
        Next
        ' After k kept rows the counter is k + 1, so this leaves k; with none kept it leaves -1.
        nDataListCnt = nDataListCnt - 1

    End Sub

    ''' <summary>
    ''' Labels each loaded channel's button with its channel number, or with its tank number when
    ''' the record has one, and disables the rest. The graph choice stays off until a channel is
    ''' chosen, because RdoSelChs_CheckedChanged decides it per channel.
    ''' </summary>
    Private Sub SetDataScreen()
        Dim c As Integer
        rdoGraph.Enabled = False
        For c = 0 To 3
            If c < nChns Then
                rdoSelChns(c).Enabled = True
                If MyData(c).i8TankNOFlg = 0 Then
                    rdoSelChns(c).Text = "CH" & MyData(c).i8Chn & "選択"
                Else
                    rdoSelChns(c).Text = "NO." & MyData(c).i16TankNO & "選択"
                End If
            Else
                rdoSelChns(c).Text = "--"
                rdoSelChns(c).Enabled = False
            End If
        Next
        If nDataListCnt > 0 Then
            rdoDataList.Enabled = True
        Else
            rdoDataList.Enabled = False
        End If
    End Sub

    Private Sub RdoSelChs_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSelCh1.CheckedChanged, rdoSelCh2.CheckedChanged, rdoSelCh3.CheckedChanged, rdoSelCh4.CheckedChanged

        ' The button that loses its check also raises this event; only the newly checked one goes
        ' on.
        If sender.checked = False Then Exit Sub
        Dim c As Integer
        For c = 0 To nChns - 1
            If sender.name = rdoSelChns(c).Name Then
                nChnIdx = c
                Exit For
            End If
        Next
        ' The graph is offered only when the channel's level column in the first data row does not
        ' start with "***", since DrawGraph parses that column as numbers.
        If nDataListCnt > 0 AndAlso sListData(1, c * 2 + 1).Substring(0, 3).Equals("***") = False Then
            rdoGraph.Enabled = True
        Else
            rdoGraph.Enabled = False
        End If
        If nKindNo = 1 Then
            Call DisplayScreen()
        ElseIf nKindNo = 2 Then
            ' A newly chosen channel's list starts at its first page.
            nPageIdx = 0
            Call DisplayScreen()
        ElseIf nKindNo = 3 Then
            Call DisplayScreen()
        End If
        If MyData(nChnIdx).i8TankNOFlg = 0 Then
            btnPrintChnAll.Text = "CH" & MyData(nChnIdx).i8Chn & "全データ印刷"
        Else
            btnPrintChnAll.Text = "NO." & MyData(nChnIdx).i16TankNO & "全データ印刷"
        End If

    End Sub

    Private Sub RdoReport_CheckedChanged(sender As Object, e As EventArgs) Handles rdoReport.CheckedChanged
        nKindNo = 1
        Call DisplayScreen()
        btnPrintKindAll.Text = "全レポート印刷"

    End Sub

    Private Sub RdoData_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDataList.CheckedChanged
        ' Unchecking only hides the panel with the page buttons; checking starts the list at page
        ' 0.
        If sender.checked = False Then
            pnlDataLists.Visible = False
            Exit Sub
        End If
        nKindNo = 2
        nPageIdx = 0
        Call DisplayScreen()
        pnlDataLists.Visible = True
        btnPrintKindAll.Text = "全データリスト印刷"

    End Sub

    Private Sub RdoGraph_CheckedChanged(sender As Object, e As EventArgs) Handles rdoGraph.CheckedChanged
        Dim c As Integer
        ' Leaving the graph view makes every loaded channel selectable again. Entering it disables
        ' channels with no level data, so only channels that can be plotted can be picked.
        If sender.checked = False Then
            For c = 0 To nChns - 1
                rdoSelChns(c).Enabled = True
            Next
            Exit Sub
        End If
        For c = 0 To nChns - 1
            If sListData(1, c * 2 + 1).Substring(0, 3).Equals("***") Then
                rdoSelChns(c).Enabled = False
            End If
        Next
        nKindNo = 3
        Call DisplayScreen()
        btnPrintKindAll.Text = "全グラフ印刷"


    End Sub

    ''' <summary>
    ''' Redraws the chosen kind for nChnIdx into a fresh bitmap of A4 width. The report is 709 units
    ''' high, about 180 mm at fRt, while the list and the graph use the full A4 length.
    ''' </summary>
    Private Sub DisplayScreen()

        PictureBox1.Width = A4_SHORT
        If nKindNo = 1 Then
            PictureBox1.Height = 709
            Dim img As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g As Graphics = Graphics.FromImage(img)
            Call DrawPage(g, nChnIdx)
            PictureBox1.Image = img
        ElseIf nKindNo = 2 Then
            ' Cleared so DrawDataList treats this as screen drawing and updates the Previous and
            ' Next buttons.
            nPrintMode = 0
            PictureBox1.Height = A4_LONG
            Dim img As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g As Graphics = Graphics.FromImage(img)
            Call DrawDataList(g, nChnIdx, nPageIdx)
            PictureBox1.Image = img
        ElseIf nKindNo = 3 Then
            PictureBox1.Height = A4_LONG
            Dim img As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g As Graphics = Graphics.FromImage(img)
            Call DrawGraph(g, nChnIdx)
            PictureBox1.Image = img
        End If

    End Sub

    Private Sub DrawPage(g As Graphics, nIdx As Integer)
        Dim fnt As New Font("ＭＳ 明朝", TITLE_H)
        Const t0 As Single = 0
        Const t1 As Single = 8
        Const t2 As Single = 16
        Const t3 As Single = 56
        Const t4 As Single = 72
        Const xR As Single = 82

        ' Moves the origin 25 mm from the left and 20 mm from the top; all later coordinates are
        ' mm values times fRt.
        g.TranslateTransform(25 * fRt, 20 * fRt)
        Const w0 As Single = 160 * fRt
        g.DrawRectangle(Pens.Black, 0, 0, 160 * fRt, 8 * fRt)
        g.DrawString("LLT-2200β　　地下タンク液相部リークテスト結果", fnt, Brushes.Black, 2 * fRt, 2 * fRt)
        g.DrawRectangle(Pens.Black, t0, (t1 + 2) * fRt, w0, (t2 - t1) * fRt)
        Dim sKind As String
        If MyData(nIdx).u8Kind >= 7 Then
            sKind = MyData(nIdx).sOther
        Else
            sKind = sLiquidKind(MyData(nIdx).u8Kind)
        End If
        If MyData(nIdx).i8TankNOFlg = 0 Then
            g.DrawString(String.Format("CH-{0}    液種：{1}", MyData(nIdx).i8Chn, sKind), fnt, Brushes.Black, 2 * fRt, (t1 + 4) * fRt)
        Else
            g.DrawString(String.Format("タンクNO.{0}    液種：{1}", MyData(nIdx).i16TankNO, sKind), fnt, Brushes.Black, 2 * fRt, (t1 + 4) * fRt)
        End If
        g.DrawString(String.Format("試験日時：{0}", MyData(nIdx).sEndTime), fnt, Brushes.Black, xR * fRt, (t1 + 4) * fRt)
        g.DrawRectangle(Pens.Black, t0, (t2 + 2) * fRt, w0, (t3 - t2) * fRt)
        g.DrawString(String.Format("地下タンク容量： {0:#,0}リットル", MyData(nIdx).u32TankCap), fnt, Brushes.Black, 2 * fRt, (t2 + 4) * fRt)
        g.DrawString(String.Format("液残高： {0}ｍｍ", MyData(nIdx).i16TankSave), fnt, Brushes.Black, 2 * fRt, (t2 + 12) * fRt)
        g.DrawString(String.Format("地下水位： {0}ｍｍ", MyData(nIdx).i16UndrLevel), fnt, Brushes.Black, xR * fRt, (t2 + 12) * fRt)
        If MyData(nIdx).i8Priority = 0 Then
            g.DrawString("基準減圧値Pb： 5kPa", fnt, Brushes.Black, 2 * fRt, (t2 + 20) * fRt)
        Else
            g.DrawString("基準減圧値Pb： 10kPa", fnt, Brushes.Black, 2 * fRt, (t2 + 20) * fRt)
        End If
        If MyData(nIdx).i16UndrLevel > 0 Then
            ' SetMonTime maps the tank capacity to minutes; for example, 25,000 gives 20.
            g.DrawString(String.Format("減圧前液面安定確認時間： {0}分", SetMonTime(MyData(nIdx).u32TankCap)), fnt, Brushes.Black, xR * fRt, (t2 + 20) * fRt)
        Else
            g.DrawString("減圧前液面安定確認時間：　**分", fnt, Brushes.Black, xR * fRt, (t2 + 20) * fRt)
        End If

        ' i8Priority selects which of the two pressure and time pairs is printed, so it must be 0
        ' or 1 for these indexes.
        g.DrawString(String.Format("設定減圧値： {0}kPa", MyData(nIdx).i8Press(MyData(nIdx).i8Priority)), fnt, Brushes.Black, 2 * fRt, (t2 + 28) * fRt)
        If MyData(nIdx).i16UndrLevel > 0 Then
            g.DrawString(String.Format("基本静置時間： {0}分", MyData(nIdx).i16PTime(MyData(nIdx).i8Priority)), fnt, Brushes.Black, xR * fRt, (t2 + 28) * fRt)
        Else
            g.DrawString("基本静置時間： ***分", fnt, Brushes.Black, xR * fRt, (t2 + 28) * fRt)
        End If
        If MyData(nIdx).i16UndrLevel > 0 Then
            g.DrawString("許容変位： +0.020ｍｍ", fnt, Brushes.Black, 2 * fRt, (t2 + 36) * fRt)
        Else
            g.DrawString("許容変位：　*.***ｍｍ", fnt, Brushes.Black, 2 * fRt, (t2 + 36) * fRt)
        End If
        ' Acceleration is shown when the groundwater level is not above the liquid height.
        If MyData(nIdx).i16UndrLevel <= MyData(nIdx).i16TankSave Then
            g.DrawString("許容加速度：　+6.0dB", fnt, Brushes.Black, xR * fRt, (t2 + 36) * fRt)
        Else
            g.DrawString("許容加速度：　**.*dB", fnt, Brushes.Black, xR * fRt, (t2 + 36) * fRt)
        End If
        g.DrawRectangle(Pens.Black, t0, (t3 + 2) * fRt, w0, (t4 - t3) * fRt)
        g.DrawString("事前測定", fnt, Brushes.Black, 2 * fRt, (t3 + 4) * fRt)
        If MyData(nIdx).i16UndrLevel > 0 Then
            g.DrawString(String.Format("液面： {0:N3}ｍｍ", MyData(nIdx).fSurface(0)), fnt, Brushes.Black, 2 * fRt, (t3 + 12) * fRt)
        Else
            g.DrawString("液面：《測定対象外》", fnt, Brushes.Black, 2 * fRt, (t3 + 12) * fRt)
        End If
        If (MyData(nIdx).i16UndrLevel <= MyData(nIdx).i16TankSave) Then
            g.DrawString(String.Format("加速度： {0:N1}dB", MyData(nIdx).fAdB(0)), fnt, Brushes.Black, xR * fRt, (t3 + 12) * fRt)
        Else
            g.DrawString("加速度：《測定対象外》", fnt, Brushes.Black, xR * fRt, (t3 + 12) * fRt)
        End If
        Const t5 As Single = 88
        Const t6 As Single = 112
        g.DrawRectangle(Pens.Black, t0, (t4 + 2) * fRt, w0, (t5 - t4) * fRt)
        g.DrawString("減圧静置時間後測定", fnt, Brushes.Black, 2 * fRt, (t4 + 4) * fRt)
        If MyData(nIdx).i16UndrLevel > 0 Then
            ' A reading between -0.005 and 0 is written back to MyData as 0, so this displacement,
            ' the judgment below and any later redraw all use 0; with a before value of 0.012 and
            ' an after value of -0.003, the displacement prints as -0.012.
            If MyData(nIdx).fSurface(1) < 0 And MyData(nIdx).fSurface(1) > -0.005F Then
                MyData(nIdx).fSurface(1) = 0
            End If
            g.DrawString(String.Format("液面変位： {0:N3}ｍｍ", MyData(nIdx).fSurface(1) - MyData(nIdx).fSurface(0)), fnt, Brushes.Black, 2 * fRt, (t4 + 12) * fRt)
        Else
            g.DrawString("液面変位：《測定対象外》", fnt, Brushes.Black, 2 * fRt, (t4 + 12) * fRt)
        End If
        ' A negative difference is shown as 0.0. A difference between 6 and 6.1 is shown as 6.0,
        ' as Judgment_A counts it; for example, 16.2 - 10.2 is a little above 6 in Single.
        Dim ad As Single = MyData(nIdx).fAdB(1) - MyData(nIdx).fAdB(0)
        If ad < 0 Then ad = 0
        If ad > 6 And ad < 6.1F Then ad = 6
        If (MyData(nIdx).i16UndrLevel <= MyData(nIdx).i16TankSave) Then
            g.DrawString(String.Format("加速度値差： {0:N1}dB", ad), fnt, Brushes.Black, xR * fRt, (t4 + 12) * fRt)
        Else
            g.DrawString("加速度値差：《測定対象外》", fnt, Brushes.Black, xR * fRt, (t4 + 12) * fRt)
        End If

        g.DrawRectangle(Pens.Black, t0, (t5 + 2) * fRt, w0, (t6 - t5) * fRt)
        g.DrawString("判定", fnt, Brushes.Black, 2 * fRt, (t5 + 4) * fRt)
        g.DrawString("液相部液面変位", fnt, Brushes.Black, 2 * fRt, (t5 + 12) * fRt)
        g.DrawString("液相部加速度", fnt, Brushes.Black, 2 * fRt, (t5 + 20) * fRt)
        If MyData(nIdx).i16UndrLevel > 0 Then
            ' Judgment_Level fails when the rise exceeds SUR_LEAK. After a pass, when
            ' fSaveSurData(4) is 0 or less and i8SurConf is non-zero, end point 6 still fails if
            ' fSaveSurData(4) is below fSaveSurData(5); other end points pass.
            If Judgment_Level(MyData(nIdx).fSurface(0), MyData(nIdx).fSurface(1), SUR_LEAK) Then
                If ((MyData(nIdx).fSaveSurData(4) <= 0) And MyData(nIdx).i8SurConf) Then
                    If MyData(nIdx).nEndPoint = 5 Then
                        g.DrawString("異常なし", fnt, Brushes.Black, xR * fRt, (t5 + 12) * fRt)
                    ElseIf MyData(nIdx).nEndPoint = 6 Then
                        If MyData(nIdx).fSaveSurData(4) >= MyData(nIdx).fSaveSurData(5) Then
                            g.DrawString("異常なし", fnt, Brushes.Black, xR * fRt, (t5 + 12) * fRt)
                        Else
                            g.DrawString("異常あり", fnt, Brushes.Black, xR * fRt, (t5 + 12) * fRt)
                        End If
                    Else
                        g.DrawString("異常なし", fnt, Brushes.Black, xR * fRt, (t5 + 12) * fRt)
                    End If
                Else
                    g.DrawString("異常なし", fnt, Brushes.Black, xR * fRt, (t5 + 12) * fRt)
                End If
            Else
                g.DrawString("異常あり", fnt, Brushes.Black, xR * fRt, (t5 + 12) * fRt)
            End If
        Else
            g.DrawString("《測定対象外》", fnt, Brushes.Black, xR * fRt, (t5 + 12) * fRt)

        End If

        If (MyData(nIdx).i16UndrLevel <= MyData(nIdx).i16TankSave) Then
            ' Judgment_A passes a rise of 6 dB or less.
            If Judgment_A(MyData(nIdx).fAdB(0), MyData(nIdx).fAdB(1)) Then
                g.DrawString("異常なし", fnt, Brushes.Black, xR * fRt, (t5 + 20) * fRt)
            Else
                g.DrawString("異常あり", fnt, Brushes.Black, xR * fRt, (t5 + 20) * fRt)
            End If
        Else
            g.DrawString("《測定対象外》", fnt, Brushes.Black, xR * fRt, (t5 + 20) * fRt)
        End If
        Const t9 As Single = 144
        g.DrawRectangle(Pens.Black, t0, (t6 + 2) * fRt, w0, (t9 - t6) * fRt)
        g.DrawString("備考", fnt, Brushes.Black, 2 * fRt, (t6 + 4) * fRt)
        ' Remark lines stack 8 mm apart from 124 mm, so a second line starts at 132 mm.
        Dim t7 As Integer = 124
        If MyData(nIdx).i16UndrLevel > 0 Then
            If CBool(MyData(nIdx).i8SurConf) Then
                g.DrawString("　常温で蒸気圧の高い液種のため、減圧後に液面安定確認を実施", fnt, Brushes.Black, 2 * fRt, t7 * fRt)
                t7 += 8
            End If
        Else
            If MyData(nIdx).i8UseFlag > 1 Then
                g.DrawString("　液相部液面変位測定不可。", fnt, Brushes.Black, 2 * fRt, t7 * fRt)
                t7 += 8
            End If
        End If
        If MyData(nIdx).i16UndrLevel > MyData(nIdx).i16TankSave Then
            If MyData(nIdx).i8UseFlag > 1 Then
                g.DrawString("　加速度測定不可。", fnt, Brushes.Black, 2 * fRt, t7 * fRt)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws page nPgIdx of channel nChIdx's list. The 120 rows are split into three columns of
    ''' LIST_LINES rows, each column 55 mm to the right of the last, showing the time and the
    ''' channel's two values.
    ''' </summary>
    Private Sub DrawDataList(g As Graphics, nChIdx As Integer, nPgIdx As Integer)
        Dim fnt As New Font("ＭＳ 明朝", TITLE_H)
        Dim i As Integer
        Dim nLn As Integer
        Dim row As Integer
        Dim col As Integer
        Dim nBgNo As Integer
        Dim nEndNo As Integer

        g.TranslateTransform(20 * fRt, 20 * fRt)
        ' The total page count is (nDataListCnt + 119) \ 120, so 250 rows give 3 pages; the date
        ' is the first 10 characters of the first data row's time stamp.
        g.DrawString("LLT-2200β　地下タンク液相部リークテストデータリスト  (" & sListData(1, 0).Substring(0, 10) & ")  [" & nPgIdx + 1 & "/" & (nDataListCnt + 119) \ 120 & "]", fnt, Brushes.Black, 0, 0)
        If MyData(nChIdx).i8TankNOFlg = 0 Then
            g.DrawString("   CH" & MyData(nChIdx).i8Chn, fnt, Brushes.Black, 60 * fRt, 6 * fRt)
        Else
            g.DrawString("タンクNO." & MyData(nChIdx).i16TankNO, fnt, Brushes.Black, 60 * fRt, 6 * fRt)
        End If

        'データ印字
        Dim w0 As Integer = (TIME_W + DATA_W + DATA_W) * fRt    'データ列（時間、ch1、ch2）の幅
        ' Rows nPgIdx*120+1 up to 120 rows on, cut at nDataListCnt; page index 2 of 250 rows
        ' covers rows 241 to 250.
        nBgNo = nPgIdx * 120 + 1
        nEndNo = nBgNo + 119
        If nEndNo >= nDataListCnt Then
            nEndNo = nDataListCnt
        End If
        For i = nBgNo To nEndNo
            ' Each block of 40 rows starts with its header line at 12 mm and its first row at 20
            ' mm.
            If (i - nBgNo) Mod LIST_LINES = 0 Then
                nLn = (i - nBgNo) \ LIST_LINES
                col = CInt(nLn * 55 * fRt)
                row = 12 * fRt  '2行目までは項目名
                g.DrawString(sListData(0, 0), fnt, Brushes.Black, col + 2 * fRt, row + 2 * fRt)
                col += TIME_W * fRt
                g.DrawString(sListData(0, nChIdx * 2 + 1).Substring(3), fnt, Brushes.Black, col + 6 * fRt, row + 2 * fRt)
                col += DATA_W * fRt
                g.DrawString(sListData(0, nChIdx * 2 + 2).Substring(3), fnt, Brushes.Black, col + 2 * fRt, row + 2 * fRt)
                col += DATA_W * fRt
                row = 20 * fRt 'その下からデータ
            End If
            col = CInt(nLn * 55 * fRt)
            ' Substring(11) drops the date and the separator, leaving the time of day.
            g.DrawString(sListData(i, 0).Substring(11), fnt, Brushes.Black, col + fRt, row)
            col += TIME_W * fRt
            ' Rows outside this channel's start-to-end time show dashes, because kept rows begin
            ' at the earliest start time of any channel.
            If sListData(i, 0) < MyData(nChIdx).sStartTime Or sListData(i, 0) > MyData(nChIdx).sEndTime Then
                g.DrawString("  ---", fnt, Brushes.Black, col + fRt, row)
                col += DATA_W * fRt
                g.DrawString(" ---", fnt, Brushes.Black, col + 2 * fRt, row)
            Else
                g.DrawString(sListData(i, nChIdx * 2 + 1), fnt, Brushes.Black, col + fRt, row)
                col += DATA_W * fRt
                g.DrawString(sListData(i, nChIdx * 2 + 2), fnt, Brushes.Black, col + 2 * fRt, row)
            End If
            col = CInt(nLn * 55 * fRt)
            ' A rule 1 mm above each row's text separates it from the row above.
            g.DrawLine(Pens.Black, col, row - fRt - 1, col + w0, row - fRt - 1)

            row = row + (6.0 * fRt)  '１行６ｍｍ（上４下２）
            ' After a block's 40th row or the page's last row, a frame is drawn from the header's
            ' top down to the current row, with a black line after the time column and a gray one
            ' between the two value columns.
            If (i - nBgNo) Mod LIST_LINES = 39 Or i = nEndNo Then
                Dim rowH As Integer = row - ((12 * fRt) + fRt) - 1
                row = 12 * fRt  'タイトル行は２行
                col = CInt(nLn * 55 * fRt)
                g.DrawRectangle(Pens.Black, col, row, w0, rowH)
                col += TIME_W * fRt
                g.DrawLine(Pens.Black, col, row, col, row + rowH)
                col += DATA_W * fRt
                g.DrawLine(Pens.Gray, col, row, col, row + rowH)
                row = row + (8 * fRt)  '次の行へ（２行分）
            End If
        Next

        ' The buttons change only for screen drawing, so printing does not alter them; Previous
        ' shows from page index 1 on, whose first row is 121, above 40.
        If nPrintMode = 0 Then
            If nBgNo > LIST_LINES Then
                btnPrevious.Visible = True
            Else
                btnPrevious.Visible = False
            End If
            If nEndNo < nDataListCnt Then
                btnNext.Visible = True
            Else
                btnNext.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Plots the channel's level column as a step line on a portrait page whose text is rotated 90
    ''' degrees. The frame is 80 mm across for -0.1 to +0.1 mm and 240 mm down for 60, 120 or 180
    ''' rows, and the time axis labels that many minutes.
    ''' </summary>
    Private Sub DrawGraph(g As Graphics, nChIdx As Integer)
        Dim fnt As New Font("ＭＳ 明朝", TITLE_H)
        Dim i As Integer
        Dim x As Integer
        Dim y As Integer
        Dim pnt() As Point
        Dim scl As Single
        Dim fData As Single
        Dim pn_D As New Pen(Color.Black, 1)
        Dim pn_S As New Pen(Color.Gray, 1)

        Dim xLt As Integer = 20 * fRt
        Dim yTp As Integer = 15 * fRt
        Dim xt As Integer = 50 * fRt
        Dim yt As Integer = 15 * fRt
        Dim xb As Integer = xt + 80 * fRt
        Dim yb As Integer = yt + 240 * fRt
        Dim nListMode As Integer
        ' Sets the time scale by the number of kept rows; for example, 100 rows give mode 2, which
        ' is 120 rows over the 240 mm height.
        If nDataListCnt <= 60 Then
            nListMode = 1
        Else
            If nDataListCnt <= 120 Then
                nListMode = 2
            Else
                nListMode = 3
            End If
        End If

        g.TextRenderingHint =
            System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        '破線に設定する
        pn_D.DashStyle = Drawing2D.DashStyle.Dash
        pn_S.DashStyle = Drawing2D.DashStyle.Dash


        ' After a 90-degree rotation, local x runs down the page and local y runs to the left; the
        ' title starts 170 mm from the left and 40 mm down.
        g.TranslateTransform(xLt + 150 * fRt, yTp + 25 * fRt)
        g.ScaleTransform(1, 1)
        g.RotateTransform(90)
        If MyData(nChIdx).i8TankNOFlg = 0 Then
            g.DrawString("LLT-2200β　地下タンク液相部リークテストデータ液面グラフ  (CH" & MyData(nChIdx).i8Chn & ")   [" & MyData(nChIdx).sEndTime & "]", fnt, Brushes.Black, 0, 0)
        Else
            g.DrawString("LLT-2200β　地下タンク液相部リークテストデータ液面グラフ  (タンクNO." & MyData(nChIdx).i16TankNO & ")   [" & MyData(nChIdx).sEndTime & "]", fnt, Brushes.Black, 0, 0)
        End If

        g.ResetTransform()

        'X軸
        g.TranslateTransform(xLt + 2.5 * fRt + xt, yTp + fRt)
        g.ScaleTransform(1, 1)
        g.RotateTransform(90)
        For i = 0 To 4
            ' A negative y moves right on the page, so label i sits i*20 mm right of the frame's
            ' left edge, reading -0.100 to 0.100; labels from 0 upward have no minus sign and are
            ' moved 2 mm to line up.
            y = (0 - i) * (xb - xt) / 4
            If i < 2 Then
                g.DrawString((i * 0.05 - 0.1).ToString("0.000"), fnt, Brushes.Black, 0, y)
            Else
                g.DrawString((i * 0.05 - 0.1).ToString("0.000"), fnt, Brushes.Black, 2 * fRt, y)
            End If
        Next
        g.DrawString("[ｍｍ]", fnt, Brushes.Black, fRt, y - (5 * fRt))
        g.ResetTransform()

        'Y軸
        g.TranslateTransform(xLt - fRt + xt, yTp - (3 * fRt) + yt)
        g.ScaleTransform(1, 1)
        g.RotateTransform(90)
        For i = 0 To 6
            ' Seven labels 40 mm apart, from 0 to 60 × nListMode minutes in steps of 10 ×
            ' nListMode.
            x = i * (yb - yt) / 6
            g.DrawString((i * 10 * nListMode).ToString("0分"), fnt, Brushes.Black, x, 0)
        Next

        g.ResetTransform()
        g.TranslateTransform(xLt, yTp)
        g.DrawRectangle(Pens.Black, xt, yt, xb - xt, yb - yt)

        ' Vertical lines every 4 mm, which is 0.01 mm of level; every fifth one, at -0.05, 0 and
        ' +0.05, is darker.
        For i = 1 To 19
            x = xt + (i * (80 / 20) * fRt)
            If i Mod 5 = 0 Then
                g.DrawLine(pn_D, x, yt, x, yb)
            Else
                g.DrawLine(pn_S, x, yt, x, yb)
            End If
        Next
        ' Horizontal lines every 20 mm, a twelfth of the height, which is 5 rows in mode 1.
        For i = 1 To 11 '20分毎
            y = yt + (i * (240 / 12) * fRt)
            g.DrawLine(pn_S, xt, y, xb, y)
        Next

        ' nSpos becomes the first row at or after the start time, and nEpos the last row not after
        ' the end time.
        Dim nSpos As Integer = -1
        Dim nEpos As Integer
        For i = 1 To nDataListCnt
            If nSpos = -1 Then
                If sListData(i, 0) >= MyData(nChIdx).sStartTime Then
                    nSpos = i
                    nEpos = i
                End If
            Else
                If sListData(i, 0) > MyData(nChIdx).sEndTime Then
                    Exit For
                End If
                nEpos = i
            End If
        Next
        ' Caps the plot at 180 rows, the most the mode 3 axis holds.
        If nEpos - nSpos > 179 Then nEpos = nSpos + 179

        ' Two points per row, a vertical step from the row's top to the next row's top at the same
        ' x, which DrawLines joins into a staircase.
        ReDim pnt((nEpos - nSpos) * 2 + 1)
        ' Units per mm of level: the 80 mm width covers 0.2 mm.
        scl = (xb - xt) / 0.2

        For i = nSpos To nEpos
            ' CSng parses the column, so a channel whose rows hold "***" must not reach here;
            ' values beyond ±0.1 are clamped to the frame edge.
            fData = CSng(sListData(i, nChIdx * 2 + 1))
            If fData > 0.1 Then
                fData = 0.1
            ElseIf fData < -0.1 Then
                fData = -0.1
            End If
            x = (fData * scl) + ((xt + xb) / 2)
            pnt((i - nSpos) * 2) = New Point(x, (yt + (((i - nSpos) * (yb - yt)) / 60 / nListMode)))
            pnt((i - nSpos) * 2 + 1) = New Point(x, (yt + (((i - nSpos + 1) * (yb - yt)) / 60 / nListMode)))
        Next
        g.DrawLines(Pens.Black, pnt)

    End Sub

    ''' <summary>
    ''' Prints only the page on screen: nPrintMode 1 to 3 matches nKindNo, and BeginPrint starts a
    ''' list at the page on screen.
    ''' </summary>
    Private Sub BtnPrintThisPage_Click(sender As Object, e As EventArgs) Handles btnPrintThisPage.Click

        If nKindNo = 1 Then
            nPrintMode = 1
        ElseIf nKindNo = 2 Then
            nPrintMode = 2
        ElseIf nKindNo = 3 Then
            nPrintMode = 3
        End If
        ' When "印刷プレビュー" is checked, the page goes to the preview dialog instead of the printer.
        ' The check mark is toggled by hand in 印刷プレビューToolStripMenuItem_Click.
        If 印刷プレビューToolStripMenuItem.Checked Then
            '設定から印刷プレビュー表示する場合
            PrintPreviewDialog1.ShowDialog()
        Else
            '通常の印刷の場合 
            Try
                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If

    End Sub

    Private Sub BtnPrintChnAll_Click(sender As Object, e As EventArgs) Handles btnPrintChnAll.Click
        ' &H11 is a report for the channel on screen first. Each "nPrintMode += 1" in PrintPage
        ' then moves the low nibble on to the list and then the graph, keeping &H10.
        nPrintMode = &H11
        If 印刷プレビューToolStripMenuItem.Checked Then
            '設定から印刷プレビュー表示する場合
            PrintPreviewDialog1.ShowDialog()
        Else
            '通常の印刷の場合 
            Try
                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

    Private Sub BtnPrintKindAll_Click(sender As Object, e As EventArgs) Handles btnPrintKindAll.Click
        ' &H20 plus the kind on screen. BeginPrint starts at channel 0 (graphs at the
        ' first channel with level data), and each page handler advances nPrintChnIdx until it
        ' reaches nChns.
        nPrintMode = &H20 + nKindNo
        If 印刷プレビューToolStripMenuItem.Checked Then
            '設定から印刷プレビュー表示する場合
            PrintPreviewDialog1.ShowDialog()
        Else
            '通常の印刷の場合 
            Try
                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each pass over the document, the preview's and a print from the preview window alike,
    ''' starts the sequence that the button set: &amp;H10 at the report of the channel on screen,
    ''' &amp;H20 at the first channel (for graphs, the first with level data), and a single data
    ''' list page at the page on screen.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' A previous pass leaves the low nibble moved on, so the one-channel sequence is put back
        ' to its report.
        If (nPrintMode And &HF0) = &H10 Then nPrintMode = &H11
        If (nPrintMode And &HF0) = &H20 Then
            nPrintChnIdx = 0
        Else
            nPrintChnIdx = nChnIdx
        End If
        Do While nPrintMode = &H23 AndAlso sListData(1, nPrintChnIdx * 2 + 1).Substring(0, 3).Equals("***")
            nPrintChnIdx += 1
        Loop
        nPrintPageIdx = If(nPrintMode = 2, nPageIdx, 0)
    End Sub

    ''' <summary>
    ''' Draws one page for the current mode and cursor and sets HasMorePages; the PrintDocument
    ''' keeps calling this handler while that is True.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' 描画する
        Dim i As Integer
        If (nPrintMode And &HF) = 1 Then        'レポート
            Call DrawPage(e.Graphics, nPrintChnIdx)
            ' In the one-channel sequence, the list follows the report only when rows exist;
            ' otherwise the sequence ends after the report.
            If (nPrintMode And &HF0) = &H10 And nDataListCnt > 0 Then
                e.HasMorePages = True
                nPrintMode += 1
            ElseIf (nPrintMode And &HF0) = &H20 Then
                nPrintChnIdx += 1
                If nPrintChnIdx < nChns Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            Else
                e.HasMorePages = False
            End If

        ElseIf (nPrintMode And &HF) = 2 Then    'データリスト
            Call DrawDataList(e.Graphics, nPrintChnIdx, nPrintPageIdx)     'データリスト印刷中
            nPrintPageIdx += 1
            ' Each list page holds 120 rows, so the page count is (n + 119) \ 120; for example,
            ' 250 rows give 3 pages. A sequence goes on to the following page, and Exit Sub skips
            ' the reset below so the next PrintPage call draws it; a single page ends here.
            If (nPrintMode And &HF0) <> 0 And nPrintPageIdx < (nDataListCnt + 119) \ 120 Then
                e.HasMorePages = True
                Exit Sub
            ElseIf (nPrintMode And &HF0) = &H10 Then
                ' The graph follows only when the graph choice is enabled, which
                ' RdoSelChs_CheckedChanged set for the channel on screen, the same channel being
                ' printed here.
                If rdoGraph.Enabled = True Then
                    e.HasMorePages = True
                    nPrintMode += 1
                Else
                    e.HasMorePages = False
                End If
            ElseIf (nPrintMode And &HF0) = &H20 Then
                nPrintChnIdx += 1
                If nPrintChnIdx < nChns Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            Else
                e.HasMorePages = False
            End If

            ' Reset after the last page of a list, so the next channel starts from page 0.
            nPrintPageIdx = 0
        ElseIf (nPrintMode And &HF) = 3 Then    'グラフ
            Call DrawGraph(e.Graphics, nPrintChnIdx)
            If (nPrintMode And &HF0) = &H20 Then
                e.HasMorePages = False
                ' Moves on to the next channel whose first data row has level data; when none is
                ' left, the job ends.
                For i = nPrintChnIdx + 1 To nChns - 1
                    If sListData(1, i * 2 + 1).Substring(0, 3).Equals("***") = False Then 'データが無い場合は飛ばす
                        nPrintChnIdx = i
                        e.HasMorePages = True
                        Exit For
                    End If
                Next
            Else
                e.HasMorePages = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps back one page; nPrintMode is cleared so DrawDataList updates the buttons.
    ''' </summary>
    Private Sub BtnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        If nPageIdx > 0 Then
            Dim img As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g As Graphics = Graphics.FromImage(img)
            nPageIdx -= 1
            nPrintMode = 0
            Call DrawDataList(g, nChnIdx, nPageIdx)     'データリスト
            PictureBox1.Image = img
        End If
    End Sub

    Private Sub BtnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' A next page exists while rows remain past the current page's 120; with 250 rows, page
        ' index 1 can advance (240 < 250) but page index 2 cannot.
        If (nPageIdx + 1) * 120 < nDataListCnt Then
            Dim img As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g As Graphics = Graphics.FromImage(img)
            nPageIdx += 1
            nPrintMode = 0
            Call DrawDataList(g, nChnIdx, nPageIdx)     'データリスト
            PictureBox1.Image = img
        End If
    End Sub
    ''' <summary>
    ''' Maps a capacity in litres to minutes through the nSurTimeDef bands; 3000 gives 5 and 25000
    ''' gives 20. Capacities of 70000 and 120000 fall in the lower band because it is tested first,
    ''' and negative values or values above 150000 give 0.
    ''' </summary>
    Private Function SetMonTime(ByVal nCap As Long) As Integer
        Dim nTm As Integer
        If (nCap >= 0 And nCap <= 3000) Then
            nTm = nSurTimeDef(0)   '5
        ElseIf (nCap > 3000 And nCap <= 5000) Then
            nTm = nSurTimeDef(1)   '10
        ElseIf (nCap > 5000 And nCap <= 10000) Then
            nTm = nSurTimeDef(2)   '10
        ElseIf (nCap > 10000 And nCap <= 20000) Then
            nTm = nSurTimeDef(3)   '20
        ElseIf (nCap > 20000 And nCap <= 30000) Then
            nTm = nSurTimeDef(4)   '20
        ElseIf (nCap > 30000 And nCap <= 50000) Then
            nTm = nSurTimeDef(5)   '20
        ElseIf (nCap > 50000 And nCap <= 70000) Then
            nTm = nSurTimeDef(6)   '20
        ElseIf (nCap >= 70000 And nCap <= 120000) Then
            nTm = nSurTimeDef(7)   '20
        ElseIf (nCap >= 120000 And nCap <= 150000) Then
            nTm = nSurTimeDef(8)   '20
        Else
            nTm = 0
        End If
        Return nTm
    End Function

    ''' <summary>
    ''' Returns 1 when the level rise is within fStandard and 0 when it exceeds it, comparing whole
    ''' thousandths of a mm after CLng rounding. A before value of 1.000 and an after value of 1.021
    ''' give 21 &gt; 20 and so 0; any fall passes while fStandard is not negative.
    ''' </summary>
    Private Function Judgment_Level(ByVal fBefore As Single, ByVal fAfter As Single, ByVal fStandard As Single) As Integer
        Dim nSts As Integer
        Dim nAfter As Long
        Dim nBefore As Long
        Dim nDif As Long
        Dim nStd As Long

        nSts = 1
        nAfter = CLng(fAfter * 1000)
        nBefore = CLng(fBefore * 1000)
        nDif = nAfter - nBefore
        nStd = CLng(fStandard * 1000)
        If nDif > nStd Then
            nSts = 0  '異常
        End If
        Return nSts
    End Function
    ''' <summary>
    ''' Returns 1 when the rise is 6 dB or less; 6.05 counts as 6 and passes, while 6.2 fails.
    ''' </summary>
    Private Function Judgment_A(ByVal fBefore As Single, ByVal fAfter As Single) As Integer
        Dim nSts As Integer

        nSts = 0
        Dim fDifAb As Single = fAfter - fBefore
        If fDifAb > 6 And fDifAb < 6.1 Then fDifAb = 6
        If fDifAb <= 6 Then
            nSts = 1
        End If
        Return nSts
    End Function

    ''' <summary>
    ''' Shows the assembly name together with sVerNo, not the assembly's version number.
    ''' </summary>
    Private Sub バージョン情報ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles バージョン情報ToolStripMenuItem.Click
        Dim ver As AssemblyName = Assembly.GetExecutingAssembly().GetName()
        MsgBox("ソフトウェア名：" & ver.Name & vbNewLine &
                        "バージョン:" & sVerNo, MsgBoxStyle.OkOnly, "バージョン表示")
    End Sub

    ''' <summary>
    ''' Toggles the check mark that the three print buttons read to choose between the preview
    ''' dialog and the printer.
    ''' </summary>
    Private Sub 印刷プレビューToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 印刷プレビューToolStripMenuItem.Click
        If sender.Checked Then
            sender.Checked = False
        Else
            sender.Checked = True
        End If

    End Sub

End Class
