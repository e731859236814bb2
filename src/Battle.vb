Public Class Battle

    'ターンが確定しているか？
    Private turn_kettei As Boolean

    Private sp_count_OK_sub(4) As Boolean

    Private sp_count_OK As Boolean

    '砂時計カウント
    Private sp_count(4) As Integer

    'パーティークラスの実体
    Private partys As New Party

    '戦闘描画クラスの実体
    Private drawings As Drawing

    'アクタークラスの状態を保持する一次元配列：配列値5の要素まで
    Private chara(4) As Actor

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

    Public test As Integer

    Private rr As Random

    Public Function active_area_OK(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' Range is Manhattan distance: from (3,5) to (6,6) is 3+1=4, allowed when move is 4.
        Dim p_x As Integer = Math.Abs(x - chara(turn_chara).p_x)
        Dim p_y As Integer = Math.Abs(y - chara(turn_chara).p_y)

        '移動ルール：ＸとＹの絶対値の和が移動力以下の場合はエリアＯＫにする
        If p_x + p_y <= chara(turn_chara).move Then
            Return True
        End If
        Return False
    End Function


    Public Sub enemy_battle_action()
        Dim x As Integer
        Dim y As Integer
        Dim ans As Boolean = False

        Do Until ans = True
            ' Next(15) returns 0 to 14, so row and column 15 are never picked.
            x = rr.Next(15)
            y = rr.Next(15)
            If active_area_OK(x, y) = True Then
                chara(turn_chara).p_x = x
                chara(turn_chara).p_y = y

                ans = True
                ' Counts enemy moves; Form1 shows it on Label1.
                test = test + 1
            End If
        Loop
    End Sub


End Class
