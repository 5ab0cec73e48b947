''' <summary>
''' Builds small battles by hand with put, which writes an actor's stats and marks its board square,
''' then drives Battle and Drawing directly. The tests check that turns are shared by Speed and that
''' fallen actors are removed. They also check the reach marked for the member whose move is
''' awaited, an enemy's step and hit, the end of a battle once a side is gone, and the colours
''' Draw_Graphics paints.
''' </summary>
Public Class BattleTests

  ' Puts actor i on the board with HP, Speed, Strong, Defend and move.
  Shared Sub put(ByVal party As Party, ByVal drawing As Drawing, ByVal i As Integer, ByVal hp As Integer, ByVal speed As Integer, ByVal strong As Integer, ByVal defend As Integer, ByVal move As Integer, ByVal x As Integer, ByVal y As Integer)
    With party.chara_state(i)
      .HP = hp : .M_HP = hp : .Speed = speed : .Strong = strong : .Defend = defend : .move = move
      .p_x = x : .p_y = y : .exists = True
    End With
    ' The board square is marked too, since the asserts read occupancy and actor numbers from the
    ' board.
    drawing(x, y).actor_on = True
    drawing(x, y).chara_number = i
  End Sub

  <Fact>
  Public Sub faster_actor_gets_more_turns_and_fallen_one_none()
    Dim party As New Party, drawing As New Drawing(party), battle As New Battle(party, drawing, New Turn_Table)
    put(party, drawing, 0, 20, 30, 5, 5, 2, 3, 3)
    put(party, drawing, 1, 0, 50, 5, 5, 2, 9, 9)
    put(party, drawing, 5, 20, 10, 5, 5, 2, 12, 12)
    Dim turns(9) As Integer
    For i As Integer = 1 To 40
      battle.turn_WHO()
      turns(battle.turn_chara) += 1
      ' Actor numbers 0 to 4 give a party turn and higher numbers an enemy turn.
      Assert.Equal(battle.turn_chara <= 4, battle.party_turn_on)
    Next
    ' Speeds 30 and 10 split the 40 turns 30 to 10, while actor 1, at 0 HP, gets none despite its
    ' speed of 50.
    Assert.Equal(30, turns(0))
    Assert.Equal(10, turns(5))
    Assert.Equal(0, turns(1))
    Assert.False(party.chara_state(1).exists)
    Assert.False(drawing(9, 9).actor_on)

    ' the reach of the member whose move is awaited is marked, its own square too, and nothing past it
    While battle.turn_chara <> 0
      battle.turn_WHO()
    End While
    ' Actor 0 stands on (3,3) with move 2: (4,4) is 1 + 1 = 2 steps away and marked, while (5,4)
    ' is 2 + 1 = 3 steps away and not.
    Assert.True(drawing(3, 3).actor_move_enable)
    Assert.True(drawing(4, 4).actor_move_enable)
    Assert.False(drawing(5, 4).actor_move_enable)
    While battle.turn_chara <> 5
      battle.turn_WHO()
    End While
    Assert.False(drawing(4, 4).actor_move_enable)
  End Sub

  <Fact>
  Public Sub enemy_goes_next_to_a_member_and_hits_it()
    Dim party As New Party, drawing As New Drawing(party), battle As New Battle(party, drawing, New Turn_Table)
    put(party, drawing, 0, 20, 1, 5, 3, 2, 2, 2)
    put(party, drawing, 5, 20, 100, 10, 5, 5, 4, 6)
    put(party, drawing, 6, 20, 1, 5, 5, 4, 2, 3)
    battle.turn_WHO()
    Assert.Equal(5, battle.turn_chara)
    ' From (4,6) both (2,3) and (3,2) lie 5 steps away, within move 5.
    battle.enemy_battle_action()
    ' (2,3) is in reach but taken, so it stops at (3,2)
    Assert.Equal(3, party.chara_state(5).p_x)
    Assert.Equal(2, party.chara_state(5).p_y)
    Assert.False(drawing(4, 6).actor_on)
    Assert.Equal(5, drawing(3, 2).chara_number)
    Assert.Equal(6, drawing(2, 3).chara_number)
    ' Damage is Strong minus Defend: 20 - (10 - 3) = 13.
    Assert.Equal(13, party.chara_state(0).HP)

    ' With Strong 1 below Defend 3 the hit still takes 1 HP, and the enemy, already adjacent,
    ' strikes again without a new turn_WHO.
    party.chara_state(5).Strong = 1
    battle.enemy_battle_action()
    Assert.Equal(12, party.chara_state(0).HP)
  End Sub

  <Fact>
  Public Sub battle_ends_when_a_side_is_gone()
    Dim party As New Party, drawing As New Drawing(party), TT As New Turn_Table
    Dim battle As New Battle(party, drawing, TT)
    Dim commands As New Command_table(party, TT, drawing, battle)
    put(party, drawing, 0, 1, 1, 5, 0, 2, 2, 2)
    put(party, drawing, 5, 20, 100, 10, 5, 4, 2, 3)
    ' the enemy's hit fells the only member: the loop ends instead of waiting for a party turn
    commands.command_select(1)
    Assert.True(battle.party_turn_on)
    Assert.False(battle.battle_on)
    ' The 10-point hit leaves HP at 0, not -9, and clears the member's square.
    Assert.Equal(0, party.chara_state(0).HP)
    Assert.False(drawing(2, 2).actor_on)
    Assert.Equal(2, party.chara_state(5).p_x)
    Assert.Equal(3, party.chara_state(5).p_y)
  End Sub

  <Fact>
  Public Sub draw_graphics_colours_actors_and_reach()
    Dim party As New Party, drawing As New Drawing(party)
    drawing(1, 1).actor_on = True
    drawing(2, 2).actor_on = True
    drawing(2, 2).chara_number = 5
    drawing(3, 3).actor_move_enable = True
    Dim bmp As New Bitmap(600, 600)
    Dim g As Graphics = Graphics.FromImage(bmp)
    g.Clear(Color.Black)
    drawing.Draw_Graphics(g)
    Dim s As Integer = WindowsApplication8.Drawing.tip_size
    ' Each pixel read is the centre of a square: s * 3 \ 2 lies in square 1, and unmarked square 4
    ' keeps the cleared black.
    Assert.Equal(Color.RoyalBlue.ToArgb, bmp.GetPixel(s * 3 \ 2, s * 3 \ 2).ToArgb)
    Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(s * 5 \ 2, s * 5 \ 2).ToArgb)
    Assert.Equal(Color.DarkGreen.ToArgb, bmp.GetPixel(s * 7 \ 2, s * 7 \ 2).ToArgb)
    Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(s * 9 \ 2, s * 9 \ 2).ToArgb)
  End Sub

End Class
