Imports CamoMate

Public Class FileTests
    Inherits MainFormTest

    ''' <summary>
    ''' Adds a layer and gives it the given type; 1, 2 and 3 are read back below as the normal,
    ''' digital and pattern layers.
    ''' </summary>
    Private Function NewLayer(type As Integer) As PropertyForm
        Main.btnLayerAdd.PerformClick()
        Dim p = Main.LayerList(Main.LayerList.Count - 1).LayerForm.GetPropertyForm
        p.cmbLayerType.SelectedValue = type
        Return p
    End Function

    ''' <summary>
    ''' A 24 by 16 white image with a black ellipse, used as a pattern picture.
    ''' </summary>
    Private Shared Function Blot() As Bitmap
        Dim b As New Bitmap(24, 16)
        Using g = Graphics.FromImage(b)
            g.Clear(Color.White)
            g.FillEllipse(Brushes.Black, 2, 2, 20, 12)
        End Using
        Return b
    End Function

    ''' <summary>Types a number into a box key by key and leaves it, as a user does.</summary>
    Private Sub TypeInto(box As NumericUpDown, number As String)
        ' Focuses first, so that leaving the box at the end validates the typed text as a user's
        ' edit would be validated.
        box.Focus()
        Dim edit = box.Controls.OfType(Of TextBox)().First()
        For i = 1 To number.Length
            ' Grows the text one character at a time: "500" goes in as "5", "50", "500".
            edit.Text = number.Substring(0, i)
        Next
        ' Moving the focus away commits the text to the box's Value.
        Main.btnDrawAll.Focus()
    End Sub

    <Fact>
    Public Sub SavedDrawing_OpensFromRecentFiles_WithEveryLayer()
        ' Typed key by key so that the width, height and stretch take the path of a user's entry.
        TypeInto(Main.numHaba, "500")
        TypeInto(Main.numTakasa, "400")
        TypeInto(Main.numExpansionRatio, "150")
        Layer("背景").LayerForm.LayerColor = Color.FromArgb(200, 190, 150)
        Dim normal = NewLayer(1)
        normal.numCamoSize.Value = 3
        normal.numFillRatio.Value = 70
        normal.ColorBox.BackColor = Color.FromArgb(90, 100, 40)
        Dim digital = NewLayer(2)
        digital.chkCellSize.Checked = False
        digital.numCellSize.Value = 5
        Dim pattern = NewLayer(3)
        ' A new pattern layer has one pattern entry; this adds a second.
        pattern.AddPatternParm()
        Dim image = Blot()
        ' Both entries get the same image and path, which the saved file must hold only once.
        pattern.PtrnParmList(0).ThisParm.SetPattern(image, Path.Combine(Folder, "blot.png"))
        pattern.PtrnParmList(1).ThisParm.SetPattern(image, Path.Combine(Folder, "blot.png"))
        pattern.PtrnParmList(0).numPtrnDensity.Value = 30
        pattern.PtrnParmList(0).chkRndReverseLR.Checked = True
        pattern.PtrnParmList(1).numZoomRatio.Value = 150
        pattern.PtrnParmList(1).chkRndRotate.Checked = True

        Dim file = Path.Combine(Folder, "four.camo")
        ' CamoData_Save returns 0 when the file is written.
        Assert.Equal(0, Run(Main, "CamoData_Save", file))
        ' The image used twice is stored once.
        Dim text = IO.File.ReadAllText(file)
        ' Splitting on the tag and subtracting one counts its uses: two references point at one
        ' stored image.
        Assert.Equal(2, text.Split({">IMG00001<"}, StringSplitOptions.None).Length - 1)
        Assert.DoesNotContain("IMG00002", text)

        ' New asks once about the unsaved drawing; No drops it and leaves only the background, at
        ' the default width of 1000.
        Assert.Single(Answer(DialogResult.No, Sub() Main.menuFile_New.PerformClick()))
        Assert.Equal("背景", LayerNames())
        Assert.Equal(1000, Main.ImageHaba)
        ' A change after New, so that opening the recent file asks again; it is answered No below.
        TypeInto(Main.numHaba, "700")

        Dim patternFolder = EmptyFolder()
        ' The pattern folder set here must survive the open.
        Main.MyConfig.PatternDirectory = patternFolder
        Main.menuFile_FileHistory.ShowDropDown()
        Dim recent = Main.menuFile_FileHistory.DropDownItems(0)
        ' The recent-files list is numbered, newest first, and shows the full path.
        Assert.Equal("1 " & file, recent.Text)
        Answer(DialogResult.No, AddressOf recent.PerformClick)
        Main.menuFile_FileHistory.HideDropDown()

        ' Every layer comes back in order, with the picture size, the stretch and a title taken
        ' from the file name.
        Assert.Equal("背景,レイヤー1,レイヤー2,レイヤー3", LayerNames())
        Assert.Equal("CamoMate - four", Main.Text)
        Assert.Equal(500, Main.ImageHaba)
        Assert.Equal(400, Main.ImageTakasa)
        Assert.Equal(150, Main.ExpRatio)
        Assert.Equal(patternFolder, Main.MyConfig.PatternDirectory)
        Assert.Equal(Color.FromArgb(200, 190, 150).ToArgb, Layer("背景").LayerForm.LayerColor.ToArgb)
        Dim n = Layer("レイヤー1").LayerForm.GetPropertyForm
        Assert.Equal(1, n.LayerType)
        Assert.Equal(3, n.barCamoSize.Value)
        Assert.Equal(70, n.barFillRatio.Value)
        ' The normal layer's settings come back through its track bars and drawing colour.
        Assert.Equal(Color.FromArgb(90, 100, 40).ToArgb, n.DrawColor.ToArgb)
        Dim d = Layer("レイヤー2").LayerForm.GetPropertyForm
        Assert.Equal(2, d.LayerType)
        Assert.Equal(5, d.barCellSize.Value)
        Assert.False(d.chkCellSize.Checked)
        Dim p = Layer("レイヤー3").LayerForm.GetPropertyForm
        Assert.Equal(3, p.LayerType)
        Assert.Equal(2, p.PtrnParmList.Count)
        ' The image stored once is given back to both pattern entries.
        Assert.Equal(New Size(24, 16), p.PtrnParmList(1).PatternImage.Size)
        Assert.Equal("blot.png", p.PtrnParmList(0).ImageName)
        Assert.Equal(30, p.PtrnParmList(0).numPtrnDensity.Value)
        Assert.True(p.PtrnParmList(0).chkRndReverseLR.Checked)
        Assert.False(p.PtrnParmList(0).chkRndRotate.Checked)
        Assert.Equal(150, p.PtrnParmList(1).numZoomRatio.Value)
        Assert.True(p.PtrnParmList(1).chkRndRotate.Checked)
        ' Opening draws every layer.
        Assert.Equal(New Size(500, 400), Main.CamoBitmap.Size)
        Assert.True(Opaque(p.GetBitmap) > 0)
        ' A freshly opened file counts as saved.
        Assert.True(Main.DataSaved)

        ' An image just added to an archive can be read back from it.
        Dim zip As New ZipPicture
        ' An entry added to a new archive is read back byte for byte.
        zip.CreateNewZip()
        zip.AddEntry({1, 2, 3}, "IMG00001")
        Assert.Equal(New Byte() {1, 2, 3}, zip.GetEntry("IMG00001"))
        zip.Dispose()
    End Sub

    <Fact>
    Public Sub FileThatIsNotCamoMates_IsRefused_AndTheDrawingStays()
        Main.btnLayerAdd.PerformClick()
        Dim file = Path.Combine(Folder, "text.camo")
        IO.File.WriteAllText(file, "just text")
        Dim rc As Object = Nothing
        ' Plain text is refused with code 3001, shown in one error box.
        Dim seen = Answer(DialogResult.OK, Sub() rc = Run(Main, "OpenFile_Proc", file))
        Assert.Equal(3001, rc)
        Assert.Equal({"オープンエラー|データファイルのオープンが失敗しました。(RC=3001)"}, seen)
        ' A well-formed file without layers is refused with code 3008, and the drawing is kept.
        IO.File.WriteAllText(file, "<camomate_data><picture><size>300, 300</size><expansion_ratio>1.00</expansion_ratio></picture><layers/></camomate_data>")
        seen = Answer(DialogResult.OK, Sub() rc = Run(Main, "OpenFile_Proc", file))
        Assert.Equal(3008, rc)
        Assert.Equal("背景,レイヤー1", LayerNames())
        ' Refused while its layers are read (the background has no colour): the drawing stays too.
        IO.File.WriteAllText(file, "<camomate_data><picture><size>300, 300</size><expansion_ratio>1.00</expansion_ratio></picture><layers><layer level=""0"" type=""background""><name>背景</name></layer></layers></camomate_data>")
        Answer(DialogResult.OK, Sub() rc = Run(Main, "OpenFile_Proc", file))
        Assert.Equal(3011, rc)
        Assert.Equal("背景,レイヤー1", LayerNames())
        ' The width stays at the default 1000 rather than the file's 300.
        Assert.Equal(1000, Main.ImageHaba)
        ' Adding still works after the refusal, and numbering goes on from the kept layers.
        Main.btnLayerAdd.PerformClick()
        Assert.Equal("背景,レイヤー1,レイヤー2", LayerNames())
    End Sub

    <Fact>
    Public Sub UnsavedChanges_CancelStops_YesSaves_NoDrops()
        ' Cancel on the save prompt stops New and keeps the layer.
        Main.btnLayerAdd.PerformClick()
        Assert.Equal({"保存確認|新しいイメージ は変更されています。" & vbCr & vbCr & "変更内容を保存しますか？"},
                     Answer(DialogResult.Cancel, Sub() Main.menuFile_New.PerformClick()))
        Assert.Equal("背景,レイヤー1", LayerNames())

        Dim file = Path.Combine(Folder, "kept.camo")
        ' With a data file path set, Yes saves to it before starting anew.
        Main.MyConfig.DataFilePath = file
        Answer(DialogResult.Yes, Sub() Main.menuFile_New.PerformClick())
        Assert.Equal("背景", LayerNames())
        Assert.Contains("レイヤー1", IO.File.ReadAllText(file))

        Main.btnLayerAdd.PerformClick()
        ' No starts anew without saving.
        Answer(DialogResult.No, Sub() Main.menuFile_New.PerformClick())
        Assert.Equal("背景", LayerNames())
    End Sub

    <Fact>
    Public Sub SaveAs_ThenExit_WritesHistoryAndFolderToTheConfig()
        ' Save As into a subfolder; the title then shows the file name without its extension.
        Dim sub1 = Directory.CreateDirectory(Path.Combine(Folder, "data")).FullName
        Dim first = Path.Combine(sub1, "a.camo")
        Answer(DialogResult.None, Sub() Main.menuFile_SaveAs.PerformClick(), Sub(f) ChooseFile(f, first))
        Assert.True(File.Exists(first))
        Assert.Equal("CamoMate - a", Main.Text)
        Main.btnLayerAdd.PerformClick()
        ' Save writes to the same file without a dialog.
        Main.menuFile_Save.PerformClick()
        Assert.Contains("レイヤー1", File.ReadAllText(first))
        Dim second = Path.Combine(sub1, "b.camo")
        Answer(DialogResult.None, Sub() Main.menuFile_SaveAs.PerformClick(), Sub(f) ChooseFile(f, second))

        ' A history entry whose file is gone stays in the list but is disabled.
        File.Delete(first)
        Main.menuFile_FileHistory.ShowDropDown()
        Dim items = Main.menuFile_FileHistory.DropDownItems
        Assert.Equal("1 " & second, items(0).Text)
        Assert.True(items(0).Enabled)
        Assert.Equal("2 " & first, items(1).Text)
        Assert.False(items(1).Enabled)
        Main.menuFile_FileHistory.HideDropDown()

        ' Exit writes the history, newest first, and the folder of the last save to the config.
        Run(Main, "CamoMate_Exit", Nothing, EventArgs.Empty)
        Dim config As New Xml.XmlDocument
        config.Load("CamoMate.Config")
        Assert.Equal(second, config.SelectSingleNode("/camomate/history/name[1]").InnerText)
        Assert.Equal(first, config.SelectSingleNode("/camomate/history/name[2]").InnerText)
        Assert.Equal(sub1, config.SelectSingleNode("/camomate/directory/data").InnerText)
    End Sub

End Class
