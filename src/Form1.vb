''' <summary>
''' Hosts the battle. It builds one Party and shares it with Drawing, Battle and Battle_table, so
''' all three work on the same actors. On Load it places three allies in column 1 and three enemies
''' in column 14, at rows 4, 8 and 12. Ally speeds are 10, 15 and 20 with move 3, and enemy speeds
''' are 8, 12 and 16 with move 2. It then calls battle_table until party_turn_on becomes True. A
''' click during a party turn passes client coordinates to click_point and advances turns the same
''' way. The click then repaints and shows enemy_move_count.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        AddHandler Me.Load, AddressOf Form1_Load
    End Sub


    Private party As New Party

    'マウスポインターの座標
    Private mouse_p As Point

    '表示クラスの実体
    Private drawings As New Drawing(party)

    '戦闘参加指令クラスの実体
    Private battle As New Battle(party, drawings)

    'テーブルの実行クラス
    Private battle_tables As New Battle_table(party, drawings, battle)

    '戦闘の初期化：味方3人と敵3体をエリアの左右に配置し、最初の味方のターンまで進める
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x_i As Integer

        For x_i = 0 To 2
            With party.party_state(x_i)
                .exists = True
                .Speed = 10 + x_i * 5
                .move = 3
                .p_x = 1
                .p_y = 4 + x_i * 4
            End With
            With party.enemy_state(x_i)
                .exists = True
                .Speed = 8 + x_i * 4
                .move = 2
                .p_x = 14
                .p_y = 4 + x_i * 4
            End With
        Next

        Do Until battle.party_turn_on = True
            battle_tables.battle_table()
        Loop
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        mouse_p = PictureBox1.PointToClient(Cursor.Position)
        If battle.party_turn_on = True Then
            battle.click_point(mouse_p.X, mouse_p.Y)
            '味方が移動したら、次の味方のターンまで敵のターンを進める
            Do Until battle.party_turn_on = True
                battle_tables.battle_table()
            Loop

        End If
        PictureBox1.Invalidate()
        Label1.Text = battle.enemy_move_count

    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        drawings.Draw_Graphics(e.Graphics)
    End Sub
End Class
