''' <summary>
''' Holds five ally and five enemy Actor slots, each filled with a new Actor in the constructor, so
''' indices 0–4 are ready to use. Because party_state is the default property, party(i) reads ally
''' slot i.
''' </summary>
Public Class Party

    Public member_num As Integer 'パーティーに参加しているメンバーの数

    Public enemy_num As Integer '戦闘時の敵の数

    Private party(4) As Actor
    Private enemy(4) As Actor

    Public Sub New()
        Dim x_i As Integer

        For x_i = 0 To 4
            party(x_i) = New Actor
            enemy(x_i) = New Actor
        Next
    End Sub

    '[プロパティ] 外部からのアクセスを許可する変数を返す
    Default Public Property party_state(ByVal x As Integer) As Actor
        Get
            Return party(x)
        End Get
        Set(ByVal Value As Actor)
            party(x) = Value
        End Set
    End Property

    Public Property enemy_state(ByVal x As Integer) As Actor
        Get
            Return enemy(x)
        End Get
        Set(ByVal Value As Actor)
            enemy(x) = Value
        End Set
    End Property

End Class
