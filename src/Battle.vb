''' <summary>
''' Runs turn order and enemy moves on the 16 by 16 board reached through Drawing. The constructor
''' takes its ten actors from Party, so stat and position changes made here land on Party's own
''' Actor objects. turn_WHO must run before each action, because it sets turn_chara, which
''' enemy_battle_action and active_area_OK read.
''' </summary>
Public Class Battle
  Dim turn_kettei As Boolean
  Dim sp_count_OK_sub(5) As Boolean
  Dim sp_count_OK As Boolean
  Dim sp_count(5) As Integer
  Dim partys As Party
  Dim drawings As Drawing
  ''' <summary>
  ''' Slots 0 to 4 are party members and 5 to 9 are enemies, matching Party.chara_state.
  ''' </summary>
  Dim chara(9) As Actor
  Public turn_chara As Integer
  Dim click_x, click_y As Integer
  Public party_turn_on As Boolean
  Public test As Integer
  Dim random As Random
  Public battle_on As Boolean
  Dim TT As Turn_Table

  Public Sub New(ByVal party As Party, ByVal drawing As Drawing, ByVal t As Turn_Table)
    partys = party
    drawings = drawing
    TT = t
    Dim i As Integer
    For i = 0 To 9
      chara(i) = partys.chara_state(i)
    Next
    random = New Random
  End Sub

  ''' <summary>
  ''' Fallen actors leave the board; then each living actor's turn_p gathers its Speed until one
  ''' reaches 100, and that one acts. Once a side is gone battle_on is False and party_turn_on True.
  ''' </summary>
  Public Sub turn_WHO()
    Dim i, x, y As Integer
    Dim party_left As Boolean = False
    Dim enemy_left As Boolean = False

    For x = 0 To 15
      For y = 0 To 15
        drawings(x, y).actor_move_enable = False
      Next
    Next
    For i = 0 To 9
      If chara(i).exists And chara(i).HP <= 0 Then
        chara(i).exists = False
        drawings(chara(i).p_x, chara(i).p_y).actor_on = False
      End If
      If chara(i).exists And i <= 4 Then party_left = True
      If chara(i).exists And i >= 5 Then enemy_left = True
    Next
    battle_on = party_left And enemy_left
    If Not battle_on Then
      party_turn_on = True
      Return
    End If

    turn_kettei = False
    While Not turn_kettei
      For i = 0 To 9
        If chara(i).exists And chara(i).turn_p >= 100 Then
          ' Among ready actors the highest turn_p wins, and a tie keeps the lower index because
          ' only a strictly greater value replaces it.
          If Not turn_kettei OrElse chara(i).turn_p > chara(turn_chara).turn_p Then turn_chara = i
          turn_kettei = True
        End If
      Next
      For i = 0 To 9
        ' No one is ready yet, so every living actor gains its Speed; with Speeds 30 and 40, after
        ' three passes the scores are 90 and 120, so the second one acts.
        If chara(i).exists And Not turn_kettei Then chara(i).turn_p += chara(i).Speed
      Next
    End While
    ' Subtracting rather than zeroing keeps the surplus, so that actor starts its next count at
    ' 20.
    chara(turn_chara).turn_p -= 100
    party_turn_on = turn_chara <= 4

    If party_turn_on Then
      For x = 0 To 15
        For y = 0 To 15
          ' Reach covers empty tiles plus the acting actor's own tile, so it may stay in place.
          If active_area_OK(x, y) And (Not drawings(x, y).actor_on Or drawings(x, y).chara_number = turn_chara) Then
            drawings(x, y).actor_move_enable = True
          End If
        Next
      Next
    End If
  End Sub

  ''' <summary>
  ''' The enemy at turn_chara goes toward a party member as far as its move allows, then hits it if
  ''' next to it.
  ''' </summary>
  Public Sub enemy_battle_action()
    Dim i, x, y, d, best As Integer
    Dim targets As New List(Of Actor)
    For i = 0 To 4
      If chara(i).exists Then targets.Add(chara(i))
    Next
    Dim enemy As Actor = chara(turn_chara)
    Dim target As Actor = targets(random.Next(targets.Count))

    Dim to_x As Integer = enemy.p_x
    Dim to_y As Integer = enemy.p_y
    ' Starting from the current distance means the enemy only moves to a strictly closer tile and
    ' stays put if there is none; ties keep the first tile met in x-then-y order.
    best = Math.Abs(target.p_x - to_x) + Math.Abs(target.p_y - to_y)
    For x = 0 To 15
      For y = 0 To 15
        d = Math.Abs(target.p_x - x) + Math.Abs(target.p_y - y)
        If active_area_OK(x, y) And Not drawings(x, y).actor_on And d < best Then
          best = d
          to_x = x
          to_y = y
        End If
      Next
    Next
    drawings(enemy.p_x, enemy.p_y).actor_on = False
    enemy.p_x = to_x
    enemy.p_y = to_y
    drawings(to_x, to_y).actor_on = True
    drawings(to_x, to_y).chara_number = turn_chara

    ' A distance of 1 after the move means the target is orthogonally adjacent; Strong 12 against
    ' Defend 15 gives -3, which is raised to 1.
    If best = 1 Then
      ' Party_Action.Attack's rule: at least 1, HP not below 0.
      d = enemy.Strong - target.Defend
      If d <= 0 Then d = 1
      target.HP -= d
      If target.HP < 0 Then target.HP = 0
    End If
  End Sub

  Public Function active_area_OK(ByVal x As Integer, ByVal y As Integer) As Boolean

    Dim x_ As Integer = 0
    Dim y_ As Integer = 0
    'まずはながさを出す
    x_ = Math.Abs(x - chara(turn_chara).p_x)

    y_ = Math.Abs(y - chara(turn_chara).p_y)

    ' Reach is Manhattan distance: from (3,3) with move 2, tile (4,4) is at 2 and in reach, but
    ' (5,4) is at 3 and is not.
    If (x_ + y_) <= chara(turn_chara).move Then
      Return True
    Else
      Return False
    End If

  End Function


End Class
