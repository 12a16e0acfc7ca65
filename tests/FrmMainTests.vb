Imports System.Reflection

''' <summary>
''' Each test drives a new frmMain the way the program does. Modal dialogs are answered from a
''' timer started before the click; pages are counted by a handler on PrintDocument1.
''' </summary>
Public Class FrmMainTests
    ''' <summary>
    ''' Factor by which Shows multiplies every millimetre value, both the 25 by 20 offset and the
    ''' text position, to get pixel coordinates in PictureBox1's image.
    ''' </summary>
    Private Const fRt As Single = 3.9380953F
    ''' <summary>
    ''' Report file that Loaded opens when no other is given; files with the same base name and the
    ''' extensions .1LL, .2LL and .3LL sit beside it, and the swap test copies them.
    ''' </summary>
    Private ReadOnly Sample As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "sample.Rpt")

    ''' <summary>
    ''' Shows the form without loading a file, so its controls are in the state the form sets up
    ''' itself; each test disposes the form through Using.
    ''' </summary>
    Private Function Started() As frmMain
        Dim f As New frmMain
        f.Show()
        Return f
    End Function

    Private Function Loaded(Optional file As String = Nothing) As frmMain
        Dim f = Started()
        ' If(file, Sample) falls back to the sample only when file is Nothing.
        f.OpenFileDialog1.FileName = If(file, Sample)
        ' The timer starts before the click because the open dialog is modal, and PerformClick
        ' does not return until that dialog closes; Ok accepts it with the file name set above.
        Answer(AddressOf Ok)
        f.データ読込ToolStripMenuItem.PerformClick()
        Return f
    End Function

    ''' <summary>
    ''' Polls the open forms every 200 ms on the UI thread, and the timer keeps ticking while a
    ''' modal dialog runs its own message loop. act decides what to do with each visible modal form,
    ''' and a True result stops the timer, so an act that always returns False keeps answering until
    ''' the caller stops it.
    ''' </summary>
    Private Function Answer(act As Func(Of Form, Boolean)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToList copies the collection first, because act may close a form
                               ' and so change Application.OpenForms during the loop.
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' Modal dialogs only: the status window of a failed print stays up.
                                   If d.Visible AndAlso d.Modal AndAlso act(d) Then
                                       t.Stop()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Forms without an AcceptButton are left alone, and polling continues until a form that has
    ''' one appears.
    ''' </summary>
    Private Function Ok(d As Form) As Boolean
        If d.AcceptButton Is Nothing Then Return False
        d.AcceptButton.PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' Counts PrintPage events raised while the button's click runs, and dismisses modal dialogs
    ''' along the way with act, or with Ok when act is Nothing. The handler is removed afterwards,
    ''' so each later count on the same form starts again from zero.
    ''' </summary>
    Private Function Pages(f As frmMain, button As Button, Optional act As Func(Of Form, Boolean) = Nothing) As Integer
        Dim n As Integer
        Dim count As Printing.PrintPageEventHandler = Sub(s, e) n += 1
        AddHandler f.PrintDocument1.PrintPage, count
        ' Answers until the click returns, so that an error message ends a failed print too.
        Dim reply = If(act, AddressOf Ok)
        ' The wrapper always returns False so that the timer never stops itself, because one print
        ' may raise more than one modal dialog in turn.
        Dim t = Answer(Function(d)
                           reply(d)
                           Return False
                       End Function)
        button.PerformClick()
        ' Stopped once PerformClick has returned, so that this timer does not answer the dialogs
        ' of a later step.
        t.Stop()
        RemoveHandler f.PrintDocument1.PrintPage, count
        Return n
    End Function

    ''' <summary>
    ''' Finds a non-public instance method of frmMain by name alone, so that name must not be
    ''' overloaded; the result comes back boxed as Object.
    ''' </summary>
    Private Function Invoke(f As frmMain, name As String, ParamArray args() As Object) As Object
        Return GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
    End Function

    ''' <summary>
    ''' Reads a private field by reflection, so that tests can inspect the state the form keeps
    ''' after loading.
    ''' </summary>
    Private Function Field(f As frmMain, name As String) As Object
        Return GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>
    ''' True when the report on screen shows text at the given report position (mm), compared pixel
    ''' by pixel with the text drawn alone, over the 75 mm that follow the position.
    ''' </summary>
    Private Function Shows(f As frmMain, text As String, xMm As Single, yMm As Single) As Boolean
        ' expected is given the same size as the screen image so that both can be sampled at the
        ' same coordinates.
        Dim img = CType(f.PictureBox1.Image, Bitmap)
        Using expected As New Bitmap(img.Width, img.Height), g = Graphics.FromImage(expected)
            ' Shifts the origin by 25 mm across and 20 mm down, the same offset the loops below
            ' add, so xMm and yMm are measured from that shifted origin.
            g.TranslateTransform(25 * fRt, 20 * fRt)
            ' The font and size must be the ones the report uses, or the text can never match
            ' pixel for pixel.
            g.DrawString(text, New Font("ＭＳ 明朝", 12), Brushes.Black, xMm * fRt, yMm * fRt)
            ' For xMm 82 and yMm 100, x runs from CInt(107 × fRt) = 421 to CInt(182 × fRt) = 717,
            ' and y runs from 473 to 492, which gives a window of 297 by 20 pixels.
            For x = CInt((25 + xMm) * fRt) To CInt((25 + xMm + 75) * fRt)
                For y = CInt((20 + yMm) * fRt) To CInt((20 + yMm + 5) * fRt)
                    ' A single differing pixel fails the check; pixels outside the window are
                    ' never compared.
                    If img.GetPixel(x, y) <> expected.GetPixel(x, y) Then Return False
                Next
            Next
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Encodes the image as PNG bytes so that two renderings can be compared by value with
    ''' Assert.Equal or NotEqual instead of by reference.
    ''' </summary>
    Private Function Pixels(img As Image) As Byte()
        Using m As New IO.MemoryStream
            img.Save(m, Imaging.ImageFormat.Png)
            Return m.ToArray()
        End Using
    End Function

    <Fact>
    Public Sub StartShowsVersionWithEverythingDisabled()
        Using f = Started()
            ' Only the end of the title is checked, so the text before the version may be
            ' anything.
            Assert.EndsWith("（Ver1.0.3.0）", f.Text)
            For Each b As RadioButton In {f.rdoSelCh1, f.rdoSelCh2, f.rdoSelCh3, f.rdoSelCh4, f.rdoReport, f.rdoDataList, f.rdoGraph}
                Assert.False(b.Enabled, b.Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LoadOffersChannelsAndShowsTheFirstReport()
        Using f = Loaded()
            ' After a load, the title ends with the file name in brackets after two spaces, and
            ' the version suffix shown at start-up is gone.
            Assert.Equal("LLT-2200β結果印刷ソフト  [sample.Rpt]", f.Text)
            ' Channel 2's caption carries its tank number, which matches i16TankNO 7 in the next
            ' test. The fourth channel shows -- and stays disabled.
            Assert.Equal({"CH1選択", "NO.7選択", "CH3選択", "--"}, {f.rdoSelCh1.Text, f.rdoSelCh2.Text, f.rdoSelCh3.Text, f.rdoSelCh4.Text})
            Assert.True(f.rdoSelCh3.Enabled)
            Assert.False(f.rdoSelCh4.Enabled)
            Assert.True(f.rdoDataList.Enabled)
            Assert.True(f.rdoReport.Checked And f.rdoSelCh1.Checked)
            Assert.True(Shows(f, "異常なし", 82, 100))

            ' Cancelling a second load must leave the same image object and the same title, so
            ' Same checks reference identity, not pixels.
            Dim shown = f.PictureBox1.Image
            Answer(Function(d)
                       If d.CancelButton Is Nothing Then Return False
                       d.CancelButton.PerformClick()
                       Return True
                   End Function)
            f.データ読込ToolStripMenuItem.PerformClick()
            Assert.Same(shown, f.PictureBox1.Image)
            Assert.Equal("LLT-2200β結果印刷ソフト  [sample.Rpt]", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReadDataKeepsShortFirstLineAndDropsRowsBeforeEveryStart()
        Using f = Loaded()
            ' Index 1 holds the channel captioned NO.7 and index 2 the one captioned CH3, so the
            ' array is indexed by channel starting from zero.
            Dim data = CType(Field(f, "MyData"), frmMain.MyDataTg())
            Assert.Equal("2026/12/01 10:05:00", data(2).sEndTime)
            Assert.Equal(0, data(2).i16TankNO)
            Assert.Equal(7, data(1).i16TankNO)
            Assert.Equal("混合油", data(1).sOther)
            ' Channel 2 starts first (10:00); the five rows before it are dropped.
            Assert.Equal("2026/12/01 10:00:00", CType(Field(f, "sListData"), String(,))(1, 0))
            Assert.Equal(130, Field(f, "nDataListCnt"))
        End Using
    End Sub

    <Fact>
    Public Sub ChannelButtonsRedrawAndRenamePrintButton()
        Using f = Loaded()
            ' Channel 1's rendering is kept as bytes before switching, so the comparison does not
            ' depend on whether the PictureBox image object is replaced or redrawn.
            Dim ch1 = Pixels(f.PictureBox1.Image)
            Assert.True(f.rdoGraph.Enabled)
            f.rdoSelCh2.PerformClick()
            Assert.Equal("NO.7全データ印刷", f.btnPrintChnAll.Text)
            ' The graph option follows the selected channel: it is enabled for channel 1 and
            ' disabled after switching to channel 2.
            Assert.False(f.rdoGraph.Enabled)
            Assert.NotEqual(ch1, Pixels(f.PictureBox1.Image))
            f.rdoSelCh3.PerformClick()
            Assert.Equal("CH3全データ印刷", f.btnPrintChnAll.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReportJudgesOrMarksOutOfScope()
        Using f = Loaded()
            ' Channel 1: level and acceleration both within limits; 16.2 - 10.2 dB is a rise of 6.0.
            Assert.True(Shows(f, "加速度値差： 6.0dB", 82, 84))
            Assert.True(Shows(f, "異常なし", 82, 108))
            ' Channel 2: no underground water level, acceleration rise of 7 dB.
            f.rdoSelCh2.PerformClick()
            Assert.True(Shows(f, "《測定対象外》", 82, 100))
            Assert.True(Shows(f, "液面：《測定対象外》", 2, 68))
            Assert.True(Shows(f, "異常あり", 82, 108))
            ' Channel 3: level rise of 0.030 mm, water level above the liquid.
            f.rdoSelCh3.PerformClick()
            Assert.True(Shows(f, "異常あり", 82, 100))
            Assert.True(Shows(f, "《測定対象外》", 82, 108))
        End Using
    End Sub

    <Fact>
    Public Sub JudgmentsAtTheirLimits()
        Using f As New frmMain
            ' With a limit of 0.02, a rise from 1.234 to 1.254 (0.020) still returns 1, while
            ' 1.255 (a rise of 0.021) returns 0, so a rise exactly at the limit counts as within
            ' it.
            Assert.Equal(1, Invoke(f, "Judgment_Level", 1.234F, 1.254F, 0.02F))
            Assert.Equal(0, Invoke(f, "Judgment_Level", 1.234F, 1.255F, 0.02F))
            ' A rise from 10.0 to 16.0 (6.0 dB) returns 1, while 16.2 (6.2 dB) returns 0.
            Assert.Equal(1, Invoke(f, "Judgment_A", 10.0F, 16.0F))
            Assert.Equal(0, Invoke(f, "Judgment_A", 10.0F, 16.2F))
        End Using
    End Sub

    <Fact>
    Public Sub SetMonTimeBrackets()
        Using f As New frmMain
            ' Each pair is an input and its expected result. 3000 gives 5, 3001 gives 10, 10001
            ' through 150000 give 20, and both -1 and 150001 give 0. CLng passes the input as a
            ' Long.
            For Each c In {({-1, 0}), ({3000, 5}), ({3001, 10}), ({10001, 20}), ({70000, 20}), ({150000, 20}), ({150001, 0})}
                Assert.Equal(c(1), Invoke(f, "SetMonTime", CLng(c(0))))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DataListPagesAfterAPrint()
        Using f = Loaded()
            ' One print is made before the view changes, so the paging checks run on a form that
            ' has already printed once.
            Assert.Equal(1, Pages(f, f.btnPrintThisPage))
            f.rdoDataList.PerformClick()
            Assert.True(f.pnlDataLists.Visible)
            Assert.Equal("全データリスト印刷", f.btnPrintKindAll.Text)
            Assert.True(f.btnNext.Visible)
            Assert.False(f.btnPrevious.Visible)
            ' The sample list has two pages: after one Next, Previous appears and Next hides.
            f.btnNext.PerformClick()
            Assert.True(f.btnPrevious.Visible)
            Assert.False(f.btnNext.Visible)
            ' Changing channel brings Next back, so the list shows a first page again.
            f.rdoSelCh2.PerformClick()
            Assert.True(f.btnNext.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub GraphLocksChannelsWithoutLevelData()
        Using f = Loaded()
            f.rdoGraph.PerformClick()
            Assert.Equal("全グラフ印刷", f.btnPrintKindAll.Text)
            Assert.True(f.rdoSelCh1.Enabled)
            ' Or evaluates both operands, and the assertion needs both the channel 2 and channel 3
            ' buttons to be disabled.
            Assert.False(f.rdoSelCh2.Enabled Or f.rdoSelCh3.Enabled)
            f.rdoReport.PerformClick()
            Assert.True(f.rdoSelCh2.Enabled And f.rdoSelCh3.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PrintThisPagePrintsTheListPageOnScreen()
        Using f = Loaded()
            ' The preview controller keeps rendered pages instead of sending them to a printer, so
            ' each page image can be read back through GetPreviewPageInfo.
            Dim preview As New Printing.PreviewPrintController
            f.PrintDocument1.PrintController = preview
            f.rdoDataList.PerformClick()
            Assert.Equal(1, Pages(f, f.btnPrintThisPage))
            ' The preview controller's page list starts again with each print, so index 0 is the
            ' page just printed.
            Dim first = Pixels(preview.GetPreviewPageInfo()(0).Image)
            f.btnNext.PerformClick()
            Assert.Equal(1, Pages(f, f.btnPrintThisPage))
            Assert.NotEqual(first, Pixels(preview.GetPreviewPageInfo()(0).Image))
        End Using
    End Sub

    <Fact>
    Public Sub PrintChannelAllPrintsReportListAndGraphIfAny()
        Using f = Loaded()
            ' With two list pages, channel 1's four pages fit a report, its list and a graph, and
            ' channel 2, which has no graph, prints three.
            Assert.Equal(4, Pages(f, f.btnPrintChnAll))
            f.rdoSelCh2.PerformClick()
            Assert.Equal(3, Pages(f, f.btnPrintChnAll))
        End Using
    End Sub

    <Fact>
    Public Sub PrintKindAllPrintsEveryChannelWithData()
        Using f = Loaded()
            ' The report view gives three pages, one per channel with data; the list view gives
            ' six; and the graph view gives a single page, because only one channel has a graph
            ' here.
            Assert.Equal(3, Pages(f, f.btnPrintKindAll))
            f.rdoDataList.PerformClick()
            Assert.Equal(6, Pages(f, f.btnPrintKindAll))
            f.rdoGraph.PerformClick()
            Assert.Equal(1, Pages(f, f.btnPrintKindAll))
        End Using
        ' Channels 1 and 3 swap levels: channel 1 has none, and channel 3's window is one row.
        Dim enc = Text.Encoding.GetEncoding("Shift_JIS")
        ' The copy gets its own base name, so the sample files stay untouched.
        Dim moved = Sample.Replace("sample", "moved")
        For Each ext In {".1LL", ".2LL", ".3LL"}
            IO.File.Copy(Sample.Replace(".Rpt", ext), moved.Replace(".Rpt", ext), True)
        Next
        ' Each line is read as Shift_JIS and written back with fields 1 and 5 exchanged and the
        ' other five kept in place; a line with fewer than seven comma-separated fields would make
        ' the indexing throw.
        IO.File.WriteAllLines(moved, IO.File.ReadAllLines(Sample, enc).Select(Function(l)
                                                                                  Dim r = l.Split(","c)
                                                                                  Return String.Join(",", r(0), r(5), r(2), r(3), r(4), r(1), r(6))
                                                                              End Function), enc)
        Using f = Loaded(moved)
            f.rdoSelCh3.PerformClick()
            f.rdoGraph.PerformClick()
            ' After the swap, one graph page is still expected, with channel 3 selected before the
            ' switch to the graph view.
            Assert.Equal(1, Pages(f, f.btnPrintKindAll))
        End Using
    End Sub

    <Fact>
    Public Sub PreviewSettingSendsPrintsToThePreview()
        Using f = Loaded()
            ' The menu item toggles: this click checks it, and the second click at the end
            ' unchecks it.
            f.印刷プレビューToolStripMenuItem.PerformClick()
            Assert.True(f.印刷プレビューToolStripMenuItem.Checked)
            Dim previewed As Boolean
            ' Only a PrintPreviewDialog is closed; because act replaces Ok in Pages, any other
            ' dialog is left unanswered.
            Dim closePreview As Func(Of Form, Boolean) = Function(d)
                                                             If TypeOf d IsNot PrintPreviewDialog Then Return False
                                                             previewed = True
                                                             d.Close()
                                                             Return True
                                                         End Function
            ' PrintPage fires while the preview renders, so one page is counted even though
            ' nothing reaches a printer.
            Assert.Equal(1, Pages(f, f.btnPrintThisPage, closePreview))
            Assert.True(previewed)
            ' A print from the preview window runs the document again, as the preview left it.
            Assert.Equal(3, Pages(f, f.btnPrintKindAll, closePreview))
            ' A fresh PreviewPrintController keeps this direct Print off any printer, and a
            ' separate handler counts its pages because Pages has already removed its own.
            f.PrintDocument1.PrintController = New Printing.PreviewPrintController
            Dim n As Integer
            AddHandler f.PrintDocument1.PrintPage, Sub(s, e) n += 1
            f.PrintDocument1.Print()
            Assert.Equal(3, n)
            f.印刷プレビューToolStripMenuItem.PerformClick()
            Assert.False(f.印刷プレビューToolStripMenuItem.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub VersionShowsNameAndVersion()
        Using f = Started()
            Dim text As String = Nothing
            Answer(Function(d)
                       If d.Text <> "バージョン表示" Then Return False
                       text = d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                       Return Ok(d)
                   End Function)
            f.バージョン情報ToolStripMenuItem.PerformClick()
            Assert.Equal("ソフトウェア名：LLTRep" & vbNewLine & "バージョン:1.0.3.0", text)
        End Using
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        ' 終了 ends the whole process, so it runs in a child process: ExitChild.Main.
        Using p = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LLTRep.Tests.exe") & """") With {.UseShellExecute = False})
            ' A False result here means the child was still running after 60 seconds.
            Assert.True(p.WaitForExit(60000))
            ' Exit code 0 is required, because ExitChild exits with 1 whenever the click returns.
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub
End Class

''' <summary>
''' Runs in the child process that ExitEndsTheProgram starts, with a real form and no test framework
''' around it.
''' </summary>
Module ExitChild
    ''' <summary>Exits with 1 if 終了 returns instead of ending the program.</summary>
    Sub Main()
        Dim f As New frmMain
        f.Show()
        ' If this click ends the process, Environment.Exit(1) below never runs, and the parent
        ' sees the exit code the form ends with.
        f.終了XToolStripMenuItem.PerformClick()
        Environment.Exit(1)
    End Sub
End Module
