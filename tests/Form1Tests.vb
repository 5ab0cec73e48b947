Imports System.Reflection

' Each test starts Form1 as Main does, under Xvfb, and works it through its own handlers.
Public Class Form1Tests
  Implements IDisposable

  ''' <summary>
  ''' Form1's private fields and handlers are reached through reflection with these flags.
  ''' </summary>
  Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
  Dim form As New Form1
  Dim party As Party, battle As Battle, TT As Turn_Table, drawings As Drawing

  ''' <summary>
  ''' Show raises Form1's Load, which sets up the fight before its private fields are read.
  ''' </summary>
  Public Sub New()
    form.Show()
    party = field("party")
    battle = field("battle")
    TT = field("TT")
    drawings = field("drawings")
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    form.Dispose()
  End Sub

  Function field(ByVal name As String) As Object
    Return GetType(Form1).GetField(name, flags).GetValue(form)
  End Function

  Function control(ByVal name As String) As Control
    ' Nested controls are searched too and the first match is taken, so a missing name fails on
    ' the empty array.
    Return form.Controls.Find(name, True)(0)
  End Function

  ' Clicks square (x, y) of PictureBox1 as a user would.
  Sub click(ByVal x As Integer, ByVal y As Integer)
    Dim s As Integer = WindowsApplication8.Drawing.tip_size
    ' EventArgs.Empty carries no position, so the cursor is first moved to the square's centre:
    ' square (2,3) becomes (2s + s\2, 3s + s\2).
    Cursor.Position = control("PictureBox1").PointToScreen(New Point(x * s + s \ 2, y * s + s \ 2))
    GetType(Form1).GetMethod("PictureBox1_Click", flags).Invoke(form, New Object() {control("PictureBox1"), EventArgs.Empty})
  End Sub

  Sub key(ByVal k As Keys)
    GetType(Form1).GetMethod("Form1_KeyDown", flags).Invoke(form, New Object() {form, New KeyEventArgs(k)})
  End Sub

  <Fact>
  Public Sub load_sets_up_the_fight_and_a_click_moves_the_member()
    Assert.Equal(party.chara_state(5).HP.ToString, control("Mon1_HP").Text)
    Assert.True(drawings(party.chara_state(5).p_x, party.chara_state(5).p_y).actor_on)
    Assert.True(battle.party_turn_on)
    Assert.True(TT.battle_on)
    Assert.False(TT.comm_on)

    Dim member As Actor = party.chara_state(battle.turn_chara)
    Dim x As Integer = member.p_x, y As Integer = member.p_y
    ' Row 0 or 15, whichever is at least 8 rows away: y = 3 gives 15.
    Dim far As Integer = If(y >= 8, 0, 15)
    click(x, far)
    Assert.Equal(y, member.p_y)
    Assert.True(TT.battle_on)
    ' One step toward the middle, so y = 12 goes to 11 and y = 3 goes to 4.
    click(x, y + If(y >= 8, -1, 1))
    Assert.Equal(y + If(y >= 8, -1, 1), member.p_y)
    Assert.False(drawings(x, y).actor_on)
    Assert.True(drawings(member.p_x, member.p_y).actor_on)
    Assert.False(drawings(member.p_x, member.p_y).actor_move_enable)
    Assert.False(TT.battle_on)
    Assert.True(TT.comm_on)
  End Sub

  <Fact>
  Public Sub key_2_and_a_click_on_the_enemy_next_to_the_member_attacks_it()
    Dim commands As Command_table = field("commands")
    Dim member As Actor = party.chara_state(battle.turn_chara)
    Dim enemy As Actor = party.chara_state(5)
    ' bring ゴンスケ next to the member
    drawings(enemy.p_x, enemy.p_y).actor_on = False
    enemy.p_x = member.p_x + 1
    enemy.p_y = member.p_y
    drawings(enemy.p_x, enemy.p_y).actor_on = True
    drawings(enemy.p_x, enemy.p_y).chara_number = 5

    ' Clicking its own square, which is in reach, lets key 2 open attack selection.
    click(member.p_x, member.p_y)
    key(Keys.D2)
    Assert.True(commands.attack_select_on)
    ' A click on the square away from the enemy drops attack selection and returns to command
    ' choice.
    click(member.p_x - 1, member.p_y)
    Assert.False(commands.attack_select_on)
    Assert.True(TT.comm_on)

    Dim hp As Integer = enemy.HP
    key(Keys.D2)
    click(enemy.p_x, enemy.p_y)
    ' Damage is Strong minus Defend but at least 1, and the HP label follows; the phase then
    ' returns to moving for a party turn.
    Assert.Equal(hp - Math.Max(1, member.Strong - enemy.Defend), enemy.HP)
    Assert.Equal(enemy.HP.ToString, control("Mon1_HP").Text)
    Assert.False(commands.attack_select_on)
    Assert.True(battle.party_turn_on)
    Assert.True(TT.battle_on)
    Assert.False(TT.comm_on)
  End Sub

End Class
