Imports CamoMate

''' <summary>The layer colour dialog, opened from a layer's properties as a click opens it.</summary>
Public Class ColourTests
    Inherits MainFormTest

    ''' <summary>
    ''' Casts a form caught by Answer to the colour dialog so that its controls can be reached.
    ''' </summary>
    Private Function Dialog(f As Form) As ColorPickForm
        Return CType(f, ColorPickForm)
    End Function

    ''' <summary>
    ''' Finds the dialog's row for a layer by the name in its text box; First throws when no row has
    ''' that name.
    ''' </summary>
    Private Function Row(d As ColorPickForm, name As String) As LayerColor
        Return d.ColorList.First(Function(c) c.txtLayerName.Text = name)
    End Function

    ''' <summary>
    ''' Opens the colour dialog from the named layer's property form and hands it to work, which
    ''' must close it; a message box raised on the way is also recorded, so Assert.Single fails if
    ''' one appears.
    ''' </summary>
    Private Sub OpenColours(layerName As String, result As DialogResult, work As Action(Of ColorPickForm))
        Dim p = Layer(layerName).LayerForm.GetPropertyForm
        Dim seen = Answer(result, Sub() p.btnColorSetting.PerformClick(), Sub(f) work(Dialog(f)))
        Assert.Single(seen)
    End Sub

    <Fact>
    Public Sub ColourDialog_OkGivesEveryLayerItsNewColour_CancelGivesNone()
        Main.btnLayerAdd.PerformClick()
        Main.btnLayerAdd.PerformClick()
        ' The background is not touched in the dialog, so OK must leave its colour as it was.
        Dim background = Layer("背景").LayerForm.LayerColor
        Dim swatch As Color
        OpenColours("レイヤー2", DialogResult.None,
                    Sub(d)
                        ' The caption names the current row's layer, here the one the dialog was
                        ' opened from.
                        Assert.Equal("レイヤー色の設定 - レイヤー2", d.Text)
                        ' Six hex digits set the current row at once: 123456 gives R 0x12, G 0x34
                        ' and B 0x56.
                        d.txtHexRGB.Text = "123456"
                        Assert.Equal(Color.FromArgb(&H12, &H34, &H56), Row(d, "レイヤー2").GetColor)
                        ' A click on another row makes it current, and the caption follows.
                        Run(Row(d, "レイヤー1"), "LayerColor_Click", Nothing, EventArgs.Empty)
                        Assert.Equal("レイヤー色の設定 - レイヤー1", d.Text)
                        ' One of the main form's web-safe swatches; its tag holds the code that
                        ' the dialog shows on hover.
                        Dim pic = Main.WscList(3)
                        swatch = pic.BackColor
                        Run(d, "picwsc_MouseEnter", pic, EventArgs.Empty)
                        Assert.Equal(CType(pic.Tag, MainForm.WscPictureInfo).ColorCode, d.lblColorCode.Text)
                        ' A click on the selected-colour box gives the hovered swatch to the
                        ' current row.
                        Run(d, "picSelectedColor_Click", Nothing, EventArgs.Empty)
                        d.btnOK.PerformClick()
                    End Sub)
        ' OK writes each row back to its layer: both edited rows change and the background keeps
        ' its colour.
        Assert.Equal(Color.FromArgb(&H12, &H34, &H56).ToArgb, Layer("レイヤー2").LayerForm.LayerColor.ToArgb)
        Assert.Equal(swatch.ToArgb, Layer("レイヤー1").LayerForm.LayerColor.ToArgb)
        Assert.Equal(background, Layer("背景").LayerForm.LayerColor)

        ' Cancel, and closing the window, both drop the edit to FFFFFF.
        OpenColours("レイヤー2", DialogResult.None,
                    Sub(d)
                        d.txtHexRGB.Text = "FFFFFF"
                        d.btnCancel.PerformClick()
                    End Sub)
        OpenColours("レイヤー2", DialogResult.None,
                    Sub(d)
                        d.txtHexRGB.Text = "FFFFFF"
                        d.Close()
                    End Sub)
        ' Neither way changed the layer.
        Assert.Equal(Color.FromArgb(&H12, &H34, &H56).ToArgb, Layer("レイヤー2").LayerForm.LayerColor.ToArgb)
    End Sub

    <Fact>
    Public Sub ColourBoxes_FollowEachOther()
        OpenColours("背景", DialogResult.None,
                    Sub(d)
                        ' The hex, RGB and HSV boxes update one another: pure red is R 255, hue 0
                        ' and saturation 100.
                        d.txtHexRGB.Text = "ff0000"
                        Assert.Equal(255, d.numRGB_R.Value)
                        Assert.Equal(0, d.numHSV_H.Value)
                        Assert.Equal(100, d.numHSV_S.Value)
                        ' Five digits change nothing; letters past F are dropped.
                        d.txtHexRGB.Text = "00ff0"
                        Assert.Equal(255, d.numRGB_R.Value)
                        ' A pasted "#" and letters past F are dropped before the cut to six digits.
                        d.txtHexRGB.Text = "#0g0FF00"
                        Assert.Equal("00FF00", d.txtHexRGB.Text)
                        Assert.Equal(0, d.numRGB_R.Value)
                        d.txtHexRGB.Text = "ff0000"
                        ' Adding full blue to red gives magenta, at hue 300.
                        d.numRGB_B.Value = 255
                        Assert.Equal("FF00FF", d.txtHexRGB.Text)
                        Assert.Equal(300, d.numHSV_H.Value)
                        ' Halving the value scales each channel: 255 × 0.5 = 127.5 rounds to 128,
                        ' so magenta becomes 800080.
                        d.numHSV_V.Value = 50
                        Assert.Equal(128, d.numRGB_R.Value)
                        Assert.Equal("800080", d.txtHexRGB.Text)
                        Assert.Equal(Color.FromArgb(128, 0, 128), Row(d, "背景").GetColor)
                        ' The square: the left edge is unsaturated, the top full value.
                        Run(d, "picPickerBox_MouseDown", d.picPickerBox, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                        Assert.Equal(0, d.numHSV_S.Value)
                        Assert.Equal(100, d.numHSV_V.Value)
                        Assert.Equal("FFFFFF", d.txtHexRGB.Text)
                        ' The hue slider: its top is 360, its middle 180.
                        d.numHSV_S.Value = 100
                        Run(d, "picHueSlider_MouseDown_MouseMove", d.picHueSlider, New MouseEventArgs(MouseButtons.Left, 1, 0, d.picHueSlider.Height \ 2, 0))
                        Assert.InRange(d.numHSV_H.Value, 179D, 181D)
                        ' At hue 180 with full saturation and value the colour is cyan, whose red
                        ' is 0.
                        Assert.Equal(0, Row(d, "背景").GetColor.R)
                        ' With Ctrl held, a drag that moves both ways keeps to the longer axis.
                        Run(d, "ColorPickForm_KeyDown", d, New KeyEventArgs(Keys.ControlKey))
                        ' From the last press at the top-left corner, this press is half the width
                        ' across and a tenth down; with Ctrl only the horizontal move counts, so
                        ' saturation goes to about 50 and value stays 100.
                        Run(d, "picPickerBox_MouseDown", d.picPickerBox, New MouseEventArgs(MouseButtons.Left, 1, d.picPickerBox.Width \ 2, d.picPickerBox.Height \ 10, 0))
                        Assert.Equal(100, d.numHSV_V.Value)
                        Assert.InRange(d.numHSV_S.Value, 49D, 51D)
                        Run(d, "ColorPickForm_KeyUp", d, New KeyEventArgs(Keys.ControlKey))
                        ' Without Ctrl the same press sets both axes: a tenth down from the top
                        ' gives a value of about 90.
                        Run(d, "picPickerBox_MouseDown", d.picPickerBox, New MouseEventArgs(MouseButtons.Left, 1, d.picPickerBox.Width \ 2, d.picPickerBox.Height \ 10, 0))
                        Assert.InRange(d.numHSV_V.Value, 89D, 91D)
                        d.btnCancel.PerformClick()
                    End Sub)
    End Sub

    <Fact>
    Public Sub CopyPasteAndResetColour_ActOnTheCurrentLayer()
        Main.btnLayerAdd.PerformClick()
        Dim old = Layer("レイヤー1").LayerForm.LayerColor
        OpenColours("レイヤー1", DialogResult.None,
                    Sub(d)
                        ' Nothing has been copied yet, so paste is off.
                        Assert.False(d.btnColorPaste.Enabled)
                        d.txtHexRGB.Text = "0000FF"
                        d.btnColorCopy.PerformClick()
                        ' The copied colour is pasted onto another row, which the hex box then
                        ' shows.
                        Run(Row(d, "背景"), "LayerColor_Click", Nothing, EventArgs.Empty)
                        d.btnColorPaste.PerformClick()
                        Assert.Equal(Color.FromArgb(0, 0, 255), Row(d, "背景").GetColor)
                        Assert.Equal("0000FF", d.txtHexRGB.Text)
                        Run(Row(d, "レイヤー1"), "LayerColor_Click", Nothing, EventArgs.Empty)
                        ' Reset returns the current row to the colour its layer had when the
                        ' dialog opened, undoing the 0000FF.
                        d.btnResetColor.PerformClick()
                        Assert.Equal(old, Row(d, "レイヤー1").GetColor)
                        d.btnOK.PerformClick()
                    End Sub)
        ' OK keeps the pasted background colour and the reset layer colour.
        Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb, Layer("背景").LayerForm.LayerColor.ToArgb)
        Assert.Equal(old.ToArgb, Layer("レイヤー1").LayerForm.LayerColor.ToArgb)
    End Sub

    <Fact>
    Public Sub WebSafeBrightness_IsWrittenToTheConfigAtExit()
        OpenColours("背景", DialogResult.None,
                    Sub(d)
                        ' The brightness bar sets the back colour of the web-safe tab; position 3
                        ' gives grey 208.
                        d.barBackColorChange.Value = 3
                        Assert.Equal(Color.FromArgb(208, 208, 208), d.tabWebSafeColor.BackColor)
                        d.btnCancel.PerformClick()
                    End Sub)
        ' Though the dialog was cancelled, the exit handler still writes the bar's position to
        ' CamoMate.Config in the working folder, which is the test's own folder.
        Run(Main, "CamoMate_Exit", Nothing, EventArgs.Empty)
        Assert.Contains("<wsctab_color>3</wsctab_color>", File.ReadAllText("CamoMate.Config"))
    End Sub

    <Fact>
    Public Sub CtrlClick_OpensTheStandardColourDialog_AndKeepsItsCustomColours()
        ' With the Ctrl flag set, the colour button opens another dialog instead of the layer
        ' colour dialog.
        Main._CtrlON = True
        Dim p = Layer("背景").LayerForm.GetPropertyForm
        Dim seen = Answer(DialogResult.OK, Sub() p.btnColorSetting.PerformClick(),
                          Sub(f)
                              Assert.IsNotType(Of ColorPickForm)(f)
                              ' Answered OK from here, as onDialog takes over the dialogs that are
                              ' not message boxes.
                              f.DialogResult = DialogResult.OK
                          End Sub)
        Assert.Single(seen)
        ' The flag is cleared after use, and the dialog's custom colours are kept on the main
        ' form.
        Assert.False(Main._CtrlON)
        Assert.NotNull(Main._CoDialogCustomColor)
    End Sub

    <Fact>
    Public Sub ClipboardImageFromAnotherProgram_DisablesTheButton()
        Dim file = Path.Combine(Folder, "clip.png")
        Using b As New Bitmap(30, 20)
            b.Save(file)
        End Using
        ' With -quiet, xclip stays in the foreground and holds the PNG on the clipboard until the
        ' process ends; standard error is redirected so that it stays out of the test output.
        Dim serve As New ProcessStartInfo("xclip", "-quiet -selection clipboard -t image/png -i " & file) With {.UseShellExecute = False, .RedirectStandardError = True}
        Using xclip = Process.Start(serve)
            ' Gives xclip time to take the clipboard before the paste.
            Threading.Thread.Sleep(300)
            Try
                OpenColours("背景", DialogResult.None,
                            Sub(d)
                                d.tabColorPicker.SelectedTab = d.tabScreenShot
                                d.btnClipboardPaste.PerformClick()
                                ' A clipboard image put there by another program turns the paste
                                ' button off.
                                Assert.False(d.btnClipboardPaste.Enabled)
                                d.btnCancel.PerformClick()
                            End Sub)
            Finally
                ' Killing xclip gives up the clipboard even when an assertion fails.
                xclip.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Eyedropper_GivesTheLayerThePixelUnderIt()
        Main.btnLayerAdd.PerformClick()
        Dim picked As Color
        OpenColours("レイヤー1", DialogResult.None,
                    Sub(d)
                        d.tabColorPicker.SelectedTab = d.tabScreenShot
                        ' The full-screen capture fills the picture box with an image the size of
                        ' the primary screen.
                        d.btnFullScreenCapture.PerformClick()
                        Dim shot = CType(d.picScreenShot.Image, Bitmap)
                        Assert.Equal(Screen.PrimaryScreen.Bounds.Size, shot.Size)
                        ' Scroll mode first: a press picks nothing.
                        Run(d, "picScreenShot_MouseDown", d.picScreenShot, New MouseEventArgs(MouseButtons.Left, 1, 40, 40, 0))
                        Assert.Equal(Layer("レイヤー1").LayerForm.LayerColor, Row(d, "レイヤー1").GetColor)
                        ' Switches the picture box from scrolling to picking.
                        d.btnModeChange.PerformClick()
                        ' The dropper's tip is 8 px left of and 11 px below the pointer.
                        Dim x = Enumerable.Range(8, shot.Width - 8).First(Function(i) shot.GetPixel(i - 8, 11).ToArgb <> Layer("レイヤー1").LayerForm.LayerColor.ToArgb)
                        picked = shot.GetPixel(x - 8, 11)
                        ' A press at y 0 picks the pixel at y 11.
                        Run(d, "picScreenShot_MouseDown", d.picScreenShot, New MouseEventArgs(MouseButtons.Left, 1, x, 0, 0))
                        Assert.Equal(picked.ToArgb, Row(d, "レイヤー1").GetColor.ToArgb)
                        d.btnOK.PerformClick()
                    End Sub)
        Assert.Equal(picked.ToArgb, Layer("レイヤー1").LayerForm.LayerColor.ToArgb)
        ' The picture is kept for the next opening of the dialog.
        Assert.NotNull(Main.ColorPickerImage)
        OpenColours("レイヤー1", DialogResult.None,
                    Sub(d)
                        ' The reopened dialog shows a picture the size of the kept one.
                        Assert.Equal(Main.ColorPickerImage.Size, d.picScreenShot.Image.Size)
                        d.btnCancel.PerformClick()
                    End Sub)
    End Sub

End Class
