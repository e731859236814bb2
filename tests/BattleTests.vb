''' <summary>
''' Tests of the battle, with Party, Drawing, Battle and Battle_table joined as Form1 joins them.
''' </summary>
Public Class BattleTests

    ''' <summary>
    ''' xUnit builds a new class instance for each Fact, so every test starts from a fresh Party,
    ''' Drawing, Battle and Battle_table. Construct them in this order, since each one takes the
    ''' objects made before it.
    ''' </summary>
    Private party As New Party
    Private drawings As New Drawing(party)
    Private battle As New Battle(party, drawings)
    Private battle_tables As New Battle_table(party, drawings, battle)

    ''' <summary>
    ''' Makes the actor take part by setting exists, and places it at cell (x, y) with its speed and
    ''' move range.
    ''' </summary>
    Private Sub set_actor(ByVal actor As Actor, ByVal speed As Integer, ByVal move As Integer, ByVal x As Integer, ByVal y As Integer)
        actor.exists = True
        actor.Speed = speed
        actor.move = move
        actor.p_x = x
        actor.p_y = y
    End Sub

    '最初の味方のターンまで進める（Form1_Loadと同じ）
    Private Sub run_to_party_turn()
        ' Any enemy turns that battle_table runs before the first party turn add to
        ' enemy_move_count.
        Do Until battle.party_turn_on = True
            battle_tables.battle_table()
        Loop
    End Sub

    ''' <summary>
    ''' Gives the pixel centre of cell x. With a tip_size of 20, cell 3 gives 3*20 + 10 = 70.
    ''' </summary>
    Private Function tip_center(ByVal x As Integer) As Integer
        Return x * Drawing.tip_size + Drawing.tip_size \ 2
    End Function

    <Fact>
    Public Sub Start_waits_for_a_click_on_a_party_turn_with_its_cells_marked()
        ' The enemy's speed of 30 against 10 is expected to let it act before the member. From (1,
        ' 4) with move 2, cell (3, 4) is 2 steps away and so is marked, while (4, 4) is 3 steps
        ' away and is not.
        set_actor(party.party_state(0), 10, 2, 1, 4)
        set_actor(party.enemy_state(0), 30, 2, 14, 4)
        run_to_party_turn()

        Assert.Equal(0, battle.turn_chara)
        Assert.True(battle.enemy_move_count > 0)
        Assert.True(drawings.Tip_State(3, 4).actor_move_enable)
        Assert.False(drawings.Tip_State(4, 4).actor_move_enable)
    End Sub

    <Fact>
    Public Sub Draw_Graphics_draws_existing_actors_and_marked_cells()
        set_actor(party.party_state(0), 10, 1, 2, 3)
        set_actor(party.enemy_state(0), 5, 1, 12, 9)
        run_to_party_turn()

        ' The black background shows any cell that is left undrawn.
        Dim bmp As New Bitmap(600, 600)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.Black)
        drawings.Draw_Graphics(g)

        Assert.Equal(Color.Cyan.ToArgb, bmp.GetPixel(tip_center(2), tip_center(3)).ToArgb)
        Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(tip_center(12), tip_center(9)).ToArgb)
        ' Cell (3, 3) is one step from the member at (2, 3) with move 1, so it is expected to be
        ' marked.
        Assert.Equal(Color.DarkBlue.ToArgb, bmp.GetPixel(tip_center(3), tip_center(3)).ToArgb)
        'アクターが存在しないマス（0, 0）は描画しない
        Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(tip_center(0), tip_center(0)).ToArgb)
    End Sub

    <Fact>
    Public Sub Turn_order_follows_speed_and_skips_actors_that_do_not_exist()
        ' Indexed by turn_chara. The tests expect index 5 for enemy_state(0).
        Dim turns(9) As Integer
        Dim i As Integer
        set_actor(party.party_state(0), 20, 1, 0, 0)
        set_actor(party.enemy_state(0), 10, 1, 15, 15)
        ' This member is the fastest, but exists is never set, so it is expected to get no turns.
        party.party_state(1).Speed = 50

        For i = 1 To 30
            battle.turn_WHO()
            turns(battle.turn_chara) += 1
        Next

        Assert.True(turns(0) > turns(5))
        Assert.True(turns(5) > 0)
        Assert.Equal(0, turns(1))
    End Sub

    <Fact>
    Public Sub Turn_goes_first_to_the_higher_turn_p_when_counts_fill_together()
        set_actor(party.party_state(0), 50, 1, 0, 0)
        set_actor(party.enemy_state(0), 50, 1, 15, 15)
        ' With equal speeds, turn_p is what decides the tie. The enemy is expected to act first,
        ' then member 0.
        party.enemy_state(0).turn_p = 1

        battle.turn_WHO()
        Assert.Equal(5, battle.turn_chara)
        battle.turn_WHO()
        Assert.Equal(0, battle.turn_chara)
    End Sub

    <Fact>
    Public Sub Click_in_range_moves_the_member_and_the_battle_runs_on()
        set_actor(party.party_state(0), 10, 2, 5, 5)
        set_actor(party.enemy_state(0), 10, 2, 14, 14)
        run_to_party_turn()

        ' Cell (6, 6) is |6-5| + |6-5| = 2 steps from (5, 5), which is just within move 2.
        battle.click_point(tip_center(6), tip_center(6))
        Assert.False(battle.party_turn_on)
        Assert.Equal(6, party.party_state(0).p_x)
        Assert.Equal(6, party.party_state(0).p_y)

        run_to_party_turn()
        ' With equal speeds, exactly one enemy move is expected between the two party turns.
        Assert.Equal(1, battle.enemy_move_count)
    End Sub

    <Fact>
    Public Sub Click_out_of_range_or_beside_the_field_changes_nothing()
        set_actor(party.party_state(0), 10, 2, 14, 5)
        run_to_party_turn()

        ' Cell (14, 8) is 3 steps from (14, 5), which is beyond move 2.
        battle.click_point(tip_center(14), tip_center(8))
        ' This x lies one pixel past column 15, outside the field.
        battle.click_point(16 * Drawing.tip_size + 1, tip_center(5))

        Assert.True(battle.party_turn_on)
        Assert.Equal(14, party.party_state(0).p_x)
        Assert.Equal(5, party.party_state(0).p_y)
    End Sub

    <Fact>
    Public Sub Enemy_turn_moves_within_range_over_the_whole_field()
        Dim i, x, y As Integer
        Dim edge As Boolean = False
        set_actor(party.enemy_state(0), 10, 1, 14, 14)

        ' Resetting to (14, 14) before each step makes every move start from the same cell.
        For i = 1 To 100
            party.enemy_state(0).p_x = 14
            party.enemy_state(0).p_y = 14
            battle_tables.battle_table()
            x = party.enemy_state(0).p_x
            y = party.enemy_state(0).p_y
            Assert.True(Math.Abs(x - 14) + Math.Abs(y - 14) <= 1)
            ' Reaching row or column 15 shows the moves can reach the last row and column.
            edge = edge Or x = 15 Or y = 15
        Next

        Assert.True(edge)
        ' With no party member present, every call is an enemy turn and no party turn begins.
        Assert.Equal(100, battle.enemy_move_count)
        Assert.False(battle.party_turn_on)
    End Sub

End Class
