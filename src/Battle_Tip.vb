''' <summary>
''' Flags for one battle cell: whether it is acted, occupied or reachable.
''' </summary>
Public Class Battle_Tip
    Public actor_act As Boolean 'このマスにいるアクターは行動を起こしたか

    Public actor_on As Boolean 'このマスにアクターがいるか？

    Public actor_move_enable As Boolean 'このマスにアクターが移動可能か？
End Class
