''' <summary>
''' Keeps a 16×16 grid of Battle_Tip cells and paints the battle area from that grid and from the
''' shared Party. Each cell is tip_size = 600 \ 16 = 37 pixels wide, so cell (3, 2) has its top-left
''' corner at (111, 74), and the whole grid covers 592 pixels on each side. Draw_Graphics stores the
''' Paint Graphics before calling battle_drawing, which depends on that stored object. Cells with
''' actor_move_enable set are filled dark blue before their gray outline is drawn. Then ally and
''' enemy slots 0–4 whose exists flag is True are drawn as cyan or red circles at their grid cell.
''' The default indexer exposes cells by (x, y) in the range 0–15.
''' </summary>
Public Class Drawing

    Private tipstate(15, 15) As Battle_Tip

    Private partys As New Party

    '戦闘マス1つの大きさ：600×600の描画エリアに16×16マス
    Public Const tip_size As Integer = 600 \ 16

    '描画先のグラフィックス
    Private battle_g As Graphics

    '描画クラスの初期化
    Public Sub New(ByVal party As Party)
        Dim x_i, y_i As Integer
        partys = party '変数への代入：渡されたパーティークラスを保持

        '戦闘マスの状態を保持する２次元配列の要素クラスの初期化
        For y_i = 0 To 15
            For x_i = 0 To 15
                tipstate(x_i, y_i) = New Battle_Tip
            Next
        Next
    End Sub


    'Paint処理中に、渡されたグラフィックスに描画
    Public Sub Draw_Graphics(ByVal g As Graphics)
        battle_g = g
        battle_drawing()
    End Sub

    'Paint処理中に、呼び出す描画指令命令
    Public Sub battle_drawing()
        Dim x_i, y_i As Integer

        '戦闘マスの描画：移動可能なマスは塗りつぶす
        For y_i = 0 To 15
            For x_i = 0 To 15
                If tipstate(x_i, y_i).actor_move_enable = True Then
                    battle_g.FillRectangle(Brushes.DarkBlue, x_i * tip_size, y_i * tip_size, tip_size, tip_size)
                End If
                battle_g.DrawRectangle(Pens.Gray, x_i * tip_size, y_i * tip_size, tip_size, tip_size)
            Next
        Next

        '存在するアクターの描画：味方は水色、敵は赤
        For x_i = 0 To 4
            If partys.party_state(x_i).exists = True Then
                battle_g.FillEllipse(Brushes.Cyan, partys.party_state(x_i).p_x * tip_size, partys.party_state(x_i).p_y * tip_size, tip_size, tip_size)
            End If
            If partys.enemy_state(x_i).exists = True Then
                battle_g.FillEllipse(Brushes.Red, partys.enemy_state(x_i).p_x * tip_size, partys.enemy_state(x_i).p_y * tip_size, tip_size, tip_size)
            End If
        Next
    End Sub

    '外部への公開プロパティ：戦闘マスの状態を引き渡す
    Default Public Property Tip_State(ByVal x As Integer, ByVal y As Integer) As Battle_Tip
        Get
            Return tipstate(x, y)
        End Get
        Set(ByVal Value As Battle_Tip)
            tipstate(x, y) = Value
        End Set
    End Property

End Class
