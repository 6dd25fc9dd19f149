''' <summary>
''' A layer row in the main form's layer list, paired with a PropertyForm that holds the layer's
''' name and color. Clicking the row highlights it in the main form's current color, resets the
''' other rows and disables their layer buttons. It also places this layer's property form in the
''' property panel. The eye icon toggles visibility and asks the main form to redraw.
''' </summary>
Public Class LayerForm
    Dim MyMainForm As MainForm
    Dim MyDefaultColor As Color
    Dim MyLayerProperty As PropertyForm
    ''' <summary>
    ''' Kept apart from the form's own visibility; the Visible property keeps the eye icon in step
    ''' with it.
    ''' </summary>
    Dim LayerVisible As Boolean = True
    Dim ToolTipMsg As ToolTip

    Private Sub LayerForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' ToolTipオブジェクトの作成
        ToolTipMsg = New ToolTip
        ToolTipMsg.InitialDelay = 100
        ToolTipMsg.AutoPopDelay = 5000

        ' picLayerVisibleにツールチップのメッセージを設定
        ToolTipMsg.SetToolTip(picLayerVisible, "レイヤーの描画イメージの表示／非表示を切り替えます")
    End Sub

    Public Sub New(ByVal MainForm As MainForm, ByVal LayerName As String, ByVal LayerNo As Integer)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        MyMainForm = MainForm
        txtLayerName.Text = LayerName
        ' The designer background serves as the unselected color that other rows are reset to.
        MyDefaultColor = Me.BackColor
        MyLayerProperty = New PropertyForm(MyMainForm, LayerName, LayerNo)
        ' Renames made in the property form are mirrored into this row's text box through
        ' LayerNameChanged.
        AddHandler MyLayerProperty.LayerNameChanged, AddressOf LayerNameChanged
        LayerVisible = True
        picLayerVisible.Image = My.Resources.EyeOpen
    End Sub

    Public ReadOnly Property GetLayerName() As String
        Get
            Return MyLayerProperty.GetLayerName
        End Get
    End Property

    Public ReadOnly Property GetPropertyForm() As PropertyForm
        Get
            Return MyLayerProperty
        End Get
    End Property

    Public ReadOnly Property GetDefaultColor() As Color
        Get
            Return MyDefaultColor
        End Get
    End Property

    Public Property LayerColor() As Color
        Get
            ' The layer color is stored in the property form's ColorBox background, not in this
            ' form.
            Return MyLayerProperty.ColorBox.BackColor
        End Get
        Set(value As Color)
            MyLayerProperty.ColorBox.BackColor = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return LayerVisible
        End Get
        Set(value As Boolean)
            LayerVisible = value
            If LayerVisible = True Then
                picLayerVisible.Image = My.Resources.EyeOpen
            Else
                picLayerVisible.Image = My.Resources.EyeClose
            End If
        End Set
    End Property

    Private Sub LayerForm_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        ' Cnt counts from 0 through LayerList, so Index ends as the clicked layer's position; with
        ' no match, Index stays 0.
        Dim Cnt As Integer = -1
        Dim Index As Integer

        For Each MyLayer As MainForm.LAYER_OBJECT In MyMainForm.LayerList
            Cnt += 1
            ' The clicked row is found by reference; txtLayerName_Click passes Me so that text-box
            ' clicks match too.
            If sender.Equals(MyLayer.LayerForm) = True Then
                MyLayer.LayerForm.BackColor = MyMainForm.picCurrentColor.BackColor
                MyLayer.LayerForm.txtLayerName.ForeColor = Color.White
                MyLayer.LayerButton.Enabled = True
                With MyMainForm
                    ' Scrolls the property panel back to the top before its content is swapped.
                    .PropertyFormPanel.AutoScrollPosition = New Point(0, 0)
                    .txtPropertyTitle.Text = MyLayer.LayerForm.GetPropertyForm.GetLayerName + " のプロパティ"
                    Dim item As System.Windows.Forms.Control
                    For Each item In .PropertyPanel.Controls
                        .PropertyPanel.Controls.Remove(item)
                    Next

                    .PropertyPanel.Controls.Add(MyLayerProperty)
                End With
                Index = Cnt
            Else
                MyLayer.LayerForm.BackColor = MyDefaultColor
                MyLayer.LayerForm.txtLayerName.ForeColor = Color.Black
                MyLayer.LayerButton.Enabled = False
            End If
        Next
        ' The main form gets the selected position only after every row has been updated.
        MyMainForm.SettingLayerButton(Index)
    End Sub

    Private Sub txtLayerName_Click(sender As Object, e As EventArgs) Handles txtLayerName.Click
        LayerForm_Click(Me, Nothing)
    End Sub

    Private Sub LayerNameChanged()
        txtLayerName.Text = MyLayerProperty.GetLayerName
    End Sub

    Private Sub picLayerVisible_Click(sender As Object, e As EventArgs) Handles picLayerVisible.Click
        Visible = Not Visible
        ' Redraws after each toggle so the hidden or shown layer takes effect at once.
        MyMainForm.DrawProc(False)
    End Sub
End Class
