''' <summary>
''' Runs one turn step: it calls turn_WHO on Battle, then sets party_turn_on when turn_chara is 4 or
''' less, or otherwise runs enemy_battle_action. The constructor swaps in the caller's shared Party,
''' Drawing and Battle.
''' </summary>
Public Class Battle_table
    '戦闘中に発生するすべてのメソッドをコントロールするクラス

    'パーティークラスの実体
    Private partys As New Party

    '戦闘描画クラスの実体
    Private drawings As New Drawing(partys)

    '戦闘クラスの実体
    Private battles As New Battle(partys, drawings)

    '各種クラスの初期化
    Public Sub New(ByVal party As Party, ByVal drawing As Drawing, ByVal battle As Battle)
        partys = party
        drawings = drawing
        battles = battle
    End Sub

    '戦闘テーブル処理
    Public Sub battle_table()

        'その時点でどのキャラのターンか？を決定
        battles.turn_WHO()

        If battles.turn_chara <= 4 Then
            battles.party_turn_on = True
        ElseIf battles.turn_chara > 4 Then
            battles.enemy_battle_action()
        End If


    End Sub
End Class
