Imports System.Reflection
Imports System.Resources

Public Class LogoForm


    Private Sub LogoForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '起動時のロゴ表示用（初期状態は非表示）
        'スプラッシュの画像ファイルを取得
        Dim A As Assembly = MyBase.GetType.Assembly
        ' The base name is the root namespace (the assembly name, "-" read as "_") plus
        ' ".SplashScreen"; renaming either one makes this lookup fail.
        Dim r As New ResourceManager(A.GetName.Name.Replace("-", "_") + ".SplashScreen", A)
        ' The timer keeps raising Opacity while the form is hidden, so a later SetVisible(True)
        ' may show it partly or fully faded in.
        Me.Visible = False
        '埋め込み画像をピクチャボックスにセットする
        LogoPic.Image = CType(r.GetObject("MainLayoutPanel.BackgroundImage"), Bitmap)
        Timer1.Interval = 100
        '起動時に表示する
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'フェイドイン
        If Me.Opacity < 1 Then
            ' Opacity starts at 0, so 0.04 every 100 ms reaches full after about 25 ticks, roughly
            ' 2.5 seconds.
            Me.Opacity += 0.04
        Else
            Timer1.Stop()
        End If
    End Sub

#Region " 表示切り替え(同期) "
    Friend Sub SetVisible(ByVal visible As Boolean)
        'ハンドルが作成されている場合のみ
        If Me.IsDisposed = False AndAlso _
            Me.IsHandleCreated = True Then
            If Me.InvokeRequired Then
                'メインスレッドが異なる場合には
                '表示切り替え処理を行うメソッドを
                '呼び出し元と同じスレッドとして実行する
                Me.Invoke(New EventHandler(AddressOf SetVisiblePrivate), New Object() {visible, Nothing})
            Else
                '呼び出し元と同じスレッドなら
                '直接表示状態を切り替える
                SetVisiblePrivate(visible, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The Boolean travels in the sender argument so an EventHandler delegate can carry it through
    ''' Invoke.
    ''' </summary>
    Private Sub SetVisiblePrivate(ByVal sender As Object, ByVal e As EventArgs)
        Me.Visible = CType(sender, Boolean)
        ' Mono shows the splash on the main thread, which Startup then blocks: paint it now.
        Application.DoEvents()
    End Sub
#End Region

End Class
