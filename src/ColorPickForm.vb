' Runs a modal colour dialog that edits one layer's colour at a time. It shows the main form's
' layers, a saturation/value square with a hue slider, RGB, HSV and hex boxes, a web-safe swatch
' grid and a screenshot or clipboard image to sample from. Every edit passes through the shared
' ColorCalc state: a handler writes one side (RGB or HSV) and calls Calculation. It then writes
' the other side's boxes with their ValueChanged handlers detached, refreshes the hex text and
' pushes the result to CurLayer through ChangeColor. PickerBox_ColorSetting rebuilds the square
' when the hue changes, and DrawPickerPointer redraws the pointer on a clean copy of it.
' FormClosing hands the swatch controls back and stores the sampling image for the next dialog's
' Load.
Imports CamoMate.MainForm

Public Class ColorPickForm
    ''' <summary>
    ''' Starts True, so closing the dialog any way other than the OK button reports a cancel; only
    ''' btnOK_Click sets it False.
    ''' </summary>
    Public Canceled As Boolean = True
    ''' <summary>
    ''' One LayerColor row per main-form layer, in the order Load builds them, starting with the
    ''' main form's last layer.
    ''' </summary>
    Public ColorList As New List(Of LayerColor)
    Private _MyMainForm As MainForm
    Private _InitialColor As Color
    Private OnHueChange As Boolean = False
    Private evtSkip As Boolean = False
    ''' <summary>
    ''' _sAdd, _vAdd and _hAdd are per-pixel steps set in Load: the saturation and value fractions
    ''' per pixel of the square, and the hue degrees per pixel of the slider.
    ''' </summary>
    Private _sAdd As Single
    Private _vAdd As Single
    Private _hAdd As Single
    ''' <summary>
    ''' Saturation and value, in percent, captured when Ctrl goes down; the constrained drag in
    ''' picPickerBox_MouseDown snaps one of them back to these.
    ''' </summary>
    Private _saveS As Decimal
    Private _saveV As Decimal
    ''' <summary>
    ''' True while Ctrl is held. It makes a drag on the square move along one axis, and makes
    ''' DrawPickerPointer draw over PickerColorMatrixX instead of the clean square.
    ''' </summary>
    Private MoveFix As Boolean = False
    ''' <summary>
    ''' The saturation/value square for the current hue without a pointer, rebuilt by
    ''' PickerBox_ColorSetting; pointer drawing starts from a copy of it, so old pointers do not
    ''' accumulate.
    ''' </summary>
    Private PickerColorMatrix As Bitmap
    ''' <summary>
    ''' Copy of the square with the two guide lines drawn when Ctrl was pressed.
    ''' </summary>
    Private PickerColorMatrixX As Bitmap
    ''' <summary>
    ''' Pointer images copied in Load from picPickerPointB and picPickerPointW; DrawPickerPointer
    ''' picks one by the colour under it. PickerPointerSize is the first one's width, used as a
    ''' square size.
    ''' </summary>
    Private PickerPointerB As Bitmap
    Private PickerPointerW As Bitmap
    Private PickerPointerSize As Integer
    ''' <summary>
    ''' Load sets this to the layer marked current, and only ChangeCurLayer changes it
    ''' afterwards. Every value handler and the copy, paste and reset buttons use it.
    ''' </summary>
    Private CurLayer As LayerColor
    Private ToolTipMsg As ToolTip
    ''' <summary>
    ''' Colour held by the copy button; the paste button is enabled only after a copy.
    ''' </summary>
    Private CopyPasteColor As Color
    ''' <summary>
    ''' Only X and Y are used: the grab point inside lblScrShotHeader when the drag started.
    ''' </summary>
    Private StartRect As Rectangle
    Private ScrShotPanelMove As Boolean = False
    Private lblScrShotHeaderColor As Color
    ''' <summary>
    ''' False means a drag on the screenshot scrolls it; True means a click or drag samples a pixel
    ''' from it.
    ''' </summary>
    Private SpuitMode As Boolean = False
    ''' <summary>
    ''' Mouse position over picScreenShot, recorded while no button is down; it anchors drag
    ''' scrolling.
    ''' </summary>
    Private PicPositionX As Integer
    Private PicPositionY As Integer

    ''' <summary>
    ''' Only stores the main form and the starting colour; all setup that reads control sizes or the
    ''' main form's layers happens in Load.
    ''' </summary>
    Public Sub New(MyMainForm As MainForm, InitialColor As Color)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _MyMainForm = MyMainForm
        _InitialColor = InitialColor
    End Sub

    ''' <summary>
    ''' Win32 imports used by btnActiveWindowCapture_Click to find the foreground window and its
    ''' screen rectangle.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function GetWindowDC(ByVal hwnd As IntPtr) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function GetWindowRect(ByVal hwnd As IntPtr, ByRef lpRect As RECT) As Integer
    End Function

    ''' <summary>
    ''' Setup order matters: first the step sizes and the hue slider, then the initial colour into
    ''' ColorCalc and the boxes. After that come the value handlers, the pointer images, the swatch
    ''' grid, the layer rows that set CurLayer, and last the saved screenshot.
    ''' </summary>
    Private Sub ColorPickForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        'カラーピッカーの座標別色調を決定するための係数を求める
        _sAdd = 1 / picPickerBox.Width
        _vAdd = 1 / picPickerBox.Height
        _hAdd = 360 / picHueSlider.Height

        'マウスオーバー時の文章データを設定
        ToolTipMsg = New ToolTip()
        ToolTipMsg.InitialDelay = 100
        ToolTipMsg.AutoPopDelay = 5000
        ToolTipMsg.SetToolTip(picPickerBox, "Ctrlキーを押しながらポイント移動すると移動方向が水平または垂直に固定されます")
        ToolTipMsg.SetToolTip(barBackColorChange, "背景の明るさを調整します")
        ToolTipMsg.SetToolTip(btnColorCopy, "カレントレイヤーの色をコピーします")
        ToolTipMsg.SetToolTip(btnColorPaste, "コピーされた色をカレントレイヤーに貼り付けします")
        ToolTipMsg.SetToolTip(btnFullScreenCapture, "デスクトップ全体をキャプチャします")
        ToolTipMsg.SetToolTip(btnActiveWindowCapture, "アクティブウィンドをキャプチャします")
        ToolTipMsg.SetToolTip(btnClipboardPaste, "クリップボードから画像を取り込みます")
        ToolTipMsg.SetToolTip(btnModeChange, "マウス動作をスポイトモードに切り替えます")

        'ss設定
        picPickerSotowaku.Width = picPickerBox.Width + 4
        picPickerSotowaku.Height = picPickerBox.Height + 4
        picPickerSotowaku.Left = picPickerBox.Left - 2
        picPickerSotowaku.Top = picPickerBox.Top - 2
        picSliderSotowaku.Width = picHueSlider.Width + 4
        picSliderSotowaku.Height = picHueSlider.Height + 4
        picSliderSotowaku.Left = picHueSlider.Left - 2
        picSliderSotowaku.Top = picHueSlider.Top - 2
        picHueSliderArrowArea.Height = picHueSlider.Height + 10
        picHueSliderArrowArea.Top = picHueSlider.Top - 5
        picHueSliderArrowArea.BackColor = BackColor

        '色相用グラデーションの設定
        Dim red As Integer = 255
        Dim green As Integer = 0
        Dim blue As Integer = 0
        Dim changeColor As Integer(,) = {{0, +1, 0}, {-1, 0, 0}, {0, 0, +1}, {0, -1, 0}, {+1, 0, 0}, {0, 0, -1}}

        Dim s As Integer
        Dim SliderColorMap As New List(Of Color)
        SliderColorMap.Add(ColorTranslator.FromOle(RGB(red, green, blue)))
        ' changeColor holds 18 numbers, so Length / 3 is 6 steps, s = 0 to 5.
        For s = 0 To (changeColor.Length / 3) - 1
            Dim dr As Integer = changeColor(s, 0)
            Dim dg As Integer = changeColor(s, 1)
            Dim db As Integer = changeColor(s, 2)
            Dim i As Integer
            For i = 1 To 255
                red += dr
                green += dg
                blue += db
                SliderColorMap.Add(ColorTranslator.FromOle(RGB(red, green, blue)))
            Next i
        Next
        ' Slider row i takes list entry Count / Height × i. With a 360-pixel slider, row 180 gives
        ' 765.5, rounded to about 766, right at the cyan point (765). Rows are drawn bottom-up (p
        ' = Height − i − 1), so red sits at the bottom and hue grows upward. This matches
        ' picHueSlider_MouseDown_MouseMove, where y = 0 means 360 degrees.
        Dim HueSliderImage As New Bitmap(picHueSlider.Width, picHueSlider.Height)
        Dim gr As Graphics = Graphics.FromImage(HueSliderImage)
        For i = 0 To picHueSlider.Height - 1
            Dim PenHue As New Pen(SliderColorMap(SliderColorMap.Count / HueSliderImage.Height * i), 1)
            Dim p As Integer = picHueSlider.Height - i - 1
            gr.DrawLine(PenHue, 0, p, HueSliderImage.Width, p)
            PenHue.Dispose()
        Next
        gr.Dispose()
        picHueSlider.Image = HueSliderImage

        ' Seeds the shared ColorCalc state from the starting colour and fills all six boxes before
        ' the ValueChanged handlers are attached below. CurLayer is still Nothing here, so those
        ' handlers, which call CurLayer.ChangeColor, must not run yet.
        ColorCalc.RGB.R = _InitialColor.R
        ColorCalc.RGB.G = _InitialColor.G
        ColorCalc.RGB.B = _InitialColor.B
        ColorCalc.Calculation()
        numRGB_R.Value = ColorCalc.RGB.R
        numRGB_G.Value = ColorCalc.RGB.G
        numRGB_B.Value = ColorCalc.RGB.B
        numHSV_H.Value = CInt(Math.Round(ColorCalc.HSV.H))
        numHSV_S.Value = CInt(Math.Round(ColorCalc.HSV.S * 100))
        numHSV_V.Value = CInt(Math.Round(ColorCalc.HSV.V * 100))
        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))
        ' Needs ColorCalc to hold the initial colour; no pointer is drawn by this first call
        ' because PickerPointerB is still Nothing.
        PickerBox_ColorSetting()

        'キーの入力イベント追加
        AddHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        AddHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        AddHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged
        AddHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        AddHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        AddHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged

        'ポインター準備
        PickerPointerB = New Bitmap(picPickerPointB.Image)
        PickerPointerW = New Bitmap(picPickerPointW.Image)
        PickerPointerSize = PickerPointerB.Width
        DrawPickerPointer()

        tabColorPicker.DrawMode = TabDrawMode.OwnerDrawFixed

        'Webセーフカラーを各タブに設定
        Dim wscNo As Integer = -1
        Dim y As Integer
        Dim x As Integer
        For y = 0 To 13
            For x = 0 To 17
                wscNo += 1
                If _MyMainForm.WscList(wscNo) IsNot Nothing Then
                    pnlSafeColorMatrix.Controls.Add(_MyMainForm.WscList(wscNo), x, y)
                    AddHandler _MyMainForm.WscList(wscNo).MouseEnter, AddressOf picwsc_MouseEnter
                End If
            Next
        Next
        ' If the stored value differs from the trackbar's, this raises
        ' barBackColorChange_ValueChanged, which recolours the swatch tab and writes the value
        ' back to the config.
        barBackColorChange.Value = _MyMainForm.MyConfig.WscTabColor


        'メインフォームにあるレイヤー分のカラー設定コントロールを生成して追加
        Dim RowNo As Integer = -1
        Dim LayerName As String
        Dim LayerBackColor As Color
        Dim NewLayerColor As LayerColor
        Dim j As Integer

        LayerColorPanel.RowCount = _MyMainForm.LayerList.Count
        For j = _MyMainForm.LayerList.Count - 1 To 0 Step -1
            Dim LyObj As LAYER_OBJECT = _MyMainForm.LayerList.Item(j)
            LayerName = LyObj.LayerForm.GetLayerName()
            LayerBackColor = LyObj.LayerForm.GetPropertyForm.ColorBox.BackColor
            NewLayerColor = New LayerColor(Me, LayerName, LayerBackColor)
            ColorList.Add(NewLayerColor)
            ' The layer marked with the current colour is taken as current. Its button can't tell:
            ' Mono reports every control of the main form disabled while this dialog is modal.
            If LyObj.LayerForm.BackColor = _MyMainForm.picCurrentColor.BackColor Then
                'カレントレイヤーのカラーチェンジャーを取得
                CurLayer = NewLayerColor
                CurLayer.SetCurrent(_MyMainForm.picCurrentColor.BackColor)
                Me.Text = String.Format("レイヤー色の設定 - {0}", CurLayer.txtLayerName.Text)
            End If
            ' Gives the same result on every pass: each row's height plus 6 pixels, times the row
            ' count.
            LayerColorPanel.Height = (NewLayerColor.Height + 6) * LayerColorPanel.RowCount
            RowNo += 1
            LayerColorPanel.Controls.Add(NewLayerColor, 0, RowNo)
        Next j

        ' Restores the image and toolbar position that FormClosing saved in the previous dialog;
        ' the mouse mode always starts as scrolling.
        If Not MainForm.ColorPickerImage Is Nothing Then
            ' カラーを抽出する画像の設定
            pnlScrShotScroll.AutoScroll = False
            picScreenShot.Width = MainForm.ColorPickerImage.Width
            picScreenShot.Height = MainForm.ColorPickerImage.Height
            picScreenShot.Image = MainForm.ColorPickerImage
            picScreenShot.Visible = True
            pnlScrShotScroll.AutoScroll = True

            'ツールバー座標復元
            btnModeChange.Enabled = True
            pnlScrShotPanel.Left = MainForm.ColorPickerToolX
            pnlScrShotPanel.Top = MainForm.ColorPickerToolY
            btnModeChange.Image = My.Resources.spuit
            picScreenShot.Cursor = New Cursor(My.Resources.hand32x32.Handle)
            ToolTipMsg.SetToolTip(btnModeChange, "マウス動作をスポイトモードに切り替えます")
            SpuitMode = False
        End If
    End Sub

    ''' <summary>
    ''' Called by a LayerColor row to make it current. CurLayer must already be set by Load, because
    ''' the old row is reset first. The boxes and square are then reloaded from the new layer's
    ''' colour without changing that colour.
    ''' </summary>
    Public Sub ChangeCurLayer(RequestLayer As LayerColor)
        'カレントレイヤーを更新
        CurLayer.ResetCurrent()
        CurLayer = RequestLayer
        CurLayer.SetCurrent(_MyMainForm.picCurrentColor.BackColor)
        RePaintCurLayerColor()
        Me.Text = String.Format("レイヤー色の設定 - {0}", CurLayer.txtLayerName.Text)
    End Sub

    ''' <summary>
    ''' ResetColor belongs to LayerColor; this handler only resyncs the boxes and the square to the
    ''' colour the row then reports.
    ''' </summary>
    Private Sub btnResetColor_Click(sender As Object, e As EventArgs) Handles btnResetColor.Click
        'レイヤー色を復元
        CurLayer.ResetColor()
        RePaintCurLayerColor()
    End Sub

    Private Sub btnColorCopy_Click(sender As Object, e As EventArgs) Handles btnColorCopy.Click
        CopyPasteColor = CurLayer.GetColor()
        btnColorPaste.Image = My.Resources.ColorPaste
        btnColorPaste.Enabled = True
    End Sub

    Private Sub btnColorPaste_Click(sender As Object, e As EventArgs) Handles btnColorPaste.Click
        'ペーストした色をレイヤーカラーに設定
        CurLayer.ChangeColor(CopyPasteColor)
        RePaintCurLayerColor()
    End Sub

    ''' <summary>
    ''' Loads the current layer's colour into all the boxes and the square. All six handlers are
    ''' detached first, because otherwise each box assignment would recompute the other colour model
    ''' from a half-updated state and call ChangeColor. The layer already holds this colour, so
    ''' ChangeColor is not called here.
    ''' </summary>
    Private Sub RePaintCurLayerColor()
        'サムネイルを元にレイヤー色へ数値を設定
        Dim NowColor As Color = CurLayer.GetColor()
        RemoveHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        RemoveHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        RemoveHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged
        RemoveHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        RemoveHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        RemoveHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged
        numRGB_R.Value = NowColor.R
        numRGB_G.Value = NowColor.G
        numRGB_B.Value = NowColor.B
        ColorCalc.RGB.R = NowColor.R
        ColorCalc.RGB.G = NowColor.G
        ColorCalc.RGB.B = NowColor.B
        ColorCalc.Calculation()
        numHSV_H.Value = ColorCalc.HSV.H
        numHSV_S.Value = ColorCalc.HSV.S * 100
        numHSV_V.Value = ColorCalc.HSV.V * 100
        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))
        PickerBox_ColorSetting()
        AddHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        AddHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        AddHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged
        AddHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        AddHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        AddHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged
    End Sub

    ''' <summary>
    ''' Runs for each web-safe swatch the mouse enters. It places the enlarged picSelectedColor over
    ''' the swatch and labels it with the code from the swatch's Tag, which must be a
    ''' WscPictureInfo. Clicking the enlarged preview or its label applies the colour.
    ''' </summary>
    Private Sub picwsc_MouseEnter(sender As Object, e As EventArgs)
        'Webセーフカラーから選択したサムネイルの色を取得
        Dim pic As PictureBox = DirectCast(sender, PictureBox)
        Dim PicInfo As WscPictureInfo = pic.Tag

        picSelectedColor.BackColor = pic.BackColor
        picSelectedColor.Width = pic.Width + 16
        picSelectedColor.Height = pic.Height + 15
        picSelectedColor.Left = pic.Left + 15
        picSelectedColor.Top = pic.Top + 30
        picSelectedColor.Visible = True
        lblColorCode.Text = PicInfo.ColorCode
        lblColorCode.BackColor = pic.BackColor
        lblColorCode.Left = picSelectedColor.Left
        lblColorCode.Top = picSelectedColor.Top + 14
        ' The text colour is chosen by column for rows 0 to 11 and for columns 0 to 5 of row 13;
        ' in any other cell the label keeps the fore colour from the previous hover.
        If PicInfo.RowNo <= 11 Then
            Select Case PicInfo.ColNo
                Case 0, 1, 2, 3
                    lblColorCode.ForeColor = Color.White
                Case 4, 5, 6, 7, 8
                    lblColorCode.ForeColor = Color.Black
                Case 9, 10, 11, 12, 13
                    lblColorCode.ForeColor = Color.White
                Case 14, 15, 16, 17
                    lblColorCode.ForeColor = Color.Black
            End Select
        ElseIf PicInfo.RowNo = 13 Then
            Select Case PicInfo.ColNo
                Case 0, 1, 2
                    lblColorCode.ForeColor = Color.White
                Case 3, 4, 5
                    lblColorCode.ForeColor = Color.Black
            End Select
        End If
        lblColorCode.Visible = True
        picSelectedColor.BringToFront()
        lblColorCode.BringToFront()
    End Sub

    ''' <summary>
    ''' The preview covers the swatch, so leaving the preview is how a hover ends.
    ''' </summary>
    Private Sub picSelectedColor_MouseLeave(sender As Object, e As EventArgs) Handles picSelectedColor.MouseLeave
        picSelectedColor.Visible = False
        lblColorCode.Visible = False
    End Sub

    ''' <summary>
    ''' Applies picSelectedColor's colour to the boxes and to CurLayer. Swatch clicks, the label and
    ''' the eyedropper call it with Nothing for sender and e, so it must not use them. Handlers are
    ''' detached as in RePaintCurLayerColor, and ChangeColor runs once, with the complete colour.
    ''' </summary>
    Private Sub picSelectedColor_Click(sender As Object, e As EventArgs) Handles picSelectedColor.Click
        'コントロールの色を取得した色で書き換える
        RemoveHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        RemoveHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        RemoveHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged
        RemoveHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        RemoveHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        RemoveHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged

        numRGB_R.Value = picSelectedColor.BackColor.R
        numRGB_G.Value = picSelectedColor.BackColor.G
        numRGB_B.Value = picSelectedColor.BackColor.B
        ColorCalc.RGB.R = picSelectedColor.BackColor.R
        ColorCalc.RGB.G = picSelectedColor.BackColor.G
        ColorCalc.RGB.B = picSelectedColor.BackColor.B
        ColorCalc.Calculation()
        numHSV_H.Value = ColorCalc.HSV.H
        numHSV_S.Value = ColorCalc.HSV.S * 100
        numHSV_V.Value = ColorCalc.HSV.V * 100
        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))
        CurLayer.ChangeColor(Color.FromArgb(Convert.ToInt32(numRGB_R.Value),
                                            Convert.ToInt32(numRGB_G.Value),
                                            Convert.ToInt32(numRGB_B.Value)))
        PickerBox_ColorSetting()

        AddHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        AddHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        AddHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged
        AddHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        AddHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        AddHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged
    End Sub

    Private Sub lblColorCode_Click(sender As Object, e As EventArgs) Handles lblColorCode.Click
        'カラーコードかサムネイルをクリックした時もcontrolに色を適用
        picSelectedColor_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Stores a copy of the screenshot, so it outlives this form, together with the toolbar
    ''' position for the next dialog's Load.
    ''' </summary>
    Private Sub ColorPickForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If picScreenShot.Image Is Nothing Then
            MainForm.ColorPickerImage = Nothing
        Else
            MainForm.ColorPickerImage = New Bitmap(picScreenShot.Image)
            MainForm.ColorPickerToolX = pnlScrShotPanel.Left
            MainForm.ColorPickerToolY = pnlScrShotPanel.Top
        End If

        'メインフォームから部品を退避
        pnlSafeColorMatrix.Visible = False
        Dim pic As PictureBox
        For Each pic In _MyMainForm.WscList
            If pic IsNot Nothing Then
                RemoveHandler pic.MouseEnter, AddressOf picwsc_MouseEnter
                pnlSafeColorMatrix.Controls.Remove(pic)
            End If
        Next
        pnlSafeColorMatrix.Dispose()
    End Sub

    ''' <summary>
    ''' Owner-draws the tab headers (set up in Load): the selected tab gets black text on white, the
    ''' others dim grey on silver, with the text centred in the tab bounds.
    ''' </summary>
    Private Sub tabColorPicker_DrawItem(sender As Object, e As DrawItemEventArgs) Handles tabColorPicker.DrawItem
        Dim tabName As String = tabColorPicker.TabPages(e.Index).Text
        Dim tb As Brush
        Dim bc As Brush
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            tb = Brushes.Black
            bc = Brushes.White
        Else
            tb = Brushes.DimGray
            bc = Brushes.Silver
        End If
        Dim sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        e.Graphics.FillRectangle(bc, e.Bounds)
        e.Graphics.DrawString(tabName, e.Font, tb, e.Bounds, sf)
    End Sub

    ''' <summary>
    ''' Pattern shared by the three RGB handlers. Write the changed channel into ColorCalc, whose
    ''' other channels must still match the boxes, and convert to HSV. Then write the HSV boxes with
    ''' their handlers detached so they do not convert back. The square is rebuilt only if the
    ''' rounded hue changed; otherwise only the pointer moves. Last, the hex text and the layer
    ''' colour are updated.
    ''' </summary>
    Private Sub numRGB_R_ValueChanged(sender As Object, e As EventArgs)
        'rgbの値が変わったらhsvとピックバーの色味も補正
        Dim OldHue = numHSV_H.Value
        ColorCalc.RGB.R = Convert.ToInt32(numRGB_R.Value)
        ColorCalc.Calculation()
        RemoveHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        RemoveHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        RemoveHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged
        numHSV_H.Value = CInt(Math.Round(ColorCalc.HSV.H))
        numHSV_S.Value = CInt(Math.Round(ColorCalc.HSV.S * 100))
        numHSV_V.Value = CInt(Math.Round(ColorCalc.HSV.V * 100))
        If OldHue <> numHSV_H.Value Then
            PickerBox_ColorSetting()
        Else
            DrawPickerPointer()
        End If
        AddHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        AddHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        AddHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged

        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))

        'カレントレイヤーの色を変更
        CurLayer.ChangeColor(Color.FromArgb(Convert.ToInt32(numRGB_R.Value),
                                            Convert.ToInt32(numRGB_G.Value),
                                            Convert.ToInt32(numRGB_B.Value)))
    End Sub

    Private Sub numRGB_G_ValueChanged(sender As Object, e As EventArgs)
        'rgbの値が変わったらhsvとピックバーの色味も補正
        Dim OldHue = numHSV_H.Value
        ColorCalc.RGB.G = Convert.ToInt32(numRGB_G.Value)
        ColorCalc.Calculation()
        RemoveHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        RemoveHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        RemoveHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged
        ' The order of these three assignments does not matter because their handlers are
        ' detached.
        numHSV_S.Value = CInt(Math.Round(ColorCalc.HSV.S * 100))
        numHSV_V.Value = CInt(Math.Round(ColorCalc.HSV.V * 100))
        numHSV_H.Value = CInt(Math.Round(ColorCalc.HSV.H))
        If OldHue <> numHSV_H.Value Then
            PickerBox_ColorSetting()
        Else
            DrawPickerPointer()
        End If
        AddHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        AddHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        AddHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged

        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))

        'カレントレイヤーの色を変更
        CurLayer.ChangeColor(Color.FromArgb(Convert.ToInt32(numRGB_R.Value),
                                            Convert.ToInt32(numRGB_G.Value),
                                            Convert.ToInt32(numRGB_B.Value)))
    End Sub

    Private Sub numRGB_B_ValueChanged(sender As Object, e As EventArgs)
        'rgbの値が変わったらhsvとピックバーの色味も補正
        Dim OldHue = numHSV_H.Value
        ColorCalc.RGB.B = Convert.ToInt32(numRGB_B.Value)
        ColorCalc.Calculation()
        RemoveHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        RemoveHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        RemoveHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged
        numHSV_S.Value = CInt(Math.Round(ColorCalc.HSV.S * 100))
        numHSV_V.Value = CInt(Math.Round(ColorCalc.HSV.V * 100))
        numHSV_H.Value = CInt(Math.Round(ColorCalc.HSV.H))
        If OldHue <> numHSV_H.Value Then
            PickerBox_ColorSetting()
        Else
            DrawPickerPointer()
        End If
        AddHandler numHSV_H.ValueChanged, AddressOf numHSV_H_ValueChanged
        AddHandler numHSV_S.ValueChanged, AddressOf numHSV_S_ValueChanged
        AddHandler numHSV_V.ValueChanged, AddressOf numHSV_V_ValueChanged

        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))

        'カレントレイヤーの色を変更
        CurLayer.ChangeColor(Color.FromArgb(Convert.ToInt32(numRGB_R.Value),
                                            Convert.ToInt32(numRGB_G.Value),
                                            Convert.ToInt32(numRGB_B.Value)))
    End Sub

    ''' <summary>
    ''' Hue pattern: take all three HSV boxes into ColorCalc, convert to RGB and rebuild the square
    ''' for the new hue. Then write the RGB boxes with their handlers detached so they do not
    ''' convert back to HSV. PickerBox_ColorSetting restores ColorCalc's RGB and recomputes HSV from
    ''' it, so the RGB read below is the converted colour.
    ''' </summary>
    Private Sub numHSV_H_ValueChanged(sender As Object, e As EventArgs)
        'hsvの値が変わったらrgbとピックバーの色味も補正
        ColorCalc.HSV.H = Convert.ToSingle(numHSV_H.Value)
        ColorCalc.HSV.S = Convert.ToSingle(numHSV_S.Value / 100)
        ColorCalc.HSV.V = Convert.ToSingle(numHSV_V.Value / 100)
        ColorCalc.Calculation()
        PickerBox_ColorSetting()
        RemoveHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        RemoveHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        RemoveHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged
        numRGB_R.Value = ColorCalc.RGB.R
        numRGB_G.Value = ColorCalc.RGB.G
        numRGB_B.Value = ColorCalc.RGB.B
        AddHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        AddHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        AddHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged

        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))

        'カレントレイヤーの色を変更
        CurLayer.ChangeColor(Color.FromArgb(Convert.ToInt32(numRGB_R.Value),
                                            Convert.ToInt32(numRGB_G.Value),
                                            Convert.ToInt32(numRGB_B.Value)))
    End Sub

    ''' <summary>
    ''' A saturation change keeps the hue, so the existing square is reused: a fresh copy is shown
    ''' and the pointer redrawn. V is not written here; it comes from ColorCalc's shared state,
    ''' which must match numHSV_V.
    ''' </summary>
    Private Sub numHSV_S_ValueChanged(sender As Object, e As EventArgs)
        'hsvの値が変わったらrgbとピックバーの色味も補正
        ColorCalc.HSV.S = Convert.ToSingle(numHSV_S.Value / 100)
        ColorCalc.HSV.H = Convert.ToSingle(numHSV_H.Value)
        ColorCalc.Calculation()
        picPickerBox.Image = DirectCast(PickerColorMatrix.Clone(), Bitmap)
        DrawPickerPointer()
        RemoveHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        RemoveHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        RemoveHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged
        numRGB_R.Value = ColorCalc.RGB.R
        numRGB_G.Value = ColorCalc.RGB.G
        numRGB_B.Value = ColorCalc.RGB.B
        AddHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        AddHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        AddHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged

        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))

        'カレントレイヤーの色を変更
        CurLayer.ChangeColor(Color.FromArgb(Convert.ToInt32(numRGB_R.Value),
                                            Convert.ToInt32(numRGB_G.Value),
                                            Convert.ToInt32(numRGB_B.Value)))
    End Sub

    ''' <summary>
    ''' Mirror of the saturation handler; here S comes from ColorCalc's shared state.
    ''' </summary>
    Private Sub numHSV_V_ValueChanged(sender As Object, e As EventArgs)
        'hsvの値が変わったらrgbとピックバーの色味も補正
        ColorCalc.HSV.V = Convert.ToSingle(numHSV_V.Value / 100)
        ColorCalc.HSV.H = Convert.ToSingle(numHSV_H.Value)
        ColorCalc.Calculation()
        picPickerBox.Image = DirectCast(PickerColorMatrix.Clone(), Bitmap)
        DrawPickerPointer()
        RemoveHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        RemoveHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        RemoveHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged
        numRGB_R.Value = ColorCalc.RGB.R
        numRGB_G.Value = ColorCalc.RGB.G
        numRGB_B.Value = ColorCalc.RGB.B
        AddHandler numRGB_R.ValueChanged, AddressOf numRGB_R_ValueChanged
        AddHandler numRGB_G.ValueChanged, AddressOf numRGB_G_ValueChanged
        AddHandler numRGB_B.ValueChanged, AddressOf numRGB_B_ValueChanged

        txtHexRGB.Text = String.Format("{0:X2}{1:X2}{2:X2}",
                                       Convert.ToInt32(numRGB_R.Value),
                                       Convert.ToInt32(numRGB_G.Value),
                                       Convert.ToInt32(numRGB_B.Value))

        'カレントレイヤーの色を変更
        CurLayer.ChangeColor(Color.FromArgb(Convert.ToInt32(numRGB_R.Value),
                                            Convert.ToInt32(numRGB_G.Value),
                                            Convert.ToInt32(numRGB_B.Value)))
    End Sub

    ''' <summary>
    ''' Builds the saturation/value square for ColorCalc's current hue. Column x has saturation x ×
    ''' _sAdd and row y has value 1 − y × _vAdd, so the top-left is white, the top-right is the pure
    ''' hue and the bottom row is black. Each pixel runs through Calculation, which overwrites S and
    ''' V, so the incoming RGB is saved first and restored afterwards.
    ''' </summary>
    Private Sub PickerBox_ColorSetting()
        'こぴったー
        Dim R As Integer = ColorCalc.RGB.R
        Dim G As Integer = ColorCalc.RGB.G
        Dim B As Integer = ColorCalc.RGB.B

        '色調整
        Dim PickerColorMatrixImage As New Bitmap(picPickerBox.Width + 1, picPickerBox.Height + 1)
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim DirectAccess As System.Drawing.Imaging.BitmapData = Nothing
        ' Locked as 24-bit RGB, so DirectSetPixel can write three bytes per pixel straight into
        ' the buffer.
        DirectAccess = PickerColorMatrixImage.LockBits(
                                                New Rectangle(0, 0, PickerColorMatrixImage.Width, PickerColorMatrixImage.Height),
                                                Imaging.ImageLockMode.ReadWrite,
                                                         Imaging.PixelFormat.Format24bppRgb)
        Dim i As Single
        For i = 0 To 1 Step _sAdd
            Dim j As Single
            For j = 1 To 0 Step -_vAdd
                ColorCalc.HSV.S = i
                ColorCalc.HSV.V = j
                ColorCalc.Calculation()
                Dim PickerColor As Color = Color.FromArgb(ColorCalc.RGB.R, ColorCalc.RGB.G, ColorCalc.RGB.B)
                DirectSetPixel(DirectAccess, x, y, PickerColor)
                y += 1
            Next j
            x += 1
            y = 0
        Next i
        picPickerBox.Image = PickerColorMatrixImage
        PickerColorMatrixImage.UnlockBits(DirectAccess)
        DirectAccess = Nothing

        ' Keeps a clean copy of the square for pointer drawing; the pointer is skipped during
        ' Load's first call, before the pointer images exist.
        PickerColorMatrix = New Bitmap(picPickerBox.Image)
        If Not (PickerPointerB Is Nothing) Then
            DrawPickerPointer()
        End If

        ' Restoring RGB switches ColorCalc back to RGB-to-HSV, so Calculation recomputes H, S and
        ' V from the saved colour.
        ColorCalc.RGB.R = R
        ColorCalc.RGB.G = G
        ColorCalc.RGB.B = B
        ColorCalc.Calculation()
        ' Places the hue arrow: 0 at the bottom, 360 at the top and other hues in proportion over
        ' Height − 2 pixels, shifted up by 10. Example: a 362-pixel slider gives 1 pixel per
        ' degree, so hue 90 puts the arrow at the area's top + 270 − 10.
        If numHSV_H.Value = 0 Then
            picHueArrow.Top = picHueSliderArrowArea.Top + picHueSlider.Height - 2 - 10
        ElseIf numHSV_H.Value = 360 Then
            picHueArrow.Top = picHueSliderArrowArea.Top - 10
        Else
            picHueArrow.Top = Math.Round(picHueSliderArrowArea.Top + (360 - numHSV_H.Value) * ((picHueSlider.Height - 2) / 360)) - 10
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Writes one pixel into a locked 24bpp buffer. Each pixel takes three bytes in blue, green,
    ''' red order, and each row starts Stride bytes after the one before. Example: x = 2, y = 1,
    ''' Stride 604 gives byte offset 6 + 604 = 610. The caller must keep x and y inside the locked
    ''' area.
    ''' </summary>
    Public Sub DirectSetPixel(_img As System.Drawing.Imaging.BitmapData, x As Integer, y As Integer, col As System.Drawing.Color)
        Dim Pointer As IntPtr = _img.Scan0
        Dim index As Integer = x * 3 + _img.Stride * y
        System.Runtime.InteropServices.Marshal.WriteByte(Pointer, index + 0, col.B)
        System.Runtime.InteropServices.Marshal.WriteByte(Pointer, index + 1, col.G)
        System.Runtime.InteropServices.Marshal.WriteByte(Pointer, index + 2, col.R)
    End Sub

    ''' <summary>
    ''' Handles both press and drag with the left button. Example: on a 200-pixel square, x = 50
    ''' gives saturation 25 and y = 50 gives value 75. Each box assignment raises its HSV handler,
    ''' which recomputes RGB and updates CurLayer. Points past the right or bottom edge clamp to
    ''' 100.
    ''' </summary>
    Private Sub picPickerBox_MouseDown(sender As Object, e As MouseEventArgs) Handles picPickerBox.MouseMove, picPickerBox.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'ポイントしたカラーをpicselectedに設定
            If e.X < 0 Then
                numHSV_S.Value = 0
            Else
                numHSV_S.Value = Math.Min(Math.Round(e.X / picPickerBox.Width * 100), 100)
            End If
            If e.Y < 0 Then
                numHSV_V.Value = 100
            Else
                numHSV_V.Value = 100 - Math.Min(Math.Round(e.Y / picPickerBox.Height * 100), 100)
            End If
            ' With Ctrl held and both values moved, the axis with the larger change wins and the
            ' other snaps back. Example: saved S 40, V 60, now S 55, V 58; 15 ≥ 2, so V returns to
            ' 60 and the drag stays horizontal. The snap raises that box's handler again.
            If MoveFix Then
                If _saveS <> numHSV_S.Value AndAlso _saveV <> numHSV_V.Value Then
                    If Math.Abs(_saveS - numHSV_S.Value) >= Math.Abs(_saveV - numHSV_V.Value) Then
                        numHSV_V.Value = _saveV
                    Else
                        numHSV_S.Value = _saveS
                    End If
                End If
            End If

            '操作したカラーをpictureBoxに反映
            picPickerBox.Image = DirectCast(PickerColorMatrix.Clone(), Bitmap)
            DrawPickerPointer()
        End If
    End Sub

    ''' <summary>
    ''' Runs once per Ctrl press, since repeated key-downs fail the MoveFix check. It records S and
    ''' V and draws two guide lines through the pointer position, using DrawPickerPointer's formula
    ''' without the 7-pixel offset; the result becomes PickerColorMatrixX.
    ''' </summary>
    Private Sub ColorPickForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'コントロールキーを押下されたら方向を固定する
        If e.KeyCode = Keys.ControlKey Then
            If Not MoveFix Then
                MoveFix = True
                _saveS = numHSV_S.Value
                _saveV = numHSV_V.Value
                Dim s As Integer = Math.Round(picPickerBox.Width / 100 * numHSV_S.Value)
                Dim v As Integer = Math.Round(picPickerBox.Height / 100 * (100 - numHSV_V.Value))
                Dim pic As New Bitmap(PickerColorMatrix)
                Dim LineArt As Graphics = Graphics.FromImage(pic)
                LineArt.DrawLine(Pens.SlateGray, s, 0, s, picPickerBox.Height - 1)
                LineArt.DrawLine(Pens.SlateGray, 0, v, picPickerBox.Width - 1, v)
                LineArt.Dispose()
                picPickerBox.Image = pic
                PickerColorMatrixX = pic
                DrawPickerPointer()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends the constraint; picPickerBox shows PickerColorMatrix itself only until
    ''' DrawPickerPointer replaces it with a copy.
    ''' </summary>
    Private Sub ColorPickForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        'コントロールキーをはなされたら方向固定を解除する
        If e.KeyCode = Keys.ControlKey Then
            MoveFix = False
            picPickerBox.Image = PickerColorMatrix
            DrawPickerPointer()
        End If
    End Sub

    ''' <summary>
    ''' Draws the pointer for the current S and V on a fresh copy of the square, or of the guided
    ''' square while Ctrl is held, so each call erases the previous pointer. The pointer's top-left
    ''' is 7 pixels up and left of that point. Black or white is picked by hue, value and saturation
    ''' thresholds to contrast with the colour beneath.
    ''' </summary>
    Private Sub DrawPickerPointer()
        'ポインターの場所と背景に応じて表示する
        Dim tr As Rectangle
        Dim cr As Rectangle
        Dim x As Integer = Math.Round(picPickerBox.Width / 100 * numHSV_S.Value) - 7
        Dim y As Integer = Math.Round(picPickerBox.Height / 100 * (100 - numHSV_V.Value)) - 7

        'ポインターを書き込む背景を取得
        If MoveFix Then
            picPickerBox.Image = New Bitmap(PickerColorMatrixX)
        Else
            picPickerBox.Image = New Bitmap(PickerColorMatrix)
        End If

        Dim LineArt As Graphics = Graphics.FromImage(picPickerBox.Image)
        tr = New Rectangle(0, 0, PickerPointerSize, PickerPointerSize)
        cr = New Rectangle(x, y, PickerPointerSize, PickerPointerSize)
        ' Reds and blues (hue ≤ 35 or ≥ 200) get white below value 70; at 70 or above, white only
        ' when saturation exceeds 50. Example: H 220, V 80, S 40 gives the black pointer.
        If numHSV_H.Value <= 35 OrElse numHSV_H.Value >= 200 Then
            Select Case numHSV_V.Value
                Case 0 To 69
                    LineArt.DrawImage(PickerPointerW, cr, tr, GraphicsUnit.Pixel)
                Case 70 To 100
                    If numHSV_S.Value > 50 Then
                        LineArt.DrawImage(PickerPointerW, cr, tr, GraphicsUnit.Pixel)
                    Else
                        LineArt.DrawImage(PickerPointerB, cr, tr, GraphicsUnit.Pixel)
                    End If
            End Select
        ElseIf numHSV_H.Value <= 45 OrElse numHSV_H.Value >= 190 Then
            Select Case numHSV_V.Value
                Case 0 To 59
                    LineArt.DrawImage(PickerPointerW, cr, tr, GraphicsUnit.Pixel)
                Case 60 To 100
                    If numHSV_S.Value > 75 Then
                        LineArt.DrawImage(PickerPointerW, cr, tr, GraphicsUnit.Pixel)
                    Else
                        LineArt.DrawImage(PickerPointerB, cr, tr, GraphicsUnit.Pixel)
                    End If
            End Select
        Else
            Select Case numHSV_V.Value
                Case 0 To 55
                    LineArt.DrawImage(PickerPointerW, cr, tr, GraphicsUnit.Pixel)
                Case 56 To 100
                    LineArt.DrawImage(PickerPointerB, cr, tr, GraphicsUnit.Pixel)
            End Select
        End If

        LineArt.Dispose()

    End Sub

    ''' <summary>
    ''' Maps y to hue, with the top at 360 and the bottom at 0. Example: with _hAdd 1, y = 90 gives
    ''' 270. Points above the slider give 360 and points below clamp to 0. Setting the box raises
    ''' numHSV_H_ValueChanged, which does the rest.
    ''' </summary>
    Private Sub picHueSlider_MouseDown_MouseMove(sender As Object, e As MouseEventArgs) Handles picHueSlider.MouseDown, picHueSlider.MouseMove, picHueSliderArrowArea.MouseDown, picHueSliderArrowArea.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.Y < 0 Then
                numHSV_H.Value = 360
            Else
                numHSV_H.Value = 360 - Math.Min(Math.Round(e.Y * _hAdd), 360)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drags on the arrow itself: y = 16 inside the arrow is the neutral point. The distance from
    ''' it, times _hAdd, raises the hue above that point and lowers it below, clamped to 0–360.
    ''' Example: _hAdd 1, y = 10 raises the hue by 6.
    ''' </summary>
    Private Sub picHueArrow_MouseDown_MouseMove(sender As Object, e As MouseEventArgs) Handles picHueArrow.MouseDown, picHueArrow.MouseMove
        Dim c As Decimal
        If e.Y < 0 OrElse e.Button <> Windows.Forms.MouseButtons.Left Then
            'なにもしない
        ElseIf e.Y <= 16 Then
            c = numHSV_H.Value + CDec(Math.Round(16 - e.Y) * _hAdd)
            numHSV_H.Value = Math.Min(Math.Max(c, 0), 360)
        Else
            c = numHSV_H.Value - CDec(Math.Round(e.Y - 16) * _hAdd)
            numHSV_H.Value = Math.Min(Math.Max(c, 0), 360)
        End If
    End Sub

    ''' <summary>
    ''' Maps trackbar value v to the grey (16 − v) × 16, capped at 255: v = 0 gives 255, v = 8 gives
    ''' 128, v = 16 gives black. The Nothing check covers changes raised before the constructor
    ''' stores the main form.
    ''' </summary>
    Private Sub barBackColorChange_ValueChanged(sender As Object, e As EventArgs) Handles barBackColorChange.ValueChanged
        '16 *16 = 255
        Dim newColor As Integer = Math.Min(((16 - barBackColorChange.Value) * 16), 255)
        tabWebSafeColor.BackColor = Color.FromArgb(newColor, newColor, newColor)
        barBackColorChange.BackColor = tabWebSafeColor.BackColor
        If Not _MyMainForm Is Nothing Then
            _MyMainForm.MyConfig.WscTabColor = barBackColorChange.Value.ToString()
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        '色の決定
        Canceled = False
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'キャンセル
        Canceled = True
        Close()
    End Sub

    ''' <summary>
    ''' The clipboard's data object, or Nothing when Mono fails to read it: Mono reads every
    ''' clipboard format as text and fails on another program's image.
    ''' </summary>
    Private Function ReadClipboard() As IDataObject
        Try
            Return Clipboard.GetDataObject()
        Catch ex As Exception When Type.GetType("Mono.Runtime") IsNot Nothing
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rechecked on every activation, so copying an image in another program and switching back
    ''' enables the paste button.
    ''' </summary>
    Private Sub ColorPickForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim ClipBoardIObj As IDataObject
        ClipBoardIObj = ReadClipboard()
        btnClipboardPaste.Enabled = False
        btnClipboardPaste.Image = My.Resources.ClipBoardPasteGray
        'クリップボードにイメージがあればPictureBoxに表示する
        If Not ClipBoardIObj Is Nothing Then
            If ClipBoardIObj.GetDataPresent(DataFormats.Bitmap) Then
                btnClipboardPaste.Image = My.Resources.ClipBoardPaste
                btnClipboardPaste.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both forms are minimised and the thread sleeps 800 ms so they are off the screen before the
    ''' capture. Only the primary screen is captured, and the bitmap becomes the sampling image in
    ''' scroll mode.
    ''' </summary>
    Private Sub btnFullScreenCapture_Click(sender As Object, e As EventArgs) Handles btnFullScreenCapture.Click
        WindowState = FormWindowState.Minimized
        _MyMainForm.WindowState = FormWindowState.Minimized

        'リアルタイムにメインフォームが最小化されるのを待つ
        System.Threading.Thread.Sleep(800)

        'フルスクリーンキャプチャ
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        Dim bmp As New Bitmap(bounds.Width, Screen.PrimaryScreen.Bounds.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.CopyFromScreen(New Point(0, 0), New Point(0, 0), bmp.Size)
        g.Dispose()

        _MyMainForm.WindowState = FormWindowState.Normal
        WindowState = FormWindowState.Normal
        Refresh()
        Focus()

        ' カラーを抽出する画像の設定
        pnlScrShotScroll.AutoScroll = False
        picScreenShot.Width = bmp.Width
        picScreenShot.Height = bmp.Height
        picScreenShot.Image = bmp
        picScreenShot.Visible = True
        pnlScrShotScroll.AutoScroll = True

        btnModeChange.Enabled = True
        btnModeChange.Image = My.Resources.spuit
        picScreenShot.Cursor = New Cursor(My.Resources.hand32x32.Handle)
        ToolTipMsg.SetToolTip(btnModeChange, "マウス動作をスポイトモードに切り替えます")
        SpuitMode = False
    End Sub

    ''' <summary>
    ''' Captures the whole primary screen after minimising both forms, then crops the rectangle of
    ''' the window that is in the foreground at that moment. The result is that window as it looks
    ''' on screen, including anything that overlaps it.
    ''' </summary>
    Private Sub btnActiveWindowCapture_Click(sender As Object, e As EventArgs) Handles btnActiveWindowCapture.Click
        WindowState = FormWindowState.Minimized
        _MyMainForm.WindowState = FormWindowState.Minimized

        'リアルタイムにメインフォームが最小化されるのを待つ
        System.Threading.Thread.Sleep(800)

        'アクティブウインドウのみキャプチャ
        Dim hwnd As IntPtr = GetForegroundWindow()
        Dim hdc As IntPtr = GetWindowDC(hwnd)
        Dim w As RECT = New RECT()
        GetWindowRect(hwnd, w)
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        Dim bmp2 As New Bitmap(bounds.Width, Screen.PrimaryScreen.Bounds.Height)
        ' The crop size comes from the window rectangle; sRect is where that window sits in the
        ' full capture.
        Dim bmp As New Bitmap(w.right - w.left, w.bottom - w.top)
        Dim g As Graphics = Graphics.FromImage(bmp2)
        g.CopyFromScreen(New Point(0, 0), New Point(0, 0), bmp2.Size)
        g.Dispose()
        g = Graphics.FromImage(bmp)
        Dim sRect As Rectangle = New Rectangle(w.left, w.top, w.right - w.left, w.bottom - w.top)
        Dim dRect As Rectangle = New Rectangle(0, 0, sRect.Width, sRect.Height)
        g.DrawImage(bmp2, dRect, sRect, GraphicsUnit.Pixel)
        g.Dispose()
        bmp2.Dispose()
        ReleaseDC(hwnd, hdc)

        '再度表示
        _MyMainForm.WindowState = FormWindowState.Normal
        WindowState = FormWindowState.Normal
        Refresh()
        Focus()

        ' カラーを抽出する画像の設定
        pnlScrShotScroll.AutoScroll = False
        picScreenShot.Width = bmp.Width
        picScreenShot.Height = bmp.Height
        picScreenShot.Image = bmp
        picScreenShot.Visible = True
        pnlScrShotScroll.AutoScroll = True

        btnModeChange.Enabled = True
        btnModeChange.Image = My.Resources.spuit
        picScreenShot.Cursor = New Cursor(My.Resources.hand32x32.Handle)
        ToolTipMsg.SetToolTip(btnModeChange, "マウス動作をスポイトモードに切り替えます")
        SpuitMode = False
    End Sub

    ''' <summary>
    ''' The button stays disabled unless a bitmap is read; a loaded bitmap replaces the sampling
    ''' image and resets the mode to scrolling.
    ''' </summary>
    Private Sub btnClipboardPaste_Click(sender As Object, e As EventArgs) Handles btnClipboardPaste.Click
        Dim ClipBoardIObj As IDataObject
        Dim ClipBoardBM As Bitmap
        ClipBoardIObj = ReadClipboard()
        btnClipboardPaste.Enabled = False

        'クリップボードにイメージがあればPictureBoxに表示する
        If Not ClipBoardIObj Is Nothing Then
            If ClipBoardIObj.GetDataPresent(DataFormats.Bitmap) Then
                ClipBoardBM = DirectCast(ClipBoardIObj.GetData(DataFormats.Bitmap), Bitmap)
                pnlScrShotScroll.AutoScroll = False
                picScreenShot.Width = ClipBoardBM.Width
                picScreenShot.Height = ClipBoardBM.Height
                picScreenShot.Image = ClipBoardBM
                picScreenShot.Visible = True
                pnlScrShotScroll.AutoScroll = True

                btnClipboardPaste.Enabled = True

                btnModeChange.Enabled = True
                btnModeChange.Image = My.Resources.spuit
                picScreenShot.Cursor = New Cursor(My.Resources.hand32x32.Handle)
                ToolTipMsg.SetToolTip(btnModeChange, "マウス動作をスポイトモードに切り替えます")
                SpuitMode = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allows only hex digits and backspace. With Ctrl held, only Ctrl+C (character 3) and Ctrl+V
    ''' (22) get through; they return before the hex check, which would reject them. Pasted text is
    ''' filtered again in txtHexRGB_TextChanged.
    ''' </summary>
    Private Sub txtHexRGB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHexRGB.KeyPress
        'WindowsのクリップボードからのHEX貼り付け用にコントロール+CとVを許可
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            Select Case Asc(e.KeyChar)
                Case 3, 22
                    Exit Sub
                Case Else
                    e.Handled = True
            End Select
        End If
        '入力可能な文字か調べる
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso
            (e.KeyChar < "a"c OrElse "f"c < e.KeyChar) AndAlso
            (e.KeyChar < "A"c OrElse "F"c < e.KeyChar) AndAlso
            e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uppercases the text while keeping the caret, then strips every non-hex character. Example:
    ''' pasting #1a2b3c leaves 1A2B3C, which sets R 26, G 43 and B 60.
    ''' </summary>
    Private Sub txtHexRGB_TextChanged(sender As Object, e As EventArgs) Handles txtHexRGB.TextChanged
        '半角英数に調整する
        Dim strPOS As Integer = txtHexRGB.SelectionStart
        txtHexRGB.Text = txtHexRGB.Text.ToUpper()
        txtHexRGB.SelectionStart = strPOS

        Dim HexStr As String = ""
        Dim s As Char
        Dim i As Integer
        For i = 0 To txtHexRGB.Text.Length - 1
            s = txtHexRGB.Text.Substring(i, 1)
            If (s < "0"c OrElse "9"c < s) AndAlso
                (s < "a"c OrElse "f"c < s) AndAlso
                (s < "A"c OrElse "F"c < s) Then
                'プログラムで入力された文字をクリアする
            Else
                HexStr = HexStr & s.ToString
            End If
        Next
        ' Cut after the filter, so a pasted "#1A2B3C" keeps its six digits.
        If HexStr.Length > 6 Then
            'HEXデータは最大6桁
            HexStr = HexStr.Substring(0, 6)
        End If
        txtHexRGB.Text = HexStr
        If HexStr.Length = 6 Then
            '6桁になったら値を更新
            ' HexStr, not the box: each value's handler rewrites the box from the old channels.
            numRGB_R.Value = Convert.ToInt32(HexStr.Substring(0, 2), 16)
            numRGB_G.Value = Convert.ToInt32(HexStr.Substring(2, 2), 16)
            numRGB_B.Value = Convert.ToInt32(HexStr.Substring(4, 2), 16)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the two column labels 116 and 55 pixels from the panel's right edge.
    ''' </summary>
    Private Sub LayerColorPanel_SizeChanged(sender As Object, e As EventArgs) Handles LayerColorPanel.SizeChanged
        lblOldColor.Left = LayerColorPanel.Width - 116
        lblNewColor.Left = LayerColorPanel.Width - 55
    End Sub

    ''' <summary>
    ''' Starts dragging the floating screenshot toolbar by its header; the grab point is in header
    ''' coordinates.
    ''' </summary>
    Private Sub lblScrShotHeader_MouseDown(sender As Object, e As MouseEventArgs) Handles lblScrShotHeader.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            StartRect = New Rectangle
            StartRect.X = e.X
            StartRect.Y = e.Y
            ScrShotPanelMove = True
        End If
    End Sub

    Private Sub lblScrShotHeader_MouseMove(sender As Object, e As MouseEventArgs) Handles lblScrShotHeader.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If ScrShotPanelMove Then
                ' Moves the panel by the mouse's offset from the grab point, clamped inside the
                ' screenshot tab. Example: panel Left 100, grab X 10, mouse now at X 25, so Left
                ' becomes 115.
                pnlScrShotPanel.Left = Math.Min(Math.Max(pnlScrShotPanel.Left + e.X - StartRect.X, 0), tabScreenShot.Width - pnlScrShotPanel.Width)
                pnlScrShotPanel.Top = Math.Min(Math.Max(pnlScrShotPanel.Top + e.Y - StartRect.Y, 0), tabScreenShot.Height - pnlScrShotPanel.Height)
                Refresh()
            End If
        End If
    End Sub

    Private Sub lblScrShotHeader_MouseUp(sender As Object, e As MouseEventArgs) Handles lblScrShotHeader.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ScrShotPanelMove = False
        End If
    End Sub

    ''' <summary>
    ''' The header colour from before the hover is kept so MouseLeave can restore it.
    ''' </summary>
    Private Sub lblScrShotHeader_MouseEnter(sender As Object, e As EventArgs) Handles lblScrShotHeader.MouseEnter
        lblScrShotHeaderColor = lblScrShotHeader.BackColor
        lblScrShotHeader.BackColor = Color.DarkGray
    End Sub

    Private Sub lblScrShotHeader_MouseLeave(sender As Object, e As EventArgs) Handles lblScrShotHeader.MouseLeave
        lblScrShotHeader.BackColor = lblScrShotHeaderColor
    End Sub

    ''' <summary>
    ''' The button shows the icon of the mode it switches to, not the current one.
    ''' </summary>
    Private Sub btnModeChange_Click(sender As Object, e As EventArgs) Handles btnModeChange.Click
        'マウス動作スポイトモードとスクロールモードを切り替える
        SpuitMode = Not SpuitMode
        If SpuitMode Then
            'スポイト
            btnModeChange.Image = My.Resources.hand
            picScreenShot.Cursor = New Cursor(My.Resources.spuit32x32.Handle)
            ToolTipMsg.SetToolTip(btnModeChange, "マウス動作をスクロールモードに切り替えます")
        Else
            'スクロール
            btnModeChange.Image = My.Resources.spuit
            picScreenShot.Cursor = New Cursor(My.Resources.hand32x32.Handle)
            ToolTipMsg.SetToolTip(btnModeChange, "マウス動作をスポイトモードに切り替えます")
        End If

    End Sub

    ''' <summary>
    ''' In eyedropper mode, the sample point is 8 pixels left of and 11 pixels below the mouse; move
    ''' events sample only while that point lies on the picture. In scroll mode, the position is
    ''' recorded while no button is down, and a left drag scrolls by the distance from it.
    ''' </summary>
    Private Sub picScreenShot_MouseMove(sender As Object, e As MouseEventArgs) Handles picScreenShot.MouseMove
        If SpuitMode Then
            'スポイト
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If (e.X - 8) >= 0 AndAlso (e.Y + 11) >= 0 AndAlso (e.X - 8) <= picScreenShot.Width - 1 AndAlso (e.Y + 11) <= picScreenShot.Height - 1 Then
                    Dim x As Integer = Math.Min(Math.Max(e.X - 8, 0), picScreenShot.Width - 1)
                    Dim y As Integer = Math.Max(Math.Min(e.Y + 11, picScreenShot.Height - 1), 0)
                    picSelectedColor.BackColor = New Bitmap(picScreenShot.Image).GetPixel(x, y)
                    picSelectedColor_Click(Nothing, Nothing)
                End If
            End If
        Else
            'スクロール
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' AutoScrollPosition reads back as negative offsets but takes positive ones, hence
                ' 0 − X. Example: scrolled 100 right, anchor x 50, mouse now at 30, so the new
                ' position is 100 + 50 − 30 = 120.
                pnlScrShotScroll.AutoScrollPosition = New Point(0 - pnlScrShotScroll.AutoScrollPosition.X + PicPositionX - e.X, 0 - pnlScrShotScroll.AutoScrollPosition.Y + PicPositionY - e.Y)
            Else
                PicPositionX = e.X
                PicPositionY = e.Y
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click samples even at the edge, because the sample point is clamped into the picture
    ''' rather than checked.
    ''' </summary>
    Private Sub picScreenShot_MouseDown(sender As Object, e As MouseEventArgs) Handles picScreenShot.MouseDown
        If SpuitMode Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim x As Integer = Math.Min(Math.Max(e.X - 8, 0), picScreenShot.Width - 1)
                Dim y As Integer = Math.Max(Math.Min(e.Y + 11, picScreenShot.Height - 1), 0)
                picSelectedColor.BackColor = New Bitmap(picScreenShot.Image).GetPixel(x, y)
                picSelectedColor_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Holds one colour as both RGB (integers 0–255) and HSV (H in degrees 0–360, S and V 0–1) in
    ''' shared fields, so the whole form works on one state. Each setter records in hsvFlag which
    ''' side was written last, and Calculation converts from that side to the other. Callers that
    ''' set only some components rely on the rest still holding their last values.
    ''' </summary>
    Private Class ColorCalc
        Private Shared _R As Integer = 0
        Private Shared _G As Integer = 0
        Private Shared _B As Integer = 0
        Private Shared _H As Single = 0
        Private Shared _S As Single = 0
        Private Shared _V As Single = 0

        Public Class RGB
            Public Shared Property R As Integer
                Get
                    Return _R
                End Get
                Set(value As Integer)
                    _R = value
                    hsvFlag = False
                End Set
            End Property
            Public Shared Property G As Integer
                Get
                    Return _G
                End Get
                Set(value As Integer)
                    _G = value
                    hsvFlag = False
                End Set
            End Property
            Public Shared Property B As Integer
                Get
                    Return _B
                End Get
                Set(value As Integer)
                    _B = value
                    hsvFlag = False
                End Set
            End Property

        End Class

        Public Class HSV
            Public Shared Property H As Single
                Get
                    Return _H
                End Get
                Set(value As Single)
                    _H = value
                    hsvFlag = True
                End Set
            End Property
            Public Shared Property S As Single
                Get
                    Return _S
                End Get
                Set(value As Single)
                    _S = value
                    hsvFlag = True
                End Set
            End Property
            Public Shared Property V As Single
                Get
                    Return _V
                End Get
                Set(value As Single)
                    _V = value
                    hsvFlag = True
                End Set
            End Property
        End Class

        ''' <summary>
        ''' True after an HSV setter, False after an RGB setter; Calculation reads it but does not
        ''' clear it.
        ''' </summary>
        Private Shared hsvFlag As Boolean = False
        Public Shared Function Calculation() As Boolean
            Dim max As Single
            Dim min As Single

            ' HSV to RGB: max is V × 255 and min is max × (1 − S). Each 60-degree sector sets one
            ' channel to max and one to min, and interpolates the third. Example: H 30, S 0.5, V 1
            ' gives max 255 and min 127.5, so R 255, G 191 and B about 128 after conversion to
            ' Integer.
            If hsvFlag Then
                'rgbへの変換
                max = _V * 255
                min = max - _S * max
                ' The first sector whose upper bound the hue does not exceed is taken, so exactly
                ' 60 falls in the first sector.
                Select Case True
                    Case _H <= 60
                        _R = max
                        _G = _H / 60 * (max - min) + min
                        _B = min
                    Case _H <= 120
                        _R = (120 - _H) / 60 * (max - min) + min
                        _G = max
                        _B = min
                    Case _H <= 180
                        _R = min
                        _G = max
                        _B = (_H - 120) / 60 * (max - min) + min
                    Case _H <= 240
                        _R = min
                        _G = (240 - _H) / 60 * (max - min) + min
                        _B = max
                    Case _H <= 300
                        _R = (_H - 240) / 60 * (max - min) + min
                        _G = min
                        _B = max
                    Case Else
                        _R = max
                        _G = min
                        _B = (360 - _H) / 60 * (max - min) + min
                End Select
            Else
                'hsvへ変換
                'R,G,Bの範囲は0〜255
                If (_R < 0 OrElse 255 < _R) _
                        AndAlso (_G < 0 OrElse 255 < _G) _
                        AndAlso (_B < 0 OrElse 255 < _B) Then
                    'R,G,Bが0...255の範囲にないのはおかしい
                    Return False
                End If

                ' RGB to HSV: the hue comes from which channel is largest, saturation is (max −
                ' min) / max and value is max / 255. Example: (255, 128, 0) gives H = 60 × 128 /
                ' 255 ≈ 30.1, S 1, V 1. When R ties another channel for the maximum, the R case is
                ' taken first.
                max = Math.Max(Math.Max(_R, _G), _B)
                min = Math.Min(Math.Min(_R, _G), _B)
                ' Greys get hue 0 and saturation 0; black also lands here, which keeps the
                ' division by max below from dividing by zero.
                If max = min Then
                    'R,B,Gがすべて等しいので、無彩色
                    _H = 0
                    _S = 0
                Else
                    Select Case max
                        Case _R
                            _H = 60 * ((_G - _B) / (max - min)) 'R=Max ≧ Gのとき

                        Case _G
                            _H = 60 * ((_B - _R) / (max - min)) + 120 'G=Max のとき
                        Case _B
                            _H = 60 * ((_R - _G) / (max - min)) + 240 'B=Max のとき
                    End Select

                    ' The R case can give a negative hue; for example, (255, 0, 128) gives −30.1,
                    ' which becomes 329.9.
                    If _H < 0 Then _H += 360
                    _S = (max - min) / max
                End If
                _V = max / 255
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Same field order as the Win32 RECT, so GetWindowRect can fill it with the screen coordinates
    ''' of the window's edges.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)>
    Private Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure
End Class
