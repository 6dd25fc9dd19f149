Imports CamoMate

Public Class PatternTests
    Inherits MainFormTest

    Private Function PatternLayer() As PropertyForm
        Main.btnLayerAdd.PerformClick()
        Main.numHaba.Value = 300
        Main.numTakasa.Value = 300
        Dim p = Layer("レイヤー1").LayerForm.GetPropertyForm
        p.cmbLayerType.SelectedValue = 3
        p.ColorBox.BackColor = Color.FromArgb(0, 90, 0)
        ' The file dialog starts in an empty folder (see ChooseFile).
        Main.MyConfig.PatternDirectory = EmptyFolder()
        Return p
    End Function

    ''' <summary>
    ''' Writes a 12 × 12 PNG that is white with a black 8 × 8 square over pixels 2 to 9 on both
    ''' axes; later checks rely on (0, 0) being white and (5, 5) black. Each call rewrites the same
    ''' file in Folder.
    ''' </summary>
    Private Function BlotFile() As String
        Dim file = Path.Combine(Folder, "blot.png")
        Using b As New Bitmap(12, 12)
            Using g = Graphics.FromImage(b)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Black, 2, 2, 8, 8)
            End Using
            b.Save(file)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub PatternImage_FromAFile_IsScatteredInTheLayerColour()
        Dim p = PatternLayer()
        Dim row = p.PtrnParmList(0)
        ' The handler answers the file dialog that the Set Image button opens by picking the blot
        ' file.
        Answer(DialogResult.None, Sub() row.btnSetImage.PerformClick(), Sub(f) ChooseFile(f, BlotFile()))
        Assert.NotNull(p.PtrnParmList(0).PatternImage)
        ' ImageName keeps only the file name, not the full path chosen in the dialog.
        Assert.Equal("blot.png", p.PtrnParmList(0).ImageName)
        Assert.NotNull(row.ImgThumbnail.Image)
        Assert.False(row.lblNoSet.Visible)

        Main.btnDrawAll.PerformClick()
        Dim b = p.GetBitmap
        ' The opaque-pixel count at the default density is kept as the baseline for the density
        ' check below.
        Dim sparse = Opaque(b)
        Assert.True(sparse > 0)
        ' Every sampled pixel that is not fully transparent must be exactly the layer colour, so
        ' neither the black nor the white of the source shows through.
        For Each c In Pixels(b, 3).Where(Function(px) px.A > 0)
            Assert.Equal(Color.FromArgb(0, 90, 0).ToArgb, c.ToArgb)
        Next
        ' Raising the density and redrawing must cover strictly more pixels than the baseline.
        row.numPtrnDensity.Value = 200
        Main.btnDrawAll.PerformClick()
        Assert.True(Opaque(p.GetBitmap) > sparse)

        ' The thumbnail shows an image in grey.
        Dim red As New Bitmap(8, 8)
        Using g = Graphics.FromImage(red)
            g.Clear(Color.Red)
        End Using
        ' SetPattern is called directly, without the file dialog, as the later tests also do.
        row.ThisParm.SetPattern(red, "red.png")
        ' A pure red source must come out with R = G = B at every sampled thumbnail pixel.
        Assert.All(Pixels(CType(row.ImgThumbnail.Image, Bitmap), 8), Sub(c) Assert.True(c.R = c.G AndAlso c.G = c.B, c.ToString))
    End Sub

    <Fact>
    Public Sub OnlyImage_InALaterRow_IsDrawn()
        Dim p = PatternLayer()
        ' Row 0 is left without an image and only the second row gets one, yet the layer still
        ' draws something.
        p.PtrnParmList(0).btnAddNextImage.PerformClick()
        p.PtrnParmList(1).ThisParm.SetPattern(New Bitmap(BlotFile()), "blot.png")
        Main.btnDrawAll.PerformClick()
        Assert.True(Opaque(p.GetBitmap) > 0)
    End Sub

    <Fact>
    Public Sub FileThatIsNotAnImage_IsRefused()
        Dim p = PatternLayer()
        Dim file = Path.Combine(Folder, "note.png")
        IO.File.WriteAllText(file, "not a picture")
        ' The file has a .png name but text content; seen(1) holds the error caption and text
        ' joined by "|".
        Dim seen = Answer(DialogResult.OK, Sub() p.PtrnParmList(0).btnSetImage.PerformClick(), Sub(f) ChooseFile(f, file))
        Assert.Equal("エラー|画像ファイルが読み取りできませんでした", seen(1))
        ' The failed load leaves the row with no image.
        Assert.Null(p.PtrnParmList(0).PatternImage)
    End Sub

    <Fact>
    Public Sub PatternRows_AddUnderTheLast_AndCloseAfterAsking()
        Dim p = PatternLayer()
        ' Each add button is pressed on the current last row, so the rows come out in the order 0,
        ' 1, 2.
        p.PtrnParmList(0).btnAddNextImage.PerformClick()
        p.PtrnParmList(1).btnAddNextImage.PerformClick()
        Assert.Equal(3, p.PtrnParmList.Count)
        ' The ThisParm references are kept so later asserts can follow the same rows after one is
        ' closed and the list renumbers.
        Dim rows = p.PtrnParmList.Select(Function(r) r.ThisParm).ToList()
        rows(0).SetPattern(New Bitmap(12, 12), "first.png")
        ' Images of different sizes let the viewer titles at the end tell row 0 from the old row
        ' 2.
        rows(2).SetPattern(New Bitmap(20, 10), "third.png")
        Assert.Equal(rows(0).Left, rows(2).Left)
        Assert.True(rows(0).Bottom <= rows(1).Top AndAlso rows(1).Bottom <= rows(2).Top)
        ' Row bounds are relative to PropertyPanel3, so adding its Top puts them in the panel's
        ' own coordinates; the panel must have grown to hold the third row.
        Assert.True(p.PropertyPanel3.Bottom >= rows(2).Bottom + p.PropertyPanel3.Top)
        ' Only the last row shows its add button.
        Assert.False(p.PtrnParmList(1).btnAddNextImage.Visible)
        Assert.True(p.PtrnParmList(2).btnAddNextImage.Visible)

        ' Answering No to the confirmation keeps all three rows.
        Answer(DialogResult.No, Sub() p.PtrnParmList(1).btnClose.PerformClick())
        Assert.Equal(3, p.PtrnParmList.Count)
        Dim seen = Answer(DialogResult.Yes, Sub() p.PtrnParmList(1).btnClose.PerformClick())
        Assert.Equal({"確認|パターン画像を破棄します。 よろしいですか？"}, seen)
        Assert.Equal(2, p.PtrnParmList.Count)
        ' With row 1 closed, the old third row becomes index 1 and moves up under row 0, keeping
        ' its left edge.
        Assert.Same(rows(2), p.PtrnParmList(1).ThisParm)
        Assert.True(rows(0).Bottom <= rows(2).Top)
        Assert.Equal(rows(0).Left, rows(2).Left)
        ' Each row left still views its own image.
        Assert.Equal({"パターン画像 - third.png (20 × 10)"}, Answer(DialogResult.Cancel, AddressOf rows(2).SubMenu_PatternView.PerformClick))
        Assert.Equal({"パターン画像 - first.png (12 × 12)"}, Answer(DialogResult.Cancel, AddressOf rows(0).SubMenu_PatternView.PerformClick))
    End Sub

    <Fact>
    Public Sub PatternMenu_SavesTheImage_AndTheViewerShowsSavesAndCloses()
        Dim p = PatternLayer()
        Dim row = p.PtrnParmList(0)
        ' The full path is passed as the name here, yet the viewer title below shows only
        ' blot.png.
        row.ThisParm.SetPattern(New Bitmap(BlotFile()), BlotFile())
        Dim saved = Path.Combine(Folder, "saved.bmp")
        Main.SaveImageFolder = EmptyFolder()
        ' Saving through the row's menu picks saved.bmp in the file dialog; the extra 2 is handed
        ' on to ChooseFile.
        Answer(DialogResult.None, Sub() row.ThisParm.SubMenu_ImgFileOutput.PerformClick(), Sub(f) ChooseFile(f, saved, 2))
        ' The first two bytes, as hyphenated hex, must match a fixed signature, so the written
        ' content is checked and not just the name.
        Assert.Equal("42-4D", BitConverter.ToString(IO.File.ReadAllBytes(saved), 0, 2))

        Dim viewed = Path.Combine(Folder, "viewed.png")
        Main.SaveImageFolder = EmptyFolder()
        Dim title As String = Nothing
        ' Two dialogs come in turn: the PatternView first, then the file dialog its save menu
        ' opens, which the Else branch answers.
        Answer(DialogResult.None, Sub() row.ThisParm.SubMenu_PatternView.PerformClick(),
               Sub(f)
                   If TypeOf f Is PatternView Then
                       Dim v = CType(f, PatternView)
                       title = v.Text
                       ' The viewer shows the image as it is, so its corner pixel is the blot's
                       ' white background.
                       Assert.Equal(Color.White.ToArgb, CType(v.picPatternImage.Image, Bitmap).GetPixel(0, 0).ToArgb)
                       ' The viewer's own menu opens the next dialog once this answer is done.
                       v.BeginInvoke(Sub()
                                         v.MenuFile_ImageSave.PerformClick()
                                         v.MenuFile_FormClose.PerformClick()
                                     End Sub)
                   Else
                       ChooseFile(f, viewed)
                   End If
               End Sub)
        ' The title gives the file name and the image's width × height.
        Assert.Equal("パターン画像 - blot.png (12 × 12)", title)
        Using b As New Bitmap(viewed)
            ' Pixel (5, 5) lies inside the black square, so the viewer's saved copy keeps the
            ' image content.
            Assert.Equal(Color.Black.ToArgb, b.GetPixel(5, 5).ToArgb)
        End Using
    End Sub

End Class
