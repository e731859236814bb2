''' <summary>
''' A new Actor starts with every number at zero and exists at False.
''' </summary>
Public Class Actor

    Public HP As Integer 'アクターのＨＰ

    Public M_HP As Integer 'アクターのMAXHP

    Public Speed As Integer 'スピード

    Public Strong As Integer 'パワー

    Public Defend As Integer '防御力

    Public turn_p As Integer '戦闘時のターン優先度

    Public move As Integer '戦闘時の移動力

    Public p_x As Integer '戦闘時のエリア上のX座標

    Public p_y As Integer '            　　Y座標

    Public exists As Boolean 'このアクターが存在しているか

End Class
