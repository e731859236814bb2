''' <summary>
''' Runs a turn-based battle for ten actors on a 16 by 16 tile grid, with the party in slots 0 to 4
''' and the enemies in slots 5 to 9. turn_WHO advances each actor's hourglass count by its Speed
''' until one reaches 100. It then sets turn_chara and records the tiles that actor can reach in the
''' drawing's tile state. The chosen actor moves through click_point, from a mouse position, or
''' through enemy_battle_action, at random. Both moves and the tile marking use active_area_OK,
''' which measures from turn_chara's current position.
''' </summary>
Public Class Battle

    'ターンが確定しているか？
    Private turn_kettei As Boolean

    ''' <summary>
    ''' Per-slot flag for the current pass of turn_WHO, set when that slot's count is at least 100.
    ''' </summary>
    Private sp_count_OK_sub(9) As Boolean

    Private sp_count_OK As Boolean

    '砂時計カウント
    Private sp_count(9) As Integer

    'パーティークラスの実体
    Private partys As New Party

    '戦闘描画クラスの実体
    Private drawings As Drawing

    'アクタークラスの状態を保持する一次元配列：配列値10の要素まで（0～4が味方、5～9が敵）
    Private chara(9) As Actor

    'ターンがどのキャラのものか？の状態を保持する番号
    Public turn_chara As Integer

    '敵の行動パターンの実体
    Private enemy_action As Enemy_Action

    '味方の行動パターンの実体
    Private party_action As Party_Action

    'マウスクリック時のＸ、Ｙ座標変数
    Private click_x, click_y As Integer

    '味方の行動がＯＫな状態かを保持する変数
    Public party_turn_on As Boolean

    ''' <summary>
    ''' Incremented once per enemy_battle_action call; nothing in this class resets it.
    ''' </summary>
    Public enemy_move_count As Integer

    Private rand As Random

    '戦闘クラスの初期化
    Public Sub New(ByVal party As Party, ByVal drawing As Drawing)
        Dim x_i As Integer
        partys = party
        drawings = drawing
        rand = New Random

        'パーティーのアクターを0～4、敵のアクターを5～9に保持
        For x_i = 0 To 4
            chara(x_i) = partys.party_state(x_i)
            chara(x_i + 5) = partys.enemy_state(x_i)
        Next
    End Sub

    'その時点でどのキャラのターンか？を決定
    Public Sub turn_WHO()
        Dim x_i, y_i As Integer
        turn_kettei = False

        Do Until turn_kettei = True
            '砂時計カウントが満タン（100）のキャラを探す：同時なら戦闘時のターン優先度の高いキャラが先
            sp_count_OK = False
            For x_i = 0 To 9
                sp_count_OK_sub(x_i) = sp_count(x_i) >= 100
                If sp_count_OK_sub(x_i) = True Then
                    ' The first full slot is taken outright, and a later one replaces it only with
                    ' a strictly higher turn_p, so on equal turn_p the lower index wins and party
                    ' members go before enemies.
                    If sp_count_OK = False OrElse chara(x_i).turn_p > chara(turn_chara).turn_p Then
                        turn_chara = x_i
                    End If
                    sp_count_OK = True
                End If
            Next

            If sp_count_OK = True Then
                ' Only the winner resets, so any excess above 100 is dropped. Other full actors
                ' keep their counts and win later calls without further advancing.
                sp_count(turn_chara) = 0
                turn_kettei = True
            Else
                '砂時計カウントをスピード分進める
                For x_i = 0 To 9
                    If chara(x_i).exists = True Then
                        ' A Speed of 30 reaches 100 after four passes (120). The loop ends only
                        ' once some existing actor with a positive Speed fills its count.
                        sp_count(x_i) = sp_count(x_i) + chara(x_i).Speed
                    End If
                Next
            End If
        Loop

        'ターンのキャラが移動可能なマスを記録
        For y_i = 0 To 15
            For x_i = 0 To 15
                drawings.Tip_State(x_i, y_i).actor_move_enable = active_area_OK(x_i, y_i)
            Next
        Next
    End Sub

    'マウスクリックされたマスが移動範囲内なら、ターンのキャラを移動してターン終了
    Public Sub click_point(ByVal x As Integer, ByVal y As Integer)
        ' Converts pixels to a tile by integer division; if tip_size were 32, pixel 70 would give
        ' tile 2.
        click_x = x \ Drawing.tip_size
        click_y = y \ Drawing.tip_size

        If click_x <= 15 And click_y <= 15 Then
            If active_area_OK(click_x, click_y) = True Then
                chara(turn_chara).p_x = click_x
                chara(turn_chara).p_y = click_y
                ' Clearing this flag marks the party move as done; an out-of-range click leaves
                ' the flag set and the actor in place.
                party_turn_on = False
            End If
        End If
    End Sub

    Public Function active_area_OK(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' Range is Manhattan distance: from (3,5) to (6,6) is 3+1=4, allowed when move is 4.
        Dim dist_x As Integer = Math.Abs(x - chara(turn_chara).p_x)
        Dim dist_y As Integer = Math.Abs(y - chara(turn_chara).p_y)

        '移動ルール：ＸとＹの絶対値の和が移動力以下の場合はエリアＯＫにする
        If dist_x + dist_y <= chara(turn_chara).move Then
            Return True
        End If
        Return False
    End Function


    Public Sub enemy_battle_action()
        Dim x As Integer
        Dim y As Integer
        Dim ans As Boolean = False

        Do Until ans = True
            ' Keeps retrying random tiles until one is in range; the actor's own tile has distance
            ' 0, so with a non-negative move the loop eventually finds one.
            x = rand.Next(16)
            y = rand.Next(16)
            If active_area_OK(x, y) = True Then
                chara(turn_chara).p_x = x
                chara(turn_chara).p_y = y

                ans = True
                ' Counts enemy moves; Form1 shows it on Label1.
                enemy_move_count = enemy_move_count + 1
            End If
        Loop
    End Sub


End Class
